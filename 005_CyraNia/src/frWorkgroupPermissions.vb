Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Drawing.Printing
Partial Public Class frWorkgroupPermissions
    Inherits System.Windows.Forms.Form


    Dim strName As String
    Dim strWorkgroup As String

    Dim bindingSource1 As New BindingSource()

    ''' <summary>
    ''' Saves the form's position when it closes; subGetPosition in Load is its counterpart.
    ''' </summary>
    Private Sub frWorkgroupPermissions_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        subSavePosition(Me)
    End Sub

    Private Sub frWorkgroupPermissions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call subGetLocaleLabel(Me)
            
            Call subGetPosition(Me)

            ' Copying the ID from frUsers raises TextChanged when the text differs. That handler
            ' fills the user label and the section list and removes sections already granted, so
            ' it runs before the grid below is set up.
            txtUserID.Text = frUsers.txtID.Text

            With dgWrgrp


                ' Columns are built by hand, so the grid shows only description and permission.
                ' EmployeeID, also in the query result, stays hidden.
                .Columns.Clear()
                .AutoGenerateColumns = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                ' Loads the table into bindingSource1 before the grid is bound, so binding finds
                ' rows to show at once.
                Call subGetPermissionData()

                Dim textcolumn As New DataGridViewTextBoxColumn

                .Columns.Insert(0, textcolumn)

                Dim checkcolumn As New DataGridViewCheckBoxColumn

                .Columns.Insert(1, checkcolumn)

                .Columns(0).DataPropertyName = "SectionDescription"
                .Columns(1).DataPropertyName = "PermissionType"
                ' Bound once the columns are named: Mono maps each column to its field only when the
                ' grid is bound.
                .DataSource = bindingSource1

                ' The check column's header comes from the shared caption array; the text column
                ' keeps its default header.
                checkcolumn.HeaderText = arCaptions(105)
                checkcolumn.Width = 50


                .ClearSelection()

            End With

            ' A second sync runs now that the grid is bound, so the list loses every section the
            ' grid shows.
            Call subSyncWrgrps()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Lists every section with an ID above 0 by name. It then removes the user's own workgroup, so
    ''' strWorkgroup must already be set; txtUserID_TextChanged sets it before calling here.
    ''' </summary>
    Private Sub subPopulateSection()

        Dim objSectionMember As Section

        ' Fill-in data
        lstWrgrp.Items.Clear()
        For Each objSectionMember In objSectionCollection
            If objSectionMember.ID > 0 Then
                lstWrgrp.Items.Add(objSectionMember.Name())
            End If
        Next

        lstWrgrp.Items.Remove(strWorkgroup)

    End Sub
   
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Call Me.Close()
    End Sub
    ''' <summary>
    ''' Fetches this user's permission rows, joined to their section names, into a new table. It
    ''' then points bindingSource1 at that table, which redraws the grid without rebinding it. Only
    ''' SqlException is caught here; other errors reach the caller's handler.
    ''' </summary>
    Private Sub subGetPermissionData()

        Try
            Dim conn As SqlClient.SqlConnection
            Dim strSelect As String
            Dim objDataAdapter As SqlClient.SqlDataAdapter

            Dim CnnStrL As String = connStr


            conn = New SqlClient.SqlConnection(connStr)

            strSelect = "SELECT  Section.SectionDescription, tbUsersPermissions.PermissionType, tbUsersPermissions.EmployeeID FROM   tbUsersPermissions INNER JOIN  Section ON tbUsersPermissions.SectionID = Section.SectionID WHERE tbUsersPermissions.EmployeeID =@EmployeeID"

            ' Given a connection string, the adapter opens and closes its own connection during
            ' Fill.
            objDataAdapter = New SqlClient.SqlDataAdapter(strSelect, CnnStrL)
            objDataAdapter.SelectCommand.Parameters.AddWithValue("@EmployeeID", frUsers.txtID.Text)

            Dim logtable As New DataTable("table")

            logtable.Locale = System.Globalization.CultureInfo.CurrentUICulture
            ' Read as Boolean (-1 True, 0 False): Mono draws a check box only for a Boolean value.
            logtable.Columns.Add("PermissionType", GetType(Boolean))

            ' Fill loads into the Boolean column added above because the names match. Every other
            ' column is created from the query.
            objDataAdapter.Fill(logtable)

            bindingSource1.DataSource = logtable
        Catch ex As SqlClient.SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the grid and takes every granted section out of the list. The list then holds only
    ''' sections that can still be added. Removing a name the list lacks does nothing.
    ''' </summary>
    Private Sub subSyncWrgrps()

        Dim strSection As String
        Dim objRow As DataGridViewRow


        Try
            Call subGetPermissionData()

            For Each objRow In dgWrgrp.Rows
                strSection = objRow.Cells(0).Value
                lstWrgrp.Items.Remove(strSection)
            Next

            dgWrgrp.ClearSelection()
            ' RowEnter enables the button again when a row is entered, or clicked: under Mono a click
            ' into the current row (a grid of one row) enters none.
            btRemove.Enabled = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
  
    ''' <summary>
    ''' Inserts one permission row per selected list item, starting with PermissionType 0. All
    ''' inserts share one open connection and run without a transaction. If one fails, the earlier
    ''' ones stay and the sync is skipped.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click

        Dim mycmd As SqlClient.SqlCommand
        Dim myConnection As SqlClient.SqlConnection = Nothing
        Dim strPermission As String
        Dim lngSectionID As Integer
        Dim strSectionDescription As String


        Try
            'Grant permissions for the selected workgroups
            myConnection = New SqlClient.SqlConnection(connStr)

            myConnection.Open()

            For Each strSectionDescription In lstWrgrp.SelectedItems

                Dim section As Section
                ' The section is found by its displayed name; the ID goes into the SQL text, while
                ' the employee ID is passed as a parameter.
                section = objSectionCollection.SectionName(strSectionDescription)

                lngSectionID = section.ID

            
                strPermission = "INSERT INTO tbUsersPermissions(EmployeeID,SectionID,PermissionType) VALUES(@EmployeeID," & lngSectionID & ",0)"

                mycmd = New SqlClient.SqlCommand(strPermission, myConnection)
                mycmd.Parameters.AddWithValue("@EmployeeID", frUsers.txtID.Text)
                mycmd.ExecuteNonQuery()
            Next
           
            myConnection.Close()

            ' The sync reloads the grid, and the new rows' names drop out of the list.
            Call subSyncWrgrps()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If myConnection IsNot Nothing Then myConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the permission row for each selected grid row and puts its name back in the list.
    ''' The sync then reloads the grid, and the deleted rows disappear from it.
    ''' </summary>
    Private Sub btRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemove.Click

        Dim mycmd As SqlClient.SqlCommand
        Dim myConnection As SqlClient.SqlConnection = Nothing
        Dim strPermission As String
        Dim lngSectionID As Integer
        Dim objRow As DataGridViewRow

        Try
            myConnection = New SqlClient.SqlConnection(connStr)

            myConnection.Open()

            For Each objRow In dgWrgrp.SelectedRows

                Dim section As Section
                section = objSectionCollection.SectionName(CStr(objRow.Cells(0).Value))

                lngSectionID = section.ID

             

                strPermission = "DELETE FROM tbUsersPermissions WHERE EmployeeID=@EmployeeID AND SectionID=" & lngSectionID

                mycmd = New SqlClient.SqlCommand(strPermission, myConnection)
                mycmd.Parameters.AddWithValue("@EmployeeID", frUsers.txtID.Text)
                mycmd.ExecuteNonQuery()

                ' The name is added back here because the sync only removes names from the list,
                ' never adds them.
                Call lstWrgrp.Items.Add(objRow.Cells(0).Value)
            Next

            myConnection.Close()

            Call subSyncWrgrps()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If myConnection IsNot Nothing Then myConnection.Close()
        End Try


    End Sub

   
    ''' <summary>
    ''' Only entering the check column writes to the database; entering the description column
    ''' changes nothing.
    ''' </summary>
    Private Sub dgWrgrp_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgWrgrp.CellEnter


        If e.ColumnIndex = 1 Then

            Dim mycmd As SqlClient.SqlCommand
            Dim myConnection As SqlClient.SqlConnection = Nothing
            Dim intWrgrpIndex As Integer
            Dim strSql As String
            Dim lngSectionID As Integer

            ' Under Option Strict Off, True converts to -1, so a stored 0 is written back as -1
            ' and any nonzero value as 0. The update runs as soon as the cell is entered, not when
            ' the box is ticked; entered without the mouse, the box is set to the stored value (a
            ' click into the box turns it itself).
            Try
                ' Converting the cell value to Integer maps False to 0 and True to -1, and a null
                ' cell would raise. Example: an unticked box gives 0, so -1 is written; a ticked
                ' box gives -1, so 0 is written.
                intWrgrpIndex = dgWrgrp.Rows(e.RowIndex).Cells(1).Value
                If intWrgrpIndex = 0 Then
                    intWrgrpIndex = True
                Else
                    intWrgrpIndex = False
                End If

                Dim section As Section
                ' The description in column 0 finds the section ID that the UPDATE needs.
                section = objSectionCollection.SectionName(CStr(dgWrgrp.Rows(e.RowIndex).Cells(0).Value))
                lngSectionID = section.ID

           
                myConnection = New SqlClient.SqlConnection(connStr)

                strSql = "UPDATE [tbUsersPermissions] SET [PermissionType] =" & intWrgrpIndex & " WHERE EmployeeID=@EmployeeID AND SectionID=" & lngSectionID

                mycmd = New SqlClient.SqlCommand(strSql, myConnection)
                mycmd.Parameters.AddWithValue("@EmployeeID", frUsers.txtID.Text)
                myConnection.Open()

                mycmd.ExecuteNonQuery()

                myConnection.Close()

                ' CBool turns -1 into True and 0 into False. The box then matches the value just
                ' written.
                If Control.MouseButtons = MouseButtons.None Then dgWrgrp.Rows(e.RowIndex).Cells(1).Value = CBool(intWrgrpIndex)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If myConnection IsNot Nothing Then myConnection.Close()
            End Try
           
        End If

    End Sub

    ''' <summary>
    ''' Shows the user's full name and workgroup, then rebuilds the list before syncing. The sync
    ''' must come second because it only removes entries from a list already filled.
    ''' </summary>
    Private Sub txtUserID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserID.TextChanged

        strName = objUserAccounts.UserID(frUsers.txtID.Text).FullName
        ' The user's Section value is converted to a string to index the section collection, and
        ' its Name becomes strWorkgroup.
        strWorkgroup = objSectionCollection(CStr(objUserAccounts.UserID(frUsers.txtID.Text).Section)).Name
        lblUserName.Text = strName & " - " & strWorkgroup

        Call subPopulateSection()
        Call subSyncWrgrps()
        
    End Sub

    Private Sub lstWrgrp_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstWrgrp.Enter
        ' Entering the list enables Add. Nothing here disables it again, even when nothing is
        ' selected.
        btAdd.Enabled = True
    End Sub


    ''' <summary>
    ''' CellClick is handled as well as RowEnter; the comment in subSyncWrgrps explains why.
    ''' </summary>
    Private Sub dgWrgrp_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgWrgrp.RowEnter, dgWrgrp.CellClick
        btRemove.Enabled = True
    End Sub
    Private Sub btResetPermissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btResetPermissions.Click
        ' A wait cursor shows while subResetPermissions runs.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Call subResetPermissions()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub imgHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        Dim objHelp As frHelp
        objHelp = New frHelp()
        objHelp.Owner = Me
        ' HelpForm is given this form's name before the help window is shown.
        HelpForm = Me.Name
        objHelp.Show()
    End Sub
    ''' <summary>
    ''' A hand cursor over the help image marks it as clickable; leaving the image restores the
    ''' default.
    ''' </summary>
    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

End Class
