Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon

''' <summary>
''' What an Office application does with a VSTO add-in: it starts the add-in, loads the ribbons the
''' add-in hands it, and runs a button's Click when the user clicks it.
''' </summary>
Public Module RibbonHost

    Public Sub subStartAddIn(ByVal addIn As AddInBase)
        addIn.OnStartup()
        For Each ribbon As RibbonBase In addIn.Ribbons
            ribbon.PerformLoad()
        Next
    End Sub

    ''' <summary>The add-in started, its ribbons loaded, the button clicked by the user; then the add-in shut down.</summary>
    Public Sub subRun(ByVal addIn As AddInBase, ByVal strButton As String)
        subStartAddIn(addIn)
        subClick(addIn, strButton)
        addIn.OnShutdown()
    End Sub

    ''' <summary>The user clicks the ribbon button of that name: only a shown, enabled button can be clicked.</summary>
    Public Sub subClick(ByVal addIn As AddInBase, ByVal strName As String)
        For Each ribbon As RibbonBase In addIn.Ribbons
            For Each tab As RibbonTab In ribbon.Tabs
                For Each group As RibbonGroup In tab.Groups
                    For Each button As RibbonButton In group.Items.OfType(Of RibbonButton)()
                        If button.Name = strName AndAlso tab.Visible AndAlso button.Enabled Then button.PerformClick()
                    Next
                Next
            Next
        Next
    End Sub

End Module
