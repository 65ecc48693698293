Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Outlook's window as far as the add-in needs it: a folder (Inbox, Sent Items, the public folders),
''' its items to select, the mail list's CyraNia button, a read window for the selected item and a
''' compose window for a new mail (To and Subject).
''' </summary>
Public Class frOutlook
    Inherits Form

    Friend WithEvents cmbFolder As New ComboBox With {.Name = "cmbFolder", .DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Top}
    Friend WithEvents lstItems As New ListBox With {.Name = "lstItems", .SelectionMode = SelectionMode.MultiExtended, .Dock = DockStyle.Fill}
    Friend WithEvents btCyraNia As New Button With {.Name = "btCyraNia", .Text = "CyraNia", .AutoSize = True}
    Friend WithEvents btRead As New Button With {.Name = "btRead", .Text = "Open", .AutoSize = True}
    Friend WithEvents btCompose As New Button With {.Name = "btCompose", .Text = "New mail", .AutoSize = True}
    Friend txtTo As New TextBox With {.Name = "txtTo", .Width = 150}
    Friend txtSubject As New TextBox With {.Name = "txtSubject", .Width = 200}
    Private ReadOnly arFolders() As Outlook.OlDefaultFolders = {Outlook.OlDefaultFolders.olFolderInbox, Outlook.OlDefaultFolders.olFolderSentMail, Outlook.OlDefaultFolders.olPublicFoldersAllPublicFolders}
    Private objItems As Outlook.Items

    Public Sub New()
        Text = "Outlook"
        Size = New Size(640, 400)
        Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        pnl.Controls.AddRange(New Control() {btCyraNia, btRead, New Label With {.Text = "To", .AutoSize = True}, txtTo, New Label With {.Text = "Subject", .AutoSize = True}, txtSubject, btCompose})
        Controls.AddRange(New Control() {lstItems, cmbFolder, pnl})
        For Each folder As Outlook.OlDefaultFolders In arFolders
            cmbFolder.Items.Add(objOutlook.Session.GetDefaultFolder(folder).Name)
        Next
        cmbFolder.SelectedIndex = 0
    End Sub

    ''' <summary>The explorer shows the chosen folder and lists its items, newest last.</summary>
    Public Sub subShowFolder()
        Dim objFolder As Outlook.MAPIFolder = objOutlook.Session.GetDefaultFolder(arFolders(cmbFolder.SelectedIndex))
        objOutlook.ActiveExplorer.CurrentFolder = objFolder
        objItems = objFolder.Items
        lstItems.Items.Clear()
        For Each objItem As Object In objItems
            lstItems.Items.Add(objItem.Subject)
        Next
    End Sub

    Private Sub cmbFolder_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbFolder.SelectedIndexChanged
        subShowFolder()
    End Sub

    ''' <summary>The explorer's selection follows the list's.</summary>
    Private Sub lstItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstItems.SelectedIndexChanged
        Dim objExplorer As Outlook.Explorer = objOutlook.ActiveExplorer
        objExplorer.ClearSelection()
        For Each i As Integer In lstItems.SelectedIndices
            objExplorer.AddToSelection(objItems.Item(i + 1))
        Next
    End Sub

    Private Sub btCyraNia_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btCyraNia.Click
        subClickRibbon(subLoadRibbon("RibbonExplorer"))
    End Sub

    ''' <summary>Opens the selected item in a read window and clicks that window's CyraNia button.</summary>
    Private Sub btRead_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btRead.Click
        If lstItems.SelectedIndex < 0 Then Exit Sub
        objItems.Item(lstItems.SelectedIndex + 1).Display()
        subClickRibbon(subLoadRibbon("RibbonInspectorRead"))
    End Sub

    ''' <summary>Opens a new mail in a compose window and clicks that window's CyraNia button.</summary>
    Private Sub btCompose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btCompose.Click
        Dim objMail As Outlook.MailItem = objOutlook.CreateItem(Outlook.OlItemType.olMailItem)
        objMail.To = txtTo.Text
        objMail.Subject = txtSubject.Text
        objMail.Display()
        subClickRibbon(subLoadRibbon("RibbonInspectorCompose"))
    End Sub

End Class
