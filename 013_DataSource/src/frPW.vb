''' <summary>
''' Asks for the administrator password before a link (fnCheckConnection); what is typed goes
''' to strPW, which the caller compares with employees.PW of ID '0000'. Cancel leaves it empty.
''' </summary>
Public Class frPW

    Private Sub frPW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        strPW = ""
        txtPW.Text = ""
        txtPW.Focus()
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        strPW = txtPW.Text
        Me.Close()
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        strPW = ""
        Me.Close()
    End Sub

End Class
