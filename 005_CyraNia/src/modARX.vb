''' <summary>
''' Signs a document by copying it into the temp folder, running an external signing tool on the
''' copy, and copying the result back over the original only when the tool exits with zero.
''' fnGetOmniSign finds the tool from a registry install path. Any exception is shown in an error
''' box and returns False.
''' </summary>
Module modARX

    Public Function fnSign(strFullPath As String) As Boolean

        Try
            Dim lng As Integer

            Dim strTemp As String = My.Computer.FileSystem.SpecialDirectories.Temp
            ' The copy keeps the original file name, so an earlier temp file with that name is
            ' overwritten.
            Dim strTempPath As String = IO.Path.Combine(strTemp, IO.Path.GetFileName(strFullPath))

            IO.File.Copy(strFullPath, strTempPath, True)

            ' The tool is run to completion and its exit code is read once it has exited. The path
            ' is quoted so that spaces in it survive the command line.
            Dim prc As Diagnostics.Process = Diagnostics.Process.Start(fnGetOmniSign(), """" & strTempPath & """")
            prc.WaitForExit()
            lng = prc.ExitCode
            If lng = 0 Then
                Dim strSuccess As String = "Document signed successfully"
                MessageBox.Show(strSuccess, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' A nonzero exit leaves the original untouched and the temp copy behind.
                Return False
            End If

            IO.File.Copy(strTempPath, strFullPath, True)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    Public Function fnGetOmniSign() As String

        Dim strOmniApp As String = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\ARL\SAPI\OmniSign", "install_path", ""))
        Dim strOmniApp32 As String = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\ARL\SAPI\OmniSign", "install_path", ""))

        ' The Wow6432Node entry is preferred. The file name is appended with no separator, so the
        ' stored path must end in one.
        If strOmniApp <> "" Then
            Return strOmniApp & "OmniSign.exe"
        ElseIf strOmniApp32 <> "" Then
            Return strOmniApp32 & "OmniSign.exe"
        Else
            ' An empty path makes Process.Start in fnSign throw, which its Catch reports.
            Return ""
        End If

    End Function

End Module
