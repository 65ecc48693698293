' Maintains workgroups (rows of the Section table) and the users who hold permissions in each. The
' upper grid lists section descriptions. Entering one of its rows looks up that section's ID,
' decides whether it may be deleted, and fills lstUsers. Editing a cell inserts or renames a
' section. The users grid is bound once to bindingSource1, and subSyncUsers refills it for the
' current section and removes its names from lstUsers. The ID field carries the current SectionID
' between handlers, so edits, deletes and permission changes rely on RowEnter or CellBeginEdit
' having set it first.
Option Explicit On
Imports System.Data.SqlClient

Public Class frWorkgroups
    ''' <summary>
    ''' Set after the first mirroring so that a second Load of the same instance does not mirror the
    ''' controls back.
    ''' </summary>
    Dim bolMirored As Boolean = False
    Dim strNewSectionName As String
    ''' <summary>
    ''' SectionID of the workgroup row in use; 0 stands for the grid's new row, which has no section
    ''' yet.
    ''' </summary>
    Dim ID As Integer
    ''' <summary>
    ''' Name shown when the row was entered; it is put back into the cell when a rename is emptied
    ''' or refused, and it is the base of the case-insensitive comparison in fnUpdateWorkgroup.
    ''' </summary>
    Dim strOldValue As String
    ''' <summary>
    ''' One binding source for the form's lifetime: dgUsers is bound to it once, and each reload
    ''' only swaps its DataSource table.
    ''' </summary>
    Dim bindingSource1 As New BindingSource()
    ''' <summary>
    ''' Reads every section description with SectionID above 0, sorted by name, into a fresh table.
    ''' It rebinds the grid and returns True; an SQL error is shown and gives False. subEndNewRow
    ''' also calls it to reload after a new row.
    ''' </summary>
    Function fnGetData() As Boolean
        Try
            Dim strText As String = connStr
            Dim objConnection As New SqlConnection(connStr)
            Dim strCommand As String = "SELECT SectionDescription FROM Section WHERE SectionID>0 ORDER BY SectionDescription"
            Dim objAdapter As New SqlDataAdapter(strCommand, strText)
            Dim objBindingSource As New BindingSource()

            Dim objTable As New DataTable("table")
            objTable.Locale = System.Globalization.CultureInfo.CurrentUICulture
            ' The adapter opens and closes its own connection from the string, so no explicit Open
            ' is needed here.
            objAdapter.Fill(objTable)
            objBindingSource.DataSource = objTable
            ' The grid is passed to subLetGoNewRow before it receives the new source.
            subLetGoNewRow(dgWorkgroups)
            dgWorkgroups.DataSource = objBindingSource
            Return True
        Catch ex As SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Private Sub frWorkgroups_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        subSavePosition(Me)
    End Sub

    Private Sub frWorkgroups_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            subGetLocaleLabel(Me)
            subGetLocalePanelLabel(Panel)
            ' The data must be bound before the header is set, because Columns(0) is the column
            ' that binding generates.
            fnGetData()
            subGetPosition(Me)
            dgWorkgroups.Columns(0).HeaderText = "Workgroup"
            dgWorkgroups.Select()
            ' Unbound first: bound again to the same source (the form opened again), Mono keeps its
            ' rows empty.
            dgUsers.DataSource = Nothing
            dgUsers.Columns.Clear()
            ' Without this, binding would add a column for every table field besides the two
            ' inserted below.
            dgUsers.AutoGenerateColumns = False
            dgUsers.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' Loads the permissions table into bindingSource1 before the grid is bound to it,
            ' using whatever ID holds at this point.
            subGetPermissionData()

            ' add them to grid
            Dim colMyTextBoxColumn As DataGridViewTextBoxColumn
            colMyTextBoxColumn = New DataGridViewTextBoxColumn()
            ' Column order matters: the rest of the form reads Cells(0) as the user's full name
            ' and Cells(1) as the permission flag.
            dgUsers.Columns.Insert(0, colMyTextBoxColumn)
            Dim colMyCheckBoxColumn As DataGridViewCheckBoxColumn
            colMyCheckBoxColumn = New DataGridViewCheckBoxColumn()
            dgUsers.Columns.Insert(1, colMyCheckBoxColumn)

            dgUsers.Columns(0).DataPropertyName = "FullName"
            dgUsers.Columns(1).DataPropertyName = "PermissionType"
            ' Bound once the columns are named: Mono maps each column to its field only when the
            ' grid is bound.
            dgUsers.DataSource = bindingSource1
            ' The workgroup's row was entered while the grid was not bound yet: its users leave the
            ' list now.
            subSyncUsers()

            colMyCheckBoxColumn.HeaderText = arCaptions(105)
            colMyCheckBoxColumn.Width = 50
            dgUsers.ClearSelection()
            ' Mirroring swaps control positions, so it must happen only once per form instance.
            If Not bolMirored Then
                fnMirrorCtrl(Panel, lstUsers, RTL)
                fnMirrorCtrl(Panel, dgUsers, RTL)
                fnMirrorCtrl(Panel, btAdd, RTL)
                fnMirrorCtrl(Panel, btRemove, RTL)
                fnMirrorCtrl(Panel, lblUsersRed, RTL)
                fnMirrorCtrl(Panel, lblUsersGreen, RTL)
                bolMirored = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click

        ' A workgroup is deleted only when its users grid is empty; otherwise the user is told to
        ' remove those users first.
        If dgUsers.Rows.Count = 0 Then
            fnDeleteWorkgroup()
        Else
            Dim strMess As String = "Remove users with permissions"
            MessageBox.Show(strMess, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        ' Permissions are reset on closing only when both globals hold exactly these values; the
        ' help-free reset button calls the same routine.
        If VER = 3 And EmployeeID = "0000" Then
            subResetPermissions()
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs before the text changes, so the ID can still be found by the old name. A DBNull cell
    ''' (Nothing under Mono) is the new row, so ID 0 marks an insert.
    ''' </summary>
    Private Sub dgWorkgroups_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgWorkgroups.CellBeginEdit
        If IsDBNull(dgWorkgroups.Rows(e.RowIndex).Cells(0).Value) OrElse IsNothing(dgWorkgroups.Rows(e.RowIndex).Cells(0).Value) Then
            ID = 0
        Else
            strNewSectionName = (CStr(dgWorkgroups.Rows(e.RowIndex).Cells(0).Value))
            ID = CInt(objSectionCollection.SectionName(strNewSectionName).ID)
        End If
    End Sub
    ''' <summary>
    ''' Four outcomes. A new row left empty is let go. An existing row emptied gets its old name
    ''' back. A new row with text is inserted. An existing row with text is renamed, and a refused
    ''' rename restores the old name.
    ''' </summary>
    Private Sub dgWorkgroups_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgWorkgroups.CellEndEdit
        ' Read from the row's table row once it has one: under Mono the new row's cell reads
        ' Nothing while the typed name is in its table row.
        Dim objValue As Object = fnRowValue(dgWorkgroups.Rows(e.RowIndex))

        If IsDBNull(objValue) OrElse IsNothing(objValue) Then
            ' Commits the pending edit before the row is let go or its cell is written back.
            dgWorkgroups.EndEdit()
            If ID = 0 Then
                ' ID 0 here means CellBeginEdit found the new row, so there is nothing in the
                ' database to restore.
                subEndNewRow(dgWorkgroups, AddressOf fnGetData)
            Else
                dgWorkgroups.Rows(e.RowIndex).Cells(0).Value = strOldValue
            End If

        Else
            strNewSectionName = CStr(objValue)
            If ID = 0 Then
                ' Stored or refused, the typed row is let go and the workgroups read again.
                fnNewWorkgroup(strNewSectionName)
                subEndNewRow(dgWorkgroups, AddressOf fnGetData)
            Else
                If Not fnUpdateWorkgroup(strNewSectionName) Then
                    dgWorkgroups.Rows(e.RowIndex).Cells(0).Value = strOldValue
                End If
            End If
        End If
        ' Runs after every branch, whether or not anything was stored.
        fnCreateSectionCollection("")
    End Sub

    Private Sub dgWorkgroups_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgWorkgroups.RowEnter
        Try
            ' An empty value means the new row (DBNull once Mono adds it): the user panel is
            ' disabled and ID is set to 0.
            Dim Value As String = Convert.ToString(dgWorkgroups.Rows(e.RowIndex).Cells(0).Value)
            Dim objConnection As SqlClient.SqlConnection
            Dim objCommand As SqlClient.SqlCommand
            ' For example, entering a row named "Finance" looks up its ID and counts its letters;
            ' the new row reads "" and takes the else branch.
            If Value <> "" Then
                ID = CInt(objSectionCollection.SectionName(Value).ID)
                strOldValue = Value
                objConnection = New SqlClient.SqlConnection(connStr)
                Dim cnt As Integer = 0
                Dim strCom As String
                objConnection.Open()
                ' The delete button depends on the sum of three counts. Suppose 2 rows in [in
                ' letters], 0 in [out letters] and 1 in [out letters nail] reference this section:
                ' 3 > 0, so delete is disabled. Only a total of 0 enables it.
                strCom = "SELECT COUNT(*) FROM (SELECT section FROM [in letters] WHERE section =" & ID.ToString & ")  AS tb1"
                objCommand = New SqlClient.SqlCommand(strCom, objConnection)
                cnt = CInt(objCommand.ExecuteScalar())
                strCom = "SELECT COUNT(*) FROM (SELECT section FROM [out letters] WHERE section =" & ID.ToString & ")  AS tb1"
                objCommand = New SqlClient.SqlCommand(strCom, objConnection)
                cnt += objCommand.ExecuteScalar()

                strCom = "SELECT COUNT(*) FROM (SELECT section FROM [out letters nail] WHERE section =" & ID.ToString & ")  AS tb1"
                objCommand = New SqlClient.SqlCommand(strCom, objConnection)
                cnt += objCommand.ExecuteScalar()

                objConnection.Close()
                If cnt > 0 Then
                    btDelete.Enabled = False
                Else
                    btDelete.Enabled = True
                End If

                ' lstUsers is filled before subSyncUsers runs below, since that routine removes
                ' from it the names already in the grid.
                subPopulateUsers()
                lstUsers.Enabled = True
                dgUsers.Enabled = True
                btRemove.Enabled = True
                btAdd.Enabled = True

            Else
                ' On the new row no section exists, so delete and every user control are disabled
                ' and the list is emptied.
                ID = 0
                btDelete.Enabled = False
                lstUsers.Items.Clear()
                lstUsers.Enabled = False
                dgUsers.Enabled = False
                btRemove.Enabled = False
                btAdd.Enabled = False
            End If
            ' Called in both branches, so the users grid always reflects the ID just set.
            subSyncUsers()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Rejects a name that fnCountRecords already finds, then inserts with SectionID = current
    ''' maximum + 1. For example, a maximum of 7 gives 8. On an empty table Max returns NULL and
    ''' CInt throws, so the catch shows the message and returns False.
    ''' </summary>
    Function fnNewWorkgroup(ByVal strNewworkgroup As String) As Boolean
        Try
            If fnCountRecords("Section", "SectionDescription", strNewworkgroup) > 0 Then
                fnMessageBox(fnGetMsg(20), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End If
            Dim objConnection As New SqlConnection(connStr)
            Dim Command As String
            Dim objCommand As SqlClient.SqlCommand
            Dim MaxID As Integer
            objConnection.Open()
            Command = "SELECT Max(SectionID) FROM [section]"
            objCommand = New SqlClient.SqlCommand(Command, objConnection)
            MaxID = CInt(objCommand.ExecuteScalar)
            MaxID = MaxID + 1

            Command = "INSERT INTO Section(SectionID, SectionDescription) VALUES (" & MaxID.ToString & ",@SectionDescription)"

            objCommand = New SqlClient.SqlCommand(Command, objConnection)
            ' A Nothing name is sent as an empty string instead.
            objCommand.Parameters.AddWithValue("@SectionDescription", If(strNewworkgroup, String.Empty))
            objCommand.ExecuteNonQuery()
            objConnection.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The duplicate check is skipped when the new name equals strOldValue ignoring case. A change
    ''' of case only, such as "sales" to "Sales", is then not tested against the table, where the
    ''' row's own name could match it. The UPDATE targets the row whose SectionID is ID.
    ''' </summary>
    Function fnUpdateWorkgroup(ByVal strNewworkgroup As String) As Boolean
        Try
            If String.Compare(strNewworkgroup, strOldValue, True) <> 0 AndAlso fnCountRecords("Section", "SectionDescription", strNewworkgroup) > 0 Then
                fnMessageBox(fnGetMsg(20), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End If
            Dim objConnection As New SqlConnection(connStr)
            Dim Command As String
            Dim objCommand As SqlClient.SqlCommand
            objConnection.Open()

            Command = "UPDATE [Section] SET [SectionDescription] =@SectionDescription WHERE SectionID = " & ID.ToString
            objCommand = New SqlClient.SqlCommand(Command, objConnection)
            objCommand.Parameters.AddWithValue("@SectionDescription", If(strNewworkgroup, String.Empty))
            objCommand.ExecuteNonQuery()
            objConnection.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Asks Yes/No with No as the default. Only on Yes does it delete the section with SectionID =
    ''' ID and reload the grid. It returns True also when the user answers No; False comes only from
    ''' an exception.
    ''' </summary>
    Function fnDeleteWorkgroup() As Boolean
        Try
            If fnMessageBox(fnGetMsg(17), "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim objConnection As New SqlConnection(connStr)
                Dim Command As String
                Dim objCommand As SqlClient.SqlCommand
                objConnection.Open()
                Command = "DELETE FROM [Section] WHERE SectionID = " & ID.ToString
                objCommand = New SqlClient.SqlCommand(Command, objConnection)
                objCommand.ExecuteNonQuery()
                objConnection.Close()
                fnGetData()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lists the full name of each user account whose Section differs from the current ID; users of
    ''' this workgroup itself are not offered.
    ''' </summary>
    Private Sub subPopulateUsers()
        Dim objSect As UserAccount
        Try
            With lstUsers
                .Items.Clear()
                ' BeginUpdate/EndUpdate suspend redrawing while the items are added one by one.
                .BeginUpdate()
                For Each objSect In objUserAccounts
                    If ID <> objSect.Section Then .Items.Add(objSect.FullName)
                Next
                .EndUpdate()
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new table of full name (first name, one space, last name) and permission flag for
    ''' every permission row of the current ID, sorted by name. It places that table in
    ''' bindingSource1. Only SQL errors are caught here; others reach the caller's handler.
    ''' </summary>
    Private Sub subGetPermissionData()
        Try
            Dim strText As String = connStr
            Dim objConnection As New SqlConnection(connStr)
            Dim strCommand As String = " Select employees.Fname + space(1) +employees.Lname AS FullName, tbUsersPermissions.PermissionType FROM employees INNER JOIN tbUsersPermissions ON employees.ID = tbUsersPermissions.EmployeeID  WHERE tbUsersPermissions.SectionID = " & ID & " ORDER BY FullName"
            Dim objAdapter As New SqlDataAdapter(strCommand, strText)


            Dim objTable As New DataTable("table")
            objTable.Locale = System.Globalization.CultureInfo.CurrentUICulture
            ' Read as Boolean (-1 True, 0 False): Mono draws a check box only for a Boolean value.
            objTable.Columns.Add("PermissionType", GetType(Boolean))
            objAdapter.Fill(objTable)
            bindingSource1.DataSource = objTable


        Catch ex As SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
    ''' <summary>
    ''' Inserts one permission row with PermissionType 0 (unchecked) for each name selected in
    ''' lstUsers, all on one open connection. subSyncUsers then reloads the grid and takes those
    ''' names out of the list.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Try
            Dim objConnection As SqlClient.SqlConnection
            Dim objCommand As SqlClient.SqlCommand
            Dim Command As String
            Dim UserID As String
            Dim UserName As String
            objConnection = New SqlClient.SqlConnection(connStr)
            objConnection.Open()
            Dim objUserAccount As UserAccount

            For Each UserName In lstUsers.SelectedItems
                ' The account is found by its full name, the same text the list and grid show.
                objUserAccount = objUserAccounts.UserFullName(UserName)
                UserID = objUserAccount.ID
                Command = "INSERT INTO tbUsersPermissions(EmployeeID,SectionID,PermissionType) VALUES(" & UserID & "," & ID & ",0)"
                objCommand = New SqlClient.SqlCommand(Command, objConnection)
                objCommand.ExecuteNonQuery()
            Next
            objConnection.Close()
            subSyncUsers()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid, then strips its names from lstUsers so the two lists never share a user.
    ''' Remove stays disabled until a grid row is entered or clicked (under Mono a click into the
    ''' current row, as in a grid of one row, enters none).
    ''' </summary>
    Private Sub subSyncUsers()
        Dim sId As String
        Dim row As DataGridViewRow
        Try
            subGetPermissionData()
            For Each row In dgUsers.Rows
                sId = CStr(row.Cells(0).Value)
                lstUsers.Items.Remove(sId)
            Next
            dgUsers.ClearSelection()
            btRemove.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Any entry into the check box cell, by mouse or keyboard, writes the opposite value to the
    ''' database. 0 becomes -1; anything else, including True (which CInt turns into -1), becomes 0.
    ''' Entered without the mouse, the box is set to the stored value; a click into the box turns
    ''' it itself.
    ''' </summary>
    Private Sub dgUsers_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgUsers.CellEnter
        ' Only the check box column is written; entering the name column changes nothing.
        If e.ColumnIndex = 1 Then
            Dim objConnection As SqlClient.SqlConnection
            Dim objCommand As SqlClient.SqlCommand

            Dim value As Integer = CInt(dgUsers.Rows(e.RowIndex).Cells(1).Value)
            If value = 0 Then
                value = -1
            Else
                value = 0
            End If
            Dim Command As String
            Dim UserID As String
            Dim objUserAccount As UserAccount = objUserAccounts.UserFullName(CStr(dgUsers.Rows(e.RowIndex).Cells(0).Value))
            UserID = objUserAccount.ID

            objConnection = New SqlClient.SqlConnection(connStr)
            ' The row is identified by the user's account ID and the current section's ID.
            Command = "UPDATE [tbUsersPermissions] SET [PermissionType] =" & value.ToString & " WHERE EmployeeID=" & UserID & " AND SectionID=" & ID.ToString
            objCommand = New SqlClient.SqlCommand(Command, objConnection)
            objConnection.Open()
            objCommand.ExecuteNonQuery()
            objConnection.Close()
            If Control.MouseButtons = MouseButtons.None Then dgUsers.Rows(e.RowIndex).Cells(1).Value = CBool(value)
        End If
    End Sub
    ''' <summary>
    ''' Handles both events, so a click enables Remove even when no row entry is raised.
    ''' </summary>
    Private Sub dgUsers_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgUsers.RowEnter, dgUsers.CellClick
        btRemove.Enabled = True
    End Sub
    ''' <summary>
    ''' Deletes the permission row of each selected grid row and returns its name to lstUsers.
    ''' subSyncUsers then reloads the grid, so removed rows leave it and their names stay in the
    ''' list.
    ''' </summary>
    Private Sub btRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemove.Click
        Dim objConnection As SqlClient.SqlConnection
        Dim objCommand As SqlClient.SqlCommand
        Dim Command As String
        Dim UserID As String


        Try
            objConnection = New SqlClient.SqlConnection(connStr)
            objConnection.Open()
            For Each row As DataGridViewRow In dgUsers.SelectedRows
                UserID = objUserAccounts.UserFullName(CStr(row.Cells(0).Value)).ID
                Command = "DELETE FROM tbUsersPermissions WHERE EmployeeID=" & UserID & " AND SectionID=" & ID.ToString
                objCommand = New SqlClient.SqlCommand(Command, objConnection)
                objCommand.ExecuteNonQuery()
                ' The name is added back before the reload; subSyncUsers removes only names still
                ' present in the grid.
                lstUsers.Items.Add(row.Cells(0).Value)
            Next
            objConnection.Close()
            subSyncUsers()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btResetPermissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btResetPermissions.Click
        subResetPermissions()
    End Sub

    ''' <summary>
    ''' The form's name is stored in HelpForm before the help window is shown, and setting Owner
    ''' keeps that window above this form.
    ''' </summary>
    Private Sub imgHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        Dim frHelp As New frHelp
        frHelp.Owner = Me
        HelpForm = Me.Name
        frHelp.Show()
    End Sub
    ''' <summary>
    ''' The hand cursor marks the help image as clickable and is replaced by the default one when
    ''' the mouse leaves it.
    ''' </summary>
    Private Sub imgHelp_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Windows.Forms.Cursors.Hand
    End Sub
    Private Sub imgHelp_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub
End Class
