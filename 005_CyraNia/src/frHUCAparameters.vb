' Lets the user keep the tbHU parameter list in an editable grid bound to ID, Type, Description
' and Active, one of five types at a time as picked in the category combo box. Loading the form
' builds the grid columns and sets the combo text, which raises TextChanged; that handler fills
' the grid through fnGetData. Each finished cell edit goes straight to the database: a row with no
' ID is inserted and any other row is updated, but only after checks that the description is not
' empty and not held by another ID. Delete refuses a parameter whose ID is still used in the
' matching column of another table, and asks before removing it. After a stored change,
' fnCreateTALVENORCollection, subResetCmbo and subPopulateTALVENORCard are called.
Imports System.Data.SqlClient
Public Class frHUCAparameters
    ''' <summary>
    ''' Description the current row had when it was entered, saved in dgView_RowEnter and written
    ''' back into the cell when an update is rejected.
    ''' </summary>
    Dim OriginalDescription As String

    ''' <summary>
    ''' Set on each RowEnter, so it follows the row last entered rather than the selection that
    ''' btDelete's guard counts.
    ''' </summary>
    Dim intRowIndex As Integer 'used in btDelete to delete selected row
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        ' Closed rather than disposed: under Mono a dialog disposed while shown leaves the forms
        ' it disabled (the card and its cost-data panel) disabled. The panel disposes it once it
        ' has closed (frTALVENOR.btCataloge_Click).
        Me.Close()
    End Sub
    Private Sub frHUCAparameters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Opens at the same top-left corner as frInternalDoc.
        Me.Top = frInternalDoc.Top
        Me.Left = frInternalDoc.Left

        '********* dgView Control *********

        dgView.Columns.Clear()

        ' Column order matters: CellEndEdit and btDelete read ID, Type, Description and Active by
        ' index 0 to 3, and ID and Type stay hidden.
        Dim cID As New DataGridViewTextBoxColumn()
        Dim [cType] As New DataGridViewTextBoxColumn()
        Dim ctxtBox As New DataGridViewTextBoxColumn()
        Dim ccheckBox As New DataGridViewCheckBoxColumn()

        With dgView
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            ' The blank row at the bottom is where new parameters are typed; CellEndEdit inserts
            ' it once a description is entered.
            .AllowUserToAddRows = True
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .ShowEditingIcon = True

            .AutoGenerateColumns = False
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

            .Columns.Insert(0, cID)
            .Columns.Insert(1, [cType])
            .Columns.Insert(2, ctxtBox)
            .Columns.Insert(3, ccheckBox)

            .Columns(0).Visible = False
            .Columns(1).Visible = False

            .Columns(2).HeaderText = "תיאור"
            .Columns(3).HeaderText = "פעיל"
            .Columns(3).Width = 60

            .Columns(0).DataPropertyName = "ID"
            .Columns(1).DataPropertyName = "Type"
            .Columns(2).DataPropertyName = "Description"
            .Columns(3).DataPropertyName = "Active"

            .Columns(2).SortMode = DataGridViewColumnSortMode.Automatic
            .Columns(3).SortMode = DataGridViewColumnSortMode.Automatic

        End With

        ' Setting the text raises TextChanged when the text changes, and that handler does the
        ' first load, here for type 1.
        cmbCategory.Text = "שם הספק"

    End Sub
    Public Function fnGetData() As Boolean
        Try

            Dim intType As Integer
            Dim connection As SqlConnection
            Dim adapter As SqlDataAdapter
            Dim strSQL, strConn As String

            Dim bs As BindingSource
            Dim table As DataTable

            ' Text not in fnCategory's list gives 0, so the query then returns only rows of type
            ' 0.
            intType = fnCategory(cmbCategory.Text)

            strConn = connStr
            connection = New SqlConnection(connStr)
            ' intType is an Integer, so only a number is joined into the statement.
            strSQL = "SELECT * FROM tbHU WHERE type=" & intType & " ORDER BY Description"

            adapter = New SqlDataAdapter(strSQL, strConn)

            bs = New BindingSource
            table = New DataTable("table")
            ' Read as Boolean (-1 True, 0 False): Mono draws a check box only for a Boolean value.
            table.Columns.Add("Active", GetType(Boolean))
            adapter.Fill(table)
            ' A new entry starts as active (-1, the value of True).
            table.Columns("Active").DefaultValue = -1

            bs.DataSource = table
            subLetGoNewRow(dgView)
            dgView.DataSource = bs

            ' True only when the fill completes; a SqlException is shown and gives False, and
            ' other exceptions reach the caller.
            fnGetData = True

        Catch ex As SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnGetData = False
        End Try

    End Function
    ''' <summary>
    ''' Maps the five category captions to the numbers 1 to 5 stored in tbHU.Type; any other text
    ''' leaves the Integer default 0.
    ''' </summary>
    Private Function fnCategory(ByVal txt As String) As Integer
        ' Returns type of parameter
        Select Case txt
            Case "שם הספק"
                fnCategory = 1
            Case "סעיף תקציבי"
                fnCategory = 2
            Case "תחום ראשוני"
                fnCategory = 3
            Case "תחום משני"
                fnCategory = 4
            Case "יוזם"
                fnCategory = 5
        End Select
    End Function
    ''' <summary>
    ''' Reloads the grid for the chosen category and names the description column after it, then
    ''' clears the selection so no row starts selected.
    ''' </summary>
    Private Sub cmbCategory_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCategory.TextChanged

        fnGetData()
        dgView.Columns(2).HeaderText = cmbCategory.Text

        dgView.ClearSelection()

    End Sub
    ''' <summary>
    ''' Writes one edited row to tbHU as soon as its edit ends, choosing insert or update by whether
    ''' the hidden ID cell holds a value.
    ''' </summary>
    Private Sub dgView_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgView.CellEndEdit

        Dim connection As SqlConnection
        Dim i As Integer
        Dim cmdWrite As SqlCommand
        Dim Sql As String
        Dim row As Integer
        Dim msg As String
        Dim active As Integer

        Dim Type As Integer

        Try
            connection = New SqlConnection(connStr)
            row = e.RowIndex
            ' active is an Integer, so False and True store 0 and -1: a null or cleared check box
            ' gives 0 and a ticked one gives -1, the same value as the table default set in
            ' fnGetData.
            If IsDBNull(fnRowValue(dgView.Rows(row), 3)) OrElse Not CBool(fnRowValue(dgView.Rows(row), 3)) Then
                active = False
            Else
                active = True
            End If

            Type = fnCategory(cmbCategory.Text)

            ' A null ID means this row has never been stored, so it takes the insert path.
            If IsDBNull(fnRowValue(dgView.Rows(row), 0)) Then

                If IsDBNull(fnRowValue(dgView.Rows(row), 2)) Then
                    msg = "description cannot be empty"
                    msg = "תיאור הוא שדה חובה"
                    MessageBox.Show(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' A new row with no description gets the placeholder NA and nothing is
                    ' written.
                    dgView.Rows(row).Cells(2).Value = "NA"
                    Exit Sub
                End If

                ' Quotes are doubled because fnDescriptionExist puts the text inside a quoted
                ' criterion: a'b becomes a''b. The INSERT itself passes the raw cell text as a
                ' parameter.
                Dim Description As String = Replace(fnRowValue(dgView.Rows(row), 2), "'", "''")

                'check if Description exists
                If fnDescriptionExist(Description, Type) > 0 Then
                    msg = "description exists"
                    msg = "תיאור זה כבר קיים"
                    MessageBox.Show(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' A new row that duplicates an entry is let go (the list read again), not kept
                    ' with the typed text.
                    subEndNewRow(dgView, AddressOf fnGetData)
                    Exit Sub
                End If

                ' The ID returned by ExecuteScalar is not kept; the reload below brings it into
                ' the grid instead.
                Sql = "INSERT INTO tbHU(Type,Description,Active) VALUES(@Type,@Description,@Active); SELECT ID FROM tbHU WHERE ID=@@IDENTITY"

                connection.Open()
                cmdWrite = New SqlCommand(Sql, connection)
                cmdWrite.Parameters.AddWithValue("@Type", Type)
                cmdWrite.Parameters.AddWithValue("@Description", CStr(fnRowValue(dgView.Rows(row), 2)))
                cmdWrite.Parameters.AddWithValue("@Active", active)
                cmdWrite.ExecuteScalar()
                connection.Close()
                ' The typed row is let go and the list read again, which brings the new identity
                ' into the hidden ID cell, so later edits of this row take the update path. A value
                ' written into Mono's new row would start another.
                subEndNewRow(dgView, AddressOf fnGetData)
            Else
                ' i is the stored ID of the row being edited.
                i = CInt(fnRowValue(dgView.Rows(row), 0))
                If IsDBNull(fnRowValue(dgView.Rows(row), 2)) Then
                    msg = "description cannot be empty"
                    msg = "תיאור הוא שדה חובה"
                    MessageBox.Show(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Puts back the text the row had when it was entered, and nothing is written.
                    dgView.Rows(row).Cells(2).Value = OriginalDescription
                    Exit Sub
                End If

                Dim Description As String = Replace(fnRowValue(dgView.Rows(row), 2), "'", "''")

                ' A match on the row's own ID passes, so a row can be saved with its description
                ' unchanged. For example, row 7 holds "X": if the lookup returns 7 the update goes
                ' ahead, but if it returns 9 the edit is rejected and the old text is restored.
                If fnDescriptionExist(Description, Type) > 0 And fnDescriptionExist(Description, Type) <> i Then
                    msg = "description exists"
                    msg = "תיאור זה כבר קיים"
                    MessageBox.Show(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    dgView.Rows(row).Cells(2).Value = OriginalDescription
                    Exit Sub
                End If

                Sql = "UPDATE  tbHU SET " & _
                "Description=@Description," & _
                "Active=@Active" & _
                " WHERE ID = @ID"

                connection.Open()
                cmdWrite = New SqlCommand(Sql, connection)
                cmdWrite.Parameters.AddWithValue("@Description", CStr(fnRowValue(dgView.Rows(row), 2)))
                cmdWrite.Parameters.AddWithValue("@Active", active)
                cmdWrite.Parameters.AddWithValue("@ID", i)
                cmdWrite.ExecuteNonQuery()
                connection.Close()

            End If
            ' Reached only after an insert or update; each Exit Sub above skips these calls.
            fnCreateTALVENORCollection("")

            subResetCmbo()
            subPopulateTALVENORCard()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub dgView_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgView.RowEnter
        Try
            intRowIndex = e.RowIndex
            ' A row typed but not yet stored has no description yet; under Mono it need not be the
            ' grid's new row, and it reads as empty. The new row's Active value
            ' comes from the table's default (fnGetData): the new row holds no record to set it on.
            If Not dgView.Rows(e.RowIndex).IsNewRow Then
                OriginalDescription = Convert.ToString(dgView.Rows(e.RowIndex).Cells(2).Value)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ID that fnLookup finds for a tbHU row with this description, or 0 when it finds
    ''' none; callers read any value above 0 as taken.
    ''' </summary>
    Private Function fnDescriptionExist(ByVal Description As String, ByVal Type As Integer) As Integer
        Dim id As String

        id = fnLookup("ID", "tbHU", "Description='" & Description & "'")

        If id = "" Then
            fnDescriptionExist = 0
        Else
            fnDescriptionExist = CType(id, Integer)
        End If

    End Function
    ''' <summary>
    ''' Deletes the row last entered, after checking that some row is selected, that the parameter
    ''' is not in use, and that the user confirms.
    ''' </summary>
    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click

        Dim ID As Integer
        Dim msg, txtHeb, FieldName As String

        If dgView.SelectedRows.Count > 0 Then

            ' ID and type come from the hidden columns of row intRowIndex.
            ID = CInt(dgView.Rows(intRowIndex).Cells(0).Value)

            ' The type picks which column of the letters table refers to this kind of parameter:
            ' for example, type 1 checks intSupplier and type 4 checks intMinor.
            Select Case dgView.Rows(intRowIndex).Cells(1).Value
                Case 1
                    FieldName = "intSupplier"
                Case 2
                    FieldName = "intBudget"
                Case 3
                    FieldName = "intMajor"
                Case 4
                    FieldName = "intMinor"
                Case 5
                    FieldName = "intInitiator"
            End Select

            'check that row that is about to be deleted is'nt in use
            If fnLookup("ID", "[out letters nail]", FieldName & "=" & ID) <> "" Then
                msg = "parameter is in use"
                MessageBox.Show(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            txtHeb = "האם אתה בטוח"
            ' Button2, which is No, is the default, so pressing Enter does not delete.
            Select Case MessageBox.Show(txtHeb, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

                Case DialogResult.Yes
                    SubDelete(ID)
                    ' The grid row is removed directly instead of reading the list again.
                    dgView.Rows.Remove(dgView.Rows(intRowIndex))
                    fnCreateTALVENORCollection("")
                    subResetCmbo()
                    subPopulateTALVENORCard()
            End Select
        Else
            msg = "Select at least one row"
            MessageBox.Show(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Deletes one tbHU row by ID; because ID is an Integer, only a number is joined into the
    ''' statement, and a failure is shown here rather than passed to the caller.
    ''' </summary>
    Private Sub SubDelete(ByVal ID As Integer)

        Dim objCommand As SqlCommand
        Dim cnn As New SqlConnection(connStr)
        Dim strSql As String

        Try
            strSql = "DELETE FROM tbHU WHERE ID=" & ID

            cnn.Open()
            objCommand = New SqlCommand(strSql, cnn)
            objCommand.ExecuteNonQuery()
            cnn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
