Imports System.Runtime.CompilerServices
Imports Microsoft.Office.Interop

''' <summary>
''' What the filing layer (linked from the PowerPoint add-in) needs to file a workbook: the Office
''' application the add-in runs in, Excel, and its active workbook; the card type the ribbon starts
''' the filing form with; the helper program the ribbon starts after a failed click.
''' </summary>
Partial Module modExplorer
    Public WithEvents objOfficeApp As Excel.Application
    Public WithEvents objDoc As Excel.Workbook
    Public processID As Integer

    ''' <summary>An internal document (4), as the filing form's out-letter box unticked files it.</summary>
    Public Enum MailTypes
        email = 4
    End Enum

    ''' <summary>A workbook saves under a new name with SaveAs, which adds the extension.</summary>
    <Extension()>
    Public Sub SaveAs2(ByVal objWorkbook As Excel.Workbook, ByVal FileName As String)
        objWorkbook.SaveAs(FileName)
    End Sub
End Module
