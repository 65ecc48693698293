' Shows what one user may access: workgroup section permissions, shared folders and document
' libraries, each read from its own SQL view by the user's ID into a separate list box. The form's
' position and size are restored on load and saved on close. When the logged-in ID is "0000", the
' user combo lists every account and the lists stay empty until a name is picked. Any other user
' gets a disabled combo and sees only their own rights. Changing the selected user clears all
' three lists and reloads them for the ID looked up from the chosen full name.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Public Class frUserPermissions 

    Private Sub frUserPermissions_FormClosing(sender As Object, _
                                              e As System.Windows.Forms.FormClosingEventArgs) _
                                              Handles MyBase.FormClosing
        'Save position and size of the form
        Call modTools.subSavePosition(Me)
    End Sub

    Private Sub frUserPermissions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loads this form in the last saved position and size
        Call modLocalization.subGetLocaleLabel(Me)
        Call lbWGPermissions.Items.Clear()
        Call lbSharedFoldersPermission.Items.Clear()
        Call cmbUser.Items.Clear()
        lblSharedFolder.Text = ""
        lbSharedFoldersPermission.Sorted = True
        cmbUser.Text = ""

        Call modTools.subGetPosition(Me)

        Call modLocalization.subGetLocaleLabel(Me)

        lbWGPermissions.Sorted = True

        Dim objUserAcct As UserAccount

        ' For the administrator, nothing is loaded here; cmbUser_SelectedValueChanged fills the
        ' lists once a name is selected.
        If modPublic.EmployeeID = "0000" Then 'System Administrator
            With cmbUser
                .Enabled = True
                For Each objUserAcct In modPublic.objUserAccounts
                    cmbUser.Items.Add(objUserAcct.FullName)
                Next
            End With
        Else
            cmbUser.Enabled = False
            cmbUser.Text = modPublic.objUserAccounts.UserID(modPublic.EmployeeID).FullName
            Call subManageWG(modPublic.EmployeeID)
            Call subManageSharedFolders(modPublic.EmployeeID)
            Call subManageDocLib(modPublic.EmployeeID)
        End If
    End Sub

    Private Sub subManageWG(ByVal EmployeeID As String)
        Dim cmd As SqlCommand
        Dim cn As New SqlConnection(modPublic.connStr)
        Dim dr As SqlDataReader
        Dim intSpace As Integer
        Dim strSql As String
        Dim strOutput As String

        strSql = "SELECT * " & _
                 "FROM  viewWorkGroupPermissions " & _
                 "WHERE EmployeeID=@EmployeeID"

        cmd = New SqlCommand(strSql, cn)
        ' If(EmployeeID, "") turns Nothing into an empty string, so the parameter is never given a
        ' null value.
        cmd.Parameters.AddWithValue("@EmployeeID", If(EmployeeID, ""))

        Try
            cn.Open()
            ' CloseConnection makes closing the reader also close cn; cn.Close is still called on
            ' both the success and the error path.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While dr.Read()
                intSpace = 5
                ' Pads with five spaces between the columns, e.g. section "Sales" and permission
                ' "Read" give "Sales     Read". Because the list is sorted, entries are ordered by
                ' section description.
                strOutput = dr.Item("SectionDescription") & Space(intSpace) & dr.Item("Permission")
                Call lbWGPermissions.Items.Add(strOutput)
            End While

            cn.Close()
        Catch ex As Exception
            ' Errors are reported but not rethrown, so any rows added before the failure stay in
            ' the list.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cn.Close()
        End Try
    End Sub

    Private Sub subManageSharedFolders(ByVal EmployeeID As String)

        Dim cmd As SqlCommand
        Dim cn As New SqlConnection(modPublic.connStr)
        Dim dr As SqlDataReader
        Dim strSql As String
        Dim intSpace As Integer
        Dim strOutPut As String


        strSql = "SELECT * " & _
                 "FROM  viewSharedPermissions " & _
                 "WHERE ID=@EmployeeID"

        cmd = New SqlCommand(strSql, cn)
        cmd.Parameters.AddWithValue("@EmployeeID", If(EmployeeID, ""))

        Try
            cn.Open()
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While dr.Read()
                ' Only the FileName column is shown, and the sorted list orders these names
                ' alphabetically.
                strOutPut = dr.Item("FileName")
                Call lbSharedFoldersPermission.Items.Add(strOutPut)
            End While
            cn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cn.Close()
        End Try
    End Sub

    Private Sub subManageDocLib(ByVal EmployeeID As String)

        Dim cmd As SqlCommand
        Dim cn As New SqlConnection(modPublic.connStr)
        Dim dr As SqlDataReader
        Dim strSql As String
        Dim intSpace As Integer
        Dim strOutPut As String
        Dim strUser As String


        strSql = "SELECT * " & _
                 "FROM  viewDocLibPermissions " & _
                 "WHERE UserID=@EmployeeID"

        cmd = New SqlCommand(strSql, cn)
        cmd.Parameters.AddWithValue("@EmployeeID", If(EmployeeID, ""))

        Try
            cn.Open()
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While dr.Read()
                intSpace = 5
                strUser = modPublic.objUserAccounts.UserID(EmployeeID).FullName
                ' Only LibDescription is displayed; lbDocLib is not set to Sorted here, so rows
                ' appear in the order the view returns them.
                strOutPut = dr.Item("LibDescription")
                Call lbDocLib.Items.Add(strOutPut)
            End While
            cn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cn.Close()
        End Try
    End Sub

    Private Sub lbSharedFoldersPermission_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbSharedFoldersPermission.SelectedIndexChanged
        ' Copies the selected shared folder's name into the label so it can be read in full.
        lblSharedFolder.Text = lbSharedFoldersPermission.Text
    End Sub

    Private Sub cmbUser_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUser.SelectedValueChanged
        ' All three lists and the label are cleared first, because the sub-loaders only append and
        ' would otherwise mix in the previous user's rows.
        lbWGPermissions.Items.Clear()
        lbSharedFoldersPermission.Items.Clear()
        lbDocLib.Items.Clear()
        lblSharedFolder.Text = ""
        ' The combo holds full names, so each loader gets its ID by looking the displayed name up
        ' through UserFullName.
        subManageWG(modPublic.objUserAccounts.UserFullName(cmbUser.Text).ID)
        subManageSharedFolders(modPublic.objUserAccounts.UserFullName(cmbUser.Text).ID)
        subManageDocLib(modPublic.objUserAccounts.UserFullName(cmbUser.Text).ID)
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        ' Closing raises FormClosing, which saves the form's position and size.
        Me.Close()
    End Sub
End Class
