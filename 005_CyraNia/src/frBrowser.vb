Public Class frBrowser

    Private Sub frBrowser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim s As String = "http://dc.vendor.example/"
        ' Opens the address in the embedded wbUpgrade browser.
        wbUpgrade.Navigate(s)
    End Sub

End Class
