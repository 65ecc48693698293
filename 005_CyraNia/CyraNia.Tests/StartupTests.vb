Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

' CyraNia's start: activation or trial, log-in, main window (see Driver).
Public Class StartupTests

    <Fact>
    Public Sub AdminLogsInDuringTheTrialAndSeesTheMainWindow()
        ' Each test links a fresh database and checks its tbTraceLog table afterwards.
        Dim strDb As String = fnLinkNewDatabase()
        Dim t As Thread = Nothing
        Dim frMain As Form = fnStartCyraNia(strDb, t)
        Assert.StartsWith("CyraNia Corporate", frMain.Text)
        Assert.Empty(strOtherMessages)
        ' A log-on that succeeds writes exactly one action-30 trace row with an empty message; the
        ' refused one below writes 'Log on failed' instead.
        Assert.Equal(1, CInt(fnScalar(strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=30 AND txtMsg=''")))
        subClose(frMain, t)
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefused()
        Dim strDb As String = fnLinkNewDatabase()
        Dim t As Thread = fnStartProgram(GetType(CyraNia.frCyraNiaMain).Assembly)

        ' The activation check comes before the log-in, so it is dismissed first.
        subActivateLater()
        subLogIn("not the password", strDb)
        Assert.Equal("Wrong password", fnAnswerMessageBox())

        ' Refused: the activation check and the log-in come again, and no main window is shown.
        subActivateLater()
        Dim frLogin As CyraNia.frLoginForm = fnWaitForForm(Of CyraNia.frLoginForm)()
        ' A frCyraNiaMain form may be open; only one titled "CyraNia Corporate" would mean the
        ' log-in got through.
        Assert.False(fnOpenForms().Any(Function(f) TypeOf f Is CyraNia.frCyraNiaMain AndAlso f.Text.StartsWith("CyraNia Corporate")))
        Assert.Equal(1, CInt(fnScalar(strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=30 AND txtMsg='Log on failed'")))

        ' The form belongs to the program's thread t, so the click is posted to that thread with
        ' BeginInvoke.
        frLogin.BeginInvoke(New MethodInvoker(AddressOf frLogin.Cancel.PerformClick))
        ' Join waits at most 60 seconds and returns False if the program is still running.
        Assert.True(t.Join(60000), "CyraNia did not end after the log-in was cancelled")
    End Sub

    <Fact>
    Public Sub AnEndedTrialClosesTheProgram()
        fnLinkNewDatabase()
        ' A trial the program started 22 days ago, recorded as subTimeStamp records it.
        Dim strInstallDate As String = Format(DateValue(Now).AddDays(-22), "d")
        SaveSetting("cyrania14", "Titlebar", "InstallDate", strInstallDate)
        ' The value stored here is Hash of the exact date string saved above.
        Registry.CurrentUser.CreateSubKey("Software\DIS\DP14").SetValue("DPD", CyraNia.modSecurity.Hash(strInstallDate))
        Dim t As Thread = fnStartProgram(GetType(CyraNia.frCyraNiaMain).Assembly)

        Dim frKey As CyraNia.frActivationKey = fnWaitForForm(Of CyraNia.frActivationKey)()
        frKey.BeginInvoke(New MethodInvoker(AddressOf frKey.btClose.PerformClick))
        ' Closing the activation form without a key brings up a message box, which must be
        ' answered before the program can end.
        fnAnswerMessageBox()
        Assert.True(t.Join(60000), "CyraNia did not end when the trial had ended")
    End Sub

End Class
