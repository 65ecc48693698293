Imports System.IO
Imports Xunit

' InstallSQL runs as its users start it: the exe under Mono, reading the edition (Titlebar\VER) that
' the test writes to the registry, and starting the installers beside it (the stand-in records them).
Public Class InstallSQLTests

    Private Shared Function fnRunInstallSQL(ByVal strVer As String) As String()
        Dim appPath As String = Path.GetDirectoryName(GetType(InstallSQL.frInstallSQL).Assembly.Location)
        Dim strLog As String = Path.Combine(appPath, "installs.log")
        If File.Exists(strLog) Then File.Delete(strLog)
        SaveSetting("CyraNia14", "Titlebar", "Ver", strVer)
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(appPath, "InstallSQL.exe") & """") With {.UseShellExecute = False})
        Assert.True(p.WaitForExit(60000), "InstallSQL did not close by itself")
        Assert.Equal(0, p.ExitCode)
        Return If(File.Exists(strLog), File.ReadAllLines(strLog), New String() {})
    End Function

    <Fact>
    Public Sub ExpressInstallsLocalDBAndTheClient()
        Assert.Equal({"SqlLocalDB_x64_2012.msi /qb IACCEPTSQLLOCALDBLICENSETERMS=YES",
                      "sqlncli_64.msi /qb IACCEPTSQLNCLILICENSETERMS=YES"}, fnRunInstallSQL("1143499659"))
    End Sub

    <Fact>
    Public Sub ProfessionalInstallsTheClientOnly()
        Assert.Equal({"sqlncli_64.msi /qb IACCEPTSQLNCLILICENSETERMS=YES"}, fnRunInstallSQL("21174420609"))
    End Sub

End Class
