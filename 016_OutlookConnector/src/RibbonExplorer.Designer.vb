<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RibbonExplorer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibbonExplorer))
        Me.tabCyraNia = Me.Factory.CreateRibbonTab
        Me.groupCyraNia = Me.Factory.CreateRibbonGroup
        Me.btCyraNia = Me.Factory.CreateRibbonButton
        Me.tabCyraNia.SuspendLayout()
        Me.groupCyraNia.SuspendLayout()
        '
        'tabCyraNia
        '
        Me.tabCyraNia.Groups.Add(Me.groupCyraNia)
        Me.tabCyraNia.Label = "tabCyraNia"
        Me.tabCyraNia.Name = "tabCyraNia"
        '
        'groupCyraNia
        '
        Me.groupCyraNia.Items.Add(Me.btCyraNia)
        Me.groupCyraNia.Label = "Add to CyraNia"
        Me.groupCyraNia.Name = "groupCyraNia"
        '
        'btCyraNia
        '
        Me.btCyraNia.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btCyraNia.Image = CType(resources.GetObject("btCyraNia.Image"), System.Drawing.Image)
        Me.btCyraNia.Label = "Button1"
        Me.btCyraNia.Name = "btCyraNia"
        Me.btCyraNia.ShowImage = True
        '
        'RibbonExplorer
        '
        Me.Name = "RibbonExplorer"
        Me.RibbonType = "Microsoft.Outlook.Explorer"
        Me.Tabs.Add(Me.tabCyraNia)
        Me.tabCyraNia.ResumeLayout(False)
        Me.tabCyraNia.PerformLayout()
        Me.groupCyraNia.ResumeLayout(False)
        Me.groupCyraNia.PerformLayout()

    End Sub

    Friend WithEvents tabCyraNia As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents groupCyraNia As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btCyraNia As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class

<System.Diagnostics.DebuggerNonUserCode()> _
<System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")> _
Partial Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property CyraniaRibbon() As RibbonExplorer
        Get
            Return Me.GetRibbon(Of RibbonExplorer)()
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property RibbonInspectorCompose() As RibbonInspectorCompose
        Get
            Return Me.GetRibbon(Of RibbonInspectorCompose)()
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property CyraNiaRibbonInspector() As RibbonInspectorRead
        Get
            Return Me.GetRibbon(Of RibbonInspectorRead)()
        End Get
    End Property

    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub

    Default Friend ReadOnly Property Item(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector) As ThisRibbonCollection
        Get
            Return Me.GetRibbonContextCollection(Of ThisRibbonCollection)(inspector)
        End Get
    End Property

    Default Friend ReadOnly Property Item(ByVal explorer As Microsoft.Office.Interop.Outlook.Explorer) As ThisRibbonCollection
        Get
            Return Me.GetRibbonContextCollection(Of ThisRibbonCollection)(explorer)
        End Get
    End Property
End Class
