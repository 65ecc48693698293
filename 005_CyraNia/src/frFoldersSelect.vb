' Lets the user pick the main folder for whichever card ActiveCard names, and for cards 1, 2 and 4
' any number of extra folders, then writes the choice back to that card's form. On load,
' InitializeTreeView fills the cabinet list and selects the cabinet of the card's current folder.
' That selection makes lstCabinets_SelectedValueChanged rebuild tvFolders, after which the
' matching node is selected. Selecting a node sets the button states through
' tvFolders_AfterSelect, and the double-click and add buttons fill txtMainFolder and
' lstMoreFolders. btClose copies txtMainFolder back into the card form and rewrites tbDocFolders.
' Folder paths use " / " between levels and map to records through objFolderCollection.FullPath; a
' SectionID of 0 in objSharedFoldersCollection marks a folder as locked.
Imports System.Data.SqlClient

Public Class frFoldersSelect

    Private Sub InitializeTreeView()
        ' The separator must match the " / " the card forms store in their folder text, because a
        ' node's FullPath is compared with txtMainFolder and the list entries and is passed to
        ' objFolderCollection.FullPath.
        tvFolders.PathSeparator = " / "
        ' With On Error Resume Next, any failing line below is skipped and the method carries on,
        ' leaving variables such as RelativePath at their last value. Examples are Nodes(0) on an
        ' empty tree or a path not found in objFolderCollection.
        On Error Resume Next
        Dim MyCabinetID As String
        Dim RelativePath As String
        Dim MyNodes() As TreeNode
        Dim sSQL As String
        Dim sWHERE As String
        ' Starts from the global SectionID and is replaced only in the admin branch below.
        Dim MySectionID As Integer = SectionID
        Dim uaUserID As UserAccount

        'check user permissions
        If VER = 3 And UserName = "admin" And (ActiveCard = 5 Or ActiveCard = 6 Or ActiveCard = 7) Then

            ' For the admin editing cards 5 to 7 under VER 3, the cabinets offered follow the
            ' section of the account in EmployeeTemp. A section of 0 falls back to 1, and the
            ' shared folder collection is rebuilt for that section.
            uaUserID = objUserAccounts.UserID(EmployeeTemp)
            MySectionID = uaUserID.Section
            If MySectionID = 0 Then MySectionID = 1
            fnCreateSharedFolderCollection(MySectionID)

        End If

        'create folders tree

        sSQL = "SELECT DISTINCT FilesCategory.FileCategory, " & _
               "FilesCategory.FileCategoryID,FilesCategory.xActive, tbSharedFolders.SectionID " & _
               " FROM (FilesCategory INNER JOIN files ON " & _
               "FilesCategory.FileCategoryID = files.FileCategoryID) " & _
               "INNER JOIN tbSharedFolders ON files.FileID = tbSharedFolders.FileID "

        ' Only active cabinets holding at least one folder shared with the section are listed, and
        ' DISTINCT collapses the one row per shared folder that the joins produce. With
        ' EmployeeTemp "0000" both parts are replaced, so every active cabinet is listed without
        ' the joins.
        sWHERE = " WHERE FilesCategory.xActive=-1 AND tbSharedFolders.SectionID = " & MySectionID

        If EmployeeTemp = "0000" Then
            sSQL = "SELECT FileCategoryID FROM FilesCategory "
            sWHERE = " WHERE FilesCategory.xActive=-1 "
        End If

        sSQL &= sWHERE

        ' The tree is not built here; it is built when a cabinet becomes selected below, through
        ' lstCabinets_SelectedValueChanged.
        subPopulateListBox(lstCabinets, sSQL, connStr, "FileCategoryID")

        'set the cabinet and get the relative path


        Select Case ActiveCard

            Case 1
                With frInLetter
                    ' The cabinet comes from the record for the card's current folder path.
                    ' Assigning it to SelectedItem fires the list's change events, which rebuild
                    ' tvFolders, so Nodes(0) exists only after that line.
                    MyCabinetID = objFolderCollection.FullPath(.txtFolder.Text).CabinetID
                    lstCabinets.SelectedItem = MyCabinetID
                    tvFolders.Nodes(0).Expand()
                    ' Replace removes every occurrence of the cabinet text and Trim drops the
                    ' leading space. For "Cab / Sub" in cabinet "Cab", RelativePath becomes "/
                    ' Sub", which is later looked up as the node key "/ Sub /".
                    RelativePath = Trim(Replace(.txtFolder.Text, MyCabinetID, "", 1))

                    txtMainFolder.Text = .txtFolder.Text
                    ' Cards 1, 2 and 4 reload their extra folders from tbDocFolders, keyed by the
                    ' document ID and by ActiveCard as DocType; Val turns a non-numeric ID into 0.
                    sSQL = "SELECT [files].FileName FROM tbDocFolders INNER JOIN [files] ON tbDocFolders.FolderID = [files].FileID  WHERE tbDocFolders.DocID =" & Val(.txtID.Text) & " AND tbDocFolders.DocType =" & ActiveCard

                    subPopulateListBox(lstMoreFolders, sSQL, connStr, "FileName")
                End With
            Case 2
                With frOutletter
                    MyCabinetID = objFolderCollection.FullPath(.txtFolder.Text).CabinetID
                    lstCabinets.SelectedItem = MyCabinetID
                    tvFolders.Nodes(0).Expand()
                    RelativePath = Trim(Replace(.txtFolder.Text, MyCabinetID, "", 1))

                    txtMainFolder.Text = .txtFolder.Text
                    sSQL = "SELECT [files].FileName FROM tbDocFolders INNER JOIN [files] ON tbDocFolders.FolderID = [files].FileID  WHERE tbDocFolders.DocID =" & Val(.txtID.Text) & " AND tbDocFolders.DocType =" & ActiveCard
                    subPopulateListBox(lstMoreFolders, sSQL, connStr, "FileName")
                End With
            Case 4
                With frInternalDoc
                    MyCabinetID = objFolderCollection.FullPath(.txtFolder.Text).CabinetID
                    lstCabinets.SelectedItem = MyCabinetID
                    tvFolders.Nodes(0).Expand()
                    RelativePath = Trim(Replace(.txtFolder.Text, MyCabinetID, "", 1))

                    txtMainFolder.Text = .txtFolder.Text
                    sSQL = "SELECT [files].FileName FROM tbDocFolders INNER JOIN [files] ON tbDocFolders.FolderID = [files].FileID  WHERE tbDocFolders.DocID =" & Val(.txtID.Text) & " AND tbDocFolders.DocType =" & ActiveCard
                    subPopulateListBox(lstMoreFolders, sSQL, connStr, "FileName")

                End With
            Case 5
                With frPreferences
                    MyCabinetID = objFolderCollection.FullPath(.txtFolderIn.Text).CabinetID
                    lstCabinets.SelectedItem = MyCabinetID
                    tvFolders.Nodes(0).Expand()
                    RelativePath = Trim(Replace(.txtFolderIn.Text, MyCabinetID, "", 1))

                    txtMainFolder.Text = .txtFolderIn.Text
                    ' Cards 5 to 7 choose one folder into frPreferences, so the extra folder
                    ' button is hidden.
                    btAddMore.Visible = False
                End With
            Case 6
                With frPreferences
                    MyCabinetID = objFolderCollection.FullPath(.txtFolderOut.Text).CabinetID
                    lstCabinets.SelectedItem = MyCabinetID
                    tvFolders.Nodes(0).Expand()
                    RelativePath = Trim(Replace(.txtFolderOut.Text, MyCabinetID, "", 1))

                    txtMainFolder.Text = .txtFolderOut.Text
                    btAddMore.Visible = False
                End With
            Case 7
                With frPreferences
                    MyCabinetID = objFolderCollection.FullPath(.txtFolderInt.Text).CabinetID
                    lstCabinets.SelectedItem = MyCabinetID
                    tvFolders.Nodes(0).Expand()
                    RelativePath = Trim(Replace(.txtFolderInt.Text, MyCabinetID, "", 1))

                    txtMainFolder.Text = .txtFolderInt.Text
                    btAddMore.Visible = False

                End With

            Case 8

                With frImport
                    ' The import card clears the tree, then refills lstCabinets from the section
                    ' chosen in frImport's workgroup box. Under VER 3 it lists only cabinets that
                    ' have files in that section; otherwise it lists every cabinet.
                    tvFolders.Nodes.Clear()
                    MyCabinetID = .cmbCabinet.Text
                    MyCabinetID = objFolderCollection.FullPath(.txtFolder.Text).CabinetID
                    lstCabinets.SelectedItem = MyCabinetID
                    tvFolders.Nodes(0).Expand()
                    RelativePath = Trim(Replace(.txtFolder.Text, MyCabinetID, "", 1))

                    txtMainFolder.Text = .txtFolder.Text
                    btAddMore.Visible = False

                    Dim sSectionID As Section
                    Dim MyUserSection As Integer


                    sSectionID = objSectionCollection.SectionName(frImport.cmbWorkgroup.Text)
                    MyUserSection = sSectionID.ID

                    If VER = 3 Then
                        sSQL = "SELECT distinct FileCategoryID FROM [Files]  WHERE SectionID=" & MyUserSection
                    Else : sSQL = "SELECT FileCategoryID FROM FilesCategory "
                    End If
                    subPopulateListBox(lstCabinets, sSQL, connStr, "FileCategoryID")
                End With

        End Select


        ' Nodes.Find matches node Name keys at every level; when nothing matches, the selection is
        ' left as it is. Setting SelectedNode fires tvFolders_AfterSelect, which sets the buttons.
        MyNodes = tvFolders.Nodes.Find(RelativePath & " /", True)
        tvFolders.Focus()
        tvFolders.Select()
        If MyNodes.Length > 0 Then
            tvFolders.SelectedNode = MyNodes(0)
        End If
    End Sub

    Private Sub frFoldersSelect_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the window position that subGetPosition restores on the next load.
        subSavePosition(Me)
    End Sub

    Private Sub frFolders_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        subGetLocaleLabel(Me)
        ' Layout is suspended while the cabinet list and tree fill, and the saved position is
        ' applied only after the tree is built.
        Me.SuspendLayout()
        InitializeTreeView()
        subGetPosition(Me)
        Me.BringToFront()
        Me.ResumeLayout()

        Dim t As New ToolTip
        ' Both clear buttons share caption 340 and both search controls share caption 341 from
        ' arCaptions.
        t.SetToolTip(btClearSearch, arCaptions(340))
        t.SetToolTip(btClearSearchCabinet, arCaptions(340))
        t.SetToolTip(btSearchFolder, arCaptions(341))
        t.SetToolTip(PictureBox2, arCaptions(341))
    End Sub

    Private Sub btClose_Click(sender As System.Object, e As System.EventArgs) Handles btClose.Click
        Dim txtSuffix As String

        'Update folder of concerned Card
        Select Case ActiveCard

            Case 1
                With frInLetter
                    ' Writes the chosen main folder into the card, then calls fnUpdateCard with
                    ' the card's ID.
                    .txtFolder.Text = txtMainFolder.Text
                    fnUpdateCard(fnGetID(.txtID.Text), ActiveCard, ActiveCard, "NA", "NA")
                End With
            Case 2
                With frOutletter

                    .txtFolder.Text = txtMainFolder.Text

                    ' Out letters and internal documents also rebuild their reference from
                    ' registry settings under "cyrania14"; a non-empty suffix gets a leading " /
                    ' ".
                    txtSuffix = GetSetting("cyrania14", "Defaults", "SuffixOut", "")

                    If Not txtSuffix = "" Then
                        txtSuffix = " / " + txtSuffix
                    End If

                    ' With the auto reference setting on, main folder "Cab / Sub", ID "17" and
                    ' suffix "A" give "Cab / Sub / 17 / A". With it off, the reference is just the
                    ' suffix with its separators removed, "A", or it is empty.
                    If GetSetting("cyrania14", "Defaults", "AutoRefOut", "") = True Then
                        .txtRef.Text = txtMainFolder.Text & " / " & .txtID.Text & txtSuffix
                    Else
                        .txtRef.Text = Replace(txtSuffix, " / ", "")
                    End If

                    fnUpdateCard(fnGetID(.txtID.Text), ActiveCard, ActiveCard, "NA", "NA")
                End With
            Case 4
                With frInternalDoc
                    .txtFolder.Text = txtMainFolder.Text

                    txtSuffix = GetSetting("cyrania14", "Defaults", "SuffixInt", "")
                    If Not txtSuffix = "" Then
                        txtSuffix = " / " + txtSuffix
                    End If

                    If GetSetting("cyrania14", "Defaults", "AutoRefInt", "") = True Then
                        .txtRef.Text = txtMainFolder.Text & " / " & .txtID.Text & txtSuffix
                    Else
                        .txtRef.Text = Replace(txtSuffix, " / ", "")
                    End If

                    fnUpdateCard(fnGetID(.txtID.Text), ActiveCard, ActiveCard, "NA", "NA")
                End With
            Case 5
                frPreferences.txtFolderIn.Text = txtMainFolder.Text

            Case 6
                frPreferences.txtFolderOut.Text = txtMainFolder.Text

            Case 7
                frPreferences.txtFolderInt.Text = txtMainFolder.Text

            Case 8
                ' Import receives both the selected cabinet and the folder path.
                frImport.cmbCabinet.Text = lstCabinets.SelectedItem
                frImport.txtFolder.Text = txtMainFolder.Text
        End Select


        'update the lstMoreFolder
        subAddMoreFolders()

        'empty search fields
        txtSearchFolder.Text = String.Empty
        txtSearchCabinet.Text = String.Empty

        Me.Close()
    End Sub

    Private Sub lstCabinets_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles lstCabinets.SelectedValueChanged

        ' Returns when the list has no selection, so fnCreateTree is never called with Nothing.
        If IsNothing(lstCabinets.SelectedItem) Then
            Exit Sub
        End If
        tvFolders.SuspendLayout()
        Cursor = Cursors.WaitCursor

        ' Rebuilds the whole tree for the chosen cabinet. When folder search text is present, the
        ' search runs on the fresh tree, fnHideNodes is applied from the root, and the highlight
        ' colors are cleared again.
        fnCreateTree(tvFolders, lstCabinets.SelectedItem, False, True, 1, "")
        If Not (txtSearchFolder.Text = "") Then 'search applied and root select
            subSearchFolder()
            fnHideNodes(tvFolders.Nodes(0))
            ClearBackColor(tvFolders.Nodes)
        End If

        Cursor = Cursors.Default

        tvFolders.ResumeLayout()

        ' The root is expanded one level so the cabinet's top folders show.
        tvFolders.Nodes(0).Expand()

    End Sub

    ''' <summary>
    ''' Handles both a double-click on the tree and btAddToMain, so either way the selected node
    ''' becomes the main folder when the rules below allow it.
    ''' </summary>
    Private Sub tvFolders_DoubleClick(sender As Object, e As System.EventArgs) Handles tvFolders.DoubleClick, btAddToMain.Click
        Try
            Dim MyCabicenID As String
            Dim TVFullPath As String
            Dim lbIndex As Integer
            MyCabicenID = lstCabinets.Text & " / "
            TVFullPath = tvFolders.SelectedNode.FullPath
            ' lbIndex is -1 when the path is not already an extra folder; outside the import card,
            ' a listed extra folder is never also made main.
            lbIndex = lstMoreFolders.FindStringExact(TVFullPath)

            Dim mFolderID As Integer
            Dim mSectionID As Integer

            mFolderID = objFolderCollection.FullPath(tvFolders.SelectedNode.FullPath).FolderID
            ' A SectionID of 0 in the shared folders collection marks the folder as locked for the
            ' current section.
            mSectionID = objSharedFoldersCollection(mFolderID).SectionID

            'move to main folder

            If ActiveCard = 8 Then
                ' On the import card, root and locked folders are refused, and any other folder
                ' becomes main even if it also appears in lstMoreFolders.
                If tvFolders.SelectedNode.Name = "root" Or mSectionID = 0 Then 'locked only
                    Exit Sub
                End If
                txtMainFolder.Text = tvFolders.SelectedNode.FullPath
                Exit Sub
            End If

            If tvFolders.SelectedNode.Name = "root" Then
                Exit Sub
            End If

            If mSectionID = 0 Then 'locked

                ' A locked folder can become main only when EmployeeID is "0000" and the folder is
                ' not an extra folder.
                If EmployeeID = "0000" And lbIndex = -1 Then 'admin
                    txtMainFolder.Text = tvFolders.SelectedNode.FullPath
                End If

                Exit Sub

            End If


            If lbIndex = -1 Then
                txtMainFolder.Text = tvFolders.SelectedNode.FullPath
            End If
        Catch ex As Exception
            ' Errors such as having no selected node, or a path missing from the collections, are
            ' shown in a message instead of being raised.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btAddMore_Click(sender As System.Object, e As System.EventArgs) Handles btAddMore.Click
        Try

            Dim MyCabicenID As String
            Dim TVFullPath As String
            Dim lbIndex As Integer
            MyCabicenID = ""
            ' MyCabicenID is empty, so TVFullPath is just the node's full path, the same form as
            ' the list entries.
            TVFullPath = MyCabicenID & tvFolders.SelectedNode.FullPath

            lbIndex = lstMoreFolders.FindStringExact(TVFullPath)

            Dim mFolderID As Integer
            Dim mSectionID As Integer

            mFolderID = objFolderCollection.FullPath(tvFolders.SelectedNode.FullPath).FolderID
            mSectionID = objSharedFoldersCollection(mFolderID).SectionID
            ' An extra folder must not be the root, not locked, not the main folder, and not
            ' already listed.
            If tvFolders.SelectedNode.Name = "root" Then Exit Sub
            If mSectionID = 0 Then Exit Sub
            If TVFullPath = txtMainFolder.Text Then Exit Sub

            If lbIndex = -1 Then
                lstMoreFolders.Items.Add(TVFullPath)

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub btRemove_Click(sender As System.Object, e As System.EventArgs) Handles btRemove.Click
        ' Each pass removes the first item still selected, so with three items selected, three
        ' passes remove all three.
        For idx As Integer = 1 To lstMoreFolders.SelectedItems.Count
            lstMoreFolders.Items.Remove(lstMoreFolders.SelectedItem)
        Next
    End Sub

    Private Sub tvFolders_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolders.AfterSelect
        Dim oFolder As Folders

        Dim mFolderID As Integer
        Dim mSectionID As Integer

        mFolderID = objFolderCollection.FullPath(tvFolders.SelectedNode.FullPath).FolderID

        ' On the import card, the shared folder collection is rebuilt for frImport's workgroup
        ' section on every selection, so the lock test uses that section rather than the one
        ' loaded at start.
        If ActiveCard = 8 Then
            'change section

            Dim sSectionID As Section
            Dim MyUserSection As Integer
            sSectionID = objSectionCollection.SectionName(frImport.cmbWorkgroup.Text)
            MyUserSection = sSectionID.ID
            fnCreateSharedFolderCollection(MyUserSection)
            mSectionID = objSharedFoldersCollection(mFolderID).SectionID
        Else
            mSectionID = objSharedFoldersCollection(mFolderID).SectionID
        End If

        'lock root folder
        If tvFolders.SelectedNode Is tvFolders.Nodes(0) Or _
            tvFolders.SelectedNode.Tag = "locked" Or mSectionID = 0 Then

            ' Root, nodes tagged "locked" and folders with SectionID 0 disable both add buttons,
            ' except for EmployeeID "0000" under VER 3.
            btAddMore.Enabled = False
            btAddToMain.Enabled = False
            'unlock for admin
            If VER = 3 Then
                If EmployeeID = "0000" Then
                    btAddMore.Enabled = True
                    btAddToMain.Enabled = True
                End If
            End If
        Else

            ' The main folder cannot also be added as an extra folder.
            If txtMainFolder.Text = tvFolders.SelectedNode.FullPath Then
                btAddMore.Enabled = False
                btAddToMain.Enabled = True
            Else
                btAddMore.Enabled = True
                btAddToMain.Enabled = True
            End If
        End If


        ' This check runs after the lock check and sets btAddToMain in both branches, so its
        ' setting is the one that stays. The yellow box shows that the selected node is already
        ' the main folder.
        If tvFolders.SelectedNode.FullPath = txtMainFolder.Text Then
            txtMainFolder.BackColor = Color.Yellow
            btAddToMain.Enabled = False
        Else
            txtMainFolder.BackColor = Color.White
            btAddToMain.Enabled = True

        End If

        ' Mirrors the tree selection in lstMoreFolders: the matching extra folder is selected and
        ' every other item is deselected.
        For i As Integer = 0 To lstMoreFolders.Items.Count - 1
            If tvFolders.SelectedNode.FullPath = lstMoreFolders.Items(i).ToString Then
                lstMoreFolders.SetSelected(i, True)
            Else
                lstMoreFolders.SetSelected(i, False)

            End If
        Next

        btRemove.Enabled = True
        ' TextBox1 shows the full path of the selected node.
        TextBox1.Text = tvFolders.SelectedNode.FullPath


        'display folder description

        oFolder = objFolderCollection.FullPath(tvFolders.SelectedNode.FullPath)
        ' A description identical to the full path is treated as no description and leaves the
        ' label blank.
        If oFolder.FolderDescription = tvFolders.SelectedNode.FullPath Then
            lblDescription.Text = ""
        Else
            lblDescription.Text = objFolderCollection.FullPath(tvFolders.SelectedNode.FullPath).FolderDescription
        End If

    End Sub

    Private Sub chkExpand_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExpand.CheckedChanged
        ' Expands or collapses every level. Collapsing also selects the root and reopens its first
        ' level, so the cabinet's top folders stay visible.
        If chkExpand.Checked Then
            tvFolders.ExpandAll()
        Else
            tvFolders.CollapseAll()
            tvFolders.SelectedNode = tvFolders.Nodes(0)
            tvFolders.Nodes(0).Expand()
        End If

    End Sub

    Private Sub lstCabinets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCabinets.SelectedIndexChanged
        ' Changing cabinet clears the expand box so the new cabinet starts collapsed; if the box
        ' was checked, this fires chkExpand_CheckedChanged.
        chkExpand.Checked = False
    End Sub

    ''' <summary>
    ''' Saves lstMoreFolders for cards 1, 2 and 4 by deleting every tbDocFolders row for the
    ''' document and type, then inserting one row per listed path. The list therefore replaces
    ''' whatever was stored, an empty list leaves no rows, and other cards write nothing.
    ''' </summary>
    Private Sub subAddMoreFolders()

        Try

            Dim FolderID As Integer
            Dim sSQL As String
            Dim MoreFolders As String
            Dim sqlConn As New SqlConnection(connStr)
            Dim sqlCmd As SqlCommand


            Select Case ActiveCard
                Case 1
                    With frInLetter
                        sSQL = "DELETE FROM tbDocFolders WHERE DocID=@DocID AND DocType=" & ActiveCard

                        sqlConn.Open()
                        sqlCmd = New SqlCommand(sSQL, sqlConn)
                        ' CInt throws on a non-numeric ID before any row is deleted, and the Catch
                        ' shows that as a message.
                        sqlCmd.Parameters.AddWithValue("@DocID", CInt(.txtID.Text))
                        sqlCmd.ExecuteNonQuery()
                        For Each item As Object In lstMoreFolders.Items

                            MoreFolders = item

                            ' Each list item is a full path resolved to its folder ID through
                            ' objFolderCollection, so it must match a path there exactly.
                            Dim MyFolder As Folders = objFolderCollection.FullPath(MoreFolders)

                            FolderID = MyFolder.FolderID


                            sSQL = "INSERT INTO tbDocFolders(DocID,DocType,FolderID) VALUES(@DocID," & ActiveCard & "," & FolderID & ")"

                            sqlCmd = New SqlCommand(sSQL, sqlConn)
                            sqlCmd.Parameters.AddWithValue("@DocID", CInt(.txtID.Text))
                            sqlCmd.ExecuteNonQuery()


                        Next

                        sqlConn.Close()

                        subMoreFoldersColor(.txtID.Text, ActiveCard, .txtFolder)
                    End With


                Case 2
                    With frOutletter
                        sSQL = "DELETE FROM tbDocFolders WHERE DocID=@DocID AND DocType=" & ActiveCard

                        sqlConn.Open()
                        sqlCmd = New SqlCommand(sSQL, sqlConn)
                        sqlCmd.Parameters.AddWithValue("@DocID", CInt(.txtID.Text))
                        sqlCmd.ExecuteNonQuery()
                        For Each item As Object In lstMoreFolders.Items

                            MoreFolders = item

                            Dim MyFolder As Folders = objFolderCollection.FullPath(MoreFolders)

                            FolderID = MyFolder.FolderID


                            sSQL = "INSERT INTO tbDocFolders(DocID,DocType,FolderID) VALUES(@DocID," & ActiveCard & "," & FolderID & ")"

                            sqlCmd = New SqlCommand(sSQL, sqlConn)
                            sqlCmd.Parameters.AddWithValue("@DocID", CInt(.txtID.Text))
                            sqlCmd.ExecuteNonQuery()


                        Next

                        sqlConn.Close()

                        subMoreFoldersColor(.txtID.Text, ActiveCard, .txtFolder)
                    End With

                Case 4
                    With frInternalDoc
                        sSQL = "DELETE FROM tbDocFolders WHERE DocID=@DocID AND DocType=" & ActiveCard

                        sqlConn.Open()
                        sqlCmd = New SqlCommand(sSQL, sqlConn)
                        sqlCmd.Parameters.AddWithValue("@DocID", CInt(.txtID.Text))
                        sqlCmd.ExecuteNonQuery()
                        For Each item As Object In lstMoreFolders.Items

                            MoreFolders = item

                            Dim MyFolder As Folders = objFolderCollection.FullPath(MoreFolders)

                            FolderID = MyFolder.FolderID


                            sSQL = "INSERT INTO tbDocFolders(DocID,DocType,FolderID) VALUES(@DocID," & ActiveCard & "," & FolderID & ")"

                            sqlCmd = New SqlCommand(sSQL, sqlConn)
                            sqlCmd.Parameters.AddWithValue("@DocID", CInt(.txtID.Text))
                            sqlCmd.ExecuteNonQuery()


                        Next

                        sqlConn.Close()

                        subMoreFoldersColor(.txtID.Text, ActiveCard, .txtFolder)
                    End With
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        tvFolders.ExpandAll()
    End Sub

    Private Sub btUndo_Click(sender As System.Object, e As System.EventArgs) Handles btUndo.Click
        ' Rerunning InitializeTreeView reloads the main folder from the card and, for cards 1, 2
        ' and 4, the extra folders from tbDocFolders. This drops choices made since opening,
        ' because nothing is written back until btClose.
        InitializeTreeView()
    End Sub

    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        Dim FHelp As New frHelp
        FHelp.Owner = Me
        ' HelpForm is set to this form's name before the help window opens, with this form as its
        ' owner.
        HelpForm = Me.Name
        FHelp.Show()
    End Sub

    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtMainFolder_MouseHover(sender As Object, e As EventArgs) Handles txtMainFolder.MouseHover
        ' Shows the full main path as a tooltip, since the path can be longer than the box.
        ToolTip.SetToolTip(txtMainFolder, txtMainFolder.Text)
    End Sub

    Private Sub lstMoreFolders_MouseHover(sender As Object, e As EventArgs) Handles lstMoreFolders.MouseHover
        ' lstMoreFolders.Text is the text of the selected item.
        ToolTip.SetToolTip(lstMoreFolders, lstMoreFolders.Text)
    End Sub

    Private Sub subSearchFolder()

        ' Highlights are cleared first so that only the current search shows, and FindByText
        ' receives the lowercased text. The clear button shows only while search text is present.
        tvFolders.SuspendLayout()
        ClearBackColor(tvFolders.Nodes)
        If Not txtSearchFolder.Text = String.Empty Then
            FindByText(txtSearchFolder.Text.ToLower, tvFolders.Nodes)
            btClearSearch.Visible = True
        Else
            btClearSearch.Visible = False
        End If
        tvFolders.ResumeLayout()
    End Sub

    Private Sub btClearSearch_Click(sender As Object, e As EventArgs) Handles btClearSearch.Click
        ' Rebuilds the tree unfiltered; clearing the text afterwards does not trigger another
        ' rebuild.
        fnCreateTree(tvFolders, lstCabinets.SelectedItem, False, True, 1, "")
        txtSearchFolder.Text = String.Empty

    End Sub

    Private Sub btClearSearchCabinet_Click(sender As Object, e As EventArgs) Handles btClearSearchCabinet.Click
        txtSearchCabinet.Text = String.Empty
        txtSearchCabinet.Select()
        btClearSearchCabinet.Visible = True

    End Sub

    Private Sub txtSearchCabinet_TextChanged(sender As Object, e As EventArgs) Handles txtSearchCabinet.TextChanged
        ' intSearchIndex goes back to 0 on every change, so each new text starts the list search
        ' from index 0.
        intSearchIndex = 0
        subFindCabinet(txtSearchCabinet.Text, lstCabinets)
        If Not txtSearchCabinet.Text = String.Empty Then
            btClearSearchCabinet.Visible = True
        Else
            btClearSearchCabinet.Visible = True
        End If
    End Sub


    Private Sub subFindCabinet(searchString As String, lb As ListBox)
        ' Reads txtSearchCabinet and lstCabinets directly and passes 1 as the third argument; the
        ' PictureBox2 click passes 2.
        subSearchListbox(txtSearchCabinet.Text, lstCabinets, 1, False, Nothing)
    End Sub

    Private Sub btSearchFolder_Click(sender As Object, e As EventArgs) Handles btSearchFolder.Click
        ' Runs the same rebuild-then-filter sequence as lstCabinets_SelectedValueChanged, started
        ' by the button.
        tvFolders.SuspendLayout()
        Cursor = Cursors.WaitCursor

        fnCreateTree(tvFolders, lstCabinets.SelectedItem, False, True, 1, "")
        If Not (txtSearchFolder.Text = "") Then 'search applied and root select
            subSearchFolder()
            fnHideNodes(tvFolders.Nodes(0))
            ClearBackColor(tvFolders.Nodes)
        End If

        Cursor = Cursors.Default

        tvFolders.ResumeLayout()

        tvFolders.Nodes(0).Expand()
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        ' Calls the same list search with 2 as the third argument, without resetting
        ' intSearchIndex.
        subSearchListbox(txtSearchCabinet.Text, lstCabinets, 2, False, Nothing)

    End Sub

    Private Sub txtSearchFolder_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSearchFolder.KeyPress
        ' Enter in the folder search box runs the same rebuild and filter as btSearchFolder.
        If e.KeyChar = vbCr Then

            tvFolders.SuspendLayout()
            Cursor = Cursors.WaitCursor

            fnCreateTree(tvFolders, lstCabinets.SelectedItem, False, True, 1, "")
            If Not (txtSearchFolder.Text = "") Then 'search applied and root select
                subSearchFolder()
                fnHideNodes(tvFolders.Nodes(0))
                ClearBackColor(tvFolders.Nodes)
            End If

            Cursor = Cursors.Default

            tvFolders.ResumeLayout()

            tvFolders.Nodes(0).Expand()
        End If
    End Sub
End Class
