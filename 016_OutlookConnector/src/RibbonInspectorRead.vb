' Adds a CyraNia tab with one large button to Outlook's mail and post read windows;
' modExplorer.MailType decides the button's caption and whether the tab shows at all. Clicking
' saves the open item and wraps it in modExplorer.objSafeMailItem. Its subject, sent date and
' sender are copied into shared modExplorer fields. Reading direction is then set on frMain, the
' form is initialised and shown, and subCreateThread starts with the subject. ThisRibbonCollection
' exposes the ribbon instance to other code.
Imports System
Imports System.Collections.Generic
Imports System.IO.Compression
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.VisualStudio.Tools.Applications.Runtime

Public Class RibbonInspectorRead
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' MyClass.New runs this class's own parameterless constructor, so the factory and
        ' InitializeComponent have run before the container takes the component.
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
            If disposing AndAlso (components IsNot Nothing) Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try

    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibbonInspectorRead))
        Me.tabCyraNia = Me.Factory.CreateRibbonTab()
        Me.groupCyraNia = Me.Factory.CreateRibbonGroup()
        Me.btCyraNia = Me.Factory.CreateRibbonButton()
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
        Me.groupCyraNia.Items.Add(Me.btCyraNia)
        Me.groupCyraNia.Label = "groupCyraNia"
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
        'RibbonInspectorRead
        '
        Me.Name = "RibbonInspectorRead"
        Me.RibbonType = "Microsoft.Outlook.Mail.Read, Microsoft.Outlook.Post.Read"
        Me.Tabs.Add(Me.tabCyraNia)
        Me.tabCyraNia.ResumeLayout(False)
        Me.tabCyraNia.PerformLayout()
        Me.groupCyraNia.ResumeLayout(False)
        Me.groupCyraNia.PerformLayout()

    End Sub

    Friend WithEvents tabCyraNia As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents groupCyraNia As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btCyraNia As Microsoft.Office.Tools.Ribbon.RibbonButton

    Private Sub CyraNiaRibbonInspector_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load
        ' These captions replace the designer placeholders, so a changed arCaptions index changes
        ' what users see.
        groupCyraNia.Label = modExplorer.arCaptions(60)
        tabCyraNia.Label = "CyraNia"
        ' A MailType outside 0 to 3 keeps the "Button1" label and leaves the tab visible.
        Select Case modExplorer.MailType
            Case 1, 3
                btCyraNia.Label = modExplorer.arCaptions(15)
            Case 2
                btCyraNia.Label = modExplorer.arCaptions(14)
            Case 0
                tabCyraNia.Visible = False
        End Select
    End Sub

    Private Sub btCyraNia_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btCyraNia.Click
        ' The tab is hidden for MailType 0, and this check also stops a click in that case.
        If modExplorer.MailType = 0 Then
            Exit Sub
        End If
        modExplorer.SendStatus = False
        Dim objMail As Microsoft.Office.Interop.Outlook.MailItem
        Dim objItem As Object
        Select Case modExplorer.MailType
            ' A MailType 3 item stays late-bound, while every other type goes through CType, which
            ' throws if the current item is not a MailItem.
            Case 3
                objItem = modExplorer.objOutlook.ActiveInspector().CurrentItem
                objItem.Save()
                modExplorer.objSafeMailItem.Item = objItem
            Case Else
                objMail = CType(modExplorer.objOutlook.ActiveInspector().CurrentItem, Microsoft.Office.Interop.Outlook.MailItem)
                objMail.Save()
                modExplorer.objSafeMailItem.Item = objMail
        End Select
        ' Subject and SentOn are read late-bound through CObj, and DateValue drops the time, so
        ' 14:20 on a given day becomes midnight of that day.
        modExplorer.strSUBJECT = CStr(CObj(modExplorer.objSafeMailItem).Subject)
        modExplorer.dtMailDate = DateValue(CStr(CObj(modExplorer.objSafeMailItem).SentOn))
        modExplorer.strSENDER = modExplorer.objSafeMailItem.SenderName
        ' The direction is applied to frMain before subFormInitialize and before the form is
        ' shown.
        modExplorer.RTL = modExplorer.fnSetRTL()
        If modExplorer.RTL Then
            modExplorer.frMain.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Else
            modExplorer.frMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        End If
        modExplorer.frMain.btAddToCyraNia.Tag = 18
        modExplorer.subFormInitialize()
        ' A user without permission to file was told so, and the form is not shown.
        If modExplorer.objUserAccounts.UserID(modExplorer.UserID).SecurityLevel = 1 Then Exit Sub
        ' TopMost keeps the form above the inspector window that opened it.
        modExplorer.frMain.TopMost = True
        modCaptions.subSetupForm()
        modExplorer.frMain.Show()
        ' The thread is started only after the form is showing and the subject has been captured.
        modExplorer.subCreateThread(modExplorer.strSUBJECT)
    End Sub
End Class

 Partial Class ThisRibbonCollection

        ''' <summary>
        ''' Returns the ribbon instance that the Office runtime created for this class.
        ''' </summary>
        Friend ReadOnly Property RibbonInspectorRead() As RibbonInspectorRead
            Get
                Return Me.GetRibbon(Of RibbonInspectorRead)()
            End Get
        End Property
    End Class
