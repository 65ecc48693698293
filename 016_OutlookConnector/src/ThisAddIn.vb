Imports Microsoft.Office.Tools.Ribbon

''' <summary>
''' The add-in as Outlook loads it: at start it hands the factory and itself to Globals, and it gives
''' Outlook its three ribbons (the mail list, the read window and the compose window).
''' </summary>
Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.Outlook.OutlookAddInBase

    Protected Overrides Sub Initialize()
        Globals.Factory = New Microsoft.Office.Tools.Outlook.Factory
        Globals.ThisAddIn = Me
    End Sub

    Protected Overrides Function CreateRibbonObjects() As IRibbonExtension()
        Return New IRibbonExtension() {New RibbonExplorer, New RibbonInspectorRead, New RibbonInspectorCompose}
    End Function

End Class
