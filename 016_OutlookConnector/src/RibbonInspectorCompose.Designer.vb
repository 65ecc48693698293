<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RibbonInspectorCompose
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibbonInspectorCompose))
        Me.tabCyraNia = Me.Factory.CreateRibbonTab
        Me.groupCyraNia = Me.Factory.CreateRibbonGroup
        Me.btCyrania = Me.Factory.CreateRibbonButton
        Me.tabCyraNia.SuspendLayout()
        Me.groupCyraNia.SuspendLayout()
        '
        'tabCyraNia
        '
        Me.tabCyraNia.Groups.Add(Me.groupCyraNia)
        Me.tabCyraNia.Label = "CyraNia"
        Me.tabCyraNia.Name = "tabCyraNia"
        '
        'groupCyraNia
        '
        Me.groupCyraNia.Items.Add(Me.btCyrania)
        Me.groupCyraNia.Label = "Group1"
        Me.groupCyraNia.Name = "groupCyraNia"
        '
        'btCyrania
        '
        Me.btCyrania.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btCyrania.Image = CType(resources.GetObject("btCyrania.Image"), System.Drawing.Image)
        Me.btCyrania.Label = "Button1"
        Me.btCyrania.Name = "btCyrania"
        Me.btCyrania.ShowImage = True
        '
        'RibbonInspectorCompose
        '
        Me.Name = "RibbonInspectorCompose"
        Me.RibbonType = "Microsoft.Outlook.Mail.Compose, Microsoft.Outlook.Post.Compose"
        Me.Tabs.Add(Me.tabCyraNia)
        Me.tabCyraNia.ResumeLayout(False)
        Me.tabCyraNia.PerformLayout()
        Me.groupCyraNia.ResumeLayout(False)
        Me.groupCyraNia.PerformLayout()

    End Sub

    Friend WithEvents tabCyraNia As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents groupCyraNia As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btCyrania As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class
