Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

' CyraNia starts as its users start it: the exe's entry point (My.MyApplication, main form
' frCyraNiaMain) on a thread of its own, on a database made from the schema script and linked by
' DataSource on the SQL Server stand-in, with the settings DataSource writes. The test answers the
' programs' dialogs from outside, as their user would.
Public Class StartupTests

    Private Shared ReadOnly strServer As String = If(Environment.GetEnvironmentVariable("CYRANIA_SQLSERVER"), "127.0.0.1,14333")
    Private Shared ReadOnly appPath As String = Path.GetDirectoryName(GetType(CyraNia.frCyraNiaMain).Assembly.Location)
    Private Const AdminPassword As String = "Admin-14"

    Private Shared Function fnConnectionString(ByVal strDb As String) As String
        Return "Server=" & strServer & ";Database=" & strDb & ";UID=sa;PWD=cyrania;"
    End Function

    ''' <summary>
    ''' A new database linked through DataSource's "Link to Data Source" (with Check Integrity, SQL
    ''' authentication), which upgrades it and writes the settings the program reads; the edition is
    ''' Corporate (3). The admin's password is then set as frPW sets it, and no key or trial exists
    ''' yet: the state of a first start.
    ''' </summary>
    Private Shared Function fnLinkNewDatabase() As String
        Dim strDb As String = "CyraNiaTest" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using conn As New SqlConnection(fnConnectionString("master"))
            conn.Open()
            Call New SqlCommand("CREATE DATABASE [" & strDb & "]", conn).ExecuteNonQuery()
        End Using
        Using conn As New SqlConnection(fnConnectionString(strDb))
            conn.Open()
            Dim strScript As String = File.ReadAllText(Path.Combine(appPath, "SQL", "CyraNia14.sql"))
            For Each strBatch As String In Regex.Split(strScript, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                If strBatch.Trim <> "" Then Call New SqlCommand(strBatch, conn).ExecuteNonQuery()
            Next
        End Using

        SaveSetting("cyrania14", "Titlebar", "Ver", "3")
        ' DataSource finds its SP and help folders through the AppPath the program records; here both
        ' programs sit in the test's folder.
        SaveSetting("cyrania14", "Locations", "AppPath", appPath)
        Dim t As Thread = fnStartProgram(GetType(DataSource.frInitialize).Assembly)
        Dim frLink As Form = fnWaitForForm(Of DataSource.frInitialize)()
        frLink.BeginInvoke(New MethodInvoker(Sub()
                                                 fnControl(frLink, "cmbServer").Text = strServer
                                                 fnControl(frLink, "cmbDbList").Text = strDb
                                                 DirectCast(fnControl(frLink, "chkSqlAuthentication"), CheckBox).Checked = True
                                                 fnControl(frLink, "txtUserName").Text = "sa"
                                                 fnControl(frLink, "txtPW").Text = "cyrania"
                                                 DirectCast(fnControl(frLink, "chkICheckIntegrity"), CheckBox).Checked = True
                                                 DirectCast(fnControl(frLink, "btTest"), Button).PerformClick()
                                             End Sub))
        Dim frAdminPW As Form = fnWaitForForm(Of DataSource.frPW)()
        frAdminPW.BeginInvoke(New MethodInvoker(AddressOf DirectCast(fnControl(frAdminPW, "btOK"), Button).PerformClick))
        Do While fnAnswerMessageBox() <> "Connection completed successfully"
        Loop
        frLink.BeginInvoke(New MethodInvoker(AddressOf frLink.Close))
        Assert.True(t.Join(60000), "DataSource did not end")
        Assert.Equal(strDb, GetSetting("cyrania14", "Locations", "DbaseName"))

        Using conn As New SqlConnection(fnConnectionString(strDb))
            conn.Open()
            Dim cmd As New SqlCommand("UPDATE employees SET PW=@PW WHERE UserName='admin'", conn)
            cmd.Parameters.AddWithValue("@PW", CyraNia.modSecurity.Hash(AdminPassword))
            cmd.ExecuteNonQuery()
        End Using
        For Each strName As String In {"HASH", "InstallDate"}
            Try
                DeleteSetting("cyrania14", "Titlebar", strName)
            Catch ex As ArgumentException
            End Try
        Next
        Registry.CurrentUser.DeleteSubKeyTree("Software\DIS\DP14", False)
        Return strDb
    End Function

    Private Shared Function fnControl(ByVal f As Form, ByVal strName As String) As Control
        Return f.Controls.Find(strName, True).First()
    End Function

    Private Shared Function fnScalar(ByVal strDb As String, ByVal strSql As String) As Object
        Using conn As New SqlConnection(fnConnectionString(strDb))
            conn.Open()
            Return New SqlCommand(strSql, conn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Starts a program as its users start it: its exe's entry point, on a thread of its own.
    ''' </summary>
    Private Shared Function fnStartProgram(ByVal exe As Assembly) As Thread
        Dim t As New Thread(Sub()
                                Try
                                    exe.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
                                Catch ex As Exception
                                    strOtherMessages.Add(exe.GetName.Name & " ended with " & ex.ToString)
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    Private Shared Function fnOpenForms() As Form()
        Try
            Return Application.OpenForms.Cast(Of Form).ToArray()
        Catch ex As InvalidOperationException
            Return New Form() {}
        End Try
    End Function

    Private Shared ReadOnly lstOtherMessages As New List(Of Form)
    Private Shared ReadOnly strOtherMessages As New List(Of String)

    Private Shared Function fnIsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType.Name = "MessageBoxForm"
    End Function

    Private Shared Function fnMessageText(ByVal f As Form) As String
        Dim fi As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(fi Is Nothing, f.Text, CStr(fi.GetValue(f)))
    End Function

    ''' <summary>
    ''' Waits until a form the predicate accepts is shown and returns it.
    ''' </summary>
    Private Shared Function fnWaitFor(ByVal fnWanted As Func(Of Form, Boolean), ByVal strWhat As String) As Form
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While sw.Elapsed.TotalSeconds < 120
            For Each f As Form In fnOpenForms()
                If f.Visible AndAlso fnWanted(f) Then Return f
                If f.Visible AndAlso fnIsMessageBox(f) AndAlso Not lstOtherMessages.Contains(f) Then
                    ' A message the step did not expect: kept for the assertions, and closed.
                    lstOtherMessages.Add(f)
                    strOtherMessages.Add(fnMessageText(f))
                    f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                End If
            Next
            Thread.Sleep(200)
        Loop
        Throw New TimeoutException(strWhat & " did not open. Messages: " & String.Join(" | ", strOtherMessages) & ". Open: " &
            String.Join(", ", fnOpenForms().Select(Function(f) f.GetType.Name & If(fnIsMessageBox(f), " """ & fnMessageText(f) & """", ""))))
    End Function

    Private Shared Function fnWaitForForm(Of T As Form)() As T
        Return DirectCast(fnWaitFor(Function(f) TypeOf f Is T, GetType(T).Name), T)
    End Function

    ''' <summary>
    ''' Returns the text of the message box the program shows next, and closes it.
    ''' </summary>
    Private Shared Function fnAnswerMessageBox() As String
        Dim f As Form = fnWaitFor(AddressOf fnIsMessageBox, "A message box")
        Dim strText As String = fnMessageText(f)
        f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While fnOpenForms().Contains(f) AndAlso sw.Elapsed.TotalSeconds < 30
            Thread.Sleep(100)
        Loop
        Return strText
    End Function

    ''' <summary>
    ''' The activation dialog of a first start: "Activate later" starts the 21-day trial.
    ''' </summary>
    Private Shared Sub subActivateLater()
        Dim frKey As CyraNia.frActivationKey = fnWaitForForm(Of CyraNia.frActivationKey)()
        frKey.BeginInvoke(New MethodInvoker(AddressOf frKey.btClose.PerformClick))
        Assert.EndsWith("21", fnAnswerMessageBox())
    End Sub

    Private Shared Sub subLogIn(ByVal strPassword As String, ByVal strDb As String)
        Dim frLogin As CyraNia.frLoginForm = fnWaitForForm(Of CyraNia.frLoginForm)()
        Dim strAdmin As String = fnScalar(strDb, "SELECT FName + ' ' + LName FROM employees WHERE ID='0000'").ToString
        frLogin.Invoke(New MethodInvoker(Sub()
                                             frLogin.cmbUserName.Text = strAdmin
                                             frLogin.txtPW.Text = strPassword
                                         End Sub))
        frLogin.BeginInvoke(New MethodInvoker(AddressOf frLogin.OK.PerformClick))
    End Sub

    Private Shared Sub subClose(ByVal f As Form, ByVal t As Thread)
        f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
        Assert.True(t.Join(60000), "CyraNia did not end")
    End Sub

    <Fact>
    Public Sub AdminLogsInDuringTheTrialAndSeesTheMainWindow()
        Dim strDb As String = fnLinkNewDatabase()
        strOtherMessages.Clear()
        Dim t As Thread = fnStartProgram(GetType(CyraNia.frCyraNiaMain).Assembly)

        subActivateLater()
        subLogIn(AdminPassword, strDb)

        Dim frMain As Form = fnWaitFor(Function(f) TypeOf f Is CyraNia.frCyraNiaMain AndAlso f.Text.Contains("Administrator"), "The main window with the user's name")
        Assert.StartsWith("CyraNia Corporate", frMain.Text)
        Assert.Empty(strOtherMessages)
        Assert.Equal(1, CInt(fnScalar(strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=30 AND txtMsg=''")))
        subClose(frMain, t)
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefused()
        Dim strDb As String = fnLinkNewDatabase()
        Dim t As Thread = fnStartProgram(GetType(CyraNia.frCyraNiaMain).Assembly)

        subActivateLater()
        subLogIn("not the password", strDb)
        Assert.Equal("Wrong password", fnAnswerMessageBox())

        ' Refused: the activation check and the log-in come again, and no main window is shown.
        subActivateLater()
        Dim frLogin As CyraNia.frLoginForm = fnWaitForForm(Of CyraNia.frLoginForm)()
        Assert.False(fnOpenForms().Any(Function(f) TypeOf f Is CyraNia.frCyraNiaMain AndAlso f.Text.StartsWith("CyraNia Corporate")))
        Assert.Equal(1, CInt(fnScalar(strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=30 AND txtMsg='Log on failed'")))

        frLogin.BeginInvoke(New MethodInvoker(AddressOf frLogin.Cancel.PerformClick))
        Assert.True(t.Join(60000), "CyraNia did not end after the log-in was cancelled")
    End Sub

    <Fact>
    Public Sub AnEndedTrialClosesTheProgram()
        fnLinkNewDatabase()
        ' A trial the program started 22 days ago, recorded as subTimeStamp records it.
        Dim strInstallDate As String = Format(DateValue(Now).AddDays(-22), "d")
        SaveSetting("cyrania14", "Titlebar", "InstallDate", strInstallDate)
        Registry.CurrentUser.CreateSubKey("Software\DIS\DP14").SetValue("DPD", CyraNia.modSecurity.Hash(strInstallDate))
        Dim t As Thread = fnStartProgram(GetType(CyraNia.frCyraNiaMain).Assembly)

        Dim frKey As CyraNia.frActivationKey = fnWaitForForm(Of CyraNia.frActivationKey)()
        frKey.BeginInvoke(New MethodInvoker(AddressOf frKey.btClose.PerformClick))
        fnAnswerMessageBox()
        Assert.True(t.Join(60000), "CyraNia did not end when the trial had ended")
    End Sub

End Class
