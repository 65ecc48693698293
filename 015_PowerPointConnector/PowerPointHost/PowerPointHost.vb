Imports Microsoft.Office.Interop
Imports PowerPointConnector

''' <summary>
''' The host example of the PowerPoint add-in: it plays PowerPoint's part and no more. PowerPoint runs
''' with a presentation open (the file named on the command line, or a new one), starts the add-in
''' through ThisAddIn and loads its ribbon; the user clicks the CyraNia button, which opens the
''' add-in's filing form. When the form closes, PowerPoint shuts the add-in down and quits.
''' </summary>
Public Module PowerPointHost

    Public Sub Main(ByVal args() As String)
        Dim app As New PowerPoint.Application
        If args.Length > 0 Then app.Presentations.Open(args(0)) Else app.Presentations.Add()
        subRun(New ThisAddIn(New Microsoft.Office.Tools.Factory), "btCyrania")
        app.Quit()
    End Sub

End Module
