Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' What the tests of the programs share. The programs start as their users start them: the exe's
''' entry point on a thread of its own, on a database made from the schema script and linked by
''' DataSource on the SQL Server stand-in, with the settings DataSource writes. The test answers the
''' programs' forms and dialogs from outside, on its own thread, as their user would.
''' </summary>
Public Module Driver

    Public ReadOnly strServer As String = If(Environment.GetEnvironmentVariable("CYRANIA_SQLSERVER"), "127.0.0.1,14333")
    Public ReadOnly appPath As String = Path.GetDirectoryName(GetType(CyraNia.frCyraNiaMain).Assembly.Location)
    Public Const AdminPassword As String = "Admin-14"

    Public Function fnConnectionString(ByVal strDb As String) As String
        Return "Server=" & strServer & ";Database=" & strDb & ";UID=sa;PWD=cyrania;"
    End Function

    ''' <summary>
    ''' A new database linked through DataSource's "Link to Data Source" (with Check Integrity, SQL
    ''' authentication), which upgrades it and writes the settings the programs read; the edition is
    ''' strVer (3 Corporate). The admin's password is then set as frPW sets it, and no key or trial
    ''' exists yet: the state of a first start.
    ''' </summary>
    Public Function fnLinkNewDatabase(Optional ByVal strVer As String = "3") As String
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

        SaveSetting("cyrania14", "Titlebar", "Ver", strVer)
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
        If strVer <> "1" AndAlso strVer <> "9" Then
            Dim frAdminPW As Form = fnWaitForForm(Of DataSource.frPW)()
            frAdminPW.BeginInvoke(New MethodInvoker(AddressOf DirectCast(fnControl(frAdminPW, "btOK"), Button).PerformClick))
        End If
        Do While fnAnswerMessageBox() <> "Connection completed successfully"
        Loop
        frLink.BeginInvoke(New MethodInvoker(AddressOf frLink.Close))
        Assert.True(t.Join(60000), "DataSource did not end")
        Assert.Equal(strDb, GetSetting("cyrania14", "Locations", "DbaseName"))

        subExec(strDb, "UPDATE employees SET PW=@p0 WHERE UserName='admin'", CyraNia.modSecurity.Hash(AdminPassword))
        For Each strName As String In {"HASH", "InstallDate"}
            Try
                DeleteSetting("cyrania14", "Titlebar", strName)
            Catch ex As ArgumentException
            End Try
        Next
        Registry.CurrentUser.DeleteSubKeyTree("Software\DIS\DP14", False)
        Return strDb
    End Function

    Public Function fnControl(ByVal f As Form, ByVal strName As String) As Control
        Return f.Controls.Find(strName, True).First()
    End Function

    Private Function fnCommand(ByVal conn As SqlConnection, ByVal strSql As String, ByVal values() As Object) As SqlCommand
        Dim cmd As New SqlCommand(strSql, conn)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    ''' <summary>The first value of a query on the database; @p0, @p1... take the values.</summary>
    Public Function fnScalar(ByVal strDb As String, ByVal strSql As String, ByVal ParamArray values() As Object) As Object
        Using conn As New SqlConnection(fnConnectionString(strDb))
            conn.Open()
            Return fnCommand(conn, strSql, values).ExecuteScalar()
        End Using
    End Function

    Public Sub subExec(ByVal strDb As String, ByVal strSql As String, ByVal ParamArray values() As Object)
        Using conn As New SqlConnection(fnConnectionString(strDb))
            conn.Open()
            fnCommand(conn, strSql, values).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Starts a program as its users start it: its exe's entry point, with these command-line
    ''' arguments, on a thread of its own.
    ''' </summary>
    Public Function fnStartProgram(ByVal exe As Assembly, ByVal ParamArray args() As String) As Thread
        ' The process's first X connection is made here, on the test's thread, before a program's
        ' thread needs one: under Mono a program thread's first connection can fail ("Could not open
        ' display") while the test's thread polls the open forms.
        Call New Control().Dispose()
        Dim t As New Thread(Sub()
                                Try
                                    exe.EntryPoint.Invoke(Nothing, New Object() {args})
                                Catch ex As Exception
                                    strOtherMessages.Add(exe.GetName.Name & " ended with " & ex.ToString)
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    Public Function fnOpenForms() As Form()
        Try
            Return Application.OpenForms.Cast(Of Form).ToArray()
        Catch ex As InvalidOperationException
            Return New Form() {}
        End Try
    End Function

    Private ReadOnly lstOtherMessages As New List(Of Form)
    ''' <summary>The messages that came up while the test waited for something else (they are closed).</summary>
    Public ReadOnly strOtherMessages As New List(Of String)

    Public Function fnIsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType.Name = "MessageBoxForm"
    End Function

    ''' <summary>A private field of a Windows Forms object (Mono's dialogs), or Nothing.</summary>
    Public Function fnField(ByVal o As Object, ByVal strName As String) As Object
        Dim t As Type = o.GetType
        Do While t IsNot Nothing
            Dim fi As FieldInfo = t.GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    Public Function fnMessageText(ByVal f As Form) As String
        Return If(fnIsMessageBox(f), CStr(fnField(f, "msgbox_text")), f.Text)
    End Function

    ''' <summary>
    ''' Waits until a form the predicate accepts is shown and returns it. Message boxes that come up
    ''' meanwhile are kept in strOtherMessages and closed. Mono makes a form visible before its Load
    ''' has run, and runs a test's call on the form while Load waits for a window to show; a form
    ''' counts as shown once Mono marks it loaded (is_loaded), as a user sees it.
    ''' </summary>
    Public Function fnWaitFor(ByVal fnWanted As Func(Of Form, Boolean), ByVal strWhat As String) As Form
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While sw.Elapsed.TotalSeconds < 120
            For Each f As Form In fnOpenForms()
                If Not CBool(If(fnField(f, "is_loaded"), True)) Then Continue For
                If f.Visible AndAlso fnWanted(f) Then Return f
                If f.Visible AndAlso fnIsMessageBox(f) AndAlso Not lstOtherMessages.Contains(f) Then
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

    Public Function fnWaitForForm(Of T As Form)() As T
        Return DirectCast(fnWaitFor(Function(f) TypeOf f Is T, GetType(T).Name), T)
    End Function

    ''' <summary>Waits until the program's work shows (in a form, the library or the database).</summary>
    Public Sub subWaitUntil(ByVal fnDone As Func(Of Boolean), ByVal strWhat As String)
        fnWaitFor(Function(f)
                      Try
                          Return fnDone()
                      Catch ex As Exception
                          Return False
                      End Try
                  End Function, strWhat)
    End Sub

    ''' <summary>Waits until the form is closed.</summary>
    Public Sub subWaitClosed(ByVal f As Form)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While fnOpenForms().Contains(f) AndAlso sw.Elapsed.TotalSeconds < 60
            Thread.Sleep(100)
        Loop
        Assert.False(fnOpenForms().Contains(f), f.GetType.Name & " did not close")
    End Sub

    ''' <summary>
    ''' Returns the text of the message box the program shows next, and answers it: with the button
    ''' of that text (Yes, No, OK...), or closes it.
    ''' </summary>
    Public Function fnAnswerMessageBox(Optional ByVal strButton As String = Nothing) As String
        Dim f As Form = fnWaitFor(AddressOf fnIsMessageBox, "A message box")
        Dim strText As String = fnMessageText(f)
        If strButton Is Nothing Then
            f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
        Else
            Dim bt As Button = DirectCast(fnField(f, "buttons"), Button()).First(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = strButton)
            f.BeginInvoke(New MethodInvoker(AddressOf bt.PerformClick))
        End If
        subWaitClosed(f)
        Return strText
    End Function

    ''' <summary>Answers the file dialog the program shows next with these files (or one new file's name).</summary>
    Public Sub subAnswerFileDialog(ByVal ParamArray strFiles() As String)
        Dim f As Form = fnWaitFor(Function(x) TypeOf fnField(x, "owner") Is FileDialog, "A file dialog")
        Dim dlg As FileDialog = DirectCast(fnField(f, "owner"), FileDialog)
        f.BeginInvoke(New MethodInvoker(Sub()
                                            DirectCast(fnField(dlg, "fileNameComboBox"), ComboBox).Text =
                                                If(strFiles.Length = 1, strFiles(0), String.Join(" ", strFiles.Select(Function(s) """" & s & """")))
                                            DirectCast(fnField(dlg, "openSaveButton"), Button).PerformClick()
                                        End Sub))
        subWaitClosed(f)
    End Sub

    ''' <summary>Answers the folder dialog the program shows next with this folder.</summary>
    Public Sub subAnswerFolderDialog(ByVal strFolder As String)
        Dim f As Form = fnWaitFor(Function(x) TypeOf fnField(x, "owner") Is FolderBrowserDialog, "A folder dialog")
        Dim dlg As FolderBrowserDialog = DirectCast(fnField(f, "owner"), FolderBrowserDialog)
        f.BeginInvoke(New MethodInvoker(Sub()
                                            dlg.SelectedPath = strFolder
                                            f.DialogResult = DialogResult.OK
                                        End Sub))
        subWaitClosed(f)
    End Sub

    Private ReadOnly fiInvokeControl As FieldInfo = GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", BindingFlags.NonPublic Or BindingFlags.Static)

    ''' <summary>
    ''' Mono's WindowsFormsSynchronizationContext posts every callback (a BackgroundWorker's
    ''' completion, as in the security update, or a second start's hand-on) to one control, made on
    ''' the thread that made the process's first control: in a program, its window thread; here the
    ''' test's thread, which pumps no messages. The program's window thread takes that part, as in a
    ''' program of its own. Returns the control it replaced, for subPostToTest.
    ''' </summary>
    Public Function fnPostToProgram(ByVal f As Form) As Object
        Dim ctlTest As Object = fiInvokeControl.GetValue(Nothing)
        subOnForm(f, Sub()
                         Dim ctl As New Control()
                         ctl.CreateControl()
                         fiInvokeControl.SetValue(Nothing, ctl)
                     End Sub)
        Return ctlTest
    End Function

    ''' <summary>Gives the part fnPostToProgram took back to the control it replaced.</summary>
    Public Sub subPostToTest(ByVal ctlTest As Object)
        fiInvokeControl.SetValue(Nothing, ctlTest)
    End Sub

    ''' <summary>Runs the action on the form's thread and waits for it (not for what opens a modal dialog).</summary>
    Public Sub subOnForm(ByVal f As Form, ByVal action As Action)
        f.Invoke(action)
    End Sub

    ''' <summary>
    ''' Clicks a button, check box or menu item of the form by its name, as the user does, without
    ''' waiting for what the click opens.
    ''' </summary>
    Public Sub subClick(ByVal f As Form, ByVal strName As String)
        Dim fi As FieldInfo = f.GetType.GetField("_" & strName, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        Dim o As Object = If(fi IsNot Nothing, fi.GetValue(f), fnControl(f, strName))
        f.BeginInvoke(New MethodInvoker(Sub()
                                            If TypeOf o Is ToolStripItem Then
                                                DirectCast(o, ToolStripItem).PerformClick()
                                            ElseIf TypeOf o Is Button Then
                                                DirectCast(o, Button).PerformClick()
                                            Else
                                                o.GetType.GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, {EventArgs.Empty})
                                            End If
                                        End Sub))
    End Sub

    ''' <summary>
    ''' The desktop's file opener (xdg-open) stood in by a script that notes each file it is asked to
    ''' open in strLog, so a test sees which document or report the program opened.
    ''' </summary>
    Public Sub subFakeOpener(ByVal strLog As String)
        Dim strBin As String = Path.Combine(Path.GetDirectoryName(strLog), "bin")
        Directory.CreateDirectory(strBin)
        Dim strScript As String = Path.Combine(strBin, "xdg-open")
        File.WriteAllText(strScript, "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" >> '" & strLog & "'" & vbLf)
        System.Diagnostics.Process.Start("chmod", "+x """ & strScript & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", strBin & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ''' <summary>Waits until the desktop's opener was asked to open this file, and returns its line.</summary>
    Public Function fnOpened(ByVal strLog As String, ByVal strFile As String) As String
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While sw.Elapsed.TotalSeconds < 30
            If File.Exists(strLog) AndAlso File.ReadAllLines(strLog).Any(Function(l) l.EndsWith(strFile)) Then
                Return File.ReadAllLines(strLog).Last(Function(l) l.EndsWith(strFile))
            End If
            Thread.Sleep(200)
        Loop
        Throw New TimeoutException(strFile & " was not opened. Messages: " & String.Join(" | ", strOtherMessages))
    End Function

    ''' <summary>
    ''' The activation dialog of a first start: "Activate later" starts the 21-day trial.
    ''' </summary>
    Public Sub subActivateLater()
        Dim frKey As CyraNia.frActivationKey = fnWaitForForm(Of CyraNia.frActivationKey)()
        frKey.BeginInvoke(New MethodInvoker(AddressOf frKey.btClose.PerformClick))
        Assert.EndsWith("21", fnAnswerMessageBox())
    End Sub

    Public Sub subLogIn(ByVal strPassword As String, ByVal strDb As String, Optional ByVal strUserID As String = "0000")
        Dim frLogin As CyraNia.frLoginForm = fnWaitForForm(Of CyraNia.frLoginForm)()
        Dim strUser As String = fnScalar(strDb, "SELECT FName + ' ' + LName FROM employees WHERE ID=@p0", strUserID).ToString
        frLogin.Invoke(New MethodInvoker(Sub()
                                             frLogin.cmbUserName.Text = strUser
                                             frLogin.txtPW.Text = strPassword
                                         End Sub))
        frLogin.BeginInvoke(New MethodInvoker(AddressOf frLogin.OK.PerformClick))
    End Sub

    ''' <summary>
    ''' CyraNia started on the linked database (with these command-line arguments), in its trial,
    ''' with the administrator logged in: its main window.
    ''' </summary>
    Public Function fnStartCyraNia(ByVal strDb As String, ByRef t As Thread, ByVal ParamArray args() As String) As CyraNia.frCyraNiaMain
        strOtherMessages.Clear()
        ' Each real start is a new process: the start arguments an earlier start of this test
        ' process left in the program's module are not there.
        CyraNia.modPublic.StartFolder = Nothing
        CyraNia.modPublic.StartSubject = Nothing
        CyraNia.modPublic.StartWriter = Nothing
        t = fnStartProgram(GetType(CyraNia.frCyraNiaMain).Assembly, args)
        subActivateLater()
        subLogIn(AdminPassword, strDb)
        Return DirectCast(fnWaitFor(Function(f) TypeOf f Is CyraNia.frCyraNiaMain AndAlso f.Text.Contains("Administrator"), "The main window with the user's name"), CyraNia.frCyraNiaMain)
    End Function

    ''' <summary>Closes the program's main window and waits until the program has ended.</summary>
    Public Sub subClose(ByVal f As Form, ByVal t As Thread)
        f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
        Assert.True(t.Join(60000), f.GetType.Assembly.GetName.Name & " did not end")
    End Sub

End Module
