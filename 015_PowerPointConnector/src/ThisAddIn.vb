Partial Public Class ThisAddIn

    ''' <summary>
    ''' PowerPoint asks the add-in for its ribbons once, when it starts: the CyraNia ribbon.
    ''' </summary>
    Protected Overrides Function CreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility
        Return Globals.Factory.GetRibbonFactory().CreateRibbonManager(New Microsoft.Office.Tools.Ribbon.IRibbonExtension() {New OfficeRibbon()})
    End Function

End Class
