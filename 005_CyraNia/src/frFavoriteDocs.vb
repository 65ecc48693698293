''' <summary>
''' Shows the current user's document history and favourites in two grids, and lets the user open a
''' selected document's file or its card form, flag history entries with Lock='L', and delete
''' entries from either list. On load the form restores its localized labels and saved position,
''' then builds the favourites collection and draws the grid view from it; closing the form saves
''' its position again. Each change to the table rebuilds the collection and then the view, in the
''' same order as on load, so the grids show fresh data. Opening a file and opening a card both read
''' the file name from column 2 of the first selected row.
''' </summary>
Public Class frFavoriteDocs
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub frFavoriteFolders_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        subSavePosition(Me)
    End Sub

    Private Sub frFavorites_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        subGetLocaleLabel(Me)
        subGetPosition(Me)

        ' The collection is rebuilt first and the view is drawn from it; subManageDocs repeats the
        ' same pair after each change.
        fnCreateFavoriteDocsCollection("")
        subCreateFavoriteDocsView()

        ' One ToolTip serves all buttons. Captions are taken from arCaptions by index, and each
        ' favourite/history button pair shares one caption.
        Dim TTip As ToolTip = New ToolTip

        TTip.SetToolTip(Me.btAddToFavorites, arCaptions(303))
        TTip.SetToolTip(Me.btDeleteFavorite, arCaptions(304))
        TTip.SetToolTip(Me.btDeleteHistory, arCaptions(304))
        TTip.SetToolTip(Me.btOpenDocfavorite, arCaptions(305))
        TTip.SetToolTip(Me.btOpenDocHistory, arCaptions(305))
        TTip.SetToolTip(Me.btOpenCardFavorite, arCaptions(306))
        TTip.SetToolTip(Me.btOpencardHistory, arCaptions(306))

    End Sub

    Private Sub dgDocsHistory_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDocsHistory.CellClick
        ' The open handlers use only SelectedRows(0), so the open buttons are disabled when
        ' several rows are selected. With zero or one row selected they are enabled, and the
        ' handlers themselves exit when nothing is selected.
        If dgDocsHistory.SelectedRows.Count > 1 Then
            btOpencardHistory.Enabled = False
            btOpenDocHistory.Enabled = False
        Else
            btOpencardHistory.Enabled = True
            btOpenDocHistory.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Handles both the grid's content double-click and the button, so either one opens the
    ''' selected history document.
    ''' </summary>
    Private Sub btOpenDocHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDocsHistory.CellContentDoubleClick, btOpenDocHistory.Click
        subOpenDoc(dgDocsHistory)
    End Sub

    Private Sub dgDocsFavorites_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDocsFavorites.CellClick
        If dgDocsFavorites.SelectedRows.Count > 1 Then
            btOpenDocfavorite.Enabled = False
            btOpenCardFavorite.Enabled = False
        Else
            btOpenDocfavorite.Enabled = True
            btOpenCardFavorite.Enabled = True
        End If
    End Sub

    Private Sub btOpenDocfavorite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDocsFavorites.CellContentDoubleClick, btOpenDocfavorite.Click
        subOpenDoc(dgDocsFavorites)
    End Sub

    ''' <summary>
    ''' Builds the path from the card's document group. The file name gives the card number and
    ''' type, these two give the group key, and that group's FullPath is joined to the name with a
    ''' backslash.
    ''' </summary>
    Private Sub subOpenDoc(ByVal DG As DataGridView)
        Dim strDocName, strDocPath As String
        Dim lngDocType, lngDocID As Integer
        Dim strCardDocLib As String


        With DG
            If DG.SelectedRows.Count = 0 Then Exit Sub
            strDocName = .SelectedRows(0).Cells(2).Value                         'ім'я документа 
            ' Val reads only the leading number, so a name such as "123_scan.pdf" yields card
            ' number 123.
            lngDocID = Val(strDocName)                                           'номер картки    
            lngDocType = fnGetDocType(strDocName)                                'тип картки документу
            strCardDocLib = fnGetCardDocLib(lngDocID, lngDocType)                'документальная группа карточки
            strDocPath = objDocLibCollection(strCardDocLib).FullPath        'шлях до документальної групи
        End With

        subOpenFile(strDocPath & "\" & strDocName, lngDocType)                   'відкрити файл на перегляд
        ' Brings this form back to the front after the file is opened.
        Me.BringToFront()

    End Sub

    Private Sub btAddToFavorites_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAddToFavorites.Click
        subManageDocs("update")
    End Sub

    ''' <summary>
    ''' Runs one SQL command for each selected row, restricted to that row's file name and the
    ''' current user. The action string chooses both the grid and the statement; only the three
    ''' listed strings are handled.
    ''' </summary>
    Private Sub subManageDocs(ByVal strAction As String)
        Dim cm As SqlClient.SqlCommand
        Dim cn As New SqlClient.SqlConnection(connStr)
        Dim DG As DataGridView
        Dim strSQL, strSQLA As String
        Dim rw As DataGridViewRow

        Select Case strAction
            Case "delete history"
                DG = dgDocsHistory
                strSQLA = "DELETE FROM  [tbFavoriteDocs] "
            Case "delete favorite"
                DG = dgDocsFavorites
                strSQLA = "DELETE FROM  [tbFavoriteDocs] "
            Case "update"
                DG = dgDocsHistory
                strSQLA = "UPDATE  [tbFavoriteDocs] SET Lock='L'"
        End Select

        Try
            cn.Open()
            For Each rw In DG.SelectedRows
                strSQL = strSQLA & " WHERE FileName=@FileName AND UserName=@UserName"
                cm = New SqlClient.SqlCommand(strSQL, cn)
                ' A null cell value or user name is sent as an empty string, so the parameter is
                ' never null.
                cm.Parameters.AddWithValue("@FileName", If(rw.Cells(2).Value, ""))
                cm.Parameters.AddWithValue("@UserName", If(UserName, ""))
                cm.ExecuteNonQuery()
            Next
            ' The grids are rebuilt only after every row's command has succeeded.
            cn.Close()
            fnCreateFavoriteDocsCollection("")
            subCreateFavoriteDocsView()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cn.Close()
        End Try

    End Sub

    Private Sub btDeleteHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDeleteHistory.Click
        subManageDocs("delete history")
    End Sub

    Private Sub btDeleteFavorite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDeleteFavorite.Click
        subManageDocs("delete favorite")
    End Sub

    Private Sub btOpenCardFavorite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOpenCardFavorite.Click, btOpencardHistory.Click
        Dim strDocName As String
        Dim lngDocType, lngDocID As Integer

        ' The sender shows which button was pressed, and therefore which grid supplies the
        ' document.
        If sender.Equals(btOpenCardFavorite) Then
            If dgDocsFavorites.SelectedRows.Count = 0 Then Exit Sub
            strDocName = dgDocsFavorites.SelectedRows(0).Cells(2).Value           'ім'я документа 
        Else
            If dgDocsHistory.SelectedRows.Count = 0 Then Exit Sub
            strDocName = dgDocsHistory.SelectedRows(0).Cells(2).Value             'ім'я документа 
        End If
        lngDocID = Val(strDocName)                                                'номер картки 
        lngDocType = fnGetDocType(strDocName)                                     'тип картки документу

        ' For types 1, 2 and 4, the matching card form is closed if already open, started again
        ' through subStartForm with this form passed in, and given the card number in txtID. Any
        ' other type opens no form, but the card, button and permission calls below still run.
        Select Case lngDocType
            Case 1
                With frInLetter
                    .SuspendLayout()
                    If fnIsFormOpen(.Name) Then .Close()
                End With
                subStartForm(frInLetter, Me, False)
                With frInLetter
                    .BringToFront()
                    .txtID.Text = lngDocID
                    .ResumeLayout()
                End With
            Case 2
                With frOutletter
                    .SuspendLayout()
                    If fnIsFormOpen(.Name) Then .Close()
                End With
                subStartForm(frOutletter, Me, False)
                With frOutletter
                    .BringToFront()
                    .txtID.Text = lngDocID
                    .ResumeLayout()
                End With
            Case 4
                With frInternalDoc
                    .SuspendLayout()
                    If fnIsFormOpen(.Name) Then .Close()
                End With
                subStartForm(frInternalDoc, Me, False)
                With frInternalDoc
                    .BringToFront()
                    .txtID.Text = lngDocID
                    .ResumeLayout()
                End With
        End Select

        fnPopulateCard(lngDocID, lngDocType)                                          'получить данные по карточке
        subButtons(lngDocType, fnCheckIntegrity(lngDocType))                          'задать состояние кнопок 
        subPermissionPanel(lngDocID, lngDocType, "")                                  'заполнить панель с правами доступа
    End Sub

    Private Sub imgHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        Dim frHelp As New frHelp
        frHelp.Owner = Me
        ' HelpForm is set to this form's name before the help window is shown.
        HelpForm = Me.Name
        frHelp.Show()
    End Sub

    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
End Class
