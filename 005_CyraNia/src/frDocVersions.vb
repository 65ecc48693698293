' Lists every stored version of the current document card in a grid and lets the user open,
' rename, delete, add, zip, duplicate or convert them. The shared objDocVersionsCollection, looked
' up by VerID, links grid rows to version files, and the grid's column 0 holds that VerID. The
' current card's ID, type, library and subject come from shared values. After any change on disk,
' the same three calls run in a fixed order: fnCreateLinkedDocsCollection reloads the collection,
' fnCreatedgDocVersions rebuilds the columns, and fnPopulateLinkedDocs fills the rows. Rows can
' only be written once their columns exist.
Option Explicit On
Imports System.IO
Imports System.IO.Compression
Public Class frDocVersions
    ''' <summary>
    ''' Makes the fnMirrorCtrl calls in Load run only once per instance of the form, even if Load
    ''' runs again.
    ''' </summary>
    Dim bolMirored As Boolean = False
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub
    Private Sub frDocVersions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Stores the window position so that subGetPosition in Load can restore it the next time
        ' the form opens.
        Call subSavePosition(Me)

    End Sub
    ''' <summary>
    ''' Restores the position and localized labels first, then loads the versions, then fills the
    ''' second tab's library, subject and document-type choices with the current card's values.
    ''' </summary>
    Private Sub frDocVersions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim objField As clsKeyField
        Dim objValue As clsKeyFieldValueRela
        Dim objFieldCollection As clsKeyFieldCollection

        Me.ProgressBar.Visible = False

        Call subGetPosition(Me)
        Call subGetLocaleLabel(Me)
        Call subGetLocaleTabControlLabel(Me.TabControl)
        Call subGetLocaleTabPageLabel(Me.TabPage1)
        Call subGetLocaleTabPageLabel(Me.TabPage2)

        ' The radio names follow the type codes 1, 2 and 4, while their captions come from the
        ' consecutive entries 1 to 3 of arCaptions.
        Me.rb1.Text = arCaptions(1)
        Me.rb2.Text = arCaptions(2)
        Me.rb4.Text = arCaptions(3)

        '   fill doc_list (with filter subject)
        Call fnCreateLinkedDocsCollection(txtCurrentLib, CStr(intCurrentID), intCurrentDocType, txtCurrentSubject)
        ' Builds the columns before fnPopulateLinkedDocs runs, because that function writes to
        ' cells by column index.
        Call fnCreatedgDocVersions()
        Call fnPopulateLinkedDocs()

        '   fill linked cards
        Call subDocLibraries(Me.cmbDocLib)
        Call subDocTypeValues(intCurrentDocType)
        Me.cmbDocLib.Text = dpDOC_LIB_NAME

        Me.txtSubject.Text = dpSUBJECT

        ' Checks the radio button that matches the current type. For any code other than 1, 2 or 4
        ' none is checked, and btDuplicate_Click then leaves its DocType at 0.
        Select Case intCurrentDocType
            Case 1
                Me.rb1.Checked = True
            Case 2
                Me.rb2.Checked = True
            Case 4
                Me.rb4.Checked = True
        End Select
        Me.TabControl.SelectTab(0)

        'mirror controls
        If Not bolMirored Then

            Call fnMirrorCtrl(Me.TabPage1, Me.lblDescription, RTL)
            Call fnMirrorCtrl(Me.TabPage1, Me.lblLastModified, RTL)
            Call fnMirrorCtrl(Me.TabPage1, Me.lblNewDescription, RTL)
            Call fnMirrorCtrl(Me.TabPage1, Me.btDelete, RTL)
            Call fnMirrorCtrl(Me.TabPage1, Me.btNewVersion, RTL)
            Call fnMirrorCtrl(Me.TabPage1, Me.btOpen, RTL)
            Call fnMirrorCtrl(Me.TabPage1, Me.btZip, RTL)
            Call fnMirrorCtrl(Me.TabPage1, Me.chkZip, RTL)
            Call fnMirrorCtrl(Me.TabPage1, Me.btRename, RTL)
            Call fnMirrorCtrl(Me.TabPage1, Me.chkPdf, RTL)
            Call fnMirrorCtrl(Me.TabPage1, Me.chkOpen, RTL)


            Call fnMirrorCtrl(Me.TabPage2, Me.lblSubject, RTL)
            Call fnMirrorCtrl(Me.TabPage2, Me.lblDocLib, RTL)
            Call fnMirrorCtrl(Me.TabPage2, Me.btDuplicate, RTL)
            Call fnMirrorCtrl(Me.TabPage1, Me.btConvert, RTL)


            bolMirored = True
        End If
        ' Runs on every load, outside the once-only guard, so the grid and the date label follow
        ' the current RTL setting.
        Call subUpdateMirror(Me.dgDocVersions, Me.lblLastModified, RTL)

    End Sub
    ''' <summary>
    ''' Fills the grid in two passes: first it adds one empty row per version, then it walks the
    ''' collection again in the same order and fills row i from the i-th version. Returns False
    ''' after showing the error if anything fails.
    ''' </summary>
    Private Function fnPopulateLinkedDocs() As Boolean
        Try
            Dim i As Integer
            Dim objVersion As DocVersion
            Dim objVersions As clsDocVersionCollection
            With dgDocVersions
                .SuspendLayout()
                i = 0
                .Rows.Clear()
                For Each objVersion In objDocVersionsCollection
                    .Rows.Add()  'Create a new row
                Next
                i = 0
                For Each objVersion In objDocVersionsCollection
                    ' Stores VerID as an Integer so that sorting is numeric: version 10 sorts
                    ' after 9, not after 1. The other handlers read this cell back to find the
                    ' version in the collection.
                    .Rows(i).Cells(0).Value = CInt(objVersion.VerID.ToString)
                    .Rows(i).Cells(1).Value = objVersion.Subject.ToString
                    ' Strips the dot for display, so ".docx" appears as "docx".
                    .Rows(i).Cells(2).Value = Replace(objVersion.FileExtension.ToString, ".", "")
                    i = i + 1
                Next
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnHeadersDefaultCellStyle.BackColor = Color.LightBlue
                ' Sorts ascending so the base document, VerID 0, is at the top.
                .Sort(.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                .Select()
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        End Try
    End Function
    ''' <summary>
    ''' Clears the grid and rebuilds its three text columns. Column 0 holds the VerID (40 pixels, no
    ''' header), column 1 the description (caption 88), and column 2 the extension (30 pixels, no
    ''' header). Every handler here relies on these indexes.
    ''' </summary>
    Public Function fnCreatedgDocVersions() As Boolean
        With Me.dgDocVersions
            .Columns.Clear()
            ' version col
            Dim TextColumn0 As New DataGridViewTextBoxColumn()
            .Columns.Insert(0, TextColumn0)
            .Columns(0).HeaderText = ""
            .Columns(0).SortMode = DataGridViewColumnSortMode.Automatic
            'descriprion col
            Dim TextColumn1 As New DataGridViewTextBoxColumn()
            .Columns.Insert(1, TextColumn1)
            .Columns(1).HeaderText = arCaptions(88)
            'extension col
            Dim TextColumn2 As New DataGridViewTextBoxColumn()
            .Columns.Insert(2, TextColumn2)
            .Columns(2).HeaderText = ""
            .Columns(2).Width = 30
            .Columns(0).Width = 40
            .ResumeLayout()
        End With
        Return True
    End Function


    ''' <summary>
    ''' Also runs on grid double-click. MultiSelect is off, so SelectedRows(0) is the single
    ''' selected row; with no selection (or no versions) nothing is opened.
    ''' </summary>
    Private Sub btOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgDocVersions.DoubleClick, btOpen.Click
        Dim SourceFullPath As String
        If dgDocVersions.SelectedRows.Count = 0 Then Exit Sub
        Dim objdocversion As DocVersion = objDocVersionsCollection.verID(CInt(dgDocVersions.SelectedRows(0).Cells(0).Value))
        SourceFullPath = objdocversion.FullPath
        Call subOpenFile(SourceFullPath, intCurrentDocType)
    End Sub

    ''' <summary>
    ''' Updates the description boxes, the Delete and Rename buttons and the file date and size
    ''' label for the row being entered. On Error Resume Next silently skips any step that fails.
    ''' </summary>
    Private Sub dgDocVersions_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDocVersions.RowEnter
        On Error Resume Next
        Dim fullpath As String
        Dim DocVer As DocVersion
        Dim bytesize As Long
        ' If the lookup fails, DocVer stays Nothing, the next line fails too, fullpath stays
        ' Nothing, and the handler exits at the check below.
        DocVer = objDocVersionsCollection.verID(CInt(dgDocVersions.Rows(e.RowIndex).Cells(0).Value))
        fullpath = DocVer.FullPath
        If IsNothing(fullpath) Then Exit Sub
        Me.lblLastModified.Text = ""
        Me.txtCurrentDwscription.Text = dgDocVersions.Rows(e.RowIndex).Cells(1).Value
        Me.txtNewDescription.Text = dgDocVersions.Rows(e.RowIndex).Cells(1).Value
        ' VerID 0 is the base document, so it cannot be deleted from this form.
        If dgDocVersions.Rows(e.RowIndex).Cells(0).Value = 0 Then
            btDelete.Enabled = False
        Else
            btDelete.Enabled = True
        End If
        If dgDocVersions.SelectedRows.Count > 1 Then
            btRename.Enabled = False
            lblLastModified.Text = ""
        Else
            btRename.Enabled = True
            ' The size comes from the file on disk and is formatted by fnConvertBytes. With more
            ' than one selected row, no single file is described.
            bytesize = My.Computer.FileSystem.GetFileInfo(fullpath).Length
            lblLastModified.Text = "Last modified  " & Format(File.GetLastWriteTime(fullpath), "dd-MMM-yy  hh:mm") & " - " & fnConvertBytes(bytesize)
        End If


        Call subUpdateMirror(Me.dgDocVersions, Me.lblLastModified, RTL)
    End Sub

    ''' <summary>
    ''' Expects one selected row. Writes the edited description into the grid, finds that version's
    ''' file name through its VerID and saves the description with subUpdateDocVersion. The grid is
    ''' not reloaded, so the cell keeps the new text directly.
    ''' </summary>
    Private Sub btRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRename.Click
        Dim FileName As String
        dgDocVersions.SelectedRows(0).Cells(1).Value = Me.txtCurrentDwscription.Text
        FileName = objDocVersionsCollection.verID(CInt(dgDocVersions.SelectedRows(0).Cells(0).Value)).FileName
        Call subUpdateDocVersion(FileName, Me.txtCurrentDwscription.Text)
        ' Copies the new text to the new-version description box as well, so a later New Version
        ' starts from the renamed description.
        Me.txtNewDescription.Text = dgDocVersions.SelectedRows(0).Cells(1).Value
    End Sub

    ''' <summary>
    ''' Asks for confirmation, with No as the default button. Then it deletes the selected version's
    ''' file and logs the deletion with both the base subject and the version's subject.
    ''' </summary>
    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        Dim DocVer As DocVersion
        Dim SourceFullPath As String
        Dim Subject As String
        Dim VerID As Integer
        Dim CardID As Integer

        Dim OldSubject As String
        Dim doctype As Integer

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        On Error Resume Next

        If fnMessageBox(fnGetMsg(17), "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            ' On Error Resume Next is active from here, so a failed lookup does not stop the
            ' handler. The checks on Err below cover only the file deletion.
            DocVer = objDocVersionsCollection.verID(CInt(dgDocVersions.SelectedRows(0).Cells(0).Value))

            SourceFullPath = DocVer.FullPath
            VerID = CInt(dgDocVersions.SelectedRows(0).Cells(0).Value)
            DocVer = objDocVersionsCollection.verID(0)
            OldSubject = DocVer.Subject

            DocVer = objDocVersionsCollection.verID(VerID)
            Subject = DocVer.Subject
            DocVer = objDocVersionsCollection.verID(VerID)
            doctype = DocVer.DocType
            DocVer = objDocVersionsCollection.verID(VerID)
            ' Val reads the leading digits of the file name as the card ID, so "57T2.docx" gives
            ' 57.
            CardID = CInt(Val(DocVer.FileName))
            ' The base document, VerID 0, is never deleted here, even if the button was enabled.
            If VerID > 0 Then
                ' Clears any error left by the lookups above, so Err.Number below reflects only
                ' Kill.
                Err.Clear()
                Kill(SourceFullPath)

                If Err.Number = 0 Then
                    ' Removes only the grid row. objDocVersionsCollection is not reloaded here, so
                    ' it keeps the deleted version's entry until the next reload.
                    Me.dgDocVersions.Rows.Remove(Me.dgDocVersions.SelectedRows(0))
                    Call subAddTrace(CardID, DELETE_DOC, SourceFullPath, doctype, OldSubject, Subject, "", "Delete version")
                    Me.dgDocVersions.Select()
                Else
                    MessageBox.Show(Err.Description, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Creates a new version from the selected one. Depending on the checkboxes, it converts the
    ''' file to PDF, zips it, or copies it unchanged to a new path from fnGetNewFullPath. It then
    ''' registers the version, reloads the grid with the newest version on top, and can open the
    ''' result.
    ''' </summary>
    Private Sub btNewVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewVersion.Click
        Dim SourceFullPath As String
        Dim TargetFullPath_Withextension As String
        Dim TargetFullPath_Pdf, TargetFullPath_Zip As String
        Dim subject As String
        Dim fileExtension As String
        Dim LastVer As Integer
        Try
            SourceFullPath = objDocVersionsCollection.verID(CInt(dgDocVersions.SelectedRows(0).Cells(0).Value)).FullPath
            fileExtension = System.IO.Path.GetExtension(SourceFullPath)
            ' The target takes the source's extension, so the Select Case below effectively
            ' switches on the source file's type.
            TargetFullPath_Withextension = fnGetNewFullPath(txtCurrentLib, intCurrentID, intCurrentDocType) & fileExtension
            TargetFullPath_Pdf = fnGetNewFullPath(txtCurrentLib, intCurrentID, intCurrentDocType) & ".pdf"
            TargetFullPath_Zip = fnGetNewFullPath(txtCurrentLib, intCurrentID, intCurrentDocType) & ".zip"
            subject = objDocVersionsCollection.verID(CInt(dgDocVersions.SelectedRows(0).Cells(0).Value)).Subject

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Me.SuspendLayout()
            If chkPdf.Checked Then
                Select Case System.IO.Path.GetExtension(TargetFullPath_Withextension).ToLower
                    Case ".tif" 'convert tiff image in pdf
                        ' A TIFF is first copied under the new name, then converted.
                        ' fnConvertGdTiff2Pdf returns the path that is registered.
                        File.Copy(SourceFullPath, TargetFullPath_Withextension, True)
                        TargetFullPath_Withextension = fnConvertGdTiff2Pdf(TargetFullPath_Withextension)
                    Case ".xls", ".xlsx", ".xlsm", ".xlsb"
                        'create excel  app instance if still doesn't exists
                        Call fnLoadExcel()

                        ' Val reads the leading number of the Office version string, so "16.0"
                        ' gives 16. At 13 or lower, Excel quits and no version is created.
                        If Val(oExcel.Version) > 13 Then
                            oExcel.Workbooks.Open(SourceFullPath)
                            oExcel.ActiveWorkbook.ExportAsFixedFormat(Microsoft.Office.Interop.Excel.XlFixedFormatType.xlTypePDF, TargetFullPath_Pdf)
                            oExcel.Quit()
                            TargetFullPath_Withextension = TargetFullPath_Pdf
                        Else
                            oExcel.Quit()
                            Exit Sub
                        End If

                    Case ".doc", ".docx", ".docm", ".txt", ".rtf", ".log"
                        'create word  app instance if still doesn't exists
                        Call fnLoadWord()
                        If Val(oWord.Version) > 13 Then
                            oWord.Documents.Open(SourceFullPath)
                            oWord.ActiveDocument.ExportAsFixedFormat(TargetFullPath_Pdf, Microsoft.Office.Interop.Word.WdExportFormat.wdExportFormatPDF)
                            ' Word is quit only when no document is left in it, so a session the
                            ' user already had open keeps its work.
                            oWord.ActiveDocument.Close(False)
                            If oWord.Documents.Count = 0 Then oWord.Quit()
                            TargetFullPath_Withextension = TargetFullPath_Pdf
                        Else
                            If oWord.Documents.Count = 0 Then oWord.Quit()
                            Exit Sub
                        End If

                    Case ".ppt", ".pptx", ".pptm"
                        Call fnLoadPowerpoint()
                        If Val(oPowerpoint.Version) > 13 Then
                            ' Opens the presentation read-only, as a titled file, with a window.
                            oPowerpoint.Presentations.Open(SourceFullPath, Microsoft.Office.Core.MsoTriState.msoCTrue, Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoTrue)
                            oPowerpoint.ActivePresentation.ExportAsFixedFormat(TargetFullPath_Pdf, Microsoft.Office.Interop.PowerPoint.PpFixedFormatType.ppFixedFormatTypePDF)
                            oPowerpoint.Quit()
                            TargetFullPath_Withextension = TargetFullPath_Pdf
                        Else
                            oPowerpoint.Quit()
                            Exit Sub
                        End If
                    Case Else
                        ' Any other type is refused, and no version is created.
                        MessageBox.Show("Unsupported format", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                End Select
            ElseIf chkZip.Checked Then
                ' The zip path becomes the version's file, and the subject is passed to fnZipFile
                ' with it.
                Call fnZipFile(SourceFullPath, TargetFullPath_Zip, subject)
                TargetFullPath_Withextension = TargetFullPath_Zip
            Else
                File.Copy(SourceFullPath, TargetFullPath_Withextension, True)
            End If

            ' If the description was left unchanged or empty, the version number from the new file
            ' name is appended, so "Contract" with version 3 becomes "Contract_3".
            If (Me.txtCurrentDwscription.Text = Me.txtNewDescription.Text) Or (Me.txtNewDescription.Text = "") Then
                LastVer = fnGetVer(Path.GetFileNameWithoutExtension(TargetFullPath_Withextension))
                Me.txtNewDescription.Text = Me.txtCurrentDwscription.Text & "_" & LastVer
            End If
            ' Registers the new file before the reload, so the reload includes it.
            Call subAddToDocVersion(TargetFullPath_Withextension, Me.txtNewDescription.Text, intCurrentDocType, "New version", CREATE_NEW_DOC)
            Call fnCreateLinkedDocsCollection(txtCurrentLib, CStr(intCurrentID), intCurrentDocType, txtCurrentSubject)
            Call fnCreatedgDocVersions()
            Call fnPopulateLinkedDocs()
            ' Sorts descending on the numeric VerID so that row 0, selected next, is the highest
            ' and therefore newest version.
            dgDocVersions.Sort(dgDocVersions.Columns(0), System.ComponentModel.ListSortDirection.Descending)
            dgDocVersions.Select()
            dgDocVersions.Rows(0).Selected = True

            If chkOpen.Checked Then
                Call subOpenFile(TargetFullPath_Withextension, intCurrentDocType)
            End If


            Me.ResumeLayout()
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Keeps the description boxes and the PDF checkbox in step with the selected row. If there is
    ''' no selection or the lookup fails, On Error Resume Next skips the failing steps.
    ''' </summary>
    Private Sub dgDocVersions_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDocVersions.SelectionChanged
        On Error Resume Next
        Dim fullpath As String
        Dim extension As String
        Dim DocVer As DocVersion

        Me.txtCurrentDwscription.Text = dgDocVersions.SelectedRows(0).Cells(1).Value
        Me.txtNewDescription.Text = dgDocVersions.SelectedRows(0).Cells(1).Value

        DocVer = objDocVersionsCollection.verID(CInt(dgDocVersions.SelectedRows(0).Cells(0).Value))
        fullpath = DocVer.FullPath
        extension = System.IO.Path.GetExtension(fullpath)
        ' A PDF source cannot be converted to PDF again, so the option is unchecked and disabled.
        ' The comparison is lowercased, so ".PDF" counts too.
        If extension.ToLower = ".pdf" Then
            chkPdf.Enabled = False
            chkPdf.Checked = False
        Else
            chkPdf.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Both Duplicate and Convert create a new card of the chosen type and library, with keywords,
    ''' files and version records copied from the current card. Convert also deletes the original
    ''' card. The form then closes and the new card opens in its type's form.
    ''' </summary>
    Private Sub btDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDuplicate.Click, btConvert.Click
        Dim DocType As Integer
        Dim newID As Integer
        Dim newfilename As String
        Dim newsubject As String


        Dim visibility As String
        Dim DocVer As DocVersion
        Dim hasVisibility As Boolean

        Dim curentControl As Form


        Dim CopyMode As String
        Dim TargetFullPath As String
        Dim fileName As String
        Dim objDocVersions As clsDocVersionCollection
        Dim objDocLib As DocLib
        Try

            If rb1.Checked Then DocType = 1
            If rb2.Checked Then DocType = 2
            If rb4.Checked Then DocType = 4

            ' The new card is created first, because its ID is needed to update the card, copy
            ' keywords and files, and build the new file names.
            newID = fnCreateNewCard(DocType)

            newsubject = Me.txtSubject.Text
            newfilename = ""
            CopyMode = ""

            Call fnUpdateCard(newID, intCurrentDocType, DocType, newsubject, cmbDocLib.Text)

            ' The button that raised the event decides the mode, which is recorded with each
            ' copied version and controls the deletion further down.
            If sender.Equals(btDuplicate) Then
                CopyMode = "Duplicate"
            ElseIf sender.Equals(btConvert) Then
                CopyMode = "Convert"
            End If


            Call subCopyKeywords(intCurrentID, intCurrentDocType, newID, DocType)
            ' Copies the files into the library whose name is selected in the combo box, found
            ' through its code in objDocLibCollection.
            Call fnCopyDoc(intCurrentID, intCurrentDocType, newID, objDocLibCollection.LibName(cmbDocLib.Text).Code, CStr(DocType))
            ' Still walks the original card's versions, because the collection is not reloaded
            ' until after the loop.
            For Each DocVer In objDocVersionsCollection

                fileName = DocVer.FileName

                ' The copy's name as fnCopyDoc gave it: the new ID, the new type's letters (dpEXT,
                ' left by fnCopyDoc) and the version, so 57RT1.docx copied to in letter 63 is
                ' 63RRT1.docx.
                newfilename = newID & dpEXT & IIf(DocVer.VerID > 0, "T" & DocVer.VerID, "") & DocVer.FileExtension

                Call subAddToDocVersion(newfilename, DocVer.Subject, DocType, CopyMode, DUPLICATE_CARD)

            Next
            ' Loads the collection for the new card, so verID(0) on the next line is the new
            ' card's base version. That version receives the subject typed on this form.
            Call fnCreateLinkedDocsCollection(objDocLibCollection.LibName(cmbDocLib.Text).Code, CStr(newID), DocType, "NA")
            Call subUpdateDocVersion(objDocVersionsCollection.verID(0).FileName, newsubject)

            Me.Close()
            ' The owner chain is read after Close. The owner's owner becomes the parent of the new
            ' card's form.
            curentControl = Me.Owner.Owner

            ' For Convert, every open card form is closed before the original card is deleted.
            If sender.Equals(btConvert) Then
                If fnIsFormOpen(frInLetter.Name) Then frInLetter.Close()
                If fnIsFormOpen(frOutletter.Name) Then frOutletter.Close()
                If fnIsFormOpen(frInternalDoc.Name) Then frInternalDoc.Close()
                Call subDeleteCard(intCurrentID, intCurrentDocType)
            End If


            ' Any open instance of the target form is closed first, so it restarts with the new
            ' card's ID. A DocType of 0 matches no case, and no form is opened.
            Select Case DocType
                Case 1
                    With frInLetter
                        If fnIsFormOpen(.Name) Then
                            .Close()
                        End If
                    End With
                    Call subStartForm(frInLetter, curentControl, False)
                    With frInLetter
                        .BringToFront()
                        .txtID.Text = newID


                    End With
                Case 2
                    With frOutletter
                        If fnIsFormOpen(.Name) Then
                            .Close()
                        End If
                    End With
                    Call subStartForm(frOutletter, curentControl, False)
                    With frOutletter
                        .BringToFront()
                        .txtID.Text = newID
                    End With

                Case 4
                    With frInternalDoc
                        If fnIsFormOpen(.Name) Then
                            .Close()
                        End If
                    End With
                    Call subStartForm(frInternalDoc, curentControl, False)
                    With frInternalDoc
                        .BringToFront()
                        .txtID.Text = newID

                    End With
            End Select
            ' Loads the new card's data and sets up its buttons and permission panel once its form
            ' is open.
            Call fnPopulateCard(newID, DocType)
            Call subButtons(intCurrentDocType, fnCheckIntegrity(DocType))

            Call subPermissionPanel(newID, DocType, "")


        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub imgHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        Dim objHelp As New frHelp
        objHelp.Owner = Me
        ' Records this form's name in the shared HelpForm before the help window, owned by this
        ' form, is shown.
        HelpForm = Me.Name
        objHelp.Show()
    End Sub
    Private Sub imgHelp_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub imgHelp_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Packs every version that is not already a zip into one archive named after the base
    ''' document. Each file is deleted once fnZipFile reports success. The grid is then reloaded,
    ''' and the progress bar advances once per version.
    ''' </summary>
    Private Sub btZip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZip.Click
        Dim Subject As String
        Dim fileExtension As String
        Dim SourceFullPath As String
        Dim VerID As Integer
        Dim TargetFullPath_Zip As String
        Dim fileName As String
        Dim objDocVersion As DocVersion
        Dim objDocLib As DocLib
        Dim i As Integer
        Dim oDv As DocVersion
        ProgressBar.Maximum = objDocVersionsCollection.Count
        ProgressBar.Minimum = 0
        ProgressBar.Visible = True
        Me.Cursor = Cursors.WaitCursor
        Try

            oDv = objDocVersionsCollection.verID(0)
            SourceFullPath = oDv.FullPath
            oDv = objDocVersionsCollection.verID(0)
            fileExtension = oDv.FileExtension
            ' The archive path is the base document's path with its extension replaced, so
            ' "...\57.docx" becomes "...\57.zip".
            TargetFullPath_Zip = Replace(SourceFullPath, fileExtension, ".zip")

            i = 0
            For Each objDocVersion In objDocVersionsCollection

                SourceFullPath = objDocVersion.FullPath
                fileExtension = objDocVersion.FileExtension
                VerID = objDocVersion.VerID
                Subject = objDocVersion.Subject
                fileName = objDocVersion.FileName
                ' The base version and later versions are handled the same way. The extension test
                ' is case-sensitive, and a file is deleted only when fnZipFile returns True.
                If VerID = 0 And Not fileExtension = ".zip" Then
                    If fnZipFile(SourceFullPath, TargetFullPath_Zip, Subject) Then
                        Kill(SourceFullPath)
                    End If
                ElseIf VerID > 0 And Not fileExtension = ".zip" Then
                    If fnZipFile(SourceFullPath, TargetFullPath_Zip, Subject) Then
                        Kill(SourceFullPath)
                    End If
                End If
                i = i + 1
                ProgressBar.Value = i

            Next
            ' Reloads the collection and the grid, so the deleted files disappear from the list
            ' and the archive appears in it.
            Call fnCreateLinkedDocsCollection(txtCurrentLib, CStr(intCurrentID), intCurrentDocType, txtCurrentSubject)
            Call fnCreatedgDocVersions()
            Call fnPopulateLinkedDocs()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Makes PDF and zip mutually exclusive when the user clicks, matching btNewVersion_Click,
    ''' which checks PDF before zip.
    ''' </summary>
    Private Sub chkPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPdf.Click
        Me.chkZip.Checked = False
    End Sub

    Private Sub chkZip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkZip.Click
        Me.chkPdf.Checked = False
    End Sub

    Private Sub dgDocVersions_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDocVersions.CellContentClick

    End Sub
End Class
