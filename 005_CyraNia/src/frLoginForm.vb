''' <summary>
''' Login dialog that fills a user list from the employees table, preselects a user, and decides
''' whether to accept the selected name. Load builds the account collection that OK_Click and
''' fnValidateActiveDirectoryLogin both look up by name. OK accepts in three ways: the selected name
''' matches the Windows user's entry, the account has an empty or null PW, or the hashed typed
''' password equals the stored PW. LogOnOldValue carries a rejected name from OK_Click into the next
''' Load.
''' </summary>
Public Class frLoginForm
    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK.Click
        Try
            'If User name is blank
            If cmbUserName.Text = String.Empty Then Exit Sub

            If fnValidateActiveDirectoryLogin() = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                Exit Sub
            End If
            'If the user has no PW then let him in..
            If (IsDBNull(objUserAccounts.UserFullName(cmbUserName.Text).PW)) Or (objUserAccounts.UserFullName(cmbUserName.Text).PW = "") Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                Exit Sub
            End If
            Dim PW As String = objUserAccounts.UserFullName(cmbUserName.Text).PW
            ' The typed password is hashed and compared with the stored PW string, so the stored
            ' value must hold a hash made by the same function.
            If modSecurity.Hash(txtPW.Text) = PW Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else 'If not displayed a warning message..
                Dim msg As String = "Wrong password"
                ' The rejected name is kept so that Load puts it back in the combo instead of the
                ' Windows user's name.
                LogOnOldValue = cmbUserName.Text
                MessageBox.Show(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' If the form is shown with ShowDialog, setting DialogResult to a value other than
                ' None ends the dialog with No, even without Close.
                Me.DialogResult = Windows.Forms.DialogResult.No
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frLoginForm_InputLanguageChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.InputLanguageChangedEventArgs) Handles Me.InputLanguageChanged
        ' The label shows the keyboard's language as an uppercased two-letter ISO code, such as
        ' EN.
        lblLang.Text = InputLanguage.CurrentInputLanguage.Culture.TwoLetterISOLanguageName.ToUpper
    End Sub

    Private Sub LoginForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            ' subGetLocaleLabel runs first so the language, logo and user list below are set on a
            ' localized form.
            subGetLocaleLabel(Me)

            txtPW.Focus()
            ' RightToLeftLayout mirrors the form only while the form's RightToLeft is Yes.
            Me.RightToLeftLayout = True
            lblLang.Text = InputLanguage.CurrentInputLanguage.Culture.TwoLetterISOLanguageName.ToUpper

            If RTL Then
                Me.pLogo.Image = My.Resources.cyrania_logo_eng
                If Locale.ToLower = "hebrew" Then
                    Me.pLogo.Image = My.Resources.CyraNia_logo_heb
                End If
                cmbUserName.RightToLeft = Windows.Forms.RightToLeft.Yes
                lblPW.RightToLeft = Windows.Forms.RightToLeft.Yes
                lblUserName.RightToLeft = Windows.Forms.RightToLeft.Yes
            Else
                Me.pLogo.Image = My.Resources.cyrania_logo_eng
            End If

            Dim Sql As String = Nothing

            ' VER picks which employees may log in. Any value other than 0, 2 or 3 leaves Sql as
            ' Nothing.
            Select Case VER
                Case 0
                    Sql = "SELECT *  FROM employees WHERE position<>0 AND ID<>0000"
                Case 2
                    Sql = "SELECT *  FROM employees WHERE position<>0 AND Section=1"
                Case 3
                    Sql = "SELECT *  FROM employees WHERE position<>0"
            End Select


            If fnCreateUsersCollection(Sql) = True Then
                For Each objUserAccount As UserAccount In objUserAccounts
                    cmbUserName.Items.Add(objUserAccount.FullName)
                Next
                Dim srUserName As String = Environment.UserName
                Dim FullName As String = objUserAccounts(srUserName).FullName
                ' A single-space full name for the Windows user sends preselection to the entry
                ' keyed by EmployeeID.
                If FullName = " " Then
                    cmbUserName.Text = objUserAccounts.UserID(EmployeeID).FullName
                Else

                    If LogOnOldValue = "" Then
                        cmbUserName.Text = FullName
                    Else
                        cmbUserName.Text = LogOnOldValue

                    End If


                End If

            Else
                MessageBox.Show("SQL not found", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Application.ExitThread()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function fnValidateActiveDirectoryLogin() As Boolean
        Dim UserName As String = Environment.UserName, FullUserFullName As String
        ' The current Windows account name is the key into the collection, and its full name is
        ' compared with the combo text.
        FullUserFullName = objUserAccounts(UserName).FullName
        If FullUserFullName = cmbUserName.Text Then
            Return True
        End If
        Return False
    End Function

    Private Sub subNameMustBeFromList(ByVal cmb As ComboBox)
        ' FindStringExact ignores case and returns -1 when no item matches the whole text, so free
        ' text that is not in the list is refused.
        If cmb.FindStringExact(cmb.Text) = -1 Then
            Dim msg As String = fnGetMsg(1)
            fnMessageBox(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            cmb.Focus()
            ' The list is dropped open so the user can pick a valid name straight away.
            cmb.DroppedDown = True
            Cursor.Current = Cursors.Arrow
        End If
    End Sub

    Private Sub cmbUserName_Leave(sender As Object, e As EventArgs) Handles cmbUserName.Leave
        subNameMustBeFromList(Me.cmbUserName)
    End Sub


    Private Sub cmbUserName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUserName.SelectedIndexChanged
        ' Picking a name moves the caret to the password box.
        txtPW.Focus()
    End Sub
End Class
