' Shows folder history and favorites in two grids, and lets the user mark history rows with Lock
' 'L', delete rows from either grid, or open a selected folder in frFoldersSearch. Load restores
' position and captions, then builds the shared objFolderCollection and the grid view from it;
' every database change ends by repeating those two calls. Opening a folder sets frFoldersSearch's
' controls directly, so that form's tree must already hold its nodes.
Imports System.Data.SqlClient
Public Class frFavoriteFolders


    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.close()
    End Sub
    Private Sub frFavoriteFolders_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        subSavePosition(Me)


    End Sub

    Private Sub frFavorites_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        subGetLocaleLabel(Me)
        subGetPosition(Me)

        ' The collection must be built before the view, because the grids and subOpenFolder look
        ' entries up in objFolderCollection by the value in column 2.
        fnCreateFavoriteFoldersCollection("")
        subCreateFavoriteFoldersView()

        Dim tt As New ToolTip
        tt.SetToolTip(btAddToFavorites, arCaptions(307))
        tt.SetToolTip(btDeleteFavorite, arCaptions(308))
        tt.SetToolTip(btDeleteHistory, arCaptions(308))
        tt.SetToolTip(btOpenFolderfavorite, arCaptions(309))
        tt.SetToolTip(btOpenFolderHistory, arCaptions(309))

    End Sub

    Private Sub dgFoldersHistory_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFoldersHistory.CellClick
        ' The open button works on the first selected row only, so it is disabled whenever several
        ' rows are selected.
        If dgFoldersHistory.SelectedRows.Count > 1 Then
            btOpenFolderHistory.Enabled = False
        Else
            btOpenFolderHistory.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Also runs on double-clicking cell content, so opening from the grid skips the enabled check
    ''' on the button.
    ''' </summary>
    Private Sub btOpenFolderHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpenFolderHistory.Click, dgFoldersHistory.CellContentDoubleClick

        subOpenFolder(dgFoldersHistory)

    End Sub
    Private Sub dgFoldersFavorites_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFoldersFavorites.CellClick
        If dgFoldersFavorites.SelectedRows.Count > 1 Then
            btOpenFolderfavorite.Enabled = False
        Else
            btOpenFolderfavorite.Enabled = True
        End If
    End Sub

    Private Sub btOpenFolderfavorite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpenFolderfavorite.Click, dgFoldersFavorites.CellContentDoubleClick

        subOpenFolder(dgFoldersFavorites)


    End Sub
    Private Sub subOpenFolder(ByVal DG As DataGridView)

        ' With no selection nothing changes on the search form.
        If DG.SelectedRows.Count = 0 Then Exit Sub

        Dim strFolder, strCabinet As String
        Dim strFolderID As Integer
        Dim tvNode As TreeNode, tvSubNode As TreeNode

        With DG

            strFolder = CStr(.SelectedRows(0).Cells(0).Value)
            ' Column 2 holds the key into objFolderCollection, and column 0 holds the path text
            ' that begins with the cabinet name.
            strCabinet = objFolderCollection(CInt(.SelectedRows(0).Cells(2).Value)).CabinetID
            strFolderID = objFolderCollection(CInt(.SelectedRows(0).Cells(2).Value)).Active
            ' An Active value of 0 ticks chkLocks and any other value clears it, before the tree
            ' is searched.
            If strFolderID = 0 Then
                frFoldersSearch.chkLocks.Checked = True
            Else
                frFoldersSearch.chkLocks.Checked = False
            End If
            frFoldersSearch.tvFolders.SuspendLayout()
            frFoldersSearch.cmbCabinets.Text = strCabinet
            frFoldersSearch.rbAll.Checked = True
            ' Turns the displayed path into the tree key: with cabinet "Main" and path "Main / A /
            ' B", the first "Main /" is removed, which leaves "A / B" after trimming, and the key
            ' becomes "/ A / B /".
            strFolder = "/ " & Trim(Replace(strFolder, strCabinet & " /", "", 1, 1)) & " /"
            tvNode = frFoldersSearch.tvFolders.Nodes(0)

            ' Find compares node names through all levels below the root; with no match,
            ' FirstOrDefault yields Nothing and the tree has no selected node.
            tvSubNode = tvNode.Nodes.Find(strFolder, True).FirstOrDefault()
            frFoldersSearch.tvFolders.SelectedNode = tvSubNode
            frFoldersSearch.tvFolders.ResumeLayout()
        End With
        Me.BringToFront()
    End Sub

    Private Sub btAddToFavorites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddToFavorites.Click

        subManageFolders("update")

    End Sub

    ''' <summary>
    ''' "update" and "delete history" act on the history grid and "delete favorite" acts on the
    ''' favorites grid; both deletes use the same statement.
    ''' </summary>
    Private Sub subManageFolders(ByVal strAction As String)

        Dim strSQL As String
        Dim objSQLconn As New SqlConnection(connStr)
        Dim objSQLcmd As SqlCommand
        Dim DG As DataGridView
        Dim strSQLAction As String
        Select Case strAction

            Case "delete history"
                DG = dgFoldersHistory
                strSQLAction = "DELETE FROM  [tbFavoriteFolder] "
            Case "delete favorite"
                DG = dgFoldersFavorites
                strSQLAction = "DELETE FROM  [tbFavoriteFolder] "
            Case "update"
                DG = dgFoldersHistory
                strSQLAction = "UPDATE  [tbFavoriteFolder] SET Lock='L'"
        End Select
        Try

            objSQLconn.Open()


            ' Each selected row runs its own parameterized command on the one open connection,
            ' with column 2's value as the FolderID.
            For Each Row As DataGridViewRow In DG.SelectedRows

                strSQL = strSQLAction & " WHERE FolderID=@FolderID AND UserName=@UserName"
                objSQLcmd = New SqlCommand(strSQL, objSQLconn)
                objSQLcmd.Parameters.AddWithValue("@FolderID", CStr(Row.Cells(2).Value))
                ' A Nothing UserName is sent as an empty string.
                objSQLcmd.Parameters.AddWithValue("@UserName", If(UserName, ""))
                objSQLcmd.ExecuteNonQuery()
            Next

            objSQLconn.Close()
            ' The grids are rebuilt only after every row has run without an error.
            fnCreateFavoriteFoldersCollection("")
            subCreateFavoriteFoldersView()

        Catch ex As Exception
            ' Rows that ran before the error stay changed in the database, but the grids are not
            ' reloaded.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            objSQLconn.Close()
        End Try
    End Sub
    Private Sub btDeleteHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteHistory.Click

        subManageFolders("delete history")

    End Sub

    Private Sub btDeleteFavorite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteFavorite.Click

        subManageFolders("delete favorite")

    End Sub

    Private Sub dgFoldersFavorites_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFoldersFavorites.CellContentClick

    End Sub


    Private Sub imgHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgHelp.Click

        Dim objHelp As New frHelp

        objHelp.Owner = Me
        ' The shared HelpForm value is set to this form's name before the help window is shown.
        HelpForm = Me.Name
        objHelp.Show()

    End Sub

    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
End Class
