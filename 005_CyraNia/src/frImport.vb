' Bulk-imports files from a source directory into a document library. Each imported file becomes a
' database card, which is a row in one of the letter tables filled with folder, writer,
' classification and keyword data. The file is then copied into the library folder under a name
' built from the new card ID. btSelectFolder fills lstFiles, and chkCabinet or chkFolder can
' create a target folder and write its path into txtFolder. btImport then runs either subImport
' for selected files or fnParseFolderTreePath for a whole tree. Both paths call fnNewCard, then
' subPopulateCard, then File.Copy and subAddToDocVersion, and they share txtSourceFolder.Text,
' txtFolder.Text and lstFiles.
Imports System.IO
Imports System.Data.SqlClient

Public Class frImport

    ''' <summary>
    ''' Me.Close raises FormClosing, whose handler also saves the position, so the position is
    ''' written there as well as here.
    ''' </summary>
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        'save form instance position
        subSavePosition(Me)

        'close current form: closed before it is disposed, which ends ShowDialog and enables the
        ' main window again (Mono leaves it disabled after a Dispose alone)
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds lstFiles in one of two formats, depending on chkSubDirectories. Flat mode lists
    ''' bare file names with multi-selection, for subImport. Tree mode lists full paths with a blank
    ''' entry between folders, because fnParseFolderTreePath and subImportSubFolderFiles find items
    ''' by full path. Only tree mode adds up sizes and counts here; in flat mode the total stays 0
    ''' until files are selected.
    ''' </summary>
    Private Sub btSelectFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelectFolder.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim FolderPath As String = ""
            Dim totalByteCount As Long = 0
            Dim totalFiles As Integer = 0

            'select directory
            With FolderBrowserDialog
                .Description = fnGetMsg(32)
                ' The dialog opens at the last folder used, which is read from the registry
                ' setting, or at "C:\" on first use.
                .SelectedPath = GetSetting("cyrania14", "defaults", "BulkImportPath", "C:\")
                If .ShowDialog = DialogResult.OK Then
                    FolderPath = .SelectedPath
                    txtSourceFolder.Text = FolderPath
                Else
                    ' When the dialog is cancelled, the folder already in txtSourceFolder is
                    ' listed again; if that text is empty, the list is left untouched.
                    FolderPath = txtSourceFolder.Text
                End If
            End With

            lblRequiredSpace.Text = " "

            'save source path
            If FolderPath <> "" Then SaveSetting("cyrania14", "defaults", "BulkImportPath", FolderPath)

            'provide array of directory filenames
            If FolderPath <> "" Then

                lstFiles.Items.Clear() 'clear current list of filenames

                'place file names into listbox (don't add root path)
                If chkSubDirectories.Checked = False Then

                    ' Only the name part is listed. lstFiles_SelectedIndexChanged and subImport
                    ' rebuild the full path by joining these names to txtSourceFolder.Text.
                    Dim arFiles() As String = IO.Directory.GetFiles(FolderPath)
                    For Each FileName In arFiles
                        FileName = IO.Path.GetFileName(FileName)
                        lstFiles.Items.Add(FileName)
                    Next

                    ' Several files can be chosen, and subImport imports exactly the selected
                    ' ones.
                    lstFiles.SelectionMode = SelectionMode.MultiExtended

                Else
                    Dim arFiles() As String = IO.Directory.GetFiles(FolderPath)
                    ' AllDirectories returns every nested folder at any depth, so each folder's
                    ' files are read once in the loop below; the root's own files come from the
                    ' GetFiles call above.
                    Dim arFolders() As String = IO.Directory.GetDirectories(FolderPath, "*", IO.SearchOption.AllDirectories)

                    For Each FileName In arFiles
                        ' Full paths are kept in tree mode because the importer selects and
                        ' removes list items by the string returned from GetFullPath.
                        lstFiles.Items.Add(FileName)
                        totalByteCount = totalByteCount + FileLen(FileName)
                        totalFiles += 1
                    Next

                    For Each subFolder As String In arFolders
                        arFiles = IO.Directory.GetFiles(subFolder)
                        ' A whitespace-only entry separates the groups visually; it is never a
                        ' file, so no import step matches it.
                        lstFiles.Items.Add("      ")

                        For Each FileName In arFiles
                            lstFiles.Items.Add(FileName)
                            totalByteCount = totalByteCount + FileLen(FileName)
                            totalFiles += 1
                        Next
                    Next

                    ' In tree mode the whole tree is imported whatever is selected, so single
                    ' selection only highlights the file being processed by
                    ' subImportSubFolderFiles.
                    lstFiles.SelectionMode = SelectionMode.One

                End If

            End If

            ' The byte total is divided by 1000 and rounded to a whole number. For example,
            ' 1,536,000 bytes in 12 files shows 1536 KB and "(#12)".
            lblRequiredSpace.Text = arCaptions(274) & " = " & Format(CInt(totalByteCount / 1000), "#,0.") & " KB" & "  (#" & totalFiles.ToString & ")"
            lstFiles.ResumeLayout()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' An exception from GetFiles or FileLen, for example a missing or unreadable folder,
            ' stops the listing midway; the list keeps the entries added so far.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub frImport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'save form instance position
        subSavePosition(Me)

    End Sub

    ''' <summary>
    ''' Fills the combos from the global collections, applies localized captions and the saved
    ''' position, and sets the defaults that btImport later checks.
    ''' </summary>
    Private Sub frImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objUserAccount As UserAccount
        Dim objSection As Section

        'set localized labels and captions
        subGetLocaleLabel(Me)
        subGetLocalePanelLabel(Panel1)

        'set form position
        subGetPosition(Me)

        'set flow direction for list
        If RTL = True Then lstFiles.RightToLeft = Windows.Forms.RightToLeft.No

        ActiveCard = 8
        ProgressBar.Visible = False

        'get doc libraries
        subDocLibraries(cmbDocLib)

        'get users
        For Each objUserAccount In objUserAccounts
            ' Only active accounts can be chosen as writer; subPopulateCard looks the writer up
            ' again by this full name.
            If objUserAccount.Active = True Then
                cmbWriter.Items.Add(objUserAccount.FullName)
            End If
        Next

        'populate doc type combo, and set default
        With cmbDocType
            ' The three captions map to document types 1, 2 and 4 in subImport's Select Case, so
            ' the default arCaptions(3) means type 4.
            .Items.AddRange(New Object() {arCaptions(1), arCaptions(2), arCaptions(3)})
            .Text = arCaptions(3) '"Out letters nail"
        End With

        'get workgroups
        If VER = 3 Then
            ' When VER is 3, every section with a positive ID is a choice. Otherwise only section
            ' 1 is added and the workgroup controls are hidden, which matches the fixed section 1
            ' used by fnNewCard and the checkbox handlers.
            For Each objSection In objSectionCollection
                If objSection.ID > 0 Then
                    cmbWorkgroup.Items.Add(objSection.Name)
                End If
            Next
        Else
            For Each objSection In objSectionCollection
                If objSection.ID = 1 Then
                    cmbWorkgroup.Items.Add(objSection.Name)
                End If
            Next
            cmbWorkgroup.Visible = False
            lblWorkgroup.Visible = False
        End If

        ' The section stored under key "1" is preselected, so a section name is present even when
        ' the combo is hidden.
        cmbWorkgroup.Text = objSectionCollection("1").Name

        'localize file location labels
        lblRequiredSpace.Text = " "
        lblFreeSpace.Text = ""

        'localize import target info labels
        With Me
            fnMirrorCtrl(.Panel1, .chkCabinet, RTL)
            fnMirrorCtrl(.Panel1, .chkFolder, RTL)
            fnMirrorCtrl(.Panel1, .cmbCabinet, RTL)
            fnMirrorCtrl(.Panel1, .txtFolder, RTL)
            fnMirrorCtrl(.Panel1, .lblCabinet, RTL)
            fnMirrorCtrl(.Panel1, .lblFolder, RTL)
            fnMirrorCtrl(.Panel1, .btFolders, RTL)
        End With

    End Sub

    Private Sub btFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFolders.Click
        subStartForm(frFoldersSelect, Me, True)
    End Sub

    ''' <summary>
    ''' Creates a folder named after the last segment of the source path directly under the chosen
    ''' cabinet, and makes it the import target. For example, cabinet "Legal" and source
    ''' "D:\Scans\Reports" give "Legal / Reports". While this box is checked, chkFolder is disabled,
    ''' so only one of the two creation modes can be active.
    ''' </summary>
    Private Sub chkCabinet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCabinet.CheckedChanged
        If cmbCabinet.Text = "" AndAlso chkCabinet.Checked = True Then
            ' Unchecking from inside the handler raises CheckedChanged again; that second pass
            ' takes the Else branch and re-enables chkFolder. The same happens at each uncheck
            ' below.
            chkCabinet.Checked = False
            Exit Sub
        End If

        If chkCabinet.Checked = True Then
            Dim myParentFolder As String
            Dim myTargetFolder As String
            Dim mySection As Integer
            Dim myMessage As String

            chkFolder.Enabled = False

            ' An empty segment, which comes from an empty source text or one ending in a
            ' separator, cannot name a folder, so the check is undone.
            myParentFolder = fnParsePath(txtSourceFolder.Text)
            If myParentFolder = "" Then
                chkCabinet.Checked = False
                Exit Sub
            End If
            myTargetFolder = cmbCabinet.Text & " / " & myParentFolder

            myMessage = fnGetMsg(33) & vbCrLf & myTargetFolder

            If fnMessageBox(myMessage, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                If VER = 3 Then
                    mySection = objSectionCollection.SectionName(cmbWorkgroup.Text).ID
                Else
                    mySection = 1
                End If

                ' txtFolder changes only when fnAddNewFolder reports success; on failure the
                ' previous target stays, but the box remains checked.
                If fnAddNewFolder(cmbCabinet.Text, myTargetFolder, myTargetFolder, mySection, True, connStr) Then
                    txtFolder.Text = myTargetFolder
                End If
            Else
                chkCabinet.Checked = False
                Exit Sub
            End If

        Else
            chkFolder.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Reads txtSourceFolder.Text, splits it on the directory separator and returns the last piece.
    ''' "D:\Scans\Reports" gives "Reports". An empty text splits into one empty element and gives ""
    ''' rather than failing.
    ''' </summary>
    Private Function fnParsePath(ByVal strFullPath As String) As String
        Dim arStr() As String
        Dim iCount As Integer

        arStr = Split(txtSourceFolder.Text, IO.Path.DirectorySeparatorChar)
        iCount = arStr.Length
        Return arStr(iCount - 1)
    End Function

    ''' <summary>
    ''' Imports a whole directory tree. A folder for the source root is created under txtFolder, and
    ''' the root files go into it. Then each subdirectory's path relative to the source's parent is
    ''' turned into a " / " separated folder path under strTargetFolder. Each folder is added before
    ''' its files are imported, because subPopulateCard looks the folder up by that full path.
    ''' </summary>
    Private Function fnParseFolderTreePath(ByVal strFullPath As String, ByVal strTargetFolder As String) As String
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim arSubFolders() As String
            Dim mySection As Integer
            If VER = 3 Then
                mySection = objSectionCollection.SectionName(cmbWorkgroup.Text).ID
            Else
                mySection = 1
            End If

            'add root folder from full path
            Dim arStr() As String
            Dim iCount As Integer
            Dim myFolder As String

            arStr = Split(txtSourceFolder.Text, IO.Path.DirectorySeparatorChar)
            iCount = arStr.Length
            ' The root folder is named like fnParsePath's result: target "Legal" and source
            ' "D:\Scans\Reports" give "Legal / Reports".
            myFolder = txtFolder.Text & " / " & arStr(iCount - 1)
            fnAddNewFolder(cmbCabinet.Text, myFolder, "-", mySection, True, connStr)

            'import root folder files
            Dim arFiles As String() = IO.Directory.GetFiles(txtSourceFolder.Text)
            Dim FileName As String
            Dim myParent As String

            For Each FileName In arFiles
                ' GetFullPath produces the same full-path form that btSelectFolder listed, so
                ' Remove finds the entry; Remove does nothing when no item matches.
                FileName = IO.Path.GetFullPath(FileName)
                subImportSubFolderFiles(FileName, myFolder)
                lstFiles.Items.Remove(FileName)
            Next

            'set parent path
            myParent = IO.Directory.GetParent(txtSourceFolder.Text).ToString()

            'add and import subdirectories
            arSubFolders = IO.Directory.GetDirectories(txtSourceFolder.Text, "*", IO.SearchOption.AllDirectories)

            ' For source "D:\Scans\Reports" and subfolder "D:\Scans\Reports\Q1", removing the
            ' parent leaves "\Reports\Q1", which becomes " / Reports / Q1". The first "/" is at
            ' position 2, so the target is simply prefixed: "Legal / Reports / Q1".
            For Each Folder In arSubFolders
                myFolder = Replace(Folder, myParent, "")
                myFolder = Replace(myFolder, IO.Path.DirectorySeparatorChar, " / ")

                ' When the parent is a drive root such as "D:\", no leading separator remains:
                ' "Reports\Q1" becomes "Reports / Q1", with "/" at position 9, so " / " is
                ' inserted after the target to keep the same shape.
                If InStr(myFolder, "/") > 2 Then
                    myFolder = strTargetFolder & " / " & myFolder
                Else
                    myFolder = strTargetFolder & myFolder
                End If

                fnAddNewFolder(cmbCabinet.Text, myFolder, "-", mySection, True, connStr)

                'then import the files from each added subdirectory into the corresponding doc folder
                arFiles = IO.Directory.GetFiles(Folder)

                For Each FileName In arFiles
                    FileName = IO.Path.GetFullPath(FileName)
                    subImportSubFolderFiles(FileName, myFolder)
                    lstFiles.Items.Remove(FileName)
                Next

            Next

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' An exception stops the rest of the tree. Files imported before it keep their cards
            ' and copies and are already gone from the list.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Imports one file in tree mode with a fixed document type 4 and abbreviation "M". cmbDocType
    ''' is disabled in that mode, so its value is not used. A failure in IndexOf lookup, card update
    ''' or copy propagates to the Try in fnParseFolderTreePath.
    ''' </summary>
    Private Sub subImportSubFolderFiles(ByVal strFileNameFullPath As String, ByVal strTargetFolder As String)
        ' IndexOf returns -1 when the path is not listed, and SetSelected then throws, which ends
        ' the tree import.
        lstFiles.SetSelected(lstFiles.Items.IndexOf(strFileNameFullPath), True)

        Dim arDocTypeAbb As String = "M"
        Dim FileNewName As String
        Dim myDocType As Integer = 4
        Dim mySubject As String = "NA"
        Dim myFileDateTime As Date
        Dim myLibPath As String = objDocLibCollection.LibName(cmbDocLib.Text).FullPath
        Dim NewCardID As Integer
        Dim myFileNamePrefix As String

        Me.Cursor = Cursors.WaitCursor

        'create new card
        NewCardID = fnNewCard(myDocType)
        ' fnNewCard returns 0 after it has shown its own error, so the file is skipped without
        ' being copied.
        If NewCardID = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'populate card
        myFileDateTime = FileDateTime(strFileNameFullPath)
        mySubject = IO.Path.GetFileNameWithoutExtension(strFileNameFullPath)

        subPopulateCard(strTargetFolder, NewCardID, myDocType, mySubject, myFileDateTime)

        'create filename 
        myFileNamePrefix = NewCardID & arDocTypeAbb

        'add file extension to numeric name
        FileNewName = myFileNamePrefix & IO.Path.GetExtension(strFileNameFullPath)

        'copy file to library
        File.Copy(strFileNameFullPath, IO.Path.Combine(myLibPath, FileNewName))
        subAddToDocVersion(FileNewName, mySubject, myDocType, "Import", modTraceLog.BULK_IMPORT)

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' A target folder belongs to one cabinet, so picking another cabinet clears it.
    ''' </summary>
    Private Sub cmbCabinet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCabinet.SelectedIndexChanged
        txtFolder.Text = ""
    End Sub

    ''' <summary>
    ''' Shows the size of the selected files in flat mode. In tree mode selection only marks
    ''' progress, so no size is computed.
    ''' </summary>
    Private Sub lstFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFiles.SelectedIndexChanged
        If chkSubDirectories.Checked = True Then Exit Sub

        Dim byteCount As Long
        Dim FileName As String
        Dim item

        Try
            byteCount = 0
            For Each item In lstFiles.SelectedItems
                FileName = item
                ' The full path is rebuilt with "\" because flat mode lists bare names. The Exists
                ' check skips entries that are not files, adding 0 for them.
                FileName = txtSourceFolder.Text & "\" & FileName

                If IO.File.Exists(FileName) Then
                    byteCount = byteCount + FileLen(FileName)
                End If
            Next

            lblRequiredSpace.Text = arCaptions(274) & " = " & Format(CInt(byteCount / 1000), "#,0.") & " KB"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the free space on the drive that holds the chosen library, or warns when the library
    ''' folder does not exist.
    ''' </summary>
    Private Sub cmbDocLib_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocLib.SelectedValueChanged
        Dim myPath As String
        Dim myBytes As Long
        Dim myMessage As String

        myPath = objDocLibCollection.LibName(cmbDocLib.Text).FullPath

        ' On Error Resume Next applies from here on. A failing GetDriveInfo only sets Err, which
        ' the check below turns into "NA"; a failing lookup on the line above is not covered.
        On Error Resume Next

        'set bytes left on target drive
        If fnDirectoryExist(myPath) Then
            'set bytes left on target drive
            myBytes = My.Computer.FileSystem.GetDriveInfo(System.IO.Path.GetPathRoot(myPath)).AvailableFreeSpace

            If Err.Number = 0 Then
                ' CLng is used because free space in KB can exceed the Integer range. For example,
                ' 52,428,800,000 bytes gives 52,428,800 KB.
                lblFreeSpace.Text = arCaptions(273) & " = " & Format(CLng(myBytes / 1000), "#,0.") & " KB"
            Else
                lblFreeSpace.Text = arCaptions(273) & " = NA"
            End If

        Else
            lblFreeSpace.Text = ""
            myMessage = fnGetMsg(34)
            fnMessageBox(myMessage, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

        End If
    End Sub

    ''' <summary>
    ''' Mirrors chkCabinet but nests the new folder under the current txtFolder path instead of the
    ''' cabinet. For example, "Legal / Contracts" and source "...\Reports" give "Legal / Contracts /
    ''' Reports". txtFolder then holds the new path, so checking again nests one more level.
    ''' </summary>
    Private Sub chkFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFolder.CheckedChanged

        If txtFolder.Text = "" AndAlso chkFolder.Checked = True Then
            chkFolder.Checked = False
            Exit Sub
        End If

        If chkFolder.Checked = True Then
            Dim myParentFolder As String
            Dim myTargetFolder As String
            Dim mySection As Integer
            Dim myMessage As String

            chkCabinet.Enabled = False

            myParentFolder = fnParsePath(txtSourceFolder.Text)
            If myParentFolder = "" Then
                chkFolder.Checked = False
                Exit Sub
            End If

            myTargetFolder = txtFolder.Text & " / " & myParentFolder

            myMessage = fnGetMsg(33) & vbCrLf & myTargetFolder

            If fnMessageBox(myMessage, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                If VER = 3 Then
                    mySection = objSectionCollection.SectionName(cmbWorkgroup.Text).ID
                Else
                    mySection = 1
                End If

                If fnAddNewFolder(cmbCabinet.Text, myTargetFolder, myTargetFolder, mySection, True, connStr) Then
                    txtFolder.Text = myTargetFolder
                End If
            Else
                chkFolder.Checked = False
                Exit Sub
            End If

        Else
            chkCabinet.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' fnCheckParentDir rejects an empty source path and a drive root, since neither has a parent
    ''' directory. Tree mode does not need a writer or a selection, because the whole tree is
    ''' imported with a fixed document type. Flat mode needs both.
    ''' </summary>
    Private Sub btImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImport.Click

        If fnCheckParentDir(txtSourceFolder.Text) = False Then Exit Sub

        If chkSubDirectories.Checked = True Then

            If txtSourceFolder.Text = "" Or cmbDocLib.Text = "" Or txtFolder.Text = "" Or cmbDocType.Text = "" Then
                Dim myMessage = fnGetMsg(35)
                fnMessageBox(myMessage, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Else
                fnParseFolderTreePath(txtSourceFolder.Text, txtFolder.Text)
            End If

        Else

            If txtSourceFolder.Text = "" Or cmbDocLib.Text = "" Or txtFolder.Text = "" Or cmbDocType.Text = "" Or cmbWriter.Text = "" Or lstFiles.SelectedItems.Count = 0 Then
                Dim myMessage = fnGetMsg(35)
                fnMessageBox(myMessage, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Else
                subImport(txtSourceFolder.Text, txtFolder.Text)
            End If

        End If

    End Sub

    ''' <summary>
    ''' With On Error Resume Next a failing statement is skipped and the loop carries on with the
    ''' next one; a file that is not copied is reported and stays in the list, and a card that
    ''' cannot be created ends the import.
    ''' </summary>
    Private Sub subImport(ByVal strSourcePath As String, ByVal strTargetFolder As String) 'copy selected file(s) into selected doclib
        On Error Resume Next

        Dim myLib As DocLib
        Dim myPath As String
        Dim myMessage As String

        ' Reads the library path once; every copy below goes into this folder.
        myLib = objDocLibCollection.LibName(cmbDocLib.Text)
        myPath = myLib.FullPath

        If fnDirectoryExist(myPath) = False Then
            myMessage = fnGetMsg(34)
            fnMessageBox(myMessage, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            cmbDocLib.SelectAll()
            Exit Sub
        End If

        Dim myDocType As Integer
        Dim myAbb As String

        'set doc type ID and file name abbreviation
        Select Case cmbDocType.Text
            Case arCaptions(1) 'In letters
                myDocType = 1
                myAbb = "RR"
            Case arCaptions(2) 'out letters
                myDocType = 2
                myAbb = "R"
            Case arCaptions(3) 'out letters nail
                myDocType = 4
                myAbb = "M"
        End Select

        Me.Cursor = Cursors.WaitCursor
        Dim NewCardID As Integer
        Dim FileNewName As String
        Dim FileName As String
        Dim myFileDate As Date
        Dim mySubject As String
        Dim myDocCount As Integer
        Dim iCount As Integer
        Dim arFileNames() As String

        ' The selected names are copied into an array first because items are removed from
        ' lstFiles during the loops, which would change SelectedItems while it is being read.
        myDocCount = lstFiles.SelectedItems.Count
        ReDim arFileNames(myDocCount - 1)
        ProgressBar.Maximum = myDocCount
        ProgressBar.Minimum = 0
        ProgressBar.Increment(1)
        ProgressBar.Visible = True
        iCount = 0

        For Each myFile In lstFiles.SelectedItems 'add selected files in full into a temp list
            FileName = myFile
            arFileNames(iCount) = FileName 'populate target file list array
            iCount = iCount + 1
        Next

        lstFiles.SuspendLayout()

        'copy file(s) into library and populate card(s)
        Dim myFileNamePrefix As String

        ' Single-card mode creates one card, taking its subject and date from the first selected
        ' file, and attaches every file to it. For card 1234 of type "R", the files become
        ' "1234R.pdf", "1234RT1.jpg", "1234RT2.docx", and so on.
        If chkSinglecard.Checked = True Then 'add as attachements to same card

            'create new card
            NewCardID = fnNewCard(myDocType)
            If NewCardID = 0 Then
                ProgressBar.Visible = False
                lstFiles.ResumeLayout()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'populate card
            myFileDate = FileDateTime(IO.Path.Combine(strSourcePath, (arFileNames(0))))
            mySubject = IO.Path.GetFileNameWithoutExtension(arFileNames(0))

            subPopulateCard(strTargetFolder, NewCardID, myDocType, mySubject, myFileDate)

            For i = 0 To myDocCount - 1 'populate list for filecopy function and update doc version table

                'prepare filename 
                If i = 0 Then
                    myFileNamePrefix = NewCardID & myAbb
                Else
                    myFileNamePrefix = NewCardID & myAbb & "T" & i
                End If

                'add file extension to numeric name
                FileNewName = myFileNamePrefix & IO.Path.GetExtension(arFileNames(i))

                'copy file to library
                Err.Clear()
                File.Copy(IO.Path.Combine(strSourcePath, (arFileNames(i))), IO.Path.Combine(myPath, FileNewName))
                If Err.Number = 0 Then
                    subAddToDocVersion(FileNewName, IO.Path.GetFileNameWithoutExtension(arFileNames(i)), myDocType, "Import", modTraceLog.BULK_IMPORT)

                    lstFiles.Items.Remove(arFileNames(i))
                Else
                    MessageBox.Show(Err.Description, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ProgressBar.Value = i + 1
            Next

        Else
            ' One card per file: each gets its own subject, date and file name of the form ID plus
            ' abbreviation plus extension.
            For i = 0 To myDocCount - 1
                'create new card
                NewCardID = fnNewCard(myDocType)
                If NewCardID = 0 Then Exit For

                'populate card
                myFileDate = FileDateTime(IO.Path.Combine(strSourcePath, (arFileNames(i))))
                mySubject = IO.Path.GetFileNameWithoutExtension(arFileNames(i))

                subPopulateCard(strTargetFolder, NewCardID, myDocType, mySubject, myFileDate)

                'prepare filename 
                myFileNamePrefix = NewCardID & myAbb

                'add file extension to numeric name
                FileNewName = myFileNamePrefix & IO.Path.GetExtension(arFileNames(i))

                'copy file to library
                Err.Clear()
                File.Copy(IO.Path.Combine(strSourcePath, (arFileNames(i))), IO.Path.Combine(myPath, FileNewName))
                If Err.Number = 0 Then
                    subAddToDocVersion(FileNewName, mySubject, myDocType, "Import", modTraceLog.BULK_IMPORT)

                    lstFiles.Items.Remove(arFileNames(i))
                Else
                    MessageBox.Show(Err.Description, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' The bar's maximum is the number of selected files, so the value counts files
                ' processed, whether or not they were copied.
                ProgressBar.Value = i + 1
            Next

        End If

        ProgressBar.Visible = False
        lstFiles.ResumeLayout()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Inserts an empty row with the current date and the chosen section into the table for
    ''' DocType, then returns its ID. subDocTypeValues must run first because it sets the
    ''' dpTABLE_NAME and dpDate values read right after it. If anything throws, the error is shown
    ''' and the function returns 0, which every caller treats as failure.
    ''' </summary>
    Private Function fnNewCard(ByVal DocType As Integer) As Integer
        Try
            Dim myConnect As SqlConnection
            Dim myCommand As SqlCommand
            Dim tableName As String
            Dim mySQL As String
            Dim myCard As Integer
            Dim mySection As Integer
            Dim mySec As Section

            myConnect = New SqlConnection(connStr)

            'set section
            If VER = 3 Then
                mySec = objSectionCollection.SectionName(cmbWorkgroup.Text)
                mySection = mySec.ID
            Else
                mySection = 1
            End If

            'set values
            subDocTypeValues(DocType)
            tableName = dpTABLE_NAME

            mySQL = "INSERT INTO " & tableName & "(" & dpDate & ",section)  VALUES (getdate(), " & mySection & "); SELECT ID FROM " & tableName & " WHERE ID=@@IDENTITY"
            myCommand = New SqlCommand(mySQL, myConnect)

            myConnect.Open() ' Open the connection.
            Try
                ' ExecuteScalar returns the ID of the new row, and the Finally block closes the
                ' connection even when the statement fails.
                myCard = myCommand.ExecuteScalar 'add card and get card ID
            Finally
                myConnect.Close()
            End Try

            'add security (modSecurity)
            subAddSecurityToNewCard(myCard, DocType)

            'pass back card ID
            Return myCard

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Fills a new card with the import's metadata, runs one UPDATE per card, then adds keyword
    ''' rows. Each document type writes different columns: type 1 stores the writer's full name
    ''' text, while types 2 and 4 store the user's ID. All twelve parameters are always added, and
    ''' each statement uses only the names it contains.
    ''' </summary>
    Private Sub subPopulateCard(ByVal strTargetFolder As String, ByVal ID As Integer, ByVal DocType As Integer, ByVal strSubject As String, ByVal DocDate As Date)
        Dim mySQL As String
        Dim myCommand As SqlCommand
        Dim myConnect As SqlConnection
        myConnect = New SqlConnection(connStr)

        Dim myUser As UserAccount

        'update values, userID must be Real User to get personal views
        On Error Resume Next 'user has no admeg in Users table 
        Beep()

        Dim DocSubDate As String
        Dim DocSendDate As String
        Dim DocNumber As String
        Dim DocWriter As String
        Dim DocSubject As String
        Dim DocProject, DocClassification As String
        Dim TblName As String
        Dim DocCC As String
        Dim DocLib As String
        Dim DocCreatedBy, DocCreatedDate As String
        Dim folder As Folders
        Dim FolderId As Integer

        With Me
            Select Case DocType
                Case 1 'in
                    TblName = "[in letters]"
                    DocWriter = .cmbWriter.Text

                    DocSubject = strSubject
                    DocProject = strTargetFolder
                    ' The folder is found by the full " / " path built by the folder handlers or
                    ' the tree import. If it is not found, FolderId stays 0.
                    folder = objFolderCollection.FullPath(DocProject)
                    FolderId = folder.FolderID
                    DocClassification = GetSetting("cyrania14", "defaults", "ClassificationIn", "NA")

                    DocNumber = "Import"
                    DocCC = "Import"
                    ' DateValue drops the time part, and dates are stored as "yyyy-MM-dd" text.
                    DocSubDate = Format(DateValue(DocDate), "yyyy-MM-dd")
                    DocSendDate = Format(DateValue(Now), "yyyy-MM-dd")
                    DocCreatedBy = "Archived"
                    DocCreatedDate = Format(DateValue(Now), "yyyy-MM-dd")
                    DocLib = objDocLibCollection.LibName(.cmbDocLib.Text).Code


                    mySQL = "UPDATE " & TblName & " SET [letter date]=@SubDate,[sending date]=@SendDate, writer=@Writer,Subject=@Subject,[File]=@Project,FolderID=@FolderID,classification=@Classification,LibCode=@LibCode,comments=@Comments,[reference]=@Number,[care of]=@CreatedBy,[care of date]=@CreatedDate WHERE ID = " & ID

                Case 2 'out
                    TblName = "[out letters]"
                    myUser = objUserAccounts.UserFullName(.cmbWriter.Text)
                    DocWriter = myUser.ID

                    DocSubject = strSubject
                    DocProject = strTargetFolder
                    folder = objFolderCollection.FullPath(DocProject)
                    FolderId = folder.FolderID
                    DocClassification = GetSetting("cyrania14", "defaults", "ClassificationOut", "NA")

                    DocNumber = "Import"
                    DocCC = "Import"
                    DocSubDate = Format(DateValue(DocDate), "yyyy-MM-dd")
                    DocLib = objDocLibCollection.LibName(.cmbDocLib.Text).Code

                    mySQL = "UPDATE " & TblName & " SET [date]=@SubDate, writer=@Writer,reference=@Subject,Project=@Project,FolderID=@FolderID,classification=@Classification,LibCode=@LibCode,comments=@Comments,[file]=@Number WHERE ID = " & ID
                    ' Out letters also get an addressee row holding "Import", in the same batch as
                    ' the update.
                    mySQL = mySQL & "; INSERT INTO addressee(LetterID,addressee) VALUES('" & ID & "','Import');"

                Case 4 'out nail
                    TblName = "[out letters nail]"
                    myUser = objUserAccounts.UserFullName(.cmbWriter.Text)
                    DocWriter = myUser.ID

                    DocSubject = strSubject
                    DocProject = strTargetFolder
                    folder = objFolderCollection.FullPath(DocProject)
                    FolderId = folder.FolderID
                    DocClassification = GetSetting("cyrania14", "defaults", "ClassificationInt", "NA")

                    DocNumber = "Import"
                    DocCC = "Import"
                    DocSubDate = Format(DateValue(DocDate), "yyyy-MM-dd")
                    DocLib = objDocLibCollection.LibName(.cmbDocLib.Text).Code

                    mySQL = "UPDATE " & TblName & " SET [date]=@SubDate, writer=@Writer,reference=@Subject,Project=@Project,FolderID=@FolderID,classification=@Classification,LibCode=@LibCode,comments=@Comments,[file]=@Number WHERE ID = " & ID

            End Select
        End With

        myConnect.Open()
        myCommand = New SqlCommand(mySQL, myConnect)
        With myCommand.Parameters
            .AddWithValue("@SubDate", If(DocSubDate, ""))
            .AddWithValue("@SendDate", If(DocSendDate, ""))
            .AddWithValue("@Writer", If(DocWriter, ""))
            .AddWithValue("@Subject", If(DocSubject, ""))
            .AddWithValue("@Project", If(DocProject, ""))
            .AddWithValue("@FolderID", FolderId)
            .AddWithValue("@Classification", If(DocClassification, ""))
            .AddWithValue("@LibCode", If(DocLib, ""))
            .AddWithValue("@Comments", If(DocCC, ""))
            .AddWithValue("@Number", If(DocNumber, ""))
            .AddWithValue("@CreatedBy", If(DocCreatedBy, ""))
            .AddWithValue("@CreatedDate", If(DocCreatedDate, ""))
        End With
        myCommand.ExecuteNonQuery()

        ' Every ID in arKeywordID is attached, so all cards of one import get the same keyword
        ' set.
        For Each KeywordID In arKeywordID
            mySQL = "INSERT INTO tbDocKeywords(DocID,DocType,DocKeywordID) VALUES(" & ID & "," & DocType & "," & KeywordID & ")"
            myCommand = New SqlCommand(mySQL, myConnect)
            myCommand.ExecuteNonQuery()
        Next

        subAddParsedKeywords(ID, DocType, fnParseKeywords(ID, DocType))

        myConnect.Close()

    End Sub

    Private Sub btKeywords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btKeywords.Click
        subStartForm(frKeywordsSelect, Me, True)
    End Sub

    Private Sub imgHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        Dim myHelp As New frHelp
        myHelp.Owner = Me
        ' HelpForm is set before Show so the help window knows which form opened it.
        HelpForm = Me.Name
        myHelp.Show()
    End Sub

    Private Sub imgHelp_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' When VER is 3, cabinets are limited to file categories that have folders in the chosen
    ''' section, and the cabinet and folder are cleared because they belonged to the previous
    ''' section. Otherwise all categories are listed.
    ''' </summary>
    Private Sub cmbWorkgroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWorkgroup.SelectedIndexChanged
        Dim SecID As Integer = objSectionCollection.SectionName(cmbWorkgroup.Text).ID
        Dim mySQL As String

        If VER = 3 Then
            'get folders to work with
            mySQL = "SELECT distinct FileCategoryID FROM [Files]  WHERE SectionID=" & SecID

            'clear workgroup related controls
            cmbCabinet.Text = ""
            txtFolder.Text = ""

        Else
            mySQL = "SELECT FileCategoryID FROM FilesCategory"
        End If

        'populate folder combo
        subPopulateCombo(cmbCabinet, mySQL, connStr, "FileCategoryID")

    End Sub

    ''' <summary>
    ''' Tree mode fixes the document type and builds target folders itself, so the type,
    ''' single-card, cabinet and folder-creation controls are disabled. PerformClick reopens the
    ''' folder dialog so lstFiles is rebuilt in the format the new mode expects, either bare names
    ''' or full paths.
    ''' </summary>
    Private Sub chkSubDirectories_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubDirectories.CheckedChanged
        If chkSubDirectories.Checked = True Then
            chkCabinet.Enabled = False
            chkFolder.Enabled = False
            cmbDocType.Enabled = False
            chkSinglecard.Enabled = False
            lblFileList.Visible = False
            cmbCabinet.Enabled = False
        Else
            chkCabinet.Enabled = True
            chkFolder.Enabled = True
            cmbDocType.Enabled = True
            chkSinglecard.Enabled = True
            lblFileList.Visible = True
            cmbCabinet.Enabled = True
        End If

        btSelectFolder.PerformClick()
    End Sub

    ''' <summary>
    ''' Returns False with a message when the path has no parent. An empty string makes GetParent
    ''' throw, and a drive root makes it return Nothing, so ToString throws.
    ''' </summary>
    Private Function fnCheckParentDir(ByVal Path As String) As Boolean
        Try
            Dim myParent As String = IO.Directory.GetParent(Path).ToString()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Dim FF() As String
End Class
