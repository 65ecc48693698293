' Lets a user grant and revoke per-library access for user accounts, storing each grant as a
' (LibCode, UserID) row in tbDocLibPermissions. Load fills the library list, the user list and the
' workgroup combo from shared in-memory collections. Selecting a library calls
' subPopulatePermissionList, which reads that library's grants from the database, shows them in
' lstPermissions and lists the remaining accounts in lstUsers. The add and remove handlers write
' to the table and then call subPopulatePermissionList again, so both lists match the database.
' The lists hold plain display names, so each handler maps them back to libraries, accounts and
' sections through the collections' name lookups.
Imports System.Data.SqlClient
Public Class frDocLibPermissions

    Private Sub btClose_Click(sender As Object, e As EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub frDocLibPermissions_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the window position on every close, paired with subGetPosition in Load.
        subSavePosition(Me)

    End Sub

    Private Sub frDocLibPermissions_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Dim elDocLib As DocLib
            Dim elUserAccount As UserAccount
            Dim elSection As Section

            subGetPosition(Me)
            subGetLocaleLabel(Me)
            With lstDocLib
                .Items.Clear()
                .BeginUpdate()
                ' Library names are shown in collection order, and the other handlers turn the
                ' selected name back into a library through LibName.
                For Each elDocLib In objDocLibCollection
                    .Items.Add(elDocLib.Name)
                Next
                .EndUpdate()

            End With


            With lstUsers
                .Items.Clear()
                .BeginUpdate()
                For Each elUserAccount In objUserAccounts
                    .Items.Add(elUserAccount.FullName)
                Next
                .EndUpdate()


            End With
            With cmbWG
                .Items.Clear()
                .BeginUpdate()
                For Each elSection In objSectionCollection

                    .Items.Add(elSection.Name)

                Next
                ' "-ALL-" is added after the sections and becomes the combo's starting text, and
                ' it is looked up through SectionName like any section name.
                .Items.Add("-ALL-")
                .EndUpdate()
                ' The workgroup filter is shown only when VER equals 3, which is also the only
                ' case in which subPopulatePermissionList filters lstUsers by section.
                If VER = 3 Then
                    .Visible = True
                Else
                    .Visible = False
                End If
            End With

            ' Setting SelectedItem raises lstDocLib_SelectedIndexChanged, which loads the first
            ' library's permissions. At least one library must be loaded, because Items.Item(0)
            ' throws on an empty list and the error ends up in the message box.
            lstDocLib.Select()
            lstDocLib.SelectedItem = lstDocLib.Items.Item(0)
            cmbWG.Text = "-ALL-"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds both lists for one library. lstPermissions gets the full names of users holding a
    ''' row for strLibCode, and lstUsers gets the candidate accounts minus those names. With VER = 3
    ''' and a positive WGid, only accounts whose Section equals WGid are candidates; otherwise every
    ''' account is. Example: accounts A, B and C with a row only for B give lstPermissions = B and
    ''' lstUsers = A, C.
    ''' </summary>
    Private Sub subPopulatePermissionList(ByVal strLibCode As String, ByVal WGid As Integer)
        Dim sqlCmd As SqlClient.SqlCommand
        Dim sqlReader As SqlDataReader
        Dim sqlConn As New SqlClient.SqlConnection(connStr)
        Dim strSQL As String
        Dim str1 As String
        Dim elUserAccount As UserAccount
        Dim elUserAccount2 As UserAccount

        Dim UserList As New List(Of String)
        Dim elUser As String

        Try

            ' The join keeps only grant rows whose UserID matches an employee, and it leaves out
            ' ID '0000', so that account never shows in lstPermissions and is never taken out of
            ' lstUsers.
            strSQL = " SELECT tbDocLibPermissions.LibCode, employees.ID" &
                                " FROM employees INNER JOIN tbDocLibPermissions ON employees.ID = tbDocLibPermissions.UserID " &
                                " WHERE (tbDocLibPermissions.LibCode = @LibCode AND ID<>'0000')"

            sqlCmd = New SqlCommand(strSQL, sqlConn)
            sqlCmd.Parameters.AddWithValue("@LibCode", strLibCode)
            sqlConn.Open()
            ' CloseConnection ties the connection to the reader, and the explicit Close below
            ' releases it before the lists are redrawn.
            sqlReader = sqlCmd.ExecuteReader(CommandBehavior.CloseConnection)
            Do While sqlReader.Read()
                str1 = CStr(sqlReader("ID"))
                ' Each ID is resolved to its loaded account so the names can be collected first
                ' and then used for both lists.
                elUserAccount = objUserAccounts.UserID(str1)
                elUser = elUserAccount.FullName
                UserList.Add(elUser)
            Loop
            sqlConn.Close()

            With lstPermissions
                .Items.Clear()
                .BeginUpdate()
                For Each elUser In UserList

                    .Items.Add(elUser)
                Next
                .EndUpdate()

            End With
            With lstUsers
                .BeginUpdate()
                .Items.Clear()
                If VER = 3 And WGid > 0 Then
                    For Each elUserAccount In objUserAccounts

                        If elUserAccount.Section = WGid Then
                            lstUsers.Items.Add(elUserAccount.FullName)
                        End If

                    Next
                Else
                    For Each elUserAccount2 In objUserAccounts

                        .Items.Add(elUserAccount2.FullName)

                    Next
                End If


                ' Removal is by display text, so an account that already has access drops out of
                ' the candidates. Items.Remove takes out the first matching entry and does nothing
                ' for names not present, such as granted users outside the chosen workgroup.
                For Each elUser In UserList
                    .Items.Remove(elUser)
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            sqlConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Focus drives the buttons. The focused list turns beige, Add is enabled only while lstUsers
    ''' has focus, and Remove is enabled only while lstPermissions has it.
    ''' </summary>
    Private Sub lstDocLib_Enter(sender As Object, e As EventArgs) Handles lstDocLib.Enter
        lstDocLib.BackColor = Color.Beige
        btAdd.Enabled = False

        btRemove.Enabled = False

    End Sub

    Private Sub lstDocLib_Leave(sender As Object, e As EventArgs) Handles lstDocLib.Leave
        lstDocLib.BackColor = Color.White

    End Sub

    Private Sub lstUsers_Enter(sender As Object, e As EventArgs) Handles lstUsers.Enter
        lstUsers.BackColor = Color.Beige
        btAdd.Enabled = True

        btRemove.Enabled = False

    End Sub

    Private Sub lstUsers_Leave(sender As Object, e As EventArgs) Handles lstUsers.Leave
        lstUsers.BackColor = Color.White
    End Sub

    Private Sub lstPermissions_Enter(sender As Object, e As EventArgs) Handles lstPermissions.Enter
        lstPermissions.BackColor = Color.Beige
        btAdd.Enabled = False
        'stop deletion of library access permission
        If objDocLibCollection.LibName(lstDocLib.SelectedItem.ToString).Code.ToLower = "lib1" Then
            btRemove.Enabled = False
        Else
            btRemove.Enabled = True
        End If
    End Sub

    Private Sub lstPermissions_Leave(sender As Object, e As EventArgs) Handles lstPermissions.Leave
        lstPermissions.BackColor = Color.White
    End Sub

    Private Sub lstDocLib_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstDocLib.SelectedIndexChanged
        Dim elLibCode As String
        Dim elWGid As Integer
        ' The workgroup ID comes from the section named in the combo, so the user list keeps its
        ' filter when another library is chosen.
        elWGid = CInt(objSectionCollection.SectionName(cmbWG.Text).ID)
        elLibCode = objDocLibCollection.LibName(lstDocLib.SelectedItem.ToString).Code
        subPopulatePermissionList(elLibCode, elWGid)
    End Sub

    ''' <summary>
    ''' Grants the selected library to the single user selected in lstUsers, refreshes the lists and
    ''' returns True. Any failure is shown in a message box and returns False. Unlike btAdd_Click,
    ''' it ignores any further selected users and leaves the buttons and focus as they were.
    ''' </summary>
    Public Function fnAddPermission() As Boolean

        Dim sqlCmd As SqlClient.SqlCommand
        Dim sqlConn As New SqlClient.SqlConnection(connStr)
        Dim strSQL As String
        Dim LibCode As String
        Dim elUserAccount As UserAccount
        Dim UserID As String
        Dim elDocLib As DocLib
        Dim elWGid As Integer

        elWGid = CInt(objSectionCollection.SectionName(cmbWG.Text).ID)

        Try
            elUserAccount = objUserAccounts.UserFullName(lstUsers.SelectedItem.ToString)
            UserID = elUserAccount.ID
            elDocLib = objDocLibCollection.LibName(lstDocLib.SelectedItem.ToString)

            LibCode = elDocLib.Code

            strSQL = "INSERT INTO tbDocLibPermissions(LibCode,UserID) Values(@LibCode,@UserID)"
            sqlCmd = New SqlCommand(strSQL, sqlConn)
            sqlCmd.Parameters.AddWithValue("@LibCode", LibCode)
            sqlCmd.Parameters.AddWithValue("@UserID", UserID)
            sqlConn.Open()
            ' ExecuteScalar runs the INSERT, and its return value is not used.
            sqlCmd.ExecuteScalar()
            sqlConn.Close()
            subPopulatePermissionList(LibCode, elWGid)

            fnAddPermission = True

        Catch exp As System.Exception
            MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            sqlConn.Close()
            fnAddPermission = False
        End Try



    End Function

    Private Sub btAdd_Click(sender As Object, e As EventArgs) Handles btAdd.Click
        ' adds permision
        Dim sqlCmd As SqlClient.SqlCommand
        Dim sqlConn As New SqlClient.SqlConnection(connStr)
        Dim strSQL As String
        Dim LibCode As String
        Dim elUserAccount As UserAccount
        Dim UserID As String
        Dim elDocLib As DocLib
        Dim elWGid As Integer

        elWGid = CInt(objSectionCollection.SectionName(cmbWG.Text).ID)
        Try

            elDocLib = objDocLibCollection.LibName(lstDocLib.SelectedItem.ToString)
            LibCode = elDocLib.Code

            ' One connection stays open for the whole loop, and each selected user gets its own
            ' INSERT. If one insert fails, the message box reports it, the earlier inserts stay in
            ' the table and the lists are not refreshed.
            sqlConn.Open()

            For Each oItem As Object In lstUsers.SelectedItems

                elUserAccount = objUserAccounts.UserFullName(oItem.ToString)
                UserID = elUserAccount.ID
                strSQL = "INSERT INTO tbDocLibPermissions(LibCode,UserID) Values(@LibCode,@UserID)"
                sqlCmd = New SqlCommand(strSQL, sqlConn)
                sqlCmd.Parameters.AddWithValue("@LibCode", LibCode)
                sqlCmd.Parameters.AddWithValue("@UserID", UserID)
                sqlCmd.ExecuteScalar()
            Next
            sqlConn.Close()
            subPopulatePermissionList(LibCode, elWGid)
            ' Both buttons are disabled and focus goes back to lstDocLib, whose Enter handler
            ' keeps them off until the user focuses a list again.
            btAdd.Enabled = False
            btRemove.Enabled = False
            lstDocLib.Select()

        Catch exp As System.Exception
            MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            sqlConn.Close()
        End Try

    End Sub

    Private Sub btRemove_Click(sender As Object, e As EventArgs) Handles btRemove.Click

        Dim sqlCmd As SqlClient.SqlCommand
        Dim sqlConn As New SqlClient.SqlConnection(connStr)
        Dim strSQL As String
        Dim LibCode As String
        Dim elUserAccount As UserAccount
        Dim UserID As String
        Dim elDocLib As DocLib
        Dim elWGid As Integer

        elWGid = CInt(objSectionCollection.SectionName(cmbWG.Text).ID)
        Try
            elDocLib = objDocLibCollection.LibName(lstDocLib.SelectedItem.ToString)
            LibCode = elDocLib.Code
            sqlConn.Open()

            ' Each selected granted name is mapped back to an account ID, and its row for this
            ' library is deleted. A failure partway through behaves as in btAdd_Click: earlier
            ' deletions stay and the lists are not refreshed.
            For Each oItem As Object In lstPermissions.SelectedItems

                elUserAccount = objUserAccounts.UserFullName(oItem.ToString)
                UserID = elUserAccount.ID
                strSQL = "DELETE From tbDocLibPermissions " &
                              " WHERE LibCode=@LibCode AND UserID =@UserID"
                sqlCmd = New SqlCommand(strSQL, sqlConn)
                sqlCmd.Parameters.AddWithValue("@LibCode", LibCode)
                sqlCmd.Parameters.AddWithValue("@UserID", UserID)
                sqlCmd.ExecuteScalar()
            Next
            sqlConn.Close()
            subPopulatePermissionList(LibCode, elWGid)
            btAdd.Enabled = False
            btRemove.Enabled = False
            lstDocLib.Select()
        Catch exp As System.Exception
            MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            sqlConn.Close()
        End Try
    End Sub


    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        ' HelpForm is set to this form's Name before the help window is shown, and the window is
        ' owned by this form so it stays above it.
        Dim frHelp As New frHelp
        frHelp.Owner = Me
        HelpForm = Me.Name
        frHelp.Show()
    End Sub

    ''' <summary>
    ''' Shows the hand cursor over the help image, and MouseLeave restores the default.
    ''' </summary>
    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds lstUsers for the chosen workgroup: an ID of 0 lists every account, and any other ID
    ''' lists the accounts whose Section equals it. It then calls subPopulatePermissionList, which
    ''' rebuilds lstUsers again under its own VER rule and removes granted users. A library must
    ''' already be selected, since lstDocLib.SelectedItem is looked up first.
    ''' </summary>
    Private Sub cmbWG_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbWG.SelectedValueChanged
        Dim elLibCode As String
        Dim elWGid As Integer
        Dim sectionOBJ As Section
        Dim elDocLib As DocLib
        elDocLib = objDocLibCollection.LibName(lstDocLib.SelectedItem.ToString)
        elLibCode = elDocLib.Code

        sectionOBJ = objSectionCollection.SectionName(cmbWG.Text)
        elWGid = CInt(sectionOBJ.ID)

        Dim elUserAccount As UserAccount
        Dim elUserAccount2 As UserAccount

        lstUsers.Items.Clear()
        If elWGid = 0 Then
            For Each elUserAccount In objUserAccounts

                lstUsers.Items.Add(elUserAccount.FullName)

            Next
        Else
            For Each elUserAccount2 In objUserAccounts

                If elUserAccount2.Section = elWGid Then
                    lstUsers.Items.Add(elUserAccount2.FullName)
                End If


            Next
        End If
        subPopulatePermissionList(elLibCode, elWGid)

    End Sub
End Class
