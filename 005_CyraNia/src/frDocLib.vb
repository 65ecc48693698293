' Maintains the DocLib table of document libraries, each with a description and a folder path. The
' form loads the table into a grid through a binding source. Users rename a library or change its
' folder in place or with a folder browser, and can delete a library that no letter record refers
' to. Each edit goes straight to the database through fnUpdate or fnDelete, which then rebuild the
' shared library collection so that lookups from description to code match the grid. The fields
' oldName and LibCode carry state between grid events: CellBeginEdit stores the value before the
' edit, CellClick and RowEnter set the current library code, and CellEndEdit uses both.
Imports System.Data.SqlClient

Public Class frDocLib
    ''' <summary>
    ''' Replaced by a new adapter on every call to fnGetData; the adapter opens and closes its own
    ''' connection from the connection string.
    ''' </summary>
    Private dataAdapter As New SqlDataAdapter()
    Private bindingSource As New BindingSource()
    Private strOriginalValue As String
    Private tbDocLib As DataTable
    ''' <summary>
    ''' The cell value captured when editing starts; CellEndEdit puts it back when the edit leaves
    ''' the cell empty or the new path is rejected.
    ''' </summary>
    Private oldName As String
    ''' <summary>
    ''' The code of the library on the current row, found from its description through
    ''' objDocLibCollection.LibName; fnUpdate targets the row with this code.
    ''' </summary>
    Private LibCode As String
    ''' <summary>
    ''' Reloads the whole DocLib table, sorted by description, into a new DataTable and points the
    ''' binding source and grid at it. If the query throws a SqlException, the message is shown and
    ''' the grid keeps its previous source.
    ''' </summary>
    Public Sub fnGetData()
        Try
            ' pathon SQL server locally
            Dim strConnString As String = connStr
            Dim sqlConnection As New SqlConnection(connStr)

            Dim strSELECT As String
            strSELECT = "SELECT * FROM DocLib ORDER BY LibDescription"
            dataAdapter = New SqlDataAdapter(strSELECT, strConnString)

            tbDocLib = New DataTable("DocLib")
            ' The table's locale sets how its string values compare when the bound description
            ' column is sorted.
            tbDocLib.Locale = System.Globalization.CultureInfo.CurrentUICulture
            dataAdapter.Fill(tbDocLib)
            bindingSource.DataSource = tbDocLib
            ' Unbound first: bound again to the same source (a New, or the form opened again), Mono
            ' keeps its rows empty.
            dgDocLibs.DataSource = Nothing
            dgDocLibs.DataSource = bindingSource
        Catch exception As SqlException
            MessageBox.Show(exception.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub frDocLib_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call subSavePosition(Me)
    End Sub

    ''' <summary>
    ''' The form stays hidden with layout suspended while the columns are built, and is shown only
    ''' at the end.
    ''' </summary>
    Private Sub frDocLib_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.Visible = False
            Me.SuspendLayout()
            Call subGetLocaleLabel(Me)
            Me.RightToLeftLayout = True
            If RTL Then Me.RightToLeft = Windows.Forms.RightToLeft.Yes
            ' The collection must exist before the grid is bound, because RowEnter, which may fire
            ' once rows appear, looks up codes by description.
            Call fnCreateDocLibCollection("0000")
            ' Layout is suspended twice here, and the two ResumeLayout calls further down balance
            ' these two calls.
            Me.SuspendLayout()
            ' Columns are built by hand with AutoGenerateColumns off, so only these four columns
            ' appear; the rest of the class relies on their indices: 0 description, 1 browse
            ' button, 2 path, 3 hidden count.
            dgDocLibs.Columns.Clear()
            With dgDocLibs
                .Anchor = (AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right)
                .AllowUserToAddRows = False
                ' Cells enter edit mode only through the BeginEdit calls in CellClick.
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .ShowEditingIcon = True
                .AutoGenerateColumns = False
                .ColumnHeadersVisible = True
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .BorderStyle = BorderStyle.FixedSingle
                .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

                Dim txtLibDescription As New DataGridViewTextBoxColumn()
                .Columns.Insert(0, txtLibDescription)
                .Columns(0).HeaderText = arCaptions(62)

                Dim objBt As New DataGridViewButtonColumn
                With objBt
                    .HeaderText = ""
                    .Name = "btBrowse"
                    .Text = "..."
                    .ToolTipText = "Select Path"
                    .UseColumnTextForButtonValue = True
                End With
                .Columns.Insert(1, objBt)

                Dim txtPath As New DataGridViewTextBoxColumn()
                .Columns.Insert(2, txtPath)
                .Columns(2).HeaderText = arCaptions(61)

                ' The hidden count column gets no DataPropertyName, so it stays unbound.
                Dim txtFilesCount As New DataGridViewTextBoxColumn()
                .Columns.Insert(3, txtFilesCount)
                .Columns(3).HeaderText = "# Files"
                .Columns(3).Visible = False
                ' The data is bound after the columns exist and their DataPropertyName is set
                ' (Mono fills no cells for a name set after binding); the columns are linked to
                ' the table by name.
                .Columns.Item(0).DataPropertyName = "LibDescription"
                .Columns.Item(2).DataPropertyName = "DocumentPath"
                Call fnGetData()
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                If RTL Then .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns.Item(0).SortMode = DataGridViewColumnSortMode.Automatic
                .Columns(0).Width = 150
                .Columns(1).Width = 30
                .Columns(2).DefaultCellStyle.ForeColor = Color.Blue
            End With
            Call subGetPosition(Me)
            Me.ResumeLayout()
            dgDocLibs.Select()
            If VER = 1 Or VER = 9 Then btPermissions.Visible = False
            Me.ResumeLayout()
            Me.Visible = True
        Catch sqlException As SqlException
            MessageBox.Show(sqlException.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever a cell enters edit mode and keeps its current value in oldName for
    ''' CellEndEdit.
    ''' </summary>
    Private Sub dgDocLibs_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgDocLibs.CellBeginEdit
        Dim RowIndex, cellIndex As Integer
        RowIndex = e.RowIndex
        cellIndex = e.ColumnIndex
        oldName = dgDocLibs.Rows(RowIndex).Cells(cellIndex).Value
    End Sub

    ''' <summary>
    ''' Clicks on the header row (index -1) are ignored. Every other click first sets LibCode from
    ''' the row's description, so a later CellEndEdit on this row updates the right library.
    ''' </summary>
    Private Sub dgDocLibs_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgDocLibs.CellClick
        Dim rowIndex As Integer
        Dim colIndex As Integer
        Dim str As String
        Try
            rowIndex = e.RowIndex
            If rowIndex = -1 Then Exit Sub
            LibCode = objDocLibCollection.LibName(dgDocLibs.Rows(rowIndex).Cells(0).Value).Code
            colIndex = e.ColumnIndex
            If colIndex = 1 Then
                With FolderBrowserDialog
                    ' The folder browser opens at the library's current path. On OK, the cell
                    ' shows the chosen folder and fnUpdate writes it to the database.
                    .SelectedPath = dgDocLibs.Rows(rowIndex).Cells(2).Value
                    .Description = fnGetMsg(25)
                    If .ShowDialog() = DialogResult.OK Then
                        str = .SelectedPath
                        dgDocLibs.Rows(rowIndex).Cells(2).Value = str
                        fnUpdate(str, "DocumentPath", LibCode)
                    End If
                End With
            ElseIf colIndex = 0 Then
                ' The description and path columns open for editing with their text selected; the
                ' hidden count column never does.
                dgDocLibs.BeginEdit(True)
            ElseIf colIndex = 2 Then
                dgDocLibs.BeginEdit(True)
            End If
        Catch exception As SqlException
            MessageBox.Show(exception.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Writes one column of one DocLib row and returns whether it succeeded. The column name is
    ''' joined into the SQL text, while the new value and the library code are passed as parameters.
    ''' The callers pass only LibDescription or DocumentPath. A DocumentPath value must name a
    ''' folder that exists on disk; otherwise a message is shown and False is returned before the
    ''' database is touched. After a successful write the collection is rebuilt, so a renamed
    ''' library is found under its new description. Any exception is shown and gives False.
    ''' </summary>
    Private Function fnUpdate(strNewValue As String, strUpdateField As String, Criteria As String) As Boolean
        Try
            ' pathon SQL server locally
            Dim sqlConnection As New SqlConnection(connStr)
            Dim sqlCmd As SqlCommand
            Dim msg As String = "Directory is not found. Check Path spelling or permissions."
            Dim sqlQuery = "UPDATE  DocLib SET " & strUpdateField & " = @NewValue WHERE LibCode = @Criteria"
            If strUpdateField = "DocumentPath" And Not System.IO.Directory.Exists(strNewValue) Then
                MessageBox.Show(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            Using sqlConnection
                sqlConnection.Open()
                sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
                ' A Nothing value or code is sent as an empty string.
                sqlCmd.Parameters.AddWithValue("@NewValue", If(strNewValue, ""))
                sqlCmd.Parameters.AddWithValue("@Criteria", If(Criteria, ""))
                ' The result of ExecuteScalar is ignored; only the side effect of the statement
                ' counts.
                sqlCmd.ExecuteScalar()
                sqlConnection.Close()
            End Using
            fnCreateDocLibCollection("0000")
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes the DocLib row for a code and rebuilds the collection. The code is compared with
    ''' LIKE, so % or _ in a code act as wildcards. Any exception is shown and gives False, and the
    ''' caller then keeps the grid row.
    ''' </summary>
    Private Function fnDelete(Criteria As String) As Boolean
        Try
            ' pathon SQL server locally
            Dim sqlConnection As New SqlConnection(connStr)
            Dim sqlCmd As SqlCommand
            Dim sqlQuery = "DELETE FROM [DocLib] WHERE LibCode LIKE @Criteria"
            Using sqlConnection
                sqlConnection.Open()
                sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
                sqlCmd.Parameters.AddWithValue("@Criteria", If(Criteria, ""))
                sqlCmd.ExecuteScalar()
                sqlConnection.Close()
            End Using
            fnCreateDocLibCollection("0000")
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' If the edit left the cell as DBNull, the stored old value is written back to the cell and to
    ''' the database. For example, clearing a description that read "Archive" saves "Archive" again.
    ''' A path that fnUpdate rejects is put back in the cell as well, but the result of a
    ''' description update is not checked.
    ''' </summary>
    Private Sub dgDocLibs_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgDocLibs.CellEndEdit
        Dim RowIndex, cellIndex As Integer
        Dim Str As String
        Try
            RowIndex = e.RowIndex
            cellIndex = e.ColumnIndex
            If IsDBNull(dgDocLibs.Rows(RowIndex).Cells(cellIndex).Value) Then
                Str = oldName
                dgDocLibs.Rows(RowIndex).Cells(cellIndex).Value = Str
            Else
                Str = dgDocLibs.Rows(RowIndex).Cells(cellIndex).Value
            End If
            If cellIndex = 0 Then
                fnUpdate(Str, "LibDescription", LibCode)
            ElseIf cellIndex = 2 Then
                If Not fnUpdate(Str, "DocumentPath", LibCode) Then dgDocLibs.Rows(RowIndex).Cells(cellIndex).Value = oldName
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns 1 when the library must stay: the code is lib1 (in any letter case), at least one
    ''' row in the four letter tables carries this code, or the check itself threw. Otherwise it
    ''' returns 0. Each query is TOP(1), so it only tests for existence; ExecuteScalar gives Nothing
    ''' when no row matches. All four queries run even after an earlier hit.
    ''' </summary>
    Public Function fnCheckForDelete(LibCode As String) As Integer
        Try
            If LibCode.ToLower = "lib1" Then
                Return 1
            End If
            ' pathon SQL server locally
            Dim sqlConnection As New SqlConnection(connStr)
            Dim sqlCmd As SqlCommand
            Dim sqlQuery As String
            Dim iNext As Integer = 0
            Using sqlConnection
                sqlConnection.Open()
                sqlQuery = "SELECT TOP(1) [LibCode] FROM [in letters] WHERE [LibCode] LIKE @LibCode"
                sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
                sqlCmd.Parameters.AddWithValue("@LibCode", LibCode)
                If Not IsNothing(sqlCmd.ExecuteScalar) Then iNext = 1

                sqlQuery = "SELECT TOP(1) [LibCode] FROM [out letters] WHERE [LibCode] LIKE @LibCode"
                sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
                sqlCmd.Parameters.AddWithValue("@LibCode", LibCode)
                If Not IsNothing(sqlCmd.ExecuteScalar) Then iNext = 1

                sqlQuery = "SELECT  TOP(1) [LibCode] FROM [out letters nail] WHERE [LibCode] LIKE @LibCode"
                sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
                sqlCmd.Parameters.AddWithValue("@LibCode", LibCode)
                If Not IsNothing(sqlCmd.ExecuteScalar) Then iNext = 1

                sqlQuery = "SELECT  TOP(1) [LibCode] FROM [in letters nail] WHERE [LibCode] LIKE @LibCode"
                sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
                sqlCmd.Parameters.AddWithValue("@LibCode", LibCode)
                If Not IsNothing(sqlCmd.ExecuteScalar) Then iNext = 1

                sqlConnection.Close()
            End Using
            Return iNext
        Catch exception As Exception
            MessageBox.Show(exception.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 1
        End Try
    End Function

    Private Sub btClose_Click(sender As Object, e As EventArgs) Handles btClose.Click
        ' The path of Lib1 is saved before closing, under cyrania14\Locations\SharedLibPath.
        SaveSetting("cyrania14", "Locations", "SharedLibPath", objDocLibCollection("Lib1").FullPath)
        Me.Close()
        ' Runs after Close has been called, so the permission table is reconciled each time the
        ' form is closed with this button.
        Call subFixDocLibPermissionsIntegrity()
    End Sub

    Private Sub btPermissions_Click(sender As Object, e As EventArgs) Handles btPermissions.Click
        Call subStartForm(frDocLibPermissions, Me, True)
    End Sub

    ''' <summary>
    ''' The description may be Nothing while rows are bound or created, so lookups happen only when
    ''' it has a value. Entering a row also refreshes the Delete button and the count label.
    ''' </summary>
    Private Sub dgDocLibs_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgDocLibs.RowEnter
        Dim RowIndex As Integer
        Dim str As String
        Try
            RowIndex = e.RowIndex
            str = dgDocLibs.Rows(RowIndex).Cells(0).Value
            If Not IsNothing(str) Then
                LibCode = objDocLibCollection.LibName(str).Code
                ' Delete stays enabled only for a library other than lib1 that no record in the
                ' four letter tables refers to.
                If fnCheckForDelete(LibCode) > 0 Then
                    btDelete.Enabled = False
                Else
                    btDelete.Enabled = True
                End If
                ' Any exception from the counts, such as a missing library folder, is caught below
                ' and shown.
                fnNumberOfDocs(LibCode)
            End If
        Catch exception As Exception
            MessageBox.Show(exception.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Asks first, with No as the default button. The code comes from the selected row's
    ''' description. The grid row is removed only after fnDelete reports success, without a reload
    ''' from the database.
    ''' </summary>
    Private Sub btDelete_Click(sender As Object, e As EventArgs) Handles btDelete.Click
        Dim myMsg As String
        Dim rowindex As Integer
        Try
            myMsg = fnGetMsg(17)
            If fnMessageBox(myMsg, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                rowindex = dgDocLibs.SelectedRows(0).Index
                LibCode = objDocLibCollection.LibName(dgDocLibs.Rows(rowindex).Cells(0).Value).Code
                If Not fnDelete(LibCode) Then Exit Sub
                dgDocLibs.Rows.Remove(dgDocLibs.SelectedRows(0))
            End If

        Catch exception As Exception
            MessageBox.Show(exception.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub btNew_Click(sender As Object, e As EventArgs) Handles btNew.Click
        Call subStartForm(frNewDocLib, Me, True)
    End Sub

    ''' <summary>
    ''' Public so that other forms can select a library by the text of one cell. Selection is
    ''' switched to single cells so it can be cleared and one cell made current. The first row whose
    ''' cell text matches exactly becomes current, and full-row selection is then restored. When no
    ''' row matches, the grid stays in CellSelect mode with nothing selected.
    ''' </summary>
    Public Sub subSelectRow(CellText As String, CellIndex As Integer)
        Try
            With dgDocLibs
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .ClearSelection()
                For Each row In .Rows
                    If row.Cells(CellIndex).Value.ToString = CellText Then
                        .CurrentCell = row.Cells(CellIndex)
                        .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                        row.Cells(CellIndex).selected = True
                        Exit Sub
                    End If
                Next
            End With
        Catch exception As Exception
            MessageBox.Show(exception.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' With On Error Resume Next, a failing statement is skipped and the next one runs, so one
    ''' rejected insert does not stop the loop. Every user account gets a permission row for lib1,
    ''' and every library in the collection gets a row for user "0000". The final delete joins the
    ''' permission table to DocLib and removes permission rows whose LibCode has no DocLib row. The
    ''' wait cursor is shown for the whole pass.
    ''' </summary>
    Private Sub subFixDocLibPermissionsIntegrity()

        Dim sqlConnection As New SqlConnection(connStr)
        Dim sqlQuery As String
        Dim sqlCmd As SqlCommand
        Dim strLibCode As String
        Dim strUserName As String
        Cursor = Cursors.WaitCursor
        'Add missing users
        On Error Resume Next
        strLibCode = "lib1"
        sqlConnection.Open()
        Dim objUser As UserAccount
        For Each objUser In objUserAccounts
            strUserName = objUser.ID
            sqlQuery = "INSERT INTO tbDocLibPermissions(LibCode,UserID) Values(@LibCode,@UserID)"
            sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
            sqlCmd.Parameters.AddWithValue("@LibCode", If(strLibCode, ""))
            sqlCmd.Parameters.AddWithValue("@UserID", If(strUserName, ""))
            sqlCmd.ExecuteScalar()
        Next

        ' Missing LibCodes
        Dim objDocLib As DocLib
        strUserName = "0000"
        For Each objDocLib In objDocLibCollection
            strLibCode = objDocLib.Code
            sqlQuery = "INSERT INTO tbDocLibPermissions(LibCode,UserID) Values(@LibCode,@UserID)"
            sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
            sqlCmd.Parameters.AddWithValue("@LibCode", If(strLibCode, ""))
            sqlCmd.Parameters.AddWithValue("@UserID", If(strUserName, ""))
            sqlCmd.ExecuteScalar()
        Next
        'Delete extra LibCodes if any
        sqlQuery = "DELETE FROM tbDocLibPermissions FROM DocLib RIGHT OUTER JOIN   tbDocLibPermissions ON DocLib.LibCode = tbDocLibPermissions.LibCode  WHERE(DocLib.LibCode Is NULL)"
        sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
        sqlCmd.ExecuteScalar()
        sqlConnection.Close()
        Cursor = Cursors.Default
    End Sub
    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        Dim frHelp As New CyraNia.frHelp
        frHelp.Owner = Me
        ' HelpForm is set to this form's name before the help window is shown.
        HelpForm = Me.Name
        frHelp.Show()
    End Sub

    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sums count(*) for this code across the four letter tables, matching with equality rather
    ''' than the LIKE that fnCheckForDelete uses. It then counts the files directly inside the
    ''' library's folder, without subfolders, and writes both numbers to the label; the label is the
    ''' only result. For example, counts of 3, 0, 5 and 1 with 4 files in the folder give "Cards  9
    ''' Files 4".
    ''' </summary>
    Private Function fnNumberOfDocs(strLibCode As String) As Integer
        ' pathon SQL server locally
        Dim sqlConnection As New SqlConnection(connStr)
        Dim sqlCmd As SqlCommand
        Dim sqlQuery As String
        Dim iCount As Integer = 0
        Dim Files As Integer = 0
        Using sqlConnection
            sqlConnection.Open()
            sqlQuery = "select count(*) from [in letters] where LibCode=@LibCode"
            sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
            sqlCmd.Parameters.AddWithValue("@LibCode", If(strLibCode, ""))
            iCount += sqlCmd.ExecuteScalar
            sqlQuery = "select count(*) from [in letters nail] where LibCode=@LibCode"
            sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
            sqlCmd.Parameters.AddWithValue("@LibCode", If(strLibCode, ""))
            iCount += sqlCmd.ExecuteScalar
            sqlQuery = "select count(*) from [out letters] where LibCode=@LibCode"
            sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
            sqlCmd.Parameters.AddWithValue("@LibCode", If(strLibCode, ""))
            iCount += sqlCmd.ExecuteScalar
            sqlQuery = "select count(*) from [out letters nail] where LibCode=@LibCode"
            sqlCmd = New SqlCommand(sqlQuery, sqlConnection)
            sqlCmd.Parameters.AddWithValue("@LibCode", If(strLibCode, ""))
            iCount += sqlCmd.ExecuteScalar
            sqlConnection.Close()
        End Using
        Dim strPath As String = objDocLibCollection(strLibCode).FullPath
        ' GetFiles throws if the folder no longer exists; the exception reaches the caller.
        Files = System.IO.Directory.GetFiles(strPath).Count

        lblDocCount.Text = "Cards  " & iCount.ToString & "    Files " & Files.ToString
    End Function
End Class
