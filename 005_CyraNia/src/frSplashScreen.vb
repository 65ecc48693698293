Public NotInheritable Partial Class frSplashScreen

    ''' <summary>
    ''' The Version label's designer text is used as the format pattern, so {0} receives the major
    ''' and {1} the minor number; for version 2.5 that gives 2 and 5.
    ''' </summary>
    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set app title
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ' Used only when the assembly has no title set.
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' Set version
        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)

        ' Set copyright
        Copyright.Text = My.Application.Info.Copyright
    End Sub

End Class
