Partial Class OfficeRibbon
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OfficeRibbon))
        Me.tabCyraNia = Me.Factory.CreateRibbonTab
        Me.GroupTab = Me.Factory.CreateRibbonGroup
        Me.btCyrania = Me.Factory.CreateRibbonButton
        Me.tabCyraNia.SuspendLayout()
        Me.GroupTab.SuspendLayout()
        '
        'tabCyraNia
        '
        Me.tabCyraNia.Groups.Add(Me.GroupTab)
        Me.tabCyraNia.Label = "CyraNia"
        Me.tabCyraNia.Name = "tabCyraNia"
        '
        'GroupTab
        '
        Me.GroupTab.Items.Add(Me.btCyrania)
        Me.GroupTab.Label = "Group1"
        Me.GroupTab.Name = "GroupTab"
        '
        'btCyrania
        '
        Me.btCyrania.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btCyrania.Image = CType(resources.GetObject("btCyrania.Image"), System.Drawing.Image)
        Me.btCyrania.Label = "Button1"
        Me.btCyrania.Name = "btCyrania"
        Me.btCyrania.ShowImage = True
        '
        'OfficeRibbon
        '
        Me.Name = "OfficeRibbon"
        Me.RibbonType = "Microsoft.PowerPoint.Presentation"
        Me.Tabs.Add(Me.tabCyraNia)
        Me.tabCyraNia.ResumeLayout(False)
        Me.tabCyraNia.PerformLayout()
        Me.GroupTab.ResumeLayout(False)
        Me.GroupTab.PerformLayout()

    End Sub

    Friend WithEvents tabCyraNia As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents GroupTab As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btCyrania As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class

<System.Diagnostics.DebuggerNonUserCode()> _
<System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")> _
Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property PowerPointRibbon() As OfficeRibbon
        Get
            Return Me.GetRibbon(Of OfficeRibbon)()
        End Get
    End Property

    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub
End Class
