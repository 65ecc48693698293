''' <summary>btAbout's box: the connector's product name, version, copyright and company.</summary>
Public NotInheritable Class frAboutBox

    ''' <summary>
    ''' Runs on each Load and fills the caption and labels from the assembly's attributes through
    ''' My.Application.Info.
    ''' </summary>
    Private Sub frAboutBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.Title
        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = "Version " & My.Application.Info.Version.ToString
        LabelCopyright.Text = My.Application.Info.Copyright
        LabelCompanyName.Text = My.Application.Info.CompanyName
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
