''' <summary>
''' Runs as a hidden form that installs SQL Server client components from MSI packages in the
''' application folder and then closes. fnSql chooses the packages from the OS major version,
''' whether Windows is 64-bit and the first character of a stored "Ver" setting. fnRunProcess starts
''' each package and blocks until it exits, so the installs run one after another.
''' </summary>
Public Class frInstallSQL

    ''' <summary>
    ''' Val reads the leading number, so "6.1.7601" gives 6.1, which is stored as 6.
    ''' </summary>
    Private OSversion As Integer = Val(My.Computer.Info.OSVersion)
    Dim logo As String = "CyraNia"
    Dim appPath As String = My.Application.Info.DirectoryPath
    Dim DbaseName As String = "CyraNia14"
    Dim RegSection As String = "CyraNia14"

    Private Function fnRunProcess(ByVal strCmd As String, ByVal strArg As String) As Integer
        Dim pInfo As System.Diagnostics.ProcessStartInfo
        Dim p As System.Diagnostics.Process = Nothing
        Dim ReturnValue As Integer = -1
        Try
            ' Starting an .msi file goes through its shell association to Windows Installer, where
            ' /qb gives a basic progress UI.
            p = System.Diagnostics.Process.Start(strCmd, strArg)

            Dim intProcessId = p.Id

            p.WaitForExit()
            ' ReturnValue stays -1 unless the process reports that it has exited.
            If p.HasExited Then   ' -- If process's Handle is 0 then this
                ' -- call to the ExitCode property will throw.
                ReturnValue = p.ExitCode
            End If
            Return ReturnValue

        Catch ex As Exception
            MessageBox.Show(ex.Message, logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If p IsNot Nothing Then p.Dispose()
        End Try
    End Function

    Private Sub frInstallSQL_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Visible = False
        lblOS.Text = "Installing SQL"
        Call fnSql()
        Me.Close()
    End Sub

    Private Function fnSql()
        Dim ret As Integer
        ' Reads "Ver" from this application's registry section, with 1 as the default when it is
        ' absent.
        Dim OSver As String = GetSetting(RegSection, "Titlebar", "Ver", 1)
        Try
            Cursor = Cursors.WaitCursor
            If OSversion >= 6 Then
                If Environment.Is64BitOperatingSystem Then
                    ' Mid takes the first character. LocalDB installs only for "1" or "9" here,
                    ' and only for "1" on 32-bit, while Native Client installs in every case.
                    If Mid(OSver, 1, 1) = 1 Or Mid(OSver, 1, 1) = 9 Then
                        ret = fnRunProcess(appPath & "\SqlLocalDB_x64_2012.msi", " /qb IACCEPTSQLLOCALDBLICENSETERMS=YES")
                    End If
                    ret = fnRunProcess(appPath & "\sqlncli_64.msi", " /qb IACCEPTSQLNCLILICENSETERMS=YES")
                Else
                    If Mid(OSver, 1, 1) = 1 Then
                        ret = fnRunProcess(appPath & "\SqlLocalDB_x86_2012.msi", " /qb IACCEPTSQLLOCALDBLICENSETERMS=YES")
                    End If
                    ret = fnRunProcess(appPath & "\sqlncli_86.msi", " /qb IACCEPTSQLNCLILICENSETERMS=YES")
                End If
            Else 'Microsoft .Net version 4 - win2003/xp
                If Environment.Is64BitOperatingSystem Then
                    ret = fnRunProcess(appPath & "\sqlncli_64_10.msi", " /qb IACCEPTSQLNCLILICENSETERMS=YES")
                Else
                    ret = fnRunProcess(appPath & "\sqlncli_86_10.msi", " /qb IACCEPTSQLNCLILICENSETERMS=YES")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default
        End Try
    End Function

End Class
