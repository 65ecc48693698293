Imports Microsoft.Office.Interop
Imports ExcelConnector

''' <summary>
''' The host example of the Excel add-in: it plays Excel's part and no more. Excel runs with a workbook
''' open (the file named on the command line, or a new one), starts the add-in through ThisAddIn and
''' loads its ribbon; the user clicks the CyraNia button, which opens the add-in's filing form. When the
''' form closes, Excel shuts the add-in down and quits.
''' </summary>
Public Module ExcelHost

    Public Sub Main(ByVal args() As String)
        Dim app As New Excel.Application
        If args.Length > 0 Then app.Workbooks.Open(args(0)) Else app.Workbooks.Add()
        subRun(New ThisAddIn(New Microsoft.Office.Tools.Factory), "btCyrania")
        app.Quit()
    End Sub

End Module
