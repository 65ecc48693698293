''' <summary>
''' Lets the user pick a cabinet, meaning an active file category that has files shared with the
''' current SectionID, and browse its folder tree. From that tree the user sets one main folder,
''' which is written back to frMain and to DefaultFolder, and collects extra folders in
''' lstMoreFolders. A node's FullPath, joined with " / ", is the common key: it is compared against
''' list items and txtMainFolder, and matched to files.FileName for lookups. Many handlers read
''' tvFolders.Nodes(0), so the tree must be built before they run. Search boxes select cabinets and
''' highlight matching folder nodes.
''' </summary>
Public Class frFolders
    Private Sub InitializeTreeView()


        ' FullPath strings such as "Cabinet / Folder" depend on this separator, and so do the
        ' FileName lookups and the search key built below.
        tvFolders.PathSeparator = " / "


        On Error Resume Next



        ' Returns each active category once, and only if at least one of its files is shared with
        ' this section, ordered by category ID.
        Dim sql As String = "SELECT DISTINCT FilesCategory.FileCategory, FilesCategory.FileCategoryID,FilesCategory.xActive, tbSharedFolders.SectionID " & _
        " FROM (FilesCategory INNER JOIN files ON FilesCategory.FileCategoryID = files.FileCategoryID) INNER JOIN tbSharedFolders ON files.FileID = tbSharedFolders.FileID " & _
        " WHERE FilesCategory.xActive=-1 AND tbSharedFolders.SectionID = " & SectionID & " ORDER BY FilesCategory.FileCategoryID;"
        subPopulateList(lstCabinets, sql, connStr, "FileCategoryID")
        ' Preselects the cabinet already chosen on the main form, so the tree opens on it.
        lstCabinets.SelectedItem = frMain.txtCabinet.Text

        fnCreateTree(lstCabinets.SelectedItem)
        txtMainFolder.Text = frMain.txtFolder.Text


        ' Selects and expands the root so something is always selected before later handlers read
        ' SelectedNode.
        tvFolders.SelectedNode = tvFolders.Nodes(0)
        tvFolders.Nodes(0).Expand()
        ' Strips the cabinet name from the main folder path, then searches node keys in all
        ' levels. For example, folder "Sales / Q1" with cabinet "Sales" becomes "/ Q1", and the
        ' key searched is "/ Q1 /".
        Dim textWithoutStr As String = Trim(Replace(frMain.txtFolder.Text, frMain.txtCabinet.Text, ""))
        Dim SearchNodes As TreeNode() = tvFolders.Nodes.Find(textWithoutStr & " /", True)

        tvFolders.Focus()
        If SearchNodes.Length > 0 Then
            tvFolders.SelectedNode = SearchNodes(0)

        End If

    End Sub
    Private Sub frFolders_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Builds the tree before captions are applied. Only direct child controls of the form are
        ' covered, and each one with a non-empty Tag gets its text from arCaptions at that index.
        InitializeTreeView()
        ToolTip.SetToolTip(btClearSearchCabinet, arCaptions(4))
        ToolTip.SetToolTip(btClearSearch, arCaptions(4))
        ToolTip.SetToolTip(PictureBox1, arCaptions(27))
        For Each ctl As Windows.Forms.Control In Me.Controls
            If CStr(ctl.Tag) <> "" Then
                ctl.Text = arCaptions(CInt(ctl.Tag))
            End If
        Next

        ' The extra-folder list starts empty every time the form loads.
        lstMoreFolders.Items.Clear()

    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        txtSearchFolder.Text = String.Empty
        txtSearchCabinet.Text = String.Empty
        Me.Close()
    End Sub


    Private Sub lstCabinets_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCabinets.MouseHover
        ToolTip.SetToolTip(lstCabinets, lstCabinets.Text)
    End Sub

    Private Sub lstCabinets_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCabinets.SelectedValueChanged

        ' Rebuilds the tree for the new cabinet and reapplies the current folder search, so
        ' highlighting follows the cabinet change.
        fnCreateTree(lstCabinets.SelectedItem)
        tvFolders.SelectedNode = tvFolders.Nodes(0)
        tvFolders.Nodes(0).Expand()
        subSearchFolder()
    End Sub
    ''' <summary>
    ''' Serves both double-click and the add-to-main button.
    ''' </summary>
    Private Sub tvFolders_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvFolders.DoubleClick, btAddToMain.Click
        Try
            Dim cabinet = lstCabinets.Text & " / "
            Dim fullpath = tvFolders.SelectedNode.FullPath
            ' A path already in the extra-folder list is not made the main folder, so it never
            ' appears in both.
            Dim FoundAt As Integer = lstMoreFolders.FindStringExact(fullpath)


            If tvFolders.SelectedNode.Name = "root" Or tvFolders.SelectedNode.Tag = "locked" Then Exit Sub
            If FoundAt = -1 Then
                txtMainFolder.Text = tvFolders.SelectedNode.FullPath
                frMain.txtCabinet.Text = lstCabinets.SelectedItem
                frMain.txtFolder.Text = txtMainFolder.Text
                ' Quotes are doubled for the SQL literal, so "Client's / Q1" is looked up as
                ' 'Client''s / Q1'. The matching file's FileID becomes DefaultFolder.
                DefaultFolder = CInt(fnLookup("FileID", "files", "FileName ='" & Replace(txtMainFolder.Text, "'", "''") & "'"))

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btAddMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddMore.Click
        Try
            Dim fullpath As String
            Dim FoundAt As Integer
            Dim path = ""

            fullpath = path & tvFolders.SelectedNode.FullPath
            FoundAt = lstMoreFolders.FindStringExact(fullpath)

            ' The main folder is also refused here, so the extra list cannot duplicate it.
            If tvFolders.SelectedNode.Name = "root" Then Exit Sub
            If ((path & tvFolders.SelectedNode.FullPath) = txtMainFolder.Text) Then Exit Sub
            If FoundAt = -1 Then
                lstMoreFolders.Items.Add((fullpath))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemove.Click
        Dim i As Integer

        ' The count is read once when the loop starts. Each pass removes the first item still
        ' selected, so every selected item goes.
        For i = 1 To lstMoreFolders.SelectedItems.Count
            lstMoreFolders.Items.Remove((lstMoreFolders.SelectedItem))
        Next i
    End Sub

    Private Sub tvFolders_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolders.AfterSelect
        ' The root and locked nodes cannot be added by either button, which backs up the checks in
        ' the click handlers.
        If tvFolders.SelectedNode Is tvFolders.Nodes(0) Or tvFolders.SelectedNode.Tag = "locked" Then
            btAddMore.Enabled = False
            btAddToMain.Enabled = False
            btRemove.Enabled = True
        Else
            btAddMore.Enabled = True
            btAddToMain.Enabled = True
            btRemove.Enabled = True
        End If
        TextBox1.Text = tvFolders.SelectedNode.FullPath
        ' The description comes from the files row whose FileName equals the node's full path.
        lblDescription.Text = fnLookup("FileDescription", "files", "FileName='" & Replace(tvFolders.SelectedNode.FullPath, "'", "''") & "'")
    End Sub



    Private Sub chkExpand_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExpand.CheckedChanged
        If chkExpand.Checked Then
            tvFolders.ExpandAll()
        Else
            tvFolders.CollapseAll()
            ' After collapsing, the root is reselected and expanded so the first level stays
            ' visible.
            tvFolders.SelectedNode = tvFolders.Nodes(0)
            tvFolders.Nodes(0).Expand()
        End If
    End Sub

    Private Sub lstCabinets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCabinets.SelectedIndexChanged
        ' Unchecking fires CheckedChanged when the box was checked, which collapses the tree of
        ' the new cabinet.
        chkExpand.Checked = False
    End Sub

    Private Sub txtMainFolder_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMainFolder.MouseHover
        ToolTip.SetToolTip(txtMainFolder, txtMainFolder.Text)
    End Sub

    Private Sub lstMoreFolders_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMoreFolders.MouseHover
        ToolTip.SetToolTip(lstMoreFolders, lstMoreFolders.Text)
    End Sub

    Private Sub tvFolders_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvFolders.MouseHover
        ToolTip.SetToolTip(tvFolders, tvFolders.SelectedNode.Text)
    End Sub
    Private Sub subSearchFolder()
        ' Layout is suspended while every node is recoloured, and earlier highlights are cleared
        ' before new matches are marked.
        tvFolders.SuspendLayout()
        ClearBackColor(tvFolders.Nodes)
        If txtSearchFolder.Text <> String.Empty Then
            ' The search text is lowercased before it is passed on.
            FindByText(txtSearchFolder.Text.ToLower, tvFolders.Nodes)
            btClearSearch.Visible = True
        Else
            btClearSearch.Visible = False

        End If
        tvFolders.ResumeLayout()
    End Sub
    Private Sub btClearSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClearSearch.Click
        ' Emptying the text raises TextChanged, which reruns the folder search with no text.
        txtSearchFolder.Text = String.Empty
        txtSearchFolder.Select()
        btClearSearch.Visible = False
        ClearBackColor(tvFolders.Nodes)

    End Sub
    Private Sub btClearSearchCabinet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClearSearchCabinet.Click
        txtSearchCabinet.Text = String.Empty
        txtSearchCabinet.Select()
        btClearSearchCabinet.Visible = False
        ' Clearing the search text does not change the selection, so the selected cabinets are
        ' cleared here.
        lstCabinets.SelectedItems.Clear()

    End Sub
    Private Sub txtSearchCabinet_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchCabinet.TextChanged
        ' Typing passes 1 as the third argument, while the search picture passes 2.
        subSearchListbox(txtSearchCabinet.Text, lstCabinets, 1, False, Nothing)
        If txtSearchCabinet.Text <> String.Empty Then
            btClearSearchCabinet.Visible = True
        Else
            btClearSearchCabinet.Visible = False

        End If
    End Sub
    Private Sub txtSearchFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchFolder.TextChanged
        subSearchFolder()
    End Sub

    Private Sub subSearchList(ByVal searchString As String, ByVal lb As ListBox)
        If searchString <> String.Empty Then
            ' FindString matches the start of an item's text. Only the first match is selected,
            ' and an empty search or no match leaves the selection as it was.
            Dim foundAt As Integer = lb.FindString(searchString)
            If foundAt <> -1 Then
                lb.SelectedItems.Clear()
                lb.SetSelected(foundAt, True)
            End If
        End If

    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        ' Reruns the folder search with the text already typed.
        subSearchFolder()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        subSearchListbox(txtSearchCabinet.Text, lstCabinets, 2, False, Nothing)
    End Sub
End Class
