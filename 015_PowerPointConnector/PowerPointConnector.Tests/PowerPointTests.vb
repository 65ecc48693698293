Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools
Imports Xunit

''' <summary>PowerPoint, as its host example plays it, for the add-in's tests.</summary>
Public Class PowerPointFixture
    Inherits AddInFixture

    Private app As PowerPoint.Application

    Public Sub New()
        MyBase.New(".pptx", "PowerPointConnector")
    End Sub

    Protected Overrides Function fnNewAddIn() As AddInBase
        app = New PowerPoint.Application
        Return New PowerPointConnector.ThisAddIn(New Factory)
    End Function

    Protected Overrides Sub subOpen(ByVal strFile As String)
        app.Presentations.Add().SaveAs(strFile)
        app.Presentations.Open(strFile)
    End Sub

End Class

''' <summary>Each job of the PowerPoint add-in (see AddInTests).</summary>
Public Class PowerPointTests
    Inherits AddInTests(Of PowerPointConnector.frIn, PowerPointConnector.frFolders)
    Implements IClassFixture(Of PowerPointFixture)

    Public Sub New(ByVal fixture As PowerPointFixture)
        MyBase.New(fixture)
    End Sub

End Class
