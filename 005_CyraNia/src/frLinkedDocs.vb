' Lists the versions of one linked document in a grid and lets the user open, delete, rename or
' email them. Rows come from the shared objDocVersionsCollection, and the hidden fourth column
' holds each version's FileName, which every handler uses as the key to fetch the DocVersion
' again. Load fills and sorts the grid before computing the card security level, because that
' level is read from the grid's first row. The level decides which buttons are enabled, both at
' load and each time a row is entered. Deleting version 0 rebuilds both the collection and the
' grid.
Imports Microsoft.Office.Interop

Public Class frLinkedDocs
#Region "Variables"
    ''' <summary>
    ''' Security level for the card, set once at load; 1 disables delete and rename here and makes
    ''' RowEnter leave the buttons unchanged.
    ''' </summary>
    Private CardSecurityLevel As Integer
#End Region

    Private Sub frLinkedDocs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'enable the form to be localized
            subGetLocaleLabel(Me)

            With dgDocVersions
                'clear the datagrid
                .Columns.Clear()

                Dim colVerID As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
                Dim colSubject As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
                Dim colFileExt As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
                Dim colFileName As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn


                ' VerID is stored as an Integer, so the descending sort below is numeric: version
                ' 10 sorts above 9, not below it as text would.
                .Columns.Insert(0, colVerID)
                .Columns(0).HeaderText = arCaptions(174)
                .Columns(0).SortMode = DataGridViewColumnSortMode.Automatic
                .Columns.Insert(1, colSubject)
                .Columns(1).HeaderText = arCaptions(148)
                .Columns.Insert(2, colFileExt)
                .Columns(2).HeaderText = ""
                .Columns.Insert(3, colFileName)
                ' This hidden column holds the FileName key used by every handler to look up
                ' objDocVersionsCollection.
                .Columns(3).HeaderText = "FileNmae"

                ' Adds Count empty rows up front; the loop then fills them by position in the
                ' collection's enumeration order.
                .Rows.Add(objDocVersionsCollection.Count)

                Dim i As Integer = 0
                Dim objDocVersion As DocVersion
                For Each objDocVersion In objDocVersionsCollection
                    .Rows(i).Cells(0).Value = CInt(objDocVersion.VerID.ToString)
                    .Rows(i).Cells(1).Value = objDocVersion.Subject.ToString
                    .Rows(i).Cells(2).Value = objDocVersion.FileExtension.ToString
                    .Rows(i).Cells(3).Value = objDocVersion.FileName.ToString
                    i = i + 1
                Next

                .Columns(0).Width = 20
                .Columns(2).Width = 20
                .ResumeLayout()

                .Columns(3).Visible = False

                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnHeadersDefaultCellStyle.BackColor = Color.LightBlue
                ' Sorting happens before fnCardSecurityLevel is called, so Rows(0) there is the
                ' highest version number.
                .Sort(.Columns(0), System.ComponentModel.ListSortDirection.Descending)
            End With

            CardSecurityLevel = fnCardSecurityLevel()

            ' Any level other than 1, including 0 for the "0000" employee, enables delete and
            ' rename; sign stays disabled in both cases.
            If CardSecurityLevel = 1 Then
                btDelete.Enabled = False
                btRename.Enabled = False
                btSend.Enabled = True
                btSign.Enabled = False
            Else
                btDelete.Enabled = True
                btRename.Enabled = True
                btSend.Enabled = True
                btSign.Enabled = False
            End If

            'subs position on screen 
            subGetPosition(Me)

        Catch exp As Exception
            MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        subSavePosition(Me)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Also wired to double-click on the grid; opens every selected version. Only Win32Exception is
    ''' caught here, so other errors are not shown in this handler.
    ''' </summary>
    Private Sub btOpenDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOpenDoc.Click, dgDocVersions.MouseDoubleClick
        Try
            Dim RowObj As DataGridViewRow
            For Each RowObj In dgDocVersions.SelectedRows
                Dim strFilePath As String
                Dim intDocType As Integer

                strFilePath = objDocVersionsCollection(RowObj.Cells(3).Value).FullPath
                intDocType = objDocVersionsCollection(RowObj.Cells(3).Value).DocType

                'subs open document or folder
                subOpenFile(strFilePath, intDocType)
            Next
        Catch exp As System.ComponentModel.Win32Exception
            MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        Cursor.Current = Cursors.WaitCursor
        ' Errors do not abort the loop; Err is cleared before Kill so Err.Number afterwards
        ' reflects only the delete of that one file.
        On Error Resume Next

        If fnMessageBox(fnGetMsg(17), "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            Dim Row As DataGridViewRow
            For Each Row In dgDocVersions.SelectedRows
                Dim strFilePath As String = objDocVersionsCollection(Row.Cells(3).Value).FullPath
                Dim VerID As Integer = objDocVersionsCollection(Row.Cells(3).Value).VerID
                ' The trace records the subject of version 0 together with the deleted row's own
                ' subject.
                Dim Subject As String = objDocVersionsCollection.verID(0).Subject
                Dim NewDocID As String = objDocVersionsCollection(Row.Cells(3).Value).Subject
                Dim DocType As Integer = objDocVersionsCollection(Row.Cells(3).Value).DocType
                ' Val takes the leading numeric part of FileName and gives 0 when there is none.
                Dim OldDocID As Integer = Val(objDocVersionsCollection(Row.Cells(3).Value).FileName)

                If VerID > 0 Then
                    Err.Clear()
                    Kill(strFilePath)
                    ' The row is removed and the trace written only when the file delete
                    ' succeeded; otherwise the error text is shown and the row stays.
                    If Err.Number = 0 Then
                        dgDocVersions.Rows.Remove(Row)
                        subAddTrace(OldDocID, DELETE_DOC, strFilePath, DocType, Subject, NewDocID, "", "Delete version")
                    Else
                        MessageBox.Show(Err.Description, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else

                    ' With a single row left, version 0 is the only copy and is kept; otherwise a
                    ' newer version is promoted into its place.
                    If dgDocVersions.Rows.Count = 1 Then
                        Dim strMsg As String = "Version 0 cannot be deleted. Delete it from the card."
                        MessageBox.Show(strMsg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        'assign the latest version to Zero version
                        fnCreateNewMainDoc(strFilePath)
                    End If
                    ' The library code is found from the folder holding the file, then the version
                    ' collection for the document is rebuilt from it.
                    Dim DocLibCode As String = objDocLibCollection.FullPath(System.IO.Path.GetDirectoryName(strFilePath)).Code
                    fnCreateLinkedDocsCollection(DocLibCode, OldDocID.ToString, DocType, NewDocID)

                    'refill the grid from the linked documents collection
                    Dim i As Integer = 0
                    With dgDocVersions
                        ' Unlike Load, this refill does not re-sort the grid.
                        .Rows.Clear()
                        .Rows.Add(objDocVersionsCollection.Count)

                        Dim objDocVersion As DocVersion
                        For Each objDocVersion In objDocVersionsCollection
                            .Rows(i).Cells(0).Value = CInt(objDocVersion.VerID.ToString)
                            .Rows(i).Cells(1).Value = objDocVersion.Subject.ToString
                            .Rows(i).Cells(2).Value = objDocVersion.FileExtension.ToString
                            .Rows(i).Cells(3).Value = objDocVersion.FileName.ToString
                            i = i + 1
                        Next
                    End With
                End If
            Next Row
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub subDeleteVer0()
        Dim NumVer As Integer = objDocVersionsCollection.Count
        Dim SelectedVer As Integer = dgDocVersions.SelectedRows.Count

        If NumVer = SelectedVer Then  'the user wants to delete everything
        End If
    End Sub

    Private Sub btRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRename.Click
        Try
            ' Acts only on the first selected row; with no selection SelectedRows(0) throws and
            ' the catch shows the message.
            Dim oldName As String = dgDocVersions.SelectedRows(0).Cells(1).Value
            Dim newName As String
            newName = InputBox(fnGetMsg(46), "CyraNia", oldName)

            ' InputBox returns an empty string on Cancel, so cancelling or clearing the box keeps
            ' the old name.
            If newName = "" Then
                newName = oldName
            End If
            dgDocVersions.SelectedRows(0).Cells(1).Value = newName

            'get the DocID
            Dim DocID As String = dgDocVersions.SelectedRows(0).Cells(3).Value

            'update the value in the collection
            subUpdateDocVersion(DocID, newName)

        Catch exp As Exception
            MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSend.Click
        Try
            'get doctype of selected doc
            Dim intDocType As Integer
            Dim strFilePath As String
            Dim docID As String

            If dgDocVersions.SelectedRows.Count = 0 Then
                Exit Sub
            End If

            ' Only the first selected row's DocType chooses how subject and recipients are built,
            ' even when several rows are selected.
            intDocType = objDocVersionsCollection(dgDocVersions.SelectedRows(0).Cells(3).Value).DocType

            Me.Cursor = Cursors.WaitCursor

            'load outlook app if not loaded
            fnLoadOutlook()

            'create outlook mail item
            Dim OutlookMail As Outlook.MailItem
            OutlookMail = oOutlook.CreateItem(Outlook.OlItemType.olMailItem)

            'set subject and addresses if card is letter
            Select Case intDocType
                Case 1
                    If fnIsFormOpen("frInLetter") Then
                        OutlookMail.Subject = frInLetter.txtSubject.Text
                        docID = frInLetter.txtID.Text
                    Else
                        docID = Val(dgDocVersions.SelectedRows(0).Cells(3).Value)
                        OutlookMail.Subject = fnLookup("subject", "[in letters]", "ID=" & docID.ToString)
                    End If
                Case 2
                    If fnIsFormOpen("frOutletter") Then
                        OutlookMail.Subject = frOutletter.txtSubject.Text
                        docID = frOutletter.txtID.Text
                    Else
                        docID = Val(dgDocVersions.SelectedRows(0).Cells(3).Value)
                        OutlookMail.Subject = fnLookup("reference", "[out letters]", "ID=" & docID.ToString)
                    End If
                    Dim objAddressee As Addressee
                    Dim strSendTo As String = ""
                    ' Joins non-empty addressee emails with a trailing separator, e.g. two
                    ' addressees with mail and one without give "one;two;".
                    For Each objAddressee In objAddresseeCollection
                        If objAddressee.Email <> "" Then
                            strSendTo = strSendTo & objAddressee.Email & ";"
                        End If
                    Next
                    OutlookMail.To = strSendTo
                Case 4
                    If fnIsFormOpen("frInternalDoc") Then
                        OutlookMail.Subject = frInternalDoc.txtSubject.Text
                        docID = frInternalDoc.txtID.Text
                    Else
                        docID = Val(dgDocVersions.SelectedRows(0).Cells(3).Value)
                        OutlookMail.Subject = fnLookup("reference", "[out letters nail]", "ID=" & docID.ToString)
                    End If
            End Select

            ' With one row selected, or no subject found, the version's own subject replaces the
            ' card subject.
            If dgDocVersions.SelectedRows.Count = 1 Or OutlookMail.Subject = vbNullString Then
                OutlookMail.Subject = objDocVersionsCollection(dgDocVersions.SelectedRows(0).Cells(3).Value).Subject
            End If

            'loop from selected documents to add to attachments
            Dim Row As DataGridViewRow
            Dim strTempDir As String
            Dim newFilePath As String
            Dim strNewFileName As String

            For Each Row In dgDocVersions.SelectedRows
                strFilePath = objDocVersionsCollection(Row.Cells(3).Value).FullPath
                ' Each attachment is named after its version subject, passed through
                ' fnCheckNewName, with the original file's extension kept.
                strNewFileName = fnCheckNewName(objDocVersionsCollection(Row.Cells(3).Value).Subject)
                strTempDir = My.Computer.FileSystem.SpecialDirectories.Temp
                newFilePath = IO.Path.Combine(strTempDir, strNewFileName & System.IO.Path.GetExtension(strFilePath))

                ' Overwrite is allowed so a leftover temp file with the same name does not stop
                ' the copy.
                IO.File.Copy(strFilePath, newFilePath, True)
                OutlookMail.Attachments.Add(newFilePath)
                ' Outlook stores the attachment content in the mail item, so the temporary copy
                ' can be deleted right after adding it.
                Kill(newFilePath)
            Next

            ' strFilePath holds the last file attached in the loop.
            subAddTrace(docID, SEND_EMAIL, strFilePath, intDocType, OutlookMail.Subject, "", "", "Email file")

            ' The mail is shown for the user to edit and send; nothing is sent here.
            OutlookMail.Display()
            Me.Cursor = Cursors.Default

        Catch exp As Exception
            MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub dgDocVersions_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDocVersions.RowEnter

        ' The label is cleared first so it stays empty when the details below cannot be read.
        lblLastModified.Text = ""

        ' For level 1 cards the buttons keep the state set at load.
        If CardSecurityLevel <> 1 Then

            If dgDocVersions.SelectedRows.Count > 1 Then
                btRename.Enabled = False
                btDelete.Enabled = False
                btSign.Enabled = False
            Else
                btRename.Enabled = True

                ' Missing or unreadable files are ignored; the label then stays empty.
                On Error Resume Next
                If dgDocVersions.SelectedRows.Count = 1 Then
                    Dim strFilePath As String
                    Dim fileLength As Long
                    Dim strLastModified As String
                    btDelete.Enabled = True
                    btRename.Enabled = True

                    ' Uses the entered row's index rather than the selection, since the row being
                    ' entered is the one whose details are wanted.
                    strFilePath = objDocVersionsCollection(dgDocVersions.Rows(e.RowIndex).Cells(3).Value).FullPath
                    fileLength = My.Computer.FileSystem.GetFileInfo(strFilePath).Length
                    ' hh is the 12-hour clock, so 14:05 is shown as 02:05.
                    strLastModified = Format(System.IO.File.GetLastWriteTime(strFilePath), "dd-MMM-yy  hh:mm").ToString

                    lblLastModified.Text = "Last modified   " & strLastModified & " - " & fnConvertBytes(fileLength)

                    subUpdateMirror(dgDocVersions, lblLastModified, RTL)
                End If
            End If
        End If
    End Sub

    Private Sub imgHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        Dim frmHelp As frHelp = New frHelp

        frmHelp.Owner = Me
        ' The global HelpForm carries this form's name to the help form before it is shown.
        HelpForm = Me.Name
        frmHelp.Show()
    End Sub

    ''' <summary>
    ''' The hand cursor marks the help image as clickable; MouseLeave restores the default.
    ''' </summary>
    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btSign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSign.Click

    End Sub

    ''' <summary>
    ''' Works out the user's rights for this card, checking in this order: the global VER flag, the
    ''' "0000" employee, a card-specific permission row, then the user's general security level.
    ''' </summary>
    Function fnCardSecurityLevel() As Integer
        On Error Resume Next
        Dim DocID As Integer
        Dim DocType As Integer
        Dim PermissionType As String

        ' Reads the card identity from the top grid row, so the grid must already be filled and
        ' sorted before this is called.
        DocID = Val(objDocVersionsCollection(dgDocVersions.Rows(0).Cells(3).Value).FileName)
        DocType = objDocVersionsCollection(dgDocVersions.Rows(0).Cells(3).Value).DocType

        ' VER = 0 forces level 1, which disables delete and rename.
        If VER = 0 Then
            Return 1
        End If

        If EmployeeID = "0000" Then
            Return 0
        End If

        ' Single quotes in EmployeeID are doubled so the value stays inside its quoted SQL
        ' literal.
        PermissionType = fnLookup("PermissionType", "tbDocPermissions", "DocID=" & DocID & " AND DocType=" & DocType & " AND EmployeeID ='" & Replace(EmployeeID, "'", "''") & "'")

        If PermissionType = "" Then  'There's no specific permission on this card, use the general one
            Return objUserAccounts.UserID(EmployeeID).SecurityLevel
        End If
        ' "-1" maps to level 2 and "0" to level 1. Any other value falls through and the function
        ' returns 1.
        If PermissionType = "-1" Then
            Return 2
        End If
        If PermissionType = "0" Then
            Return 1
        End If
        Return 1

    End Function

End Class
