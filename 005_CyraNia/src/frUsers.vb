' Manages employee accounts in a SQL Server database: a grid lists the employees of a section, and
' the detail and security panels show and edit the account entered in the grid. Rows reach the
' grid through fnRefreshGrid, which builds the query, and GetData, which fills a new table behind
' the single BindingSource. RowEnter then fills the panels from the cached objUserAccounts
' collection, keyed by user name. Each edit box saves on Leave: its Enter handler stores the
' starting text in strOriginalValue, and when the text has changed the Leave handler calls
' fnUpdate, which writes one column and rebuilds the users collection so the next RowEnter reads
' current values. New, Delete and the workgroup filter change or requery the table and refresh the
' grid; Close first removes employees whose first and last names are both NULL, and the global VER
' value decides which controls show and whether the section filter applies.
Imports System.Data.SqlClient
Imports GdPicture
Imports Microsoft.VisualBasic.ApplicationServices

Public Class frUsers
    ''' <summary>
    ''' Replaced by a new adapter on every GetData call; declared as Object, so the Fill call below
    ''' is resolved at run time.
    ''' </summary>
    Dim dataAdapter As Object = New SqlDataAdapter
    ''' <summary>
    ''' The one binding source the grid is bound to, once, in Load. GetData only swaps its
    ''' DataSource, so every later refresh reaches the grid without rebinding it.
    ''' </summary>
    Dim bindingSource1 As New BindingSource
    ''' <summary>
    ''' Runs the given SELECT into a fresh DataTable and puts that table behind bindingSource1. Only
    ''' SqlException is caught, and on a failure the binding source keeps the table it already had.
    ''' </summary>
    Private Sub GetData(ByVal selectCommand As String)
        Try
            Dim connectionString As String = connStr

            ' Create a new data adapter based on the specified query.
            dataAdapter = New SqlDataAdapter _
                (selectCommand, connectionString)

            ' Populate a new data table and bind it to the BindingSource.
            Dim table As New DataTable
            ' Sorting and comparing in the table then do not depend on the current user's regional
            ' settings.
            table.Locale = System.Globalization.CultureInfo.InvariantCulture
            ' The active flag read as Boolean (-1 True, 0 False): Mono draws a check box only for a
            ' Boolean value.
            table.Columns.Add("position", GetType(Boolean))
            dataAdapter.Fill(table)
            bindingSource1.DataSource = table

        Catch ex As SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
