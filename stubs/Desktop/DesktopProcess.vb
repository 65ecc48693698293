' Stand-in for System.Diagnostics.Process.Start(FileName) as the VB programs call it: open a document,
' a folder or an address with the desktop's program for it. Mono 6.8's shell execute on Linux starts
' programs, but for anything else it never runs the desktop's opener (xdg-open) and fails with
' "Access denied" or "Cannot find the specified file". A VB project that links this file (with no
' Namespace, it lands in the project's root namespace) has its Process.Start(…) calls bound here:
' what Mono starts is started as before, the rest is handed to xdg-open.
Friend Class Process

    Public Shared Function Start(ByVal FileName As String) As System.Diagnostics.Process
        Try
            Return System.Diagnostics.Process.Start(FileName)
        Catch ex As System.ComponentModel.Win32Exception When Environment.OSVersion.Platform = PlatformID.Unix
            ' The programs write their paths with "\", which Mono's file calls take (MONO_IOMAP) and the
            ' desktop does not.
            If Not FileName.Contains("://") Then FileName = FileName.Replace("\", "/")
            Return System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo("xdg-open", """" & FileName & """") With {.UseShellExecute = False})
        End Try
    End Function

End Class
