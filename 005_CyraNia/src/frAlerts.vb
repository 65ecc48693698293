' Lets the user send an alert to chosen users, or create a task, about the active card. On load
' the form localizes its labels, restores its saved position, fills the user list and mirrors the
' tab pages' controls for right-to-left layout; on closing it saves its position. Both the task
' and the user list call subDocTypeValues(ActiveCard) before they read the dp values, so those
' values describe the current card. Sending needs at least one selected user.
Option Explicit On
Public Class frAlerts


    ''' <summary>
    ''' Guards the mirroring in Load so the tab page controls are flipped only once for each form
    ''' instance.
    ''' </summary>
    Private bolMirored As Boolean = False
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub frAlerts_FormClosing(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '_____Save form position_______________________________________________________________________________________________
        subSavePosition(Me)
    End Sub

    Private Sub frAlerts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        subGetLocaleLabel(Me)
        subGetLocaleTabControlLabel(Me.TabControl)
        subGetLocaleTabPageLabel(Me.TabPage1)
        subGetLocaleTabPageLabel(Me.TabPage2)

        ' The position is restored before the list is filled and before controls are mirrored.
        subGetPosition(Me)
        subPopulateUsers()

        ' Each control on both tab pages goes through fnMirrorCtrl with the RTL setting, and then
        ' the flag is set.
        If bolMirored = False Then
            For Each ctrl As Control In TabPage1.Controls
                Call fnMirrorCtrl(TabPage1, ctrl, RTL)
            Next

            For Each ctrl As Control In TabPage2.Controls
                Call fnMirrorCtrl(TabPage2, ctrl, RTL)
            Next
            bolMirored = True
        End If
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Private Sub btCreateTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCreateTask.Click

        Dim CardFile As String
        Dim FileName As String
        Dim path As String
        Dim objDocLib As New DocLib

        ' The wait cursor covers the card lookup, the file search and the task creation, and is
        ' reset once the result message is shown.
        Me.Cursor = Cursors.WaitCursor

        ' Refreshes dpID, dpEXT and dpSUBJECT for the active card, since the library lookup, the
        ' file search and the task subject all read them.
        Call subDocTypeValues(ActiveCard)

        ' The library comes from the card's ID, and its FullPath is the folder searched for the
        ' card file.
        objDocLib = objDocLibCollection(fnGetCardDocLib(dpID, ActiveCard))
        path = objDocLib.FullPath


        ' Dir returns only the name of the first file matching the card's ID and extension with
        ' any suffix, so the library path is added on the next line; a card without a file gives a
        ' task without a path.
        CardFile = Dir(path & "\" & dpID & dpEXT & ".*")

        If CardFile <> "" Then CardFile = path & "\" & CardFile

        ' fnCreateTask returns a Boolean, which picks either the confirmation or the failure
        ' message.
        If fnCreateTask(txtStartDate.Value, txtDueDate.Value, txtAlertMsg.Text, dpSUBJECT, CardFile) Then
            fnMessageBox(fnGetMsg(MSG_CONFIRM_TASK_CREATION), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            fnMessageBox(fnGetMsg(MSG_FAILED_TASK_CREATION), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills lstUsers with the full names of users who may receive the alert, chosen by the value
    ''' of VER. With any value other than 2 or 3, the list stays empty. Any exception is shown in a
    ''' message box.
    ''' </summary>
    Private Sub subPopulateUsers()
        Dim User As UserAccount
        Dim objUser As UserAccount
        Dim objDocLib As New DocLib
        Dim LibCode As String
        Dim UserSection As Integer
        Dim objCurrentUser As New UserAccount
        Dim SectionID As Integer
        Dim SectionPermission As Boolean
        Dim LibPermission As Boolean
        Try

            '----Loads current user section--------------------------
            objCurrentUser = objUserAccounts.UserID(EmployeeID)
            UserSection = objCurrentUser.Section

            '----gets card section id--------------------------------
            Call subDocTypeValues(ActiveCard)
            SectionID = fnGetCardSectionID(dpID, ActiveCard)

            objDocLib = objDocLibCollection.LibName(dpDOC_LIB_NAME)
            LibCode = objDocLib.Code
            With lstUsers

                ' The list is cleared before BeginUpdate, and the Finally block below always calls
                ' EndUpdate, so the list redraws even if the loop throws.
                .Items.Clear()

                .BeginUpdate()
                Try

                    For Each User In objUserAccounts

                        User = CType(User, UserAccount)

                        objUser = User
                        ' For VER 2, a user is listed when in section 1, active and above security
                        ' level 1.
                        Select Case VER
                            Case 2


                                If objUser.Section = 1 And objUser.Active = True And objUser.SecurityLevel > 1 Then
                                    .Items.Add(objUser.FullName)
                                End If


                            Case 3

                                ' Both flags are reset for each user, so one user's permissions
                                ' never carry over to the next.
                                LibPermission = False

                                SectionPermission = False
                                If objUser.Active = True And objUser.SecurityLevel > 1 Then
                                    ' If the current user is in the general section, every active
                                    ' user above level 1 is listed without permission checks.
                                    If UserSection = CONST_GENERAL_SECTION Then
                                        .Items.Add(objUser.FullName)
                                    Else

                                        ' Single quotes in the library code are doubled so the
                                        ' code stays inside the quoted literal of the lookup
                                        ' filter. A user has library permission when a row for
                                        ' that user and library is found.
                                        If fnLookup("UserID", "tbDocLibPermissions", "UserID =" & objUser.ID & " AND LibCode='" & Replace(LibCode, "'", "''") & "'") = objUser.ID Then
                                            LibPermission = True
                                        End If

                                        If LibPermission = True Then
                                            ' Example: for a card in section 4, a user in section
                                            ' 4 with library permission is listed here. A user in
                                            ' section 7 with library permission and PermissionType
                                            ' "-1" for section 4 is listed at the next Add.
                                            If objUser.Section = SectionID Then
                                                .Items.Add(objUser.FullName)
                                            End If

                                        End If


                                        '----check section permission--------------------------
                                        If fnLookup("PermissionType", "tbUsersPermissions", "EmployeeID =" & objUser.ID & " AND SectionID =" & SectionID.ToString) = "-1" Then
                                            SectionPermission = True
                                        End If

                                        If LibPermission = True Then
                                            ' The check that the user's section differs from the
                                            ' card's section keeps users already listed for that
                                            ' section from being added twice.
                                            If SectionPermission = True And objUser.Section <> SectionID Then
                                                .Items.Add(objUser.FullName)
                                            End If
                                        End If
                                    End If

                                End If

                        End Select

                    Next
                Finally
                    .EndUpdate()
                End Try


            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btSendAlert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSendAlert.Click
        ' A warning is shown instead of sending when no user is selected. The form's name goes to
        ' subSendAlert.
        If lstUsers.SelectedItems.Count > 0 Then
            Call subSendAlert(ActiveCard, Me.Name)
        Else
            fnMessageBox(fnGetMsg(13), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub


    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        Dim newForm As New frHelp
        ' Setting the owner keeps the help window with this form. HelpForm is set to this form's
        ' name before Show.
        newForm.Owner = Me
        HelpForm = Me.Name
        newForm.Show()
    End Sub

    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        ' The hand cursor shows while the pointer is over the help image, and MouseLeave restores
        ' the default cursor.
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
End Class
