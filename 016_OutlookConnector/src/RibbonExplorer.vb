' Drives an Outlook explorer ribbon tab that sends the selected mail or post to CyraNia. On load
' it reads a shared library path from the registry. If that directory exists, it connects to the
' Outlook application, its MAPI namespace and the active explorer; otherwise it disables the
' button and disposes the tab. The folder-switch and selection-change events sort the current item
' into MailType: 1 for inbox-side mail, 2 for sent or outbox mail, 3 for posts and 0 otherwise.
' They also capture the item's subject, sender and date. The button click acts on those captured
' values, so it depends on a selection event having run first.
Imports System.IO
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Tools.Ribbon
Imports System.Environment

Public Class RibbonExplorer

    ''' <summary>
    ''' Declared WithEvents so the FolderSwitch and SelectionChange handlers below fire; it is set
    ''' once in Ribbon_Load to whatever explorer is active at that moment.
    ''' </summary>
    Private WithEvents objExplorer As Outlook.Explorer
    Private objFolder As Outlook.Folder
    Private strFolderFullPath As String
    ''' <summary>
    ''' Display names of the default Inbox and Sent Items folders, captured at load and later
    ''' searched for as substrings of full folder paths.
    ''' </summary>
    Private strDefaultIn As String
    Private strDefaultOut As String
    Private strPublicDefaultFolder As String

    Private Sub Ribbon_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load
        'Camino al repositorio A:
        Dim strLibPath As String = GetSetting("cyrania14", "locations", "SharedLibPath", "NA")

        ' From here on errors are skipped silently, so a failing Outlook call leaves later fields
        ' unset instead of aborting the load; the GetSetting call above is not covered.
        On Error Resume Next
        ' When the setting was never stored, the default "NA" is what gets tested as a directory.
        If Directory.Exists(strLibPath) Then
            btCyraNia.Enabled = True
            tabCyraNia.Visible = True
            subLoadCaptions()
            objOutlook = CreateObject("Outlook.Application")
            objNameSpace = objOutlook.GetNamespace("MAPI")
            strDefaultIn = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Name
            strDefaultOut = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail).Name
            strPublicDefaultFolder = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olPublicFoldersAllPublicFolders).Name
            tabCyraNia.Label = "CyraNia"
            groupCyraNia.Label = arCaptions(60)
            objExplorer = objOutlook.ActiveExplorer
            ' The tab is hidden before subManageRibbon, which can only hide it, so the button
            ' starts hidden and is first shown by a SelectionChange.
            tabCyraNia.Visible = False
            subManageRibbon()
            btCyraNia.Visible = tabCyraNia.Visible
        Else
            btCyraNia.Enabled = False
            tabCyraNia.Visible = False
            tabCyraNia.Dispose()
        End If
    End Sub
    Private Sub subManageRibbon()
        ' Compares exact folder display names, whereas the event handlers search for the name
        ' inside the full folder path.
        If objOutlook.ActiveExplorer.CurrentFolder.Name = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Name Then
            btCyraNia.Label = arCaptions(15)
            MailType = 1
        ElseIf objOutlook.ActiveExplorer.CurrentFolder.Name = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail).Name Then
            btCyraNia.Label = arCaptions(14)
            MailType = 2
        Else
            tabCyraNia.Visible = False
        End If
        btCyraNia.Visible = tabCyraNia.Visible
    End Sub

    Private Sub btCyraNia_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btCyraNia.Click
        ' MailType 0 means no classified item is selected, so the click does nothing.
        If MailType = 0 Then Exit Sub
        SendStatus = False
        If objExplorer.Selection.Count > 0 Then
            ' Only the first selected item is handled, even when several are selected.
            Dim objItem As Object = objExplorer.Selection.Item(1)
            If TypeOf objItem Is Outlook.MailItem Or TypeOf objItem Is Outlook.PostItem Then
                If fnCheckConnection(connStr) Then
                    RTL = fnSetRTL()
                    If RTL Then
                        frMain.RightToLeft = RightToLeft.Yes
                    Else
                        frMain.RightToLeft = RightToLeft.No
                    End If
                    ' Tag 18 marks this explorer path; the compose ribbon sets 71 instead.
                    frMain.btAddToCyraNia.Tag = 18
                    subFormInitialize()
                    If objUserAccounts.UserID(UserID).SecurityLevel = 1 Then Exit Sub
                    subSetupForm()
                    frMain.TopMost = True
                    frMain.Show()
                    subCreateThread(strSUBJECT)
                Else
                    frMain.Close()
                End If
            Else
                MessageBox.Show("This is not a mail item", "CyraNia14", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub
    Private Sub objExplorer_FolderSwitch() Handles objExplorer.FolderSwitch
        On Error Resume Next
        ' Reset first so a non-mail folder leaves no stale classification; for such folders tab
        ' visibility is left as it was.
        MailType = 0
        objFolder = objExplorer.CurrentFolder
        If objFolder.DefaultItemType = Outlook.OlItemType.olMailItem Then
            strFolderFullPath = objFolder.FolderPath
            ' Substring match: a path such as \\Mailbox\Inbox\Projects contains the Inbox name, so
            ' inbox subfolders also get 1. This handler never makes the tab visible; only
            ' SelectionChange does.
            If InStr(strFolderFullPath, strDefaultIn) > 0 Then
                MailType = 1
            ElseIf InStr(strFolderFullPath, strDefaultOut) > 0 Then
                MailType = 2
            Else
                tabCyraNia.Visible = False
            End If
            btCyraNia.Visible = tabCyraNia.Visible
        End If
    End Sub

    Private Sub objExplorer_SelectionChange() Handles objExplorer.SelectionChange
        On Error Resume Next
        MailType = 0
        ' Classification follows the folder's default item type, not the type of the selected item
        ' itself.
        Dim CurrentItemType As Outlook.OlItemType = objExplorer.CurrentFolder.DefaultItemType
        tabCyraNia.Label = "CyraNia"
        groupCyraNia.Label = arCaptions(60)
        objFolder = objExplorer.CurrentFolder
        strFolderFullPath = objFolder.FolderPath
        ' With nothing selected, MailType stays 0 and only the button is synced to the tab.
        If objExplorer.Selection.Count > 0 Then
            Select Case CurrentItemType
                Case Outlook.OlItemType.olMailItem
                    objMailItem = objExplorer.Selection.Item(1)
                    objSafeMailItem.Item = objMailItem
                    ' Branch order matters: Inbox, then Sent, then Outbox, and any other path
                    ' lacking the Deleted Items name counts as incoming. A Deleted Items path
                    ' matches no branch, leaving MailType 0 and the tab's visibility unchanged.
                    If InStr(strFolderFullPath, strDefaultIn) > 0 Then
                        tabCyraNia.Visible = True
                        btCyraNia.Label = arCaptions(15)
                        strSENDER = objSafeMailItem.SenderName
                        ' DateValue keeps only the date part of the sent time.
                        dtMailDate = DateValue(objSafeMailItem.SentOn)
                        MailType = 1
                    ElseIf InStr(strFolderFullPath, strDefaultOut) > 0 Then
                        tabCyraNia.Visible = True
                        btCyraNia.Label = arCaptions(14)
                        MailType = 2
                    ElseIf InStr(strFolderFullPath, objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox).Name) > 0 Then
                        tabCyraNia.Visible = True
                        btCyraNia.Label = arCaptions(14)
                        MailType = 2
                    ElseIf InStr(strFolderFullPath, objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems).Name) = 0 Then
                        tabCyraNia.Visible = True
                        btCyraNia.Label = arCaptions(15)
                        strSENDER = objSafeMailItem.SenderName
                        dtMailDate = DateValue(objSafeMailItem.SentOn)
                        MailType = 1
                    End If
                    ' The subject is read in every mail folder, Deleted Items included.
                    strSUBJECT = objSafeMailItem.Subject
                Case Outlook.OlItemType.olPostItem
                    Dim objItem As Object = objExplorer.Selection.Item(1)
                    objSafePostItem.Item = objItem
                    tabCyraNia.Visible = True
                    btCyraNia.Label = arCaptions(15)
                    strSUBJECT = objSafePostItem.Subject
                    strSENDER = objSafePostItem.SenderName
                    dtMailDate = DateValue(objSafePostItem.SentOn)
                    ' Posts get MailType 3 but the same caption as incoming mail.
                    MailType = 3
                Case Else
                    tabCyraNia.Visible = False
            End Select
        End If
        btCyraNia.Visible = tabCyraNia.Visible
    End Sub

End Class
