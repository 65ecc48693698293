Public Class frBrowser

    Private Sub frBrowser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim s As String = "http://dc.vendor.example/"
        ' Shell-opens the address in the default browser, not in wbUpgrade.
        System.Diagnostics.Process.Start(s)
    End Sub

End Class
