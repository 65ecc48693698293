''' <summary>
''' Applies one bulk operation to the records selected in the grid of frFoldersSearch, with a
''' separate button for each. The buttons move, copy, share into or unshare from a folder, move
''' documents to another document library, delete records, or reassign records to a folder shared
''' with a workgroup. Every handler reads the record ID from cell 0 and the document type code from
''' cell 7 of each selected row. It asks for confirmation through fnMessageBox, then walks the rows,
''' advancing the shared ProgressBar, and reports a count. The folder actions find their target by
''' passing a tree node's FullPath to objFolderCollection.FullPath, so they depend on the " / "
''' separator set at load. The fourth tab builds its own tree with fnCreateTree1 and enables its
''' move button only when a node coloured green is selected.
''' </summary>
Public Class frMoveFiles
    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        ' Nothing is pending at this point, because each operation writes to the database from its
        ' own button.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub frMoveFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Captions are applied to the form and its four tab pages before any data is loaded,
            ' so a later failure inside this Try still leaves localized labels.
            subGetLocaleLabel(Me)
            subGetLocaleTabControlLabel(Me.TabControl)
            subGetLocaleTabPageLabel(Me.TabPage1)
            subGetLocaleTabPageLabel(Me.TabPage2)
            subGetLocaleTabPageLabel(Me.TabPage3)
            subGetLocaleTabPageLabel(Me.TabPage4)
            Dim strSQL As String = "SELECT FileCategoryID FROM FilesCategory "
            ' The first cabinet list holds every FileCategoryID in FilesCategory. Picking one
            ' raises lstCabinets_SelectedValueChanged, which rebuilds tvFolders.
            subPopulateListBox(lstCabinets, strSQL, connStr, "FileCategoryID")
            Me.ProgressBar.Visible = False
            subDocLibraries(Me.cmbDocLib)
            subSections(Me.cmbWorkgroup)
            ' FullPath joins node labels with this separator, for example "Cabinet / Folder /
            ' Sub". That exact string is the key passed to objFolderCollection.FullPath, so
            ' changing the separator changes every folder lookup.
            Me.tvFolders.PathSeparator = " / "
            Me.tvFolders1.PathSeparator = " / "
            ' The button stays off until tvFolders1_AfterSelect finds a green node.
            btMoveToSection.Enabled = False
            ' When VER is anything other than 3, the fourth tab is moved under the hidden tab
            ' control. It drops out of the visible tabs, but its controls still exist, so
            ' subLocale can still set its tooltip and mirror them.
            If VER <> 3 Then
                Me.TabPage4.Parent = Me.TabControlHidden
            End If
            txtFolderDescription.Text = String.Empty
            subLocale()
        Catch ex As Exception
            ' A failure only shows the message; the form stays open with whatever had been filled
            ' before the error.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills the two warning labels and the tooltips from caption indices 313 to 323 in arCaptions.
    ''' When RTL is True, it passes each listed control, together with its tab page, to
    ''' fnMirrorCtrl.
    ''' </summary>
    Private Sub subLocale()
        lblDocLibWarning.Text = arCaptions(313) & vbCrLf & arCaptions(314)
        lblDelete.Text = arCaptions(315) & vbCrLf & arCaptions(314)
        lblProgressBar.Text = ""
        'tooltips
        ToolTip.SetToolTip(TabPage1, arCaptions(316))
        ToolTip.SetToolTip(TabPage2, arCaptions(317))
        ToolTip.SetToolTip(TabPage3, arCaptions(318))
        ToolTip.SetToolTip(TabPage4, arCaptions(319))
        ToolTip.SetToolTip(btCopy, arCaptions(320))
        ToolTip.SetToolTip(btMove, arCaptions(321))
        ToolTip.SetToolTip(btAdd, arCaptions(322))
        ToolTip.SetToolTip(btRemove, arCaptions(323))
        'rtl
        If RTL = True Then
            ' Only the controls named in this block are handed to fnMirrorCtrl, so a control added
            ' to a tab takes part only if it is added here.
            fnMirrorCtrl(TabPage1, btAdd, True)
            fnMirrorCtrl(TabPage1, btCopy, True)
            fnMirrorCtrl(TabPage3, btDelete, True)
            fnMirrorCtrl(TabPage1, btMove, True)
            fnMirrorCtrl(TabPage1, btRemove, True)
            fnMirrorCtrl(TabPage1, tvFolders, True)
            fnMirrorCtrl(TabPage1, lstCabinets, True)
            fnMirrorCtrl(TabPage2, btMoveToLib, True)
            fnMirrorCtrl(TabPage1, txtFolderName, True)
            fnMirrorCtrl(TabPage1, lblCabinets, True)
            fnMirrorCtrl(TabPage1, lblFolders, True)
            fnMirrorCtrl(TabPage1, txtFolderDescription, True)
            fnMirrorCtrl(TabPage4, btMoveToSection, True)
            fnMirrorCtrl(TabPage4, tvFolders1, True)
            fnMirrorCtrl(TabPage4, lstCabinets1, True)
            fnMirrorCtrl(TabPage4, lblCabinets1, True)
            fnMirrorCtrl(TabPage4, lblFolders1, True)
            fnMirrorCtrl(TabPage4, cmbWorkgroup, True)
            fnMirrorCtrl(TabPage4, lblWorkgroups, True)
        End If
    End Sub

    Private Sub lstCabinets_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCabinets.SelectedValueChanged
        ' The tree is rebuilt for the chosen cabinet name. Node 0 is the cabinet root, and
        ' selecting it runs tvFolders_AfterSelect, which leaves the action buttons disabled until
        ' a real folder is picked.
        fnCreateTree(tvFolders, lstCabinets.SelectedItem, True, True, 1, "")
        tvFolders.SelectedNode = tvFolders.Nodes(0)
        tvFolders.Nodes(0).Expand()
    End Sub

    Private Sub tvFolders_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolders.AfterSelect
        ' The cabinet root and any node tagged "locked" cannot be targets. Or evaluates both
        ' sides, so SelectedNode must not be Nothing when this runs.
        If tvFolders.SelectedNode Is tvFolders.Nodes(0) Or tvFolders.SelectedNode.Tag = "locked" Then
            btMove.Enabled = False
            btCopy.Enabled = False
            btAdd.Enabled = False
            btRemove.Enabled = False
        Else
            btMove.Enabled = True
            btCopy.Enabled = True
            btAdd.Enabled = True
            btRemove.Enabled = True
        End If
        ' txtFolderName holds the selected node's full path. The Move, Copy, Add and Remove
        ' handlers read this text back as their target key, so editing the box changes which
        ' folder they resolve.
        txtFolderName.Text = tvFolders.SelectedNode.FullPath
        ' The description is fetched with the same path key.
        txtFolderDescription.Text = objFolderCollection.FullPath(tvFolders.SelectedNode.FullPath).FolderDescription
        ' A stored description identical to the path is shown as empty, so the box only shows a
        ' description that adds something.
        If txtFolderDescription.Text = txtFolderName.Text Then txtFolderDescription.Text = String.Empty
    End Sub

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        Try
            Dim strLetterSerial As String
            Dim intLetterID As Integer
            Dim intCnt As Integer
            Dim msgTxt, msgTxt2, msgTitle As String
            Dim count, i As Integer
            Dim row As DataGridViewRow
            msgTxt = fnGetMsg(48) & vbCrLf & fnGetMsg(17)
            msgTxt2 = fnGetMsg(17)
            msgTitle = "Deleting..."
            ' Both prompts default to the second button (No), so pressing Enter never deletes.
            ' Only a Yes to both prompts reaches the loop.
            If fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                If fnMessageBox(msgTxt2, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    count = frFoldersSearch.dgView.SelectedRows.Count
                    'delete all letters
                    i = 1
                    ProgressBar.Maximum = count
                    ProgressBar.Minimum = 0
                    ProgressBar.Increment(1)
                    ProgressBar.Visible = True
                    For Each row In frFoldersSearch.dgView.SelectedRows
                        ProgressBar.Value = i
                        lblProgressBar.Text = msgTitle & CStr(i) & " / " & CStr(count)
                        ' The grid's column layout is fixed by frFoldersSearch: cell 0 is the
                        ' record ID, cell 7 the document type code and cell 6 the serial handed to
                        ' subDeleteDocs.
                        intLetterID = CInt(row.Cells(0).Value)
                        intCnt = CInt(row.Cells(7).Value)
                        strLetterSerial = CStr(row.Cells(6).Value)
                        ' For each row, the documents go first through subDeleteDocs, then the
                        ' card itself through subDeleteCard, using the same ID and type.
                        subDeleteDocs(intLetterID, intCnt, strLetterSerial, False)
                        subDeleteCard(intLetterID, intCnt)
                        ' Drops the deleted record from the search results' view, which takes its
                        ' row off the grid, so the search window no longer lists it.
                        CType(row.DataBoundItem, DataRowView).Delete()
                        i = i + 1
                    Next
                    ' Unlike the other actions, the closing message carries no count.
                    msgTxt = fnGetMsg(49)
                    fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If
            ' Reached whether the user confirmed or not, so the progress display is always reset.
            ProgressBar.Visible = False
            lblProgressBar.Text = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btMoveToLib_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btMoveToLib.Click
        Try
            Dim IDF As Integer ' internal file number
            Dim intCnt As Integer
            Dim intMoved, count As Integer
            Dim msgTxt, msgTitle As String
            Dim libCode, fileName As String
            Dim row As DataGridViewRow
            msgTxt = fnGetMsg(50) & vbCrLf & fnGetMsg(17)
            msgTitle = "Moving..."
            ' The target library's code is resolved from the combo text before the prompt appears,
            ' and every row moved in this pass gets that same code.
            libCode = objDocLibCollection.LibName(cmbDocLib.Text).Code
            If fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                count = frFoldersSearch.dgView.SelectedRows.Count
                intMoved = 0
                ProgressBar.Maximum = count
                ProgressBar.Minimum = 0
                ProgressBar.Visible = True
                For Each row In frFoldersSearch.dgView.SelectedRows
                    IDF = CInt(row.Cells(0).Value)
                    intCnt = CInt(row.Cells(7).Value)
                    ' The card's current library, as returned by fnGetCardDocLib, is handed to
                    ' fnMoveToDocLib along with the target code.
                    fileName = fnGetCardDocLib(IDF, intCnt)
                    ' Only when fnMoveToDocLib returns True are the card's library record updated
                    ' and the row counted. With 5 rows selected and 1 failing, the summary says 4,
                    ' and the bar stops one short of its maximum.
                    If fnMoveToDocLib(IDF, intCnt, fileName, libCode) Then
                        intMoved = intMoved + 1
                        ProgressBar.Value = intMoved
                        subUpdateDocLib(IDF, intCnt, libCode)
                        lblProgressBar.Text = msgTitle & CStr(intMoved) & " / " & CStr(count)
                    End If
                Next
            End If
            ' This summary also shows when the user answered No, in which case intMoved is still
            ' 0.
            msgTxt = CStr(intMoved) & " " & fnGetMsg(51)
            fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ProgressBar.Visible = False
            lblProgressBar.Text = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The move-to-library button is enabled only when fnDirectoryExist reports the chosen
    ''' library's folder. Otherwise an error is shown and the button stays disabled.
    ''' </summary>
    Private Sub cmbDocLib_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocLib.SelectionChangeCommitted
        Dim pth As String
        Dim libNm As String
        libNm = CStr(cmbDocLib.SelectedItem)
        pth = objDocLibCollection.LibName(libNm).FullPath
        Dim msgTxt As String
        If fnDirectoryExist(pth) Then
            btMoveToLib.Enabled = True
        Else
            msgTxt = fnGetMsg(52)
            fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            btMoveToLib.Enabled = False
        End If
    End Sub

    Private Sub btMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMove.Click
        Dim dbCon As SqlClient.SqlConnection = Nothing
        Try
            dbCon = New SqlClient.SqlConnection(connStr)
            Dim strSQL As String
            Dim dbCMD As SqlClient.SqlCommand
            Dim IDF As Integer ' internal file number
            Dim cnt As Integer
            Dim count As Integer
            Dim intMoved As Integer
            Dim msgTxt As String
            Dim strFolder As String
            Dim intFolder As Integer
            Dim folObj As Folders
            Dim tblName As String, folderTable As String
            Dim row As DataGridViewRow
            msgTxt = fnGetMsg(53) & ": " & vbCrLf & txtFolderName.Text & vbCrLf & fnGetMsg(17)
            ' The target is the folder named in txtFolderName. Each selected row is rehomed there
            ' by rewriting its path column and FolderID.
            If fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                strFolder = txtFolderName.Text
                folObj = objFolderCollection.FullPath(strFolder)
                intFolder = folObj.FolderID
                count = frFoldersSearch.dgView.SelectedRows.Count
                ProgressBar.Maximum = count
                ProgressBar.Minimum = 0
                intMoved = 0
                dbCon.Open()
                For Each row In frFoldersSearch.dgView.SelectedRows
                    IDF = CInt(row.Cells(0).Value)
                    cnt = CInt(row.Cells(7).Value)
                    ' The type code selects the table and the column holding the folder path: 1
                    ' gives [in letters] and [File], 2 gives [out letters] and [project], and 4
                    ' gives [out letters nail] and [project]. Any other code matches no case, so
                    ' both strings keep what an earlier row set, or stay Nothing on the first row.
                    Select Case cnt
                        Case 1
                            folderTable = "[in letters]" : tblName = "[File]"
                        Case 2
                            folderTable = "[out letters]" : tblName = "[project]"
                        Case 4
                            folderTable = "[out letters nail]" : tblName = "[project]"
                    End Select

                    ' Rows for which fnIsFolderShared returns False are skipped and not counted.
                    If fnIsFolderShared(IDF, cnt, intFolder) Then
                        ProgressBar.Visible = True
                        'Remove the card from all sectons(unshared)
                        strSQL = "DELETE FROM tbDocFolders WHERE  DocID=" & IDF & " AND DocType=" _
                                    & cnt & " AND FolderID=" & intFolder
                        dbCMD = New SqlClient.SqlCommand(strSQL, dbCon)
                        dbCMD.ExecuteNonQuery()
                        'update location
                        strSQL = "UPDATE " & folderTable & " SET " & tblName & "=@folder, FolderID=" & intFolder & " WHERE ID=" & IDF
                        dbCMD = New SqlClient.SqlCommand(strSQL, dbCon)
                        dbCMD.Parameters.AddWithValue("@folder", strFolder)
                        dbCMD.ExecuteNonQuery()
                        intMoved = intMoved + 1
                        ProgressBar.Value = intMoved
                    End If
                Next
                ' The count covers only rows that passed the fnIsFolderShared check, so it can be
                ' smaller than the selection.
                msgTxt = CStr(intMoved) & " " & fnGetMsg(54)
                fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ProgressBar.Visible = False
                lblProgressBar.Text = ""
                ' The connection is closed here on the Yes path; the Catch block closes it when a
                ' statement fails.
                dbCon.Close()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            If dbCon IsNot Nothing Then dbCon.Close()
        End Try

    End Sub

    Private Sub btCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopy.Click
        Dim dbCon As SqlClient.SqlConnection = Nothing
        Try
            dbCon = New SqlClient.SqlConnection(connStr)
            Dim strSQL As String
            Dim dbCMD As SqlClient.SqlCommand
            Dim docLibCode, docLibName, docLibPath As String
            Dim cnt, IDF, count, intMoved As Integer
            Dim msgTxt As String
            Dim strFolder As String
            Dim intFolder As Integer
            Dim folObj As Folders
            Dim tblNames, fields As String
            Dim lID As Integer
            Dim folderTable As String
            Dim row As DataGridViewRow

            msgTxt = fnGetMsg(55) & ": " & vbCrLf & txtFolderName.Text & vbCrLf & fnGetMsg(17)
            ' A copy duplicates the card row, points the duplicate at the target folder, copies
            ' its document and keywords and, for type 2, its addressees.
            If fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                strFolder = txtFolderName.Text
                folObj = objFolderCollection.FullPath(strFolder)
                intFolder = folObj.FolderID
                count = frFoldersSearch.dgView.SelectedRows.Count
                ProgressBar.Maximum = count
                ProgressBar.Minimum = 0
                intMoved = 0
                dbCon.Open()
                For Each row In frFoldersSearch.dgView.SelectedRows

                    IDF = CInt(row.Cells(0).Value)
                    cnt = CInt(row.Cells(7).Value)
                    ' fnGetCardDocLib's result is used as the key into objDocLibCollection to get
                    ' the library's name and folder path, and that path must exist for the row to
                    ' be copied.
                    docLibCode = fnGetCardDocLib(IDF, cnt)
                    docLibName = objDocLibCollection(docLibCode).Name
                    docLibPath = objDocLibCollection(docLibCode).FullPath
                    ' The field lists leave out ID, so the inserted row receives a new identity
                    ' value. Types 2 and 4 use the same list and differ only in table.
                    Select Case cnt
                        Case 1
                            folderTable = "[in letters]" : tblNames = "[File]"
                            fields = "[sending date],[writer],[subject],[letter date],[reference],[classification],[copy number],[page number],[comments],[file],[care of],[section],[care of date],[LibCode],[Priority],[CreatedBy],[CreatedOnDate],[CreatedOnComputer],[FolderID],[CodeType]"
                        Case 2
                            folderTable = "[out letters]" : tblNames = "[project]"
                            fields = "[date], [classification], [copy number], [page number], [reference], [writer], [file], [section], " _
                                    & "[project], [header], [comments],[Template], [LibCode], [CareOf], [CareOfdate], [Priority]," _
                                    & "[CreatedBy], [CreatedOnDate], [CreatedOnComputer], [FolderID], [CodeType]"
                        Case 4
                            folderTable = "[out letters nail]" : tblNames = "[project]"
                            fields = "[date], [classification], [copy number], [page number], [reference], [writer], [file], [section], " _
                                    & "[project], [header], [comments],[Template], [LibCode], [CareOf], [CareOfdate], [Priority]," _
                                    & "[CreatedBy], [CreatedOnDate], [CreatedOnComputer], [FolderID], [CodeType]"
                    End Select

                    ' For type 1 and ID 42, the batch is "INSERT INTO [in letters] (fields) SELECT
                    ' fields FROM [in letters] AS [tb1] where id=42;SELECT ID FROM [in letters]
                    ' WHERE ID=@@IDENTITY". ExecuteScalar returns the new row's ID from the second
                    ' statement, because @@IDENTITY holds the last identity value created on this
                    ' connection.
                    strSQL = "INSERT INTO " & folderTable & " (" & fields _
                    & ") SELECT " & fields _
                    & " FROM " & folderTable & " AS [tb1] where id=" & IDF & ";SELECT ID FROM " _
                    & folderTable & " WHERE ID=@@IDENTITY"
                    ' A row is copied only if fnIsFolderShared returns True and the library folder
                    ' exists; other rows are skipped and left out of the count.
                    If fnIsFolderShared(IDF, cnt, intFolder) Then
                        If fnDirectoryExist(docLibPath) Then
                            ProgressBar.Visible = True
                            'add a record in the doc table
                            dbCMD = New SqlClient.SqlCommand(strSQL, dbCon)
                            lID = CInt(dbCMD.ExecuteScalar)
                            ' The duplicate starts with the source's folder values, so this update
                            ' moves only the new row (lID) to the target path and FolderID.
                            strSQL = "UPDATE " & folderTable & " SET " & tblNames & " =@folder, FolderID=" & intFolder & " WHERE ID=" & lID
                            dbCMD = New SqlClient.SqlCommand(strSQL, dbCon)
                            dbCMD.Parameters.AddWithValue("@folder", strFolder)
                            dbCMD.ExecuteNonQuery()
                            'move document
                            fnCopyDoc(IDF, cnt, lID, "", "")
                            'move keywords
                            strSQL = "INSERT INTO [tbDocKeywords] (DocID, DocKeywordID, DocType) " _
                            & "(SELECT " & lID & " AS DocID, DocKeywordID, DocType FROM  tbDocKeywords AS tbDocKeywords_1 WHERE (tbDocKeywords_1.DocID =" _
                            & IDF & " AND DocType=" & cnt & "))"
                            dbCMD = New SqlClient.SqlCommand(strSQL, dbCon)
                            dbCMD.ExecuteNonQuery()
                            'addessee
                            If cnt = 2 Then
                                strSQL = "INSERT INTO [addressee] (addressee, LetterID, FullAddress, email) " _
                            & "(SELECT addressee," & lID & " AS LetterID, FullAddress, email FROM  addressee AS addressee_1 WHERE (addressee_1.LetterID =" _
                            & IDF & "))"
                                dbCMD = New SqlClient.SqlCommand(strSQL, dbCon)
                                dbCMD.ExecuteNonQuery()
                            End If
                            'move
                            intMoved = intMoved + 1
                            ProgressBar.Value = intMoved
                        End If
                    End If
                Next
                msgTxt = CStr(intMoved) & " " & fnGetMsg(56)
                fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ProgressBar.Visible = False
                lblProgressBar.Text = ""
                dbCon.Close()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            If dbCon IsNot Nothing Then dbCon.Close()
        End Try
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' On Error GoTo sends a failed statement to the handler below, which reports the error and
        ' ends the loop.
        On Error GoTo ErrHandler
        Dim dbCon As New SqlClient.SqlConnection(connStr)
        Dim strSQL As String
        Dim dbCMD As SqlClient.SqlCommand
        Dim cnt, IDF As Integer
        Dim folderParent1 As Integer
        Dim count As Integer
        Dim intMoved As Integer
        Dim msgTxt, folderTable As String
        Dim strFolder As String
        Dim intFolder, secID As Integer
        Dim folObj As Folders
        Dim row As DataGridViewRow
        msgTxt = fnGetMsg(57) & ": " & vbCrLf & txtFolderName.Text & vbCrLf & fnGetMsg(17)
        ' Sharing adds a tbDocFolders link from each document to the target folder without
        ' changing the document's home folder.
        If fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            strFolder = txtFolderName.Text
            folObj = objFolderCollection.FullPath(strFolder)
            intFolder = folObj.FolderID
            folObj = objFolderCollection.FullPath(strFolder)
            secID = folObj.SectionID
            count = frFoldersSearch.dgView.SelectedRows.Count
            ProgressBar.Maximum = count
            ProgressBar.Minimum = 0
            dbCon.Open()
            For Each row In frFoldersSearch.dgView.SelectedRows
                IDF = CInt(row.Cells(0).Value)
                cnt = CInt(row.Cells(7).Value)
                ' subDocTypeValues sets dpTABLE_NAME from the type code, so it must run before the
                ' table name is read.
                subDocTypeValues(cnt)

                folderTable = dpTABLE_NAME
                If fnIsFolderShared(IDF, cnt, intFolder) Then
                    ' folderParent1 is the document's home FolderID. When it equals the target, no
                    ' link is added. For example, with home 7 and target 7 the row is skipped;
                    ' with target 9 the link (IDF, cnt, 9) is inserted.
                    folderParent1 = CInt(fnLookup("FolderID", folderTable, " ID=" & IDF))
                    If folderParent1 <> intFolder Then
                        ProgressBar.Visible = True
                        strSQL = "INSERT INTO tbDocFolders(DocId,DocType,FolderID) VALUES (" & IDF & "," & cnt & "," & intFolder & ")"
                        dbCMD = New SqlClient.SqlCommand(strSQL, dbCon)
                        dbCMD.ExecuteNonQuery()
                        ' intMoved starts at zero by VB default, so the total counts only the
                        ' links actually inserted.
                        intMoved = intMoved + 1
                        ProgressBar.Value = intMoved
                    End If
                End If
            Next
            msgTxt = CStr(intMoved) & " " & fnGetMsg(58)
            fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ProgressBar.Visible = False
            lblProgressBar.Text = ""
            dbCon.Close()
        End If
        Me.Cursor = Cursors.Default
        Exit Sub
' A failing statement jumps here. The rest of the rows are not processed, no summary is shown, and
' the connection is closed.
ErrHandler:
        MessageBox.Show(Err.Description, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        dbCon.Close()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemove.Click
        Dim dbCon As SqlClient.SqlConnection = Nothing
        Try
            dbCon = New SqlClient.SqlConnection(connStr)
            Dim strSQL As String
            Dim dbCMD As SqlClient.SqlCommand
            Dim cnt, IDF As Integer
            Dim count, intMoved As Integer
            Dim msgTxt As String
            Dim strFolder As String
            Dim intFolder As Integer
            Dim folObj As Folders
            Dim row As DataGridViewRow
            msgTxt = fnGetMsg(59) & ": " & vbCrLf & txtFolderName.Text & vbCrLf & fnGetMsg(17)
            ' Unsharing deletes each document's tbDocFolders link to the target folder and leaves
            ' its home folder untouched.
            If fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                strFolder = txtFolderName.Text
                'Get directory parameters
                folObj = objFolderCollection.FullPath(strFolder)
                intFolder = folObj.FolderID
                count = frFoldersSearch.dgView.SelectedRows.Count
                ProgressBar.Maximum = count
                ProgressBar.Minimum = 0
                intMoved = 0
                dbCon.Open()
                For Each row In frFoldersSearch.dgView.SelectedRows
                    IDF = CInt(row.Cells(0).Value)
                    cnt = CInt(row.Cells(7).Value)
                    ProgressBar.Visible = True
                    'Remove the card from all sectons(unshared)                   
                    strSQL = "DELETE FROM tbDocFolders WHERE  DocID=" & IDF & " AND DocType=" _
                                & cnt & " AND FolderID=" & intFolder
                    dbCMD = New SqlClient.SqlCommand(strSQL, dbCon)
                    dbCMD.ExecuteNonQuery()
                    ' Every row is counted whether or not a link existed, so the total always
                    ' equals the selection size.
                    intMoved = intMoved + 1
                    ProgressBar.Value = intMoved
                Next
                msgTxt = CStr(intMoved) & " " & fnGetMsg(60)
                fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ProgressBar.Visible = False
                lblProgressBar.Text = ""
                dbCon.Close()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            If dbCon IsNot Nothing Then dbCon.Close()
        End Try
    End Sub

    Private Sub cmbWorkgroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWorkgroup.SelectedIndexChanged
        Dim secID As Integer
        ' The workgroup's section ID drives both this cabinet list and the green colouring in
        ' fnCreateTree1.
        secID = objSectionCollection.SectionName(cmbWorkgroup.Text).ID
        ' Lists only the cabinets that have at least one file shared with the selected section.
        ' DISTINCT keeps each category once even when several of its files are shared.
        Dim strSQL As String = "SELECT  distinct files.FileCategoryID " _
        & " FROM  files  INNER JOIN tbSharedFolders ON files.FileID = tbSharedFolders.FileID" _
        & " WHERE tbSharedFolders.SectionID = " & secID.ToString
        subPopulateListBox(lstCabinets1, strSQL, connStr, "FileCategoryID")
    End Sub

    Private Sub lstCabinets1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCabinets1.SelectedValueChanged
        ' tvFolders1 is rebuilt for the chosen cabinet and the current workgroup; re-selecting the
        ' root recomputes the move button's state.
        fnCreateTree1(tvFolders1, lstCabinets1.SelectedItem, True, True)
        tvFolders1.SelectedNode = tvFolders1.Nodes(0)
        tvFolders1.Nodes(0).Expand()
    End Sub

    ''' <summary>
    ''' Builds the tab-four tree from arFolderTree as filled by fnGetFolders. Column 3 is the parent
    ''' key, column 4 the node key, column 2 the node text, column 5 the lock flag and column 6 the
    ''' value used as FileID in the sharing lookup.
    ''' </summary>
    Private Function fnCreateTree1(ByVal TV As TreeView, ByVal strCabinet As String, _
                            ByVal ShowLocked As Boolean, ByVal expandTree As Boolean) As Boolean
        Dim ary() As System.Windows.Forms.TreeNode
        Dim count, fLocked As Integer
        Dim parentNode As TreeNode
        Dim currentNode As New TreeNode
        Dim cur1 As New TreeNode
        TV.Nodes.Clear()
        TV.BeginUpdate()
        ' ReDim without Preserve empties arFolderTree and sizes it by objFolderCollection.Count
        ' before fnGetFolders fills it.
        ReDim arFolderTree(6, objFolderCollection.Count)
        Dim ID, ID1, ID2, arrTag As String
        Dim fStatus, id_section, count2 As Integer
        Try
            ' count is the number of rows fnGetFolders returns, and the loop reads indexes 0 to
            ' count - 1.
            count = fnGetFolders(strCabinet, connStr, "")
            cur1 = TV.Nodes.Add(strCabinet)

            cur1.ForeColor = dpColorBlue
            cur1.Name = "root"
            cur1.Tag = "active"
            cur1.Checked = True

            For count2 = 0 To count - 1
                ID = arFolderTree(3, count2)
                ID2 = arFolderTree(4, count2)
                ID1 = arFolderTree(1, count2)
                arrTag = arFolderTree(2, count2)
                fLocked = CInt(arFolderTree(5, count2))
                fStatus = CInt(arFolderTree(6, count2))
                'has sharing
                id_section = CInt(fnLookup("SectionID", "tbSharedFolders", "FileID=" & fStatus & " AND SectionID=" & objSectionCollection.SectionName(cmbWorkgroup.Text).ID))
                ' Find searches every level by key. A child whose parent key has not been added
                ' yet is placed under the root, so parents must come before children in
                ' arFolderTree.
                ary = TV.Nodes.Find(ID, True)
                If ary.Length = 0 Then
                    currentNode = cur1.Nodes.Add(ID2, arrTag)
                Else
                    currentNode = ary(0).Nodes.Add(ID2, arrTag)
                End If
                ' Any lock flag other than -1 marks the folder locked: red, tagged "locked", and
                ' removed when ShowLocked is False. The only call here passes True.
                If fLocked <> -1 Then
                    currentNode.ForeColor = dpColorRed
                    currentNode.Tag = "locked"
                    currentNode.Checked = True
                    If Not ShowLocked Then currentNode.Remove()
                Else
                    currentNode.Tag = "active"
                    If CDbl(objSectionCollection.SectionName(cmbWorkgroup.Text).ID) = id_section Then
                        currentNode.ForeColor = Color.Green
                    End If
                End If
                ' On the first pass parentNode is currentNode itself, so an unlocked folder shared with
                ' the selected workgroup ends up green. Green is the only color tvFolders1_AfterSelect
                ' accepts as a move target.
                If id_section <> 0 Then
                    ' Black is set first, and then the loop below may turn the node green. Every
                    ' node added here has a parent, so the loop runs at least once.
                    currentNode.ForeColor = Color.Black
                    parentNode = currentNode
                    Do Until IsNothing(parentNode.Parent)
                        If parentNode.Tag = "locked" Then
                            parentNode.ForeColor = dpColorRed
                        End If
                        If CDbl(objSectionCollection.SectionName(cmbWorkgroup.Text).ID) = id_section AndAlso currentNode.Tag <> "locked" Then
                            currentNode.ForeColor = Color.Green
                        End If
                        parentNode = parentNode.Parent
                    Loop
                End If
                parentNode = currentNode
                Do Until IsNothing(parentNode.Parent)
                    parentNode = parentNode.Parent
                Loop
            Next
            fnRemoveNodes(cur1)

            TV.Nodes(0).ExpandAll()
            TV.EndUpdate()
            fnCreateTree1 = True

        Catch ex As Exception
            ' EndUpdate is called on failure too, so the tree repaints; the error is shown and
            ' False returned.
            TV.EndUpdate()
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnCreateTree1 = False
        End Try
    End Function

    Private Sub tvFolders1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolders1.AfterSelect
        ' Only nodes coloured green by fnCreateTree1, meaning unlocked folders shared with the
        ' selected workgroup, enable the section move.
        If tvFolders1.SelectedNode.ForeColor = Color.Green Then
            btMoveToSection.Enabled = True
        Else
            btMoveToSection.Enabled = False
        End If
    End Sub

    Private Sub btMoveToSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMoveToSection.Click
        Dim dbCon As SqlClient.SqlConnection = Nothing
        Try
            dbCon = New SqlClient.SqlConnection(connStr)
            Dim strSQL As String
            Dim dbCMD As SqlClient.SqlCommand
            Dim cnt, IDF, count, intMoved As Integer
            Dim msgTxt As String
            Dim strFolder As String
            Dim secID As String
            Dim intFolder As Integer
            Dim folObj As Folders
            Dim secObj As Section
            Dim row As DataGridViewRow
            Dim folderTable As String

            ' The target path comes from tvFolders1, not txtFolderName, and the prompt names both
            ' the folder and the workgroup.
            msgTxt = fnGetMsg(53) & ": " & vbCrLf & tvFolders1.SelectedNode.FullPath & vbCrLf _
            & fnGetMsg(61) & ": " & cmbWorkgroup.Text & vbCrLf & vbCrLf & fnGetMsg(17)
            If fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                strFolder = tvFolders1.SelectedNode.FullPath
                folObj = objFolderCollection.FullPath(strFolder)
                intFolder = folObj.FolderID
                secObj = objSectionCollection.SectionName(cmbWorkgroup.Text)
                ' secID holds the section's ID as text and is bound as the @section parameter.
                secID = secObj.ID
                count = frFoldersSearch.dgView.SelectedRows.Count
                ProgressBar.Maximum = count
                ProgressBar.Minimum = 0
                intMoved = 0
                dbCon.Open()
                For Each row In frFoldersSearch.dgView.SelectedRows
                    IDF = CInt(row.Cells(0).Value)
                    cnt = CInt(row.Cells(7).Value)
                    subDocTypeValues(cnt)
                    folderTable = dpTABLE_NAME
                    ProgressBar.Visible = True
                    'Remove the card from all sectons(unshared)                   
                    strSQL = "DELETE FROM tbDocFolders WHERE  DocID=" & IDF & " AND DocType=" & cnt
                    dbCMD = New SqlClient.SqlCommand(strSQL, dbCon)
                    dbCMD.ExecuteNonQuery()
                    'update location
                    strSQL = "UPDATE " & folderTable & " SET Project=@folder, FolderID=" & intFolder & ", section=@section WHERE ID=" & IDF
                    If dpTABLE_NAME = "[in letters]" Then
                        strSQL = "UPDATE " & folderTable & " SET [file]=@folder, FolderID=" & intFolder & ", section=@section WHERE ID=" & IDF
                    End If
                    dbCMD = New SqlClient.SqlCommand(strSQL, dbCon)
                    dbCMD.Parameters.AddWithValue("@folder", strFolder)
                    dbCMD.Parameters.AddWithValue("@section", secID)
                    dbCMD.ExecuteNonQuery()
                    intMoved = intMoved + 1
                    ProgressBar.Value = intMoved
                Next
                msgTxt = CStr(intMoved) & " " & fnGetMsg(62)
                fnMessageBox(msgTxt, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ProgressBar.Visible = False
                lblProgressBar.Text = ""
                dbCon.Close()
            End If
            ' subResetPermissions runs whether or not the user confirmed, after the connection has
            ' been closed.
            subResetPermissions()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            If dbCon IsNot Nothing Then dbCon.Close()
        End Try
    End Sub

    Private Sub imgHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        Dim frm As New frHelp
        frm.Owner = Me
        ' HelpForm is set to this form's name before frHelp is shown. Owner keeps the help window
        ' above this form.
        HelpForm = Me.Name
        frm.Show()
    End Sub

    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        ' The hand cursor is shown while the pointer is over the help image, and the next handler
        ' restores the default on leave.
        Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Cursor = Cursors.Default
    End Sub
End Class