''' <summary>
''' Shared by every Enter/Leave pair on this form. Each Enter handler stores the control's text
''' here, and the matching Leave handler skips the database write when the text still equals it.
''' Because focus is in one control at a time, one field is enough.
''' </summary>
Dim strOriginalValue As String

Private Sub frUsers_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' This runs on a normal close, also after btClose, which saves the position itself.
    subSavePosition(Me)
End Sub

''' <summary>
''' Keeps the language indicator in step with the keyboard layout, for example "EN" or "HE", by
''' showing the two-letter ISO code in upper case.
''' </summary>
Private Sub frUsers_InputLanguageChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.InputLanguageChangedEventArgs) Handles Me.InputLanguageChanged
    lblLang.Text = InputLanguage.CurrentInputLanguage.Culture.TwoLetterISOLanguageName.ToUpper
End Sub

''' <summary>
''' The order matters. Labels are localized and the saved position is restored first. The grid is
''' then built while the form is hidden and layout is suspended, and the data is loaded and bound.
''' The combo boxes are filled from the section and security-level collections, and the
''' VER-dependent visibility and RTL mirroring are applied before the form is shown.
''' </summary>
Private Sub frUsers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Connect()
    subGetLocaleLabel(Me)
    subGetLocalePanelLabel(Me.panelDeatils)
    subGetLocalePanelLabel(Me.panelSecurity)

    Call subGetPosition(Me)

    ' Kept hidden while the columns, data and combo boxes are set up, so the half-built grid is
    ' never drawn.
    Me.Visible = False
    Me.SuspendLayout()

    'layout the table
    dgUsers.AllowUserToAddRows = False
    dgUsers.EditMode = DataGridViewEditMode.EditOnEnter
    ' With automatic columns off, only the four columns inserted below appear, even though the
    ' query selects every Employees column.
    dgUsers.AutoGenerateColumns = False
    dgUsers.ColumnHeadersVisible = True
    dgUsers.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
    dgUsers.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    dgUsers.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
    dgUsers.BorderStyle = BorderStyle.FixedSingle
    dgUsers.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
    dgUsers.DefaultCellStyle.WrapMode = DataGridViewTriState.True

    ' The column positions are fixed and other code depends on them. Cells(1) holds the user name
    ' that RowEnter, subSelectRow and fnFindUser read, and Cells(2) and Cells(3) are written by
    ' the first-name and last-name Leave handlers.
    Dim chk As New DataGridViewCheckBoxColumn
    dgUsers.Columns.Insert(0, chk)
    Dim ClmDesc As New DataGridViewTextBoxColumn
    dgUsers.Columns.Insert(1, ClmDesc)
    Dim ClmFName As New DataGridViewTextBoxColumn
    dgUsers.Columns.Insert(2, ClmFName)
    Dim ClmLName As New DataGridViewTextBoxColumn
    dgUsers.Columns.Insert(3, ClmLName)

    Dim objSection As Section
    Dim objSecurityLevel As SecurityLevel


    With chk
        .HeaderText = arCaptions(211)
        .Name = "active"
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
        .FlatStyle = FlatStyle.Standard
        .CellTemplate = New DataGridViewCheckBoxCell
        .CellTemplate.Style.BackColor = Color.Beige
    End With

    With ClmFName
        .Name = "Fname"
        .HeaderText = "First name"
    End With

    With ClmLName
        .Name = "Lname"
        .HeaderText = "Last name"
    End With

    With ClmDesc
        .Name = "UserName"
        .HeaderText = "UserName"
    End With

    ' Each DataPropertyName must match a column name returned by SELECT * FROM Employees.
    ' "position" is the Boolean column that GetData adds before Fill.
    dgUsers.Columns(0).DataPropertyName = "position"
    dgUsers.Columns(1).DataPropertyName = "UserName"
    dgUsers.Columns(2).DataPropertyName = "Fname"
    dgUsers.Columns(3).DataPropertyName = "Lname"
    ' Bound once the columns are named and the table is there: Mono maps each column to its
    ' field only when the grid is bound.
    fnRefreshGrid("Position", "asc", 0)
    dgUsers.DataSource = bindingSource1

    dgUsers.Columns(0).SortMode = DataGridViewColumnSortMode.Automatic
    ' The user-name column has no header and is hidden, but it still holds the key that RowEnter
    ' uses to look up the account.
    dgUsers.Columns(1).HeaderText = ""
    dgUsers.Columns(2).HeaderText = arCaptions(209)
    dgUsers.Columns(3).HeaderText = arCaptions(210)

    dgUsers.Columns(1).Width = 20
    dgUsers.Columns(1).Visible = False
    'Create workgroup collection
    Dim strALL As String = "-ALL-"
    ' The UNION adds a pseudo-section with ID 0 named "-ALL-". The loop below leaves ID 0 out of
    ' cmbSection, which sets a user's own section, but keeps it in cmbWorkgroup, which is the grid
    ' filter.
    Call modCreateCollections.fnCreateSectionCollection("SELECT 0 AS SectionID,'" & strALL & "' AS SectionDescription FROM section UNION SELECT SectionID,SectionDescription FROM section")
    For Each objSection In objSectionCollection
        If objSection.ID > 0 Then
            cmbSection.Items.Add(objSection.Name)
        End If
        'Add sections workgroup to the list
        cmbWorkgroup.Items.Add(objSection.Name)
    Next


    'Set workgroup selection to "all"
    cmbWorkgroup.Text = objSectionCollection(0).Name
    'Create seurity level collection
    Call modCreateCollections.fnCreateSecurityLevelCollection()
    For Each objSecurityLevel In objSecurityLevelCollection
        'Add security levels to the list
        Me.cmbSecurityLevel.Items.Add(objSecurityLevel.Name)
    Next

    ' txtSEctionID holds the ID of the chosen workgroup. fnRefreshGrid, btNew, Delete and the
    ' active check box read it as the current section filter.
    Me.txtSEctionID.Text = objSectionCollection.SectionName(Me.cmbWorkgroup.Text).ID
    Me.txtPW.PasswordChar = "*"
    Me.lblLang.Text = InputLanguage.CurrentInputLanguage.Culture.TwoLetterISOLanguageName.ToUpper
    dgUsers.Select()

    ' VER 2 hides the permission and section controls. VER 3 shows the workgroup filter and the
    ' permissions button. VER 1 and 9 hide the user name and the security panel, and narrow the
    ' form so it ends 15 pixels past the left edge of that panel, with the help icon 40 pixels to
    ' the left of it.
    Select Case VER
        Case 2
            btPermissions.Visible = False
            btResetPermissions.Visible = False
            Me.cmbWorkgroup.Visible = False
            Me.cmbSection.Visible = False
            Me.lblSection.Visible = False

        Case 3
            btPermissions.Visible = True
            btResetPermissions.Visible = False
            Me.cmbWorkgroup.Visible = True
            Me.cmbSection.Visible = True
            Me.lblSection.Visible = True

        Case 1, 9
            Me.lblUser.Visible = False
            Me.txtUserName.Visible = False
            Me.panelSecurity.Visible = False
            Me.lblSecurity.Visible = False
            Me.cmbWorkgroup.Visible = False
            Me.Width = Me.panelSecurity.Left + 15
            Me.imgHelp.Left = Me.panelSecurity.Left - 40

    End Select

    ' Each control is mirrored inside its own panel, so right-to-left layouts flip the controls
    ' within the panel rather than across the whole form.
    If RTL Then
        For Each ctl As Control In panelDeatils.Controls
            fnMirrorCtrl(Me.panelDeatils, ctl, RTL)
        Next
        For Each ctl As Control In panelSecurity.Controls
            fnMirrorCtrl(Me.panelSecurity, ctl, RTL)
        Next
    End If
    Me.ResumeLayout()
    Me.Visible = True
    Me.Refresh()
End Sub

''' <summary>
''' Reads the user name from the hidden cell 1 of the entered row and takes every detail from
''' objUserAccounts keyed by that name. For this reason each save rebuilds that collection. If the
''' workgroup permissions form is open, its user box follows the selection, and only SqlException is
''' caught.
''' </summary>
Private Sub dgUsers_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgUsers.RowEnter
    Try
        Dim I, R As Integer
        Dim strCurrentSectionID As String
        Dim strCurrentSectionDesc As String
        Dim intCurrentSecurityLevel As Integer
        Dim strCurrentSecurityLevelDesc As String
        I = e.RowIndex
        R = dgUsers.RowCount
        txtUserName.Text = dgUsers.Rows(I).Cells(1).Value

        Me.SuspendLayout()
        ' The active flag in the account is compared as the text "-1"; any other value, such as
        ' "0", leaves the box unchecked.
        If objUserAccounts(txtUserName.Text).Active = "-1" Then
            chkActive.Checked = True
        Else
            chkActive.Checked = False
        End If
        txtID.Text = objUserAccounts(txtUserName.Text).ID
        txtFname.Text = objUserAccounts(txtUserName.Text).FName
        txtLname.Text = objUserAccounts(txtUserName.Text).LName
        txtTitle.Text = objUserAccounts(txtUserName.Text).Title
        txtEmail.Text = objUserAccounts(txtUserName.Text).Email
        txtRole.Text = objUserAccounts(txtUserName.Text).Role

        'Get user section name
        strCurrentSectionID = objUserAccounts(txtUserName.Text).Section
        ' The section ID stored on the user is the key into objSectionCollection, and the name
        ' found there is what cmbSection displays.
        strCurrentSectionDesc = objSectionCollection(strCurrentSectionID).Name
        cmbSection.Text = strCurrentSectionDesc

        'Get user's password
        If objUserAccounts(txtUserName.Text).PW = "" Or objUserAccounts(txtUserName.Text).PW = "48873221" Then
            txtPW.PasswordChar = ""
            txtPW.ForeColor = Color.Red
            txtPW.Text = ""
        Else
            txtPW.PasswordChar = "*"
            txtPW.ForeColor = Color.Black
            txtPW.Text = objUserAccounts(txtUserName.Text).PW
        End If
        'Get user's security level
        intCurrentSecurityLevel = objUserAccounts(txtUserName.Text).SecurityLevel
        ' LevelID finds the level by its number; the combo box shows that level's name.
        strCurrentSecurityLevelDesc = objSecurityLevelCollection.LevelID(intCurrentSecurityLevel).Name
        Me.cmbSecurityLevel.Text = strCurrentSecurityLevelDesc

        ' A non-zero count means letters in the out-letter tables name this user as writer, so the
        ' user cannot be deleted.
        If fnCheckUsers(Me.txtID.Text) > 0 Then
            btDelete.Enabled = False
        Else
            btDelete.Enabled = True
        End If
        Me.ResumeLayout()

        If fnIsFormOpen("frWorkgroupPermissions") Then
            frWorkgroupPermissions.txtUserID.Text = Me.txtID.Text
        End If

        Exit Sub
    Catch ex As SqlException
        MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
End Sub

''' <summary>
''' The Enter handler switched the input language to "en", so SetNewCurrentLanguage is called on
''' every exit path. Because of On Error Resume Next, a failed lookup or update does not stop the
''' handler. A taken name only raises a warning, and the box keeps the typed text without saving it.
''' </summary>
Private Sub txtUserName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.Leave
    On Error Resume Next
    If strOriginalValue = txtUserName.Text Then
        SetNewCurrentLanguage()
        Exit Sub
    End If

    Dim strUpdateValue As String
    Dim strUpdateName As String

    strUpdateValue = sender.text
    ' Quotes are doubled before the name goes into the criteria, so O'Neil is sent as O''Neil. An
    ' empty lookup result means no employee has the name yet.
    If fnLookup("ID", "employees", "UserName='" & Replace(strUpdateValue, "'", "''") & "'") = "" Then
        ' A blank name is refused with message 75, and focus goes back to the box so the user must
        ' enter a name.
        If strUpdateValue = "" Then
            Dim strMessage As String = fnGetMsg(75)

            fnMessageBox(strMessage, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            SetNewCurrentLanguage()
            txtUserName.Focus()
            Exit Sub
        End If
        strUpdateName = "UserName"
        fnUpdate(strUpdateValue, strUpdateName, Me.txtID.Text)
        fnRefreshGrid("Position", "asc", Me.txtSEctionID.Text)
        ' The refreshed grid enters its first row: the renamed user is selected again, as after New.
        subSelectRow(strUpdateValue)
    Else
        fnMessageBox("User Name already exists", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
    End If
    SetNewCurrentLanguage()
End Sub

''' <summary>
''' Writes one column of one employees row, found by ID. The value and the ID are sent as
''' parameters, while the column name is joined into the SQL text, so callers pass fixed column
''' names. A Nothing value or ID is sent as "".
''' </summary>
Function fnUpdate(ByVal strNewValue As String, ByVal strUpdateField As String, ByVal Criteria As String) As Boolean
    Dim conn As SqlConnection = Nothing
    Try

        Dim command As SqlCommand
        Dim sSQL As String

        conn = New SqlConnection(connStr)

        sSQL = "UPDATE  employees SET " & strUpdateField & " =@NewValue WHERE ID = @ID"
        conn.Open()
        command = New SqlCommand(sSQL, conn)
        command.Parameters.AddWithValue("@NewValue", If(strNewValue, ""))
        command.Parameters.AddWithValue("@ID", If(Criteria, ""))
        command.ExecuteScalar()
        conn.Close()
        ' The users collection is rebuilt on success and on failure, so RowEnter and the duplicate
        ' checks always read what the table now holds.
        Call modCreateCollections.fnCreateUsersCollection("")

        fnUpdate = True
    Catch ex As Exception
        If conn IsNot Nothing Then conn.Close()
        MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Call modCreateCollections.fnCreateUsersCollection("")
        ' False is returned after the error has been shown. btApplyPW uses this result to stop;
        ' the other callers ignore it.
        fnUpdate = False

    End Try
End Function

''' <summary>
''' Enter moves through the fields in the order user name, first name, last name, title, email and
''' role, then back to first name. Each move fires the Leave handler of the box being left, which
''' saves its value.
''' </summary>
Private Sub txtUserName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUserName.KeyDown
    If e.KeyCode = Keys.Enter Then
        txtFname.Focus()
    End If
End Sub

Private Sub txtFname_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFname.KeyDown
    If e.KeyCode = Keys.Enter Then
        txtLname.Focus()
    End If
End Sub
Private Sub txtlname_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLname.KeyDown
    If e.KeyCode = Keys.Enter Then
        txtTitle.Focus()
    End If
End Sub
Private Sub txtTitle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTitle.KeyDown
    If e.KeyCode = Keys.Enter Then
        txtEmail.Focus()
    End If
End Sub
Private Sub txtEmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail.KeyDown
    If e.KeyCode = Keys.Enter Then
        txtRole.Focus()
    End If
End Sub
Private Sub txtRole_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRole.KeyDown
    If e.KeyCode = Keys.Enter Then
        txtFname.Focus()
    End If
End Sub

''' <summary>
''' After saving, the new text is written into cell 2 of the selected row, which is the row RowEnter
''' loaded. The grid then shows the change without a requery that would move the current row.
''' </summary>
Private Sub txtFname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFname.Leave
    If strOriginalValue = txtFname.Text Then Exit Sub

    Dim strUpdateValue As String
    Dim strUpdateName As String

    strUpdateValue = sender.text
    strUpdateName = "Fname"
    fnUpdate(strUpdateValue, strUpdateName, Me.txtID.Text)
    Call modCreateCollections.fnCreateUsersCollection("")
    'Refresh grid
    Me.dgUsers.SelectedRows(0).Cells(2).Selected = True
    Me.dgUsers.SelectedRows(0).Cells(2).Value = Me.txtFname.Text

End Sub

''' <summary>
''' Same as the first-name handler, but for the Lname column and grid cell 3.
''' </summary>
Private Sub txtLname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtlname.Leave
    If strOriginalValue = txtLname.Text Then Exit Sub

    Dim strUpdateValue As String
    Dim strUpdateName As String

    strUpdateValue = sender.text
    strUpdateName = "Lname"
    fnUpdate(strUpdateValue, strUpdateName, Me.txtID.Text)
    Call modCreateCollections.fnCreateUsersCollection("")
    'Refresh grid
    Me.dgUsers.SelectedRows(0).Cells(3).Selected = True
    Me.dgUsers.SelectedRows(0).Cells(3).Value = Me.txtLname.Text
End Sub

''' <summary>
''' Title, email and role have no grid column, so only the database and the users collection are
''' updated.
''' </summary>
Private Sub txtTitle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.Leave
    If strOriginalValue = txtTitle.Text Then Exit Sub

    Dim strUpdateValue As String
    Dim strUpdateName As String

    strUpdateValue = sender.text
    strUpdateName = "title"
    fnUpdate(strUpdateValue, strUpdateName, Me.txtID.Text)

    Call modCreateCollections.fnCreateUsersCollection("")
End Sub

Private Sub txtEmail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Leave
    ' Called before the unchanged check, so the language switched to "en" on Enter is reset even
    ' when nothing was edited.
    SetNewCurrentLanguage()
    If strOriginalValue = txtEmail.Text Then Exit Sub
    Dim strUpdateValue As String
    Dim strUpdateName As String


    strUpdateValue = sender.text
    strUpdateName = "email"
    fnUpdate(strUpdateValue, strUpdateName, Me.txtID.Text)

    Call modCreateCollections.fnCreateUsersCollection("")
    SetNewCurrentLanguage()
End Sub

Private Sub txtRole_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRole.Leave
    If strOriginalValue = txtRole.Text Then Exit Sub
    Dim strUpdateValue As String
    Dim strUpdateName As String

    strUpdateValue = sender.text
    strUpdateName = "role"
    fnUpdate(strUpdateValue, strUpdateName, Me.txtID.Text)

    Call modCreateCollections.fnCreateUsersCollection("")
End Sub

''' <summary>
''' Handles Click rather than CheckedChanged, so only a user's click writes to the database;
''' RowEnter setting Checked does not. The Integer takes True as -1 and False as 0, and these reach
''' fnUpdate as the text "-1" or "0".
''' </summary>
Private Sub chkActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActive.Click
    Dim strUpdateValue As Integer
    Dim strUpdateName As String = "position"

    If chkActive.Checked = True Then
        strUpdateValue = True
    Else
        strUpdateValue = False
    End If
    Me.fnUpdate(strUpdateValue, strUpdateName, Me.txtID.Text)

    Call modCreateCollections.fnCreateUsersCollection("")
    ' The grid is sorted by Position ascending, so after a change active users (-1) are listed
    ' before inactive ones (0).
    fnRefreshGrid("Position", "asc", Me.txtSEctionID.Text)
End Sub

Private Sub txtPW_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPW.Enter
    ' The box is cleared on entry, so a value loaded by RowEnter is never edited in place. Only
    ' newly typed text reaches btApplyPW; the stored hash left in the box is refused there.
    txtPW.Text = ""
    txtPW.PasswordChar = "*"
    txtPW.ForeColor = Color.Black
End Sub

''' <summary>
''' The mask goes back on when focus leaves, even if RowEnter or a blank password had shown the box
''' unmasked.
''' </summary>
Private Sub txtPW_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPW.Leave
    txtPW.PasswordChar = "*"
End Sub

''' <summary>
''' Each query returns the first matching id, or Nothing when there is none, and Len(Nothing) is 0.
''' The sum is therefore zero when neither table has a letter by this writer. On an error the
''' function returns 0, which leaves Delete enabled.
''' </summary>
Private Function fnCheckUsers(ByVal ID As String) As Integer
    'checks if the selected user wrote letters (tables [out letters] & [out letters nail] where writer = ID)
    Try
        Dim command As SqlCommand
        Dim command2 As SqlCommand
        Dim conn As SqlConnection
        Dim sSQL As String
        Dim sSQL2 As String
        Dim intWorked As Integer
        conn = New SqlConnection(connStr)

        sSQL = "SELECT id FROM [out letters] WHERE writer=@ID"
        command = New SqlCommand(sSQL, conn)
        command.Parameters.AddWithValue("@ID", If(ID, ""))
        sSQL2 = "SELECT id FROM [out letters nail] WHERE writer=@ID"
        command2 = New SqlCommand(sSQL2, conn)
        command2.Parameters.AddWithValue("@ID", If(ID, ""))
        conn.Open()
        intWorked = Len(command.ExecuteScalar()) + Len(command2.ExecuteScalar())
        conn.Close()
        fnCheckUsers = intWorked
    Catch ex As Exception
        MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return 0
    End Try
End Function

Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
        Dim command As SqlCommand
        Dim conn As SqlConnection
        Dim sSQL As String


        If fnMessageBox(fnGetMsg(17), "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
       MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            conn = New SqlConnection(connStr)
            sSQL = "DELETE FROM employees WHERE ID=@ID"
            command = New SqlCommand(sSQL, conn)
            command.Parameters.AddWithValue("@ID", txtID.Text)
            conn.Open()
            command.ExecuteScalar()
            conn.Close()
            fnRefreshGrid("Position", "asc", Me.txtSEctionID.Text)
            Call modCreateCollections.fnCreateUsersCollection("")

        End If
    Catch ex As Exception
        MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
End Sub

''' <summary>
''' Chooses the LIKE pattern for the section. VER 1, 2 and 9 always use "1". Otherwise 0 becomes
''' "%", which matches every section, and any other number, for example 4, becomes '4'. The xfer and
''' admin accounts are always left out, and rows are ordered by the given column and then by first
''' and last name.
''' </summary>
Private Function fnRefreshGrid(ByVal strSortColumn As String, ByVal strSortOrder As String, ByVal intSection As Integer) As Boolean
    Dim strSelectCommand As String
    Dim strSection As String
    If VER = 2 Or VER = 1 Or VER = 9 Then
        strSection = "1"
    Else
        If intSection = 0 Then
            strSection = "%"
        Else
            strSection = intSection.ToString
        End If
    End If

    strSelectCommand = "SELECT  * FROM Employees WHERE  UserName <> 'xfer' AND UserName <> 'admin' AND section like'" & strSection & "' ORDER BY " & strSortColumn & " " & strSortOrder & ",Fname,Lname"
    Call GetData(strSelectCommand)
    Return True
End Function


''' <summary>
''' Switches to cell selection so the selection can be cleared and one cell made current. It then
''' finds the row whose hidden cell 1 equals the name and makes that row's first cell current, which
''' enters the row and reloads the panels through RowEnter. Full-row selection is restored once the
''' row is found.
''' </summary>
Sub subSelectRow(ByVal UserName As String)
    dgUsers.SelectionMode = DataGridViewSelectionMode.CellSelect
    dgUsers.ClearSelection()
    For Each rw As Object In dgUsers.Rows
        If rw.Cells(1).Value.ToString = UserName Then
            dgUsers.CurrentCell = rw.Cells(0)
            dgUsers.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' The row itself: Mono selects only the cell of a full-row grid.
            rw.Selected = True
            Exit For
        End If
    Next
End Sub

''' <summary>
''' Returns True when any grid row's hidden user name matches exactly, comparing as text; the
''' database is not queried.
''' </summary>
Public Function fnFindUser(ByVal strUser As String) As Boolean
    Dim row As Object
    For Each row In dgUsers.Rows
        If row.Cells(1).Value.ToString = strUser Then
            Return True
        End If
    Next
    Return False
End Function

#Region "On Enter events"
''' <summary>
''' Each Enter handler records the starting text that the matching Leave handler compares against.
''' The user-name and email boxes also switch the input language to "en".
''' </summary>
Private Sub txtUserName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.Enter
    SetCurrentLanguage("en")
    strOriginalValue = txtUserName.Text
End Sub

Private Sub txtFname_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFname.Enter
    strOriginalValue = txtFname.Text
End Sub
Private Sub txtLname_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtlname.Enter
    strOriginalValue = txtLname.Text
End Sub
Private Sub txtTitle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.Enter
    strOriginalValue = txtTitle.Text
End Sub
Private Sub txtEmail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Enter
    SetCurrentLanguage("en")
    strOriginalValue = txtEmail.Text
End Sub
Private Sub txtRole_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRole.Enter
    strOriginalValue = txtRole.Text
End Sub

#End Region

Private Sub txtVerifyPW_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    If e.KeyCode = Keys.Enter Then
        txtPW.Focus()
    End If
End Sub

''' <summary>
''' Records the section name that was shown, so that leaving without choosing a different section
''' writes nothing.
''' </summary>
Private Sub cmbSection_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSection.Enter
    strOriginalValue = cmbSection.Text
End Sub

''' <summary>
''' The chosen section name is turned into its ID through SectionName, and the employee's Section
''' column stores that ID.
''' </summary>
Private Sub cmbSection_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSection.Leave
    If strOriginalValue = cmbSection.Text Then Exit Sub
    Dim strUpdateValue As String
    Dim strUpdateName As String

    strUpdateValue = objSectionCollection.SectionName(sender.text).ID
    strUpdateName = "Section"
    fnUpdate(strUpdateValue, strUpdateName, Me.txtID.Text)

    Call modCreateCollections.fnCreateUsersCollection("")
End Sub
''' <summary>
''' Takes the highest existing ID and adds one. For IDs "9" and "10", the numeric sort returns 10
''' first, giving "11". If anything fails, the function returns "NA" after showing the error.
''' </summary>
Private Function fnNewID() As String
    'get a new employee ID
    Try
        Dim command As SqlCommand
        Dim conn As SqlConnection
        Dim sSQL, sID As String

        conn = New SqlConnection(connStr)
        ' By number: as text "9" would come before "10".
        sSQL = "SELECT ID FROM employees ORDER BY CAST(ID AS int) Desc"
        command = New SqlCommand(sSQL, conn)
        conn.Open()
        sID = command.ExecuteScalar
        conn.Close()
        sID = (CInt(sID) + 1).ToString
        fnNewID = sID
    Catch ex As Exception
        MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        fnNewID = "NA"
    End Try
End Function


''' <summary>
''' Opens the password dialog modally and disposes it once it closes.
''' </summary>
Private Sub btAdminPW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdminPW.Click
    frPW.ShowDialog()
    frPW.Dispose()
End Sub
''' <summary>
''' If the box still holds exactly the stored value, as loaded by RowEnter, nothing is saved.
''' Otherwise the trimmed text is hashed, so "  abc " is saved as Hash("abc"). A blank entry needs
''' confirmation, with No as the default button.
''' </summary>
Private Sub btApplyPW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btApplyPW.Click
    Dim strUpdateValue As String
    Dim strUpdateName As String
    If Me.txtPW.Text <> "" AndAlso Me.txtPW.Text = objUserAccounts(Me.txtUserName.Text).PW Then
        txtPW.Focus()
        Exit Sub
    End If
    strUpdateValue = Hash(Trim(Me.txtPW.Text))
    strUpdateName = "PW"
    If Me.txtPW.Text = "" Then
        Dim dr As DialogResult = MessageBox.Show("You are to apply a blank password." & vbCrLf & "are you sure", "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If dr = Windows.Forms.DialogResult.Yes Then
            ' fnUpdate has already shown the error when it returns False, so the handler simply
            ' stops and shows no success message.
            If Not fnUpdate(strUpdateValue, strUpdateName, Me.txtID.Text) Then Exit Sub
            Call modCreateCollections.fnCreateUsersCollection("")
            MessageBox.Show("A blank password was applied successefully", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtPW.PasswordChar = ""
            txtPW.ForeColor = Color.Red
            txtPW.Text = ""
        Else
            txtPW.Focus()
        End If
    Else
        If Not fnUpdate(strUpdateValue, strUpdateName, Me.txtID.Text) Then Exit Sub
        Call modCreateCollections.fnCreateUsersCollection("")
        txtPW.PasswordChar = "*"
        txtPW.ForeColor = Color.Black
        MessageBox.Show("New password was applied successefully", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End If

End Sub
Private Sub cmbSecurityLevel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSecurityLevel.Enter
    strOriginalValue = cmbSecurityLevel.Text
End Sub
''' <summary>
''' The security-level collection is indexed by level name to get the ID; the SecurityLevel column
''' stores that ID.
''' </summary>
Private Sub cmbSecurityLevel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSecurityLevel.Leave
    If strOriginalValue = cmbSecurityLevel.Text Then Exit Sub
    Dim strUpdateValue As String
    Dim strUpdateName As String

    strUpdateValue = objSecurityLevelCollection(CStr(sender.text)).ID
    strUpdateName = "SecurityLevel"
    fnUpdate(strUpdateValue, strUpdateName, Me.txtID.Text)

    Call modCreateCollections.fnCreateUsersCollection("")
End Sub

''' <summary>
''' Removes employees whose first and last names are both NULL, such as rows created by New and
''' never filled in. In VER 3, when EmployeeID is "0000", permissions are also reset before the
''' position is saved. Only SqlException is caught here.
''' </summary>
Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
    Try
        subClearUsers()
        If VER = 3 And EmployeeID = "0000" Then
            Call subResetPermissions()
        End If
        subSavePosition(Me)
        ' Closed, and disposed by the main window once its ShowDialog returns: under Mono a dialog
        ' disposed while shown keeps its modal loop running and the main window disabled.
        Me.Close()

    Catch ex As SqlException
        MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Try
End Sub

''' <summary>
''' Deletes the employee in txtID after a confirmation whose default is No. The first row is
''' selected before the refresh, and both panels are disabled when the refreshed grid has no rows
''' left, so nothing can be edited for a missing user.
''' </summary>
Private Sub btDelete_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
    Try
        If fnMessageBox(fnGetMsg(17), "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                   MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Dim command As SqlCommand
            Dim conn As SqlConnection
            Dim sSQL As String
            conn = New SqlConnection(connStr)
            sSQL = "DELETE FROM employees WHERE ID=@ID"
            command = New SqlCommand(sSQL, conn)
            command.Parameters.AddWithValue("@ID", txtID.Text)
            conn.Open()
            command.ExecuteScalar()
            conn.Close()
            ' The first cell can be selected only in cell selection mode, so the mode is switched
            ' around that step.
            dgUsers.SelectionMode = DataGridViewSelectionMode.CellSelect
            If dgUsers.RowCount > 0 Then
                dgUsers.Rows(0).Cells(0).selected = True
            End If
            dgUsers.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            fnRefreshGrid("Position", "asc", Me.txtSEctionID.Text)
            If dgUsers.RowCount = 0 Then
                panelDeatils.Enabled = False
                panelSecurity.Enabled = False
            Else
                panelDeatils.Enabled = True
                panelSecurity.Enabled = True
            End If
        End If

    Catch ex As Exception
        MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Try
End Sub

''' <summary>
''' Creates an active employee (position -1) with security level 1, the next ID from fnNewID and a
''' placeholder name made of the ID plus "X", for example 11 becomes "11X". It resets the user's
''' library rights to Lib1 and writes default preferences taken from the first classification,
''' folder and cabinet found. It then refreshes the grid, selects the new row and puts focus on the
''' first-name box.
''' </summary>
Private Sub btNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNew.Click
    'create new employee
    Dim conn As SqlConnection = Nothing
    Try
        Dim command As SqlCommand
        Dim sSQL, sID, sUserName, SectionID As String
        Dim intFolderID As Integer
        Dim strCabinet As String
        Dim strClassification As String

        conn = New SqlConnection(connStr)

        sID = fnNewID()
        sUserName = sID & "X"

        ' With the "-ALL-" filter (ID 0), a new user is placed in section 1.
        If Me.txtSEctionID.Text = 0 Then SectionID = 1 Else SectionID = Me.txtSEctionID.Text
        sSQL = "INSERT INTO employees (ID, UserName, section,position,SecurityLevel) VALUES (@ID,@UserName,@Section ,-1,1);"
        conn.Open()
        command = New SqlCommand(sSQL, conn)
        command.Parameters.AddWithValue("@ID", If(sID, ""))
        command.Parameters.AddWithValue("@UserName", If(sUserName, ""))
        command.Parameters.AddWithValue("@Section", If(SectionID, ""))
        command.ExecuteNonQuery()
        conn.Close()
        conn.Open()
        sSQL = "INSERT INTO tbDocLibPermissions (LibCode, UserID) Values('Lib1',@ID)"
        command = New SqlCommand(sSQL, conn)
        ' The @ID parameter added once serves both DELETE statements and then the INSERT, because
        ' only CommandText changes between the executions.
        command.Parameters.AddWithValue("@ID", If(sID, ""))
        ' Rights left by a removed user of this ID (Delete, or Close with the names empty) go first.
        command.CommandText = "DELETE FROM tbDocLibPermissions WHERE UserID=@ID"
        command.ExecuteNonQuery()
        command.CommandText = "DELETE FROM tbUsersPermissions WHERE EmployeeID=@ID"
        command.ExecuteNonQuery()
        command.CommandText = sSQL
        command.ExecuteNonQuery()
        conn.Close()

        'start with a keyword that has users
        strClassification = fnLookup("classification", "classification", "ID>0")
        'start with a folder
        intFolderID = fnLookup("FileID", "[files]", "FileID>0")

        'start with a cabinet
        strCabinet = fnLookup("FileCategoryID", "FilesCategory", "FileCategoryID<>''")

        ' The folder number is joined into the text as a number; the classification, cabinet and
        ' ID go in as parameters.
        sSQL = "UPDATE employees SET ClassificationIn =@Classification, ClassificationOut =@Classification, ClassificationInt=@Classification, " _
            & "DocLibIn ='Lib1', DocLibOut ='Lib1', DocLibInt ='Lib1', Cabinet =@Cabinet, TemplateOut =1, TemplateInt =1, FileTypeIn =1, FileTypeInt =1, FileTypeOut =1, Period =12, PageSize =50, FolderIn  =" & intFolderID & ", " _
            & "FolderInt =" & intFolderID & ", FolderOut  =" & intFolderID & ", " _
            & "AddKeywordsToSubject =0, KeywordRequired =0, AutoRefInt =-1, " _
            & "AutoRefOut =-1, ExcelWarning =-1 , AutoCardshow =0, SuffixOut ='', " _
            & "SuffixInt ='', OutlookContacts ='', Locale ='english' WHERE ID =@ID"

        conn.Open()
        command = New SqlCommand(sSQL, conn)
        command.Parameters.AddWithValue("@Classification", If(strClassification, ""))
        command.Parameters.AddWithValue("@Cabinet", If(strCabinet, ""))
        command.Parameters.AddWithValue("@ID", If(sID, ""))
        command.ExecuteNonQuery()
        conn.Close()
        Call modCreateCollections.fnCreateUsersCollection("")

        fnRefreshGrid("Position", "asc", Me.txtSEctionID.Text)

        ' The placeholder user name is the key subSelectRow looks for, so the new row becomes
        ' current and RowEnter loads it.
        subSelectRow(sUserName)

        dgUsers.Select()
        If dgUsers.RowCount = 0 Then
            panelDeatils.Enabled = False
            panelSecurity.Enabled = False
        Else
            panelDeatils.Enabled = True
            panelSecurity.Enabled = True
        End If

        txtFname.Select()
    Catch ex As Exception
        If conn IsNot Nothing Then conn.Close()
        MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
End Sub

''' <summary>
''' The section ID is 1 unless VER is 3, in which case it is the chosen workgroup's ID. New is
''' disabled while "-ALL-" (ID 0) is chosen, except in VER 2, where it is always enabled. Both
''' panels are enabled only when the refreshed grid has rows.
''' </summary>
Private Sub cmbWorkgroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWorkgroup.SelectedIndexChanged
    Try
        txtSEctionID.Text = 1
        If VER = 3 Then
            txtSEctionID.Text = objSectionCollection.SectionName(Me.cmbWorkgroup.Text).ID
        End If

        dgUsers.SelectionMode = DataGridViewSelectionMode.CellSelect
        If dgUsers.RowCount > 0 Then
            dgUsers.Rows(0).Cells(0).selected = True
        End If
        dgUsers.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        If txtSEctionID.Text = 0 Then
            btNew.Enabled = False
        Else
            btNew.Enabled = True
        End If
        'Insert the possibility to add users to "all sections"
        If VER = 2 Then
            btNew.Enabled = True
        End If
        fnRefreshGrid("Position", "asc", Me.txtSEctionID.Text)
        If dgUsers.RowCount = 0 Then
            panelDeatils.Enabled = False
            panelSecurity.Enabled = False
        Else
            panelDeatils.Enabled = True
            panelSecurity.Enabled = True
        End If
        dgUsers.Focus()
    Catch ex As Exception
        MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
End Sub

Private Sub btDocLib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDocLib.Click
    Call subStartForm(frDocLibPermissions, Me, True)
End Sub

''' <summary>
''' The colour shows the state, red when active and blue when not. It also follows changes made by
''' RowEnter, because CheckedChanged fires for those as well.
''' </summary>
Private Sub chkActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActive.CheckedChanged
    If chkActive.Checked Then chkActive.ForeColor = dpColorRed Else chkActive.ForeColor = dpColorBlue
End Sub

Private Sub btPermissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPermissions.Click
    Call subStartForm(frWorkgroupPermissions, Me, False)
End Sub

Private Sub btResetPermissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btResetPermissions.Click
    Me.Cursor = Cursors.WaitCursor
    Call subResetPermissions()
    Me.Cursor = Cursors.Default
End Sub

''' <summary>
''' The selected user's ID is placed in EmployeeTemp before the preferences form opens.
''' </summary>
Private Sub btPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPreferences.Click
    EmployeeTemp = txtID.Text
    Call subStartForm(frPreferences, Me, True)
End Sub

''' <summary>
''' On Error Resume Next lets a failed delete or connection pass without stopping btClose. The users
''' collection is then rebuilt so that removed rows leave the cache.
''' </summary>
Private Sub subClearUsers()
    On Error Resume Next
    Dim command As SqlCommand
    Dim conn As SqlConnection
    Dim sSQL As String
    conn = New SqlConnection(connStr)
    sSQL = "DELETE FROM employees WHERE Fname IS NULL and Lname IS NULL"
    command = New SqlCommand(sSQL, conn)
    conn.Open()
    command.ExecuteScalar()
    conn.Close()
    Call modCreateCollections.fnCreateUsersCollection("")
End Sub

''' <summary>
''' HelpForm is set to this form's name before the help window is shown without blocking, owned by
''' this form.
''' </summary>
Private Sub imgHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.Click
    Dim oForm As frHelp = New frHelp()
    oForm.Owner = Me
    HelpForm = Me.Name
    oForm.Show()
End Sub

Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
    Me.Cursor = Cursors.Hand
End Sub

Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
    Me.Cursor = Cursors.Default
End Sub

Private Sub cmbSection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSection.SelectedIndexChanged

End Sub
End Class
