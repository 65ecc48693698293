''' <summary>
''' The folder chooser of btFolder: the cabinets that hold folders shared with the user's workgroup,
''' the folder tree of the chosen cabinet (modFolders.fnCreateTree), the main folder, which goes back
''' to frExplorerConnector's txtCabinet and txtFolder, and the further folders in lstMoreFolders,
''' which fnAddMoreFolders files the new card in as well.
''' </summary>
Public Class frFolders

    Private Sub frFolders_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each ctl As Control In Me.Controls
            If CStr(ctl.Tag) <> "" Then ctl.Text = arCaptions(CInt(ctl.Tag))
        Next
        subPopulateList(lstCabinets, "SELECT DISTINCT files.FileCategoryID FROM (FilesCategory INNER JOIN files ON FilesCategory.FileCategoryID = files.FileCategoryID)" &
                        " INNER JOIN tbSharedFolders ON files.FileID = tbSharedFolders.FileID WHERE FilesCategory.xActive=-1 AND tbSharedFolders.SectionID = " & SectionID, connStr, "FileCategoryID")
        If lstCabinets.Items.Contains(frExplorerConnector.txtCabinet.Text) Then lstCabinets.SelectedItem = frExplorerConnector.txtCabinet.Text
        txtMainFolder.Text = frExplorerConnector.txtFolder.Text
    End Sub

    Private Sub lstCabinets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCabinets.SelectedIndexChanged
        If lstCabinets.SelectedIndex <> -1 Then fnCreateTree(tvFolders, lstCabinets.Text, False, True, 1)
    End Sub

    Private Sub btAddToMain_Click(sender As Object, e As EventArgs) Handles btAddToMain.Click, tvFolders.DoubleClick
        If tvFolders.SelectedNode Is Nothing OrElse tvFolders.SelectedNode.Name = "root" Then Exit Sub
        txtMainFolder.Text = tvFolders.SelectedNode.FullPath
        frExplorerConnector.txtCabinet.Text = lstCabinets.Text
        frExplorerConnector.txtFolder.Text = txtMainFolder.Text
    End Sub

    ''' <summary>The main folder and a folder already listed are not added again.</summary>
    Private Sub btAddMore_Click(sender As Object, e As EventArgs) Handles btAddMore.Click
        If tvFolders.SelectedNode Is Nothing OrElse tvFolders.SelectedNode.Name = "root" Then Exit Sub
        Dim strFolder As String = tvFolders.SelectedNode.FullPath
        If strFolder <> txtMainFolder.Text AndAlso lstMoreFolders.FindStringExact(strFolder) = ListBox.NoMatches Then
            lstMoreFolders.Items.Add(strFolder)
        End If
    End Sub

    Private Sub btRemove_Click(sender As Object, e As EventArgs) Handles btRemove.Click
        lstMoreFolders.Items.Remove(lstMoreFolders.SelectedItem)
    End Sub

    Private Sub txtSearchFolder_TextChanged(sender As Object, e As EventArgs) Handles txtSearchFolder.TextChanged
        ClearBackColor(tvFolders.Nodes)
        If txtSearchFolder.Text <> String.Empty Then FindByText(txtSearchFolder.Text.ToLower, tvFolders.Nodes)
    End Sub

    Private Sub btClose_Click(sender As Object, e As EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

End Class
