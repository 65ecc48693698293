Imports Microsoft.Office.Tools.Ribbon
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' The Outlook add-in's host example. It plays Outlook's part and no more: the stand-in Outlook
''' (stubs/Office) with its mailbox, the mail list window (frOutlook) with its folder and selection,
''' and the read and compose windows. It starts the add-in through ThisAddIn, loads its ribbons and
''' clicks their CyraNia buttons; the add-in's own filing form does the rest. On its first start it
''' delivers a few mails, with attachments, and a post.
''' </summary>
Public Module modHost

    Public ReadOnly objOutlook As New Outlook.Application
    Public ReadOnly objAddIn As New OutlookConnector.ThisAddIn
    ''' <summary>The ribbons Outlook has loaded: the mail list's at start, a window's when it first opens.</summary>
    Private ReadOnly lstLoaded As New List(Of RibbonBase)

    Public Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        If objOutlook.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Items.Count = 0 Then
            Dim strDir As String = Path.Combine(Path.GetTempPath, "OutlookHost")
            Directory.CreateDirectory(strDir)
            File.WriteAllText(Path.Combine(strDir, "Offer.txt"), "Our offer: 12 chairs.")
            File.WriteAllText(Path.Combine(strDir, "Prices.csv"), "chair;40" & vbCrLf)
            File.WriteAllText(Path.Combine(strDir, "Minutes.txt"), "Minutes of the meeting.")
            fnDeliver(Outlook.OlDefaultFolders.olFolderInbox, "Offer for chairs", "Dana Levi", Path.Combine(strDir, "Offer.txt"), Path.Combine(strDir, "Prices.csv"))
            fnDeliver(Outlook.OlDefaultFolders.olFolderInbox, "Meeting on Monday", "Omer Katz", Path.Combine(strDir, "Minutes.txt"))
            fnDeliver(Outlook.OlDefaultFolders.olFolderSentMail, "Order of chairs", Environment.UserName)
            fnDeliver(Outlook.OlDefaultFolders.olPublicFoldersAllPublicFolders, "Notice board", "Omer Katz", Path.Combine(strDir, "Minutes.txt"))
        End If
        objAddIn.OnStartup()
        subLoadRibbon("RibbonExplorer")
        Application.Run(New frOutlook)
        objAddIn.OnShutdown()
    End Sub

    ''' <summary>
    ''' A mail (a post in the public folders) that has arrived in the folder, with these files as its
    ''' attachments. It is kept where the stand-in keeps items: a MIME file in the folder's directory.
    ''' </summary>
    Public Function fnDeliver(ByVal folder As Outlook.OlDefaultFolders, ByVal strSubject As String, ByVal strFrom As String, ByVal ParamArray strFiles() As String) As Object
        Dim bolPost As Boolean = folder = Outlook.OlDefaultFolders.olPublicFoldersAllPublicFolders
        Dim objItem As Object = objOutlook.CreateItem(If(bolPost, Outlook.OlItemType.olPostItem, Outlook.OlItemType.olMailItem))
        objItem.Subject = strSubject
        objItem.SenderName = strFrom
        objItem.SentOn = Now
        objItem.Body = strSubject & vbCrLf & "From " & strFrom
        If Not bolPost Then objItem.To = If(folder = Outlook.OlDefaultFolders.olFolderSentMail, "dana@example.com", Environment.UserName)
        For Each strFile As String In strFiles
            objItem.Attachments.Add(strFile)
        Next
        Dim strMailbox As String = GetSetting("cyrania14", "Office", "OutlookFolder", Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "CyraNia", "Outlook"))
        Dim strFolder As String = objOutlook.Session.GetDefaultFolder(folder).FolderPath.TrimStart("\"c)
        objItem.SaveAs(Path.Combine(strMailbox, strFolder, Guid.NewGuid.ToString("N") & ".eml"), Outlook.OlSaveAsType.olMHTML)
        Return objItem
    End Function

    ''' <summary>Loads the ribbon (raises its Load) the first time its window opens.</summary>
    Public Function subLoadRibbon(ByVal strName As String) As RibbonBase
        Dim ribbon As RibbonBase = objAddIn.Ribbons.OfType(Of RibbonBase).First(Function(r) r.Name = strName)
        If Not lstLoaded.Contains(ribbon) Then
            lstLoaded.Add(ribbon)
            ribbon.PerformLoad()
        End If
        Return ribbon
    End Function

    ''' <summary>Clicks the ribbon's CyraNia button, as a user can while the add-in shows and enables it.</summary>
    Public Sub subClickRibbon(ByVal ribbon As RibbonBase)
        Dim tab As RibbonTab = ribbon.Tabs(0)
        Dim bt As RibbonButton = DirectCast(tab.Groups(0).Items(0), RibbonButton)
        If tab.Visible AndAlso bt.Visible AndAlso bt.Enabled Then bt.PerformClick()
    End Sub

End Module
