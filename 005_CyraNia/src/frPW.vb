' Lets the user set the administrator password: the value is typed twice, checked, passed through
' Hash and written to the employees row whose UserName is 'admin'. Enter in the first box moves
' focus to the second, and Enter there runs the OK button's checks. Load keeps the dialog on top
' and calls SetCurrentLanguage with "en", closing calls SetNewCurrentLanguage, and lblLang shows
' the current input language code.
Imports System.Data.SqlClient

Public Class frPW

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' The empty check comes first, so two empty boxes count as a blank password, not a match.
        If txtPW1.Text = "" Then
            MessageBox.Show("Blank password is not allowed", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf txtPW2.Text = txtPW1.Text Then
            If fnSetPW(txtPW2.Text) Then
                MessageBox.Show("New password has been applied", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' Runs even when fnSetPW returns False, so the dialog closes after a failed save;
            ' fnSetPW has already shown the error. Closed, and disposed by the users screen once
            ' its dialog returns: under Mono a dialog disposed while shown keeps its owner disabled.
            Me.Close()
        Else
            MessageBox.Show("Verification failed. Try again", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' On a mismatch both boxes are cleared, so the user must retype both.
            txtPW1.Text = ""
            txtPW2.Text = ""
        End If
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Private Sub frPW_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Call SetNewCurrentLanguage()
    End Sub

    Private Sub frPW_InputLanguageChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.InputLanguageChangedEventArgs) Handles Me.InputLanguageChanged
        ' Shows the layout's two-letter code in upper case, e.g. culture en-US gives "EN".
        Me.lblLang.Text = InputLanguage.CurrentInputLanguage.Culture.TwoLetterISOLanguageName.ToUpper
    End Sub

    Private Sub frPW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True
        Me.Text = "Set Administrator password"
        txtPW1.Text = ""
        txtPW2.Text = ""
        txtPW1.Focus()
        Call SetCurrentLanguage("en")
        Me.lblLang.Text = InputLanguage.CurrentInputLanguage.Culture.TwoLetterISOLanguageName.ToUpper
    End Sub

    Private Sub txtPW2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPW2.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter goes through the same checks as clicking OK.
            Me.btOK.PerformClick()
        End If
    End Sub

    Private Sub txtPW1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPW1.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtPW2.Focus()
        End If
    End Sub

    Private Function fnSetPW(ByVal PW As String) As Boolean
        Try
            ' Only the hashed value is stored, never the typed text.
            PW = Hash(PW)
            ' If no 'admin' row exists, nothing changes but the function still returns True.
            Dim sSQL As String = "UPDATE employees SET PW=@PW WHERE UserName='admin' "
            Using objCon As New SqlConnection(connStr)
                Dim objCmd As New SqlCommand(sSQL, objCon)
                objCmd.Parameters.AddWithValue("@PW", PW)
                objCon.Open()
                ' ExecuteScalar's result is ignored.
                objCmd.ExecuteScalar()
                objCon.Close()
            End Using
            Return True
        Catch ex As Exception
            ' Any failure in hashing, connecting or updating ends here, and False suppresses the
            ' success message.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Class
