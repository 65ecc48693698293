''' <summary>
''' Maintains a list of keywords and, for each keyword, a list of similar words, kept in the SQL
''' Server tables Keywords and KeywordsSimilar and shown in two linked grids. On load the keyword
''' grid is filled through the shared BindingSource. Entering a keyword row posts a reload of the
''' second grid with that keyword's KeywordsSimilar rows. Buttons insert or delete rows, then
''' requery the affected grids so they match the database. The hidden second column of each grid
''' carries KeyID, which similar-word inserts and all deletes read from the selected rows.
''' </summary>
Public Class frSimilarWords
    ''' <summary>
    ''' Bound to dgWord once in Load; fnGetDataWord only swaps its DataSource, so the grid shows the
    ''' reloaded table without being rebound.
    ''' </summary>
    Private bindingSource As New BindingSource
    ''************************************************************************************
    ''Procedure Name: fnGetDataWord
    ''Use: Loads key words 
    ''Errors:  DB
    '************************************************************************************
    Public Function fnGetDataWord() As Boolean
        Try
            Dim sqlStr As String = "SELECT KeyWord,KeyID FROM Keywords ORDER BY KeyWord"
            Dim da As New SqlClient.SqlDataAdapter(sqlStr, connStr)
            Dim table As New DataTable("table")
            ' DataTable.Locale sets the culture used for string comparison inside the table, here
            ' the user's interface culture.
            table.Locale = System.Globalization.CultureInfo.CurrentUICulture
            ' Fill opens and closes the connection itself, and the ORDER BY gives the grid its
            ' alphabetical order.
            da.Fill(table)
            bindingSource.DataSource = table
            ' True on success; False after showing a SQL error. Other exception types are not
            ' caught here, and the callers in this form ignore the result.
            Return True
        Catch ex As SqlClient.SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub frSimilarWords_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        subSavePosition(Me)
    End Sub

    Private Sub frSimilarWords_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        subGetPosition(Me)
        subGetLocaleLabel(Me)

        fnGetDataWord()

        dgWord.DataSource = bindingSource
        dgWord.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgWord.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        ' Column 1 is KeyID because of the column order in the query; it stays as a data carrier
        ' but is hidden.
        dgWord.Columns(1).Visible = False
        ' Binding selects the first row and raises RowEnter. The reload it posts runs after this
        ' point, finds no selection, so the similar-words grid stays empty until the user picks a
        ' keyword.
        dgWord.ClearSelection()
        dgWordsSimilar.ClearSelection()
        lblSimilarWords.Text = ""
        'tooltips
        Dim toolTip As New ToolTip()
        toolTip.SetToolTip(btNewSimilar, fnGetMsg(72))
        toolTip.SetToolTip(btNewWord, fnGetMsg(73))
        toolTip.SetToolTip(btDeleteWord, fnGetMsg(74))
        toolTip.SetToolTip(btDeleteSimilarWords, fnGetMsg(74))
    End Sub

    Public Function fnGetDataWSimilarWords() As Boolean
        Try
            Dim dtTmp As BindingSource
            ' With no selected keyword the function leaves the second grid as it is and returns
            ' False.
            If dgWord.SelectedRows.Count = 0 Then Exit Function

            Dim sqlAdapterWord As SqlClient.SqlDataAdapter
            Dim sqlStr As String
            ' A DBNull KeyID switches to a query with a constant KeyID=0 that still returns the
            ' same two columns, so hiding Columns(1) below keeps working. @KeyID is still added
            ' but that query does not use it.
            If IsDBNull(dgWord.SelectedRows(0).Cells(1).Value) = False Then
                ' The join drops the row whose SimilarWord equals the keyword itself, hiding the
                ' self-entry that btNewWord inserts for each new keyword.
                sqlStr = "SELECT KeywordsSimilar.SimilarWord,KeywordsSimilar.KeyID FROM Keywords INNER JOIN KeywordsSimilar ON Keywords.KeyID = KeywordsSimilar.KeyID AND Keywords.KeyWord <> KeywordsSimilar.SimilarWord WHERE KeywordsSimilar.KeyID =@KeyID ORDER BY SimilarWord"
            Else
                sqlStr = "SELECT SimilarWord,KeyID FROM KeywordsSimilar WHERE KeyID=0"
            End If
            sqlAdapterWord = New SqlClient.SqlDataAdapter(sqlStr, connStr)
            sqlAdapterWord.SelectCommand.Parameters.AddWithValue("@KeyID", dgWord.SelectedRows(0).Cells(1).Value)
            ' Each call builds a new BindingSource and table, so the second grid is fully replaced
            ' rather than merged.
            dtTmp = New BindingSource
            Dim table As New DataTable("TB")
            table.Locale = System.Globalization.CultureInfo.CurrentUICulture
            sqlAdapterWord.Fill(table)
            dtTmp.DataSource = table
            dgWordsSimilar.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgWordsSimilar.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            dgWordsSimilar.DataSource = dtTmp
            dgWordsSimilar.Columns(1).Visible = False
            Return True
        Catch ex As SqlClient.SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub btNewWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewWord.Click
        Dim TmpWord As String = InputBox(arCaptions(180), "CyraNia")
        ' Apostrophes are removed because fnLookup's criteria string is built by concatenation
        ' inside single quotes.
        TmpWord = Replace(TmpWord, "'", "")
        ' A word found counts as an existing keyword. A cancelled InputBox gives "", which still
        ' goes through this lookup and is then skipped below.
        If fnLookup("Keyword", "Keywords", "Keyword='" & TmpWord & "'") <> "" Then
            fnMessageBox(fnGetMsg(20), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Try
            If TmpWord <> "" Then
                Using dbConn As New SqlClient.SqlConnection(connStr)
                    Dim sqlStr As String = "INSERT INTO Keywords (Keyword) VALUES(@Keyword)"
                    Dim sqlCommand As New SqlClient.SqlCommand(sqlStr, dbConn)
                    sqlCommand.Parameters.AddWithValue("@Keyword", TmpWord)
                    dbConn.Open()
                    sqlCommand.ExecuteScalar()
                    dbConn.Close()
                    ' The INSERT supplies no KeyID, so the table is reloaded to read the new
                    ' keyword's KeyID back from the grid.
                    fnGetDataWord()
                    ' Selecting the matching row makes SelectedRows(0) below point at the new
                    ' keyword, whose hidden cell supplies @KeyID.
                    For Each dr As DataGridViewRow In dgWord.Rows
                        If dr.Cells(0).Value = TmpWord Then
                            dgWord.Rows(dr.Index).Selected = True
                        End If
                    Next

                    ' The keyword is also stored as its own similar word under its new KeyID; the
                    ' join in fnGetDataWSimilarWords keeps it out of the second grid.
                    sqlStr = "INSERT INTO KeywordsSimilar (SimilarWord,KeyID) VALUES(@SimilarWord,@KeyID)"
                    sqlCommand = New SqlClient.SqlCommand(sqlStr, dbConn)
                    sqlCommand.Parameters.AddWithValue("@SimilarWord", TmpWord)
                    sqlCommand.Parameters.AddWithValue("@KeyID", dgWord.SelectedRows(0).Cells(1).Value)
                    ' A closed SqlConnection can be reopened, so the same connection serves both
                    ' inserts.
                    dbConn.Open()
                    sqlCommand.ExecuteScalar()
                    dbConn.Close()
                End Using
            End If
        Catch ex As Exception
            ' Err.Number 5 is the Visual Basic code given to argument exceptions; that case shows
            ' the same message as the existing-keyword check, and any other error shows the
            ' exception text.
            If Err.Number = 5 Then
                fnMessageBox(fnGetMsg(20), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub

    Private Sub btNewSimilar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewSimilar.Click
        Try
            ' A new similar word is attached to the selected keyword's KeyID, so nothing happens
            ' without a selection.
            If dgWord.SelectedRows.Count > 0 Then
                Dim TmpWord As String = InputBox(arCaptions(181), "CyraNia")
                TmpWord = Replace(TmpWord, "'", "")
                If TmpWord <> "" Then
                    Using dbConn As New SqlClient.SqlConnection(connStr)
                        Dim sqlStr As String = "INSERT INTO KeywordsSimilar (SimilarWord,KeyID) VALUES(@SimilarWord,@KeyID)"
                        Dim sqlCommand As New SqlClient.SqlCommand(sqlStr, dbConn)
                        sqlCommand.Parameters.AddWithValue("@SimilarWord", TmpWord)
                        sqlCommand.Parameters.AddWithValue("@KeyID", dgWord.SelectedRows(0).Cells(1).Value)
                        dbConn.Open()
                        sqlCommand.ExecuteScalar()
                        dbConn.Close()
                    End Using
                    fnGetDataWSimilarWords()

                    ' After the reload, only the first row matching the new word is selected,
                    ' because of Exit For.
                    dgWordsSimilar.ClearSelection()
                    For Each dr As DataGridViewRow In dgWordsSimilar.Rows
                        If dr.Cells(0).Value = TmpWord Then
                            dgWordsSimilar.Rows(dr.Index).Selected = True
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            If Err.Number = 5 Then
                fnMessageBox(fnGetMsg(20), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub

    Private Sub dgWord_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgWord.RowEnter
        ' Posting the reload lets RowEnter finish first, so SelectedRows includes the entered row
        ' when subLoadSimilarWords reads it.
        Me.BeginInvoke(New MethodInvoker(AddressOf subLoadSimilarWords))
    End Sub

    Private Sub subLoadSimilarWords()
        ' With no selected row, SelectedRows(0) throws; each failing statement is skipped and the
        ' label keeps its earlier text.
        On Error Resume Next
        dgWordsSimilar.ClearSelection()
        fnGetDataWSimilarWords()
        ' The label reads as the keyword, then " - ", then caption 179.
        lblSimilarWords.Text = dgWord.SelectedRows(0).Cells(0).Value + " - " + arCaptions(179)
    End Sub

    Private Sub btDeleteWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteWord.Click
        Dim msg As String = fnGetMsg(17)
        Dim dlgResult As DialogResult = fnMessageBox(msg, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        ' Button2 is the default, so pressing Enter answers No and deletes nothing.
        If dlgResult = DialogResult.Yes Then
            If dgWord.SelectedRows.Count > 0 Then
                Dim dbConn As New SqlClient.SqlConnection(connStr)
                ' The row is removed by KeyID alone; what happens to its KeywordsSimilar rows
                ' depends on the database.
                Dim sqlStr As String = "DELETE FROM Keywords WHERE KeyID=@KeyID"
                Dim sqlCommand As New SqlClient.SqlCommand(sqlStr, dbConn)
                sqlCommand.Parameters.AddWithValue("@KeyID", dgWord.SelectedRows(0).Cells(1).Value)
                dbConn.Open()
                sqlCommand.ExecuteScalar()
                dbConn.Close()
                ' Both grids are requeried so neither shows the deleted keyword.
                fnGetDataWord()
                fnGetDataWSimilarWords()
            End If
        End If
    End Sub

    Private Sub btDeleteSimilarWords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteSimilarWords.Click
        Dim msg As String = fnGetMsg(17)
        Dim dlgResult As DialogResult = fnMessageBox(msg, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If dlgResult = DialogResult.Yes Then
            If dgWordsSimilar.SelectedRows.Count > 0 Then
                Dim dbConn As New SqlClient.SqlConnection(connStr)
                Dim sqlCommand As SqlClient.SqlCommand
                Dim sqlStr As String
                ' One open connection serves every DELETE in the loop and is closed once after it.
                dbConn.Open()
                ' Every selected row is deleted, since the grid allows selecting more than one.
                For Each dr As DataGridViewRow In dgWordsSimilar.SelectedRows
                    ' The match is on the SimilarWord text and KeyID, so only rows of this keyword
                    ' are deleted.
                    sqlStr = "DELETE FROM KeywordsSimilar WHERE SimilarWord=@SimilarWord AND KeyID=@KeyID"
                    sqlCommand = New SqlClient.SqlCommand(sqlStr, dbConn)
                    sqlCommand.Parameters.AddWithValue("@SimilarWord", dr.Cells(0).Value)
                    ' KeyID comes from each row's own hidden column, not from the keyword grid.
                    sqlCommand.Parameters.AddWithValue("@KeyID", dr.Cells(1).Value)
                    sqlCommand.ExecuteScalar()
                Next
                dbConn.Close()
                fnGetDataWSimilarWords()
            End If
        End If
    End Sub

    Private Sub imgHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        Dim frmHelp As New frHelp
        ' Setting Owner keeps the help window above this form and closes it with this form.
        frmHelp.Owner = DirectCast(Me, Form)
        ' HelpForm, declared outside this class, receives this form's name before the help window
        ' is shown.
        HelpForm = Me.Name
        frmHelp.Show()
    End Sub

    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        ' The hand cursor marks the help image as clickable; MouseLeave restores the default.
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
End Class
