''' <summary>
''' Builds a ribbon tab for Excel workbooks with one button. On load, the tab is shown only if a
''' shared library folder named in the stored settings exists, and it is hidden again when more than
''' one process named like EXCEL is running. A click ends a helper process started by an earlier
''' click and binds to the running Excel. It then makes sure a workbook is active, sets the main
''' form's reading direction, checks the connection and initializes and shows the main form as a
''' dialog. On any exception it reports the message and starts a helper program, keeping its process
''' id for the next click.
''' </summary>
Public Class ExcelRibbon
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Private components As System.ComponentModel.IContainer
    Friend WithEvents TabCyraNia As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents groupTab As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btCyrania As Microsoft.Office.Tools.Ribbon.RibbonButton

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())
        InitializeComponent()
    End Sub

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExcelRibbon))
        Me.TabCyraNia = Me.Factory.CreateRibbonTab
        Me.groupTab = Me.Factory.CreateRibbonGroup
        Me.btCyrania = Me.Factory.CreateRibbonButton
        Me.TabCyraNia.SuspendLayout()
        Me.groupTab.SuspendLayout()
        '
        'TabCyraNia
        '
        Me.TabCyraNia.Groups.Add(Me.groupTab)
        Me.TabCyraNia.Label = "CyraNia"
        Me.TabCyraNia.Name = "TabCyraNia"
        '
        'groupTab
        '
        Me.groupTab.Items.Add(Me.btCyrania)
        Me.groupTab.Label = "Group1"
        Me.groupTab.Name = "groupTab"
        '
        'btCyrania
        '
        Me.btCyrania.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btCyrania.Image = CType(resources.GetObject("btCyrania.Image"), System.Drawing.Image)
        Me.btCyrania.Label = "Button1"
        Me.btCyrania.Name = "btCyrania"
        Me.btCyrania.ShowImage = True
        '
        'ExcelRibbon
        '
        Me.Name = "ExcelRibbon"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.TabCyraNia)
        Me.TabCyraNia.ResumeLayout(False)
        Me.TabCyraNia.PerformLayout()
        Me.groupTab.ResumeLayout(False)
        Me.groupTab.PerformLayout()
    End Sub
    
    Private Sub ExcelRibbon_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load
        If IO.Directory.Exists(GetSetting("cyrania14", "locations", "SharedLibPath", "NA")) Then
            btCyrania.Enabled = True
            TabCyraNia.Visible = True
            subLoadCaptions()
            btCyrania.Label = arCaptions(18)
            groupTab.Label = ""
            MailType = MailTypes.email
            Dim explorerCount As Integer = 0
            ' Each process whose name starts with EXCEL is counted; with two Excel instances the
            ' count reaches 2 and the tab is hidden, and later iterations cannot make it visible
            ' again.
            For Each explorer In Process.GetProcesses
                If explorer.ProcessName Like "EXCEL*" Then explorerCount += 1
                If explorerCount > 1 Then TabCyraNia.Visible = False
            Next
        Else
            btCyrania.Enabled = False
            TabCyraNia.Visible = False
            Exit Sub
        End If
    End Sub
    Private Sub btCyrania_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btCyrania.Click
        ' A click while the tab is hidden does nothing.
        If TabCyraNia.Visible = False Then Exit Sub
        Try
            ' Any error while ending the helper is ignored, so the binding below still runs.
            For Each objProcess In Process.GetProcesses
                If objProcess.Id = processID Then objProcess.Kill()
            Next
        Catch ex As Exception

        End Try
        Try
            ' GetObject with no path binds to the running Excel instance; if none is available it
            ' throws and the Catch below runs.
            objOfficeApp = GetObject(, "Excel.Application")
            ' Exactly one workbook is activated, none leads to a new one, and with several the one
            ' already active is used.
            If objOfficeApp.Workbooks.Count = 1 Then
                objOfficeApp.Workbooks(1).Activate()
            ElseIf objOfficeApp.Workbooks.Count = 0 Then
                objOfficeApp.Workbooks.Add()
            End If

            objDoc = objOfficeApp.ActiveWorkbook
            RTL = fnSetRTL()
            If RTL = True Then
                frMain.RightToLeft = Windows.Forms.RightToLeft.Yes
            Else
                frMain.RightToLeft = Windows.Forms.RightToLeft.No
            End If
            ' On a good connection subFormInitialize runs here and again below, so it is called
            ' twice; a failed check closes the form and stops.
            If fnCheckConnection(connStr) = True Then
                frMain.btAddToCyraNia.Tag = 18
                subFormInitialize()
            Else
                frMain.Close()
                Exit Sub
            End If

            subFormInitialize()
            ' A user without permission to file was told so, and the form is not shown.
            If objUserAccounts.UserID(UserID).SecurityLevel = 1 Then Exit Sub
            subSetupForm()
            frMain.ShowDialog()
        Catch ex As Exception
            Dim strMessage As String = ex.Message & vbNewLine & "Press CyraNia button again to activate the connector"
            MessageBox.Show(strMessage, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Dim strProgramName As String = GetSetting("cyrania14", "locations", "AppPath", "NA") & "\Connectors\ExcelFocus.exe"
            ' The program starts minimized with focus, and its process id is kept so the loop at
            ' the top of the next click ends it first.
            processID = Shell(strProgramName, AppWinStyle.MinimizedFocus)
        End Try
    End Sub


End Class

<System.Diagnostics.DebuggerNonUserCode()> _
<System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "11.0.0.0")> _
Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property ExcelRibbon() As ExcelRibbon
        Get
            Return Me.GetRibbon(Of ExcelRibbon)()
        End Get
    End Property

    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub
End Class
