''' <summary>
''' The add-in as its Office application creates it: the factory goes to Globals, and Initialize
''' (run by OnStartup) records the add-in there.
''' </summary>
Partial Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

    Public Sub New(ByVal factory As Microsoft.Office.Tools.Factory)
        MyBase.New()
        Globals.Factory = factory
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        Globals.ThisAddIn = Me
    End Sub
End Class

Partial Friend NotInheritable Class Globals

    Private Shared _ThisAddIn As ThisAddIn

    Private Shared _ThisRibbonCollection As ThisRibbonCollection
End Class
