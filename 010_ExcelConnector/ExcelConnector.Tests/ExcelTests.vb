Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools
Imports Xunit

''' <summary>Excel, as its host example plays it, for the add-in's tests.</summary>
Public Class ExcelFixture
    Inherits AddInFixture

    Private app As Excel.Application

    Public Sub New()
        MyBase.New(".xlsx", "ExcelConnector")
    End Sub

    Protected Overrides Function fnNewAddIn() As AddInBase
        app = New Excel.Application
        Return New ExcelConnector.ThisAddIn(New Factory)
    End Function

    Protected Overrides Sub subOpen(ByVal strFile As String)
        app.Workbooks.Add().SaveAs(strFile)
        app.Workbooks.Open(strFile)
    End Sub

End Class

''' <summary>Each job of the Excel add-in, whose filing form is the PowerPoint add-in's (see AddInTests).</summary>
Public Class ExcelTests
    Inherits AddInTests(Of ExcelConnector.frIn, ExcelConnector.frFolders)
    Implements IClassFixture(Of ExcelFixture)

    Public Sub New(ByVal fixture As ExcelFixture)
        MyBase.New(fixture)
    End Sub

End Class
