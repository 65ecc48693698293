Imports System.IO.Compression
Imports System.Windows.Forms
Imports OutlookHost
Imports Xunit
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' One linked database, library, mailbox and running host example for all the add-in's tests: the
''' add-in keeps its forms in module fields, so it is loaded once, as Outlook loads it.
''' </summary>
Public Class HostFixture
    Implements IDisposable

    ''' <summary>
    ''' Every subExec and fnScalar call, in the fixture and in the tests, runs against the database
    ''' that fnLinkNewDatabase links and returns here.
    ''' </summary>
    Public ReadOnly strDb As String
    ''' <summary>
    ''' A new temporary folder for each fixture: Guid "N" format gives 32 hex digits with no
    ''' hyphens, so separate runs never share a library. The same path goes into DocLib.DocumentPath
    ''' and the SharedLibPath setting, and fnLibFile looks for filed documents under it.
    ''' </summary>
    Public ReadOnly strLib As String = Path.Combine(Path.GetTempPath, "OutlookLib" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Holds the attachment files the tests write with fnFile; the OutlookFolder setting points at
    ''' its "Outlook" subfolder, which is not created here.
    ''' </summary>
    Public ReadOnly strFiles As String = Path.Combine(Path.GetTempPath, "OutlookFiles" & Guid.NewGuid.ToString("N"))
    Public ReadOnly frHost As frOutlook
    ''' <summary>
    ''' The thread fnStartProgram returns, kept so that Dispose can hand it back to subClose
    ''' together with the host form.
    ''' </summary>
    Private ReadOnly t As Thread

    ''' <summary>
    ''' The folders, settings and rows are all written before fnStartProgram runs, so they are
    ''' already in place when the host program starts.
    ''' </summary>
    Public Sub New()
        strDb = fnLinkNewDatabase()
        Directory.CreateDirectory(strLib)
        Directory.CreateDirectory(strFiles)
        ' The library's folder and the settings the main program writes for it; the host's mailbox.
        subExec(strDb, "UPDATE DocLib SET DocumentPath=@p0", strLib)
        ' SaveSetting writes to the current user's registry under the application name
        ' "cyrania14"; nothing in this fixture removes these values after the run.
        SaveSetting("cyrania14", "Locations", "SharedLibPath", strLib)
        SaveSetting("cyrania14", "Office", "OutlookFolder", Path.Combine(strFiles, "Outlook"))
        ' A writer with an e-mail address, two folders shared with the admin's workgroup, a keyword.
        subExec(strDb, "INSERT INTO employees (ID, Fname, Lname, section, position, Email, UserName, SecurityLevel) VALUES ('0101', 'Dana', 'Levi', 1, -1, 'dana@example.com', 'dana', '2')")
        ' The " / " in each name matches the folder chooser test, which finds the tree nodes "/
        ' Contracts /" and "/ Offers /" and compares FolderID with the FileID of these names.
        For Each strFolder As String In {"General / Contracts", "General / Offers"}
            subExec(strDb, "INSERT INTO files (FileName, FileDescription, FileCategoryID, SectionID, Active) VALUES (@p0, '', 'General', 1, -1)", strFolder)
            ' INSERT ... SELECT picks up each folder's generated FileID by its name, so no ID has
            ' to be read back. Section 1 is the writer's section, and PermissionType -1 is Visual
            ' Basic's True.
            subExec(strDb, "INSERT INTO tbSharedFolders (SectionID, FileID, PermissionType) SELECT 1, FileID, -1 FROM files WHERE FileName=@p0", strFolder)
        Next
        subExec(strDb, "INSERT INTO tbDocKeywordsCategories (CategoryName) VALUES ('Tax')")
        ' One 'Invoice' row is inserted for each row then in tbDocKeywordsCategories, each linked
        ' to that row's CategoryID.
        subExec(strDb, "INSERT INTO tbDocKeywordList (Keyword, KeywordCategory) SELECT 'Invoice', CategoryID FROM tbDocKeywordsCategories")
        t = fnStartProgram(GetType(frOutlook).Assembly)
        ' The tests drive the host through this form, which fnWaitForForm returns once the started
        ' program shows it.
        frHost = fnWaitForForm(Of frOutlook)()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the host form and its thread are closed here; the temporary folders and the
        ' registry settings stay.
        subClose(frHost, t)
    End Sub
End Class

''' <summary>The add-in's jobs, started as the host example starts them: ribbon buttons on the stand-in Outlook.</summary>
Public Class AddInTests
    Implements IClassFixture(Of HostFixture)

    Private ReadOnly fx As HostFixture
    Private ReadOnly strDb As String
    ''' <summary>
    ''' These are indexes into the host's cmbFolder. They follow the order in which frOutlook fills
    ''' it from arFolders: Inbox, Sent Items, then all public folders.
    ''' </summary>
    Private Const Inbox As Integer = 0, SentItems As Integer = 1, PublicFolders As Integer = 2

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test, while the shared
    ''' HostFixture is built only once.
    ''' </summary>
    Public Sub New(ByVal fixture As HostFixture)
        fx = fixture
        strDb = fixture.strDb
        ' subFile asserts that strOtherMessages is empty, so each test clears it first and starts
        ' without messages left by earlier tests.
        strOtherMessages.Clear()
        ' Puts the format back to html, since FilesTheMailInTheSavedFormatWithItsAttachmentsZipped
        ' switches it to txt.
        SaveSetting("cyrania14", "defaults", "olFormat", "html")
    End Sub

    ''' <summary>A file of this test's own, to attach.</summary>
    Private Function fnFile(ByVal strName As String, ByVal strText As String) As String
        Dim strPath As String = Path.Combine(fx.strFiles, strName)
        ' WriteAllText overwrites a file of the same name, so two tests using one name would share
        ' its content.
        File.WriteAllText(strPath, strText)
        Return strPath
    End Function

    ''' <summary>Shows the folder in the host's mail list and selects the items of these subjects.</summary>
    Private Sub subSelect(ByVal intFolder As Integer, ByVal ParamArray strSubjects() As String)
        subOnForm(fx.frHost, Sub()
                                 ' Setting SelectedIndex to the index it already has raises no
                                 ' SelectedIndexChanged, so subShowFolder is also called directly.
                                 ' That call reloads the list, so items delivered since the last
                                 ' view appear.
                                 fx.frHost.cmbFolder.SelectedIndex = intFolder
                                 fx.frHost.subShowFolder()
                                 For Each strSubject As String In strSubjects
                                     ' IndexOf finds the first item with that subject and returns
                                     ' -1 if none is listed, and SetSelected(-1) throws. Each call
                                     ' raises the host's SelectedIndexChanged, which rebuilds the
                                     ' explorer selection from all selected indices, reading item
                                     ' i + 1 because Outlook collections start at 1.
                                     fx.frHost.lstItems.SetSelected(fx.frHost.lstItems.Items.IndexOf(strSubject), True)
                                 Next
                             End Sub)
    End Sub

    ''' <summary>Clicks a host button that opens the add-in's filing form, and returns the form.</summary>
    Private Function fnOpenFiling(ByVal strButton As String) As OutlookConnector.frIn
        subClick(fx.frHost, strButton)
        Return fnWaitForForm(Of OutlookConnector.frIn)()
    End Function

    ''' <summary>A mail of this subject delivered into the Inbox and selected, and the mail list's button clicked: the filing form.</summary>
    Private Function fnDeliverAndOpen(ByVal strSubject As String, ByVal ParamArray strFiles() As String) As OutlookConnector.frIn
        modHost.fnDeliver(Outlook.OlDefaultFolders.olFolderInbox, strSubject, "Dana Levi", strFiles)
        subSelect(Inbox, strSubject)
        Return fnOpenFiling("btCyraNia")
    End Function

    ''' <summary>Clicks a button of the filing form and waits until the form is hidden.</summary>
    Private Sub subFile(ByVal frIn As OutlookConnector.frIn, Optional ByVal strButton As String = "btAddToCyraNia")
        subClick(frIn, strButton)
        ' The filing form is only hidden, not closed, so the wait is for Visible to turn False
        ' while the host form remains.
        fnWaitFor(Function(f) f Is fx.frHost AndAlso Not frIn.Visible, "The hidden filing form")
        ' A message box shown while filing would have been recorded in strOtherMessages, so this
        ' fails the test on any unexpected message.
        Assert.Empty(strOtherMessages)
    End Sub

    ''' <summary>The subjects of the items in the stand-in Outlook's folder.</summary>
    Private Function fnSubjects(ByVal folder As Outlook.OlDefaultFolders) As List(Of String)
        ' Subject is read late-bound through Object, and the list keeps the order of the folder's
        ' Items.
        Return (From objItem As Object In New Outlook.Application().Session.GetDefaultFolder(folder).Items Select CStr(objItem.Subject)).ToList
    End Function

    Private Function fnCardID(ByVal strTable As String, ByVal strColumn As String, ByVal strValue As String) As Integer
        ' The database is shared by all the tests, so MAX(id) takes the newest card with that
        ' value. The table and column are bracketed into the SQL text, while the value goes in as
        ' parameter @p0.
        Return CInt(fnScalar(strDb, "SELECT MAX(id) FROM [" & strTable & "] WHERE [" & strColumn & "]=@p0", strValue))
    End Function

    Private Function fnLibFile(ByVal strName As String) As String
        ' Filed documents are named after the card's id. For card 42, "42RR.html" is an incoming
        ' mail's body, "42RRT1.txt" its first attachment, and "42R.html" an outgoing mail's body.
        Return Path.Combine(fx.strLib, strName)
    End Function

    <Fact>
    Public Sub FilesTheSelectedMailWithItsAttachmentsAsAnIncomingCard()
        Dim frIn As OutlookConnector.frIn = fnDeliverAndOpen("Offer 7", fnFile("Offer7.txt", "Twelve chairs"), fnFile("Prices7.csv", "chair;40"))
        Assert.Equal("Offer 7", frIn.txtSubject.Text)
        Assert.Equal("Dana Levi", frIn.txtSender.Text)
        subFile(frIn)

        ' Attachments are numbered in delivery order: Offer7.txt becomes T1 and Prices7.csv
        ' becomes T2, and the CSV's original name is kept as VerDescription.
        Dim id As Integer = fnCardID("in letters", "subject", "Offer 7")
        Assert.Equal("Dana Levi", fnScalar(strDb, "SELECT writer FROM [in letters] WHERE id=@p0", id))
        Assert.Contains("Offer 7", File.ReadAllText(fnLibFile(id & "RR.html")))
        Assert.Equal("Twelve chairs", File.ReadAllText(fnLibFile(id & "RRT1.txt")))
        Assert.Equal("Prices7.csv", fnScalar(strDb, "SELECT VerDescription FROM tbDocVersions WHERE DocName=@p0", id & "RRT2.csv"))
        Assert.Equal(1, CInt(fnScalar(strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=2 AND intCardID=@p0 AND intDocType=1", id)))
        ' The mail stays in the Inbox, tagged with the card and marked for deletion.
        Dim objMail As Object = (From o As Object In New Outlook.Application().Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Items Where o.Subject = "Offer 7 (IN_" & id & ")").Single
        ' RemoteStatus is late-bound on Object and compared with the enum value olMarkedForDelete.
        Assert.Equal(Outlook.OlRemoteStatus.olMarkedForDelete, objMail.RemoteStatus)
    End Sub

    <Fact>
    Public Sub FilesTheMailInTheSavedFormatWithItsAttachmentsZipped()
        ' The setting is changed before the form opens, and rbTXT shows that the form takes its
        ' format from it.
        SaveSetting("cyrania14", "defaults", "olFormat", "txt")
        Dim frIn As OutlookConnector.frIn = fnDeliverAndOpen("Contract 8", fnFile("Contract8.txt", "Terms"), fnFile("Annex8.txt", "Annex"))
        Assert.True(frIn.rbTXT.Checked)
        subOnForm(frIn, Sub() frIn.chkZip.Checked = True)
        subFile(frIn)
        ' The form is hidden and kept rather than closed, so chkZip is cleared again to keep it
        ' from carrying over into later tests.
        subOnForm(frIn, Sub() frIn.chkZip.Checked = False)

        Dim id As Integer = fnCardID("in letters", "subject", "Contract 8")
        Assert.Contains("Subject:" & vbTab & "Contract 8", File.ReadAllText(fnLibFile(id & "RR.txt")))
        Using zip As ZipArchive = ZipFile.OpenRead(fnLibFile(id & "RRT1.zip"))
            ' Both attachments go into the single archive RRT1.zip; sorting makes the check
            ' independent of the entry order.
            Assert.Equal({"Annex8.txt", "Contract8.txt"}, zip.Entries.Select(Function(e) e.Name).OrderBy(Function(s) s).ToArray)
        End Using
        ' Once the attachments are zipped, no second attachment file exists.
        Assert.False(File.Exists(fnLibFile(id & "RRT2.txt")))
    End Sub

    <Fact>
    Public Sub FilesSeveralSelectedMailsAtOnce()
        modHost.fnDeliver(Outlook.OlDefaultFolders.olFolderInbox, "Order 9", "Omer Katz", fnFile("Order9.txt", "Nine"))
        modHost.fnDeliver(Outlook.OlDefaultFolders.olFolderInbox, "Order 10", "Omer Katz")
        subSelect(Inbox, "Order 9", "Order 10")
        subFile(fnOpenFiling("btCyraNia"))

        For Each strSubject As String In {"Order 9", "Order 10"}
            Dim id As Integer = fnCardID("in letters", "subject", strSubject)
            Assert.True(File.Exists(fnLibFile(id & "RR.html")), strSubject)
            Assert.Contains(strSubject & " (IN_" & id & ")", fnSubjects(Outlook.OlDefaultFolders.olFolderInbox))
        Next
        ' The mails are filed as separate cards; only "Order 9" had an attachment, so only its
        ' card has an RRT1 file.
        Assert.Equal("Nine", File.ReadAllText(fnLibFile(fnCardID("in letters", "subject", "Order 9") & "RRT1.txt")))
    End Sub

    <Fact>
    Public Sub FilesAComposedMailAsAnOutgoingCardAndSendsItTagged()
        subOnForm(fx.frHost, Sub()
                                 fx.frHost.txtTo.Text = "omer@example.com; dana@example.com"
                                 fx.frHost.txtSubject.Text = "Delivery 11"
                             End Sub)
        Dim frIn As OutlookConnector.frIn = fnOpenFiling("btCompose")
        subOnForm(frIn, Sub() frIn.cmbWriter.Text = "Dana Levi")
        subFile(frIn)

        ' An outgoing card is found by reference rather than subject, and its tag is "OUT_" where
        ' incoming cards use "IN_".
        Dim id As Integer = fnCardID("out letters", "reference", "Delivery 11")
        Assert.Equal("0101", fnScalar(strDb, "SELECT writer FROM [out letters] WHERE id=@p0", id))
        ' The To line holds two addresses separated by ";", and each one becomes its own addressee
        ' row.
        Assert.Equal(2, CInt(fnScalar(strDb, "SELECT COUNT(*) FROM addressee WHERE LetterID=@p0", id)))
        Assert.True(File.Exists(fnLibFile(id & "R.html")))
        Assert.Contains("Delivery 11 (OUT_" & id & ")", fnSubjects(Outlook.OlDefaultFolders.olFolderSentMail))
    End Sub

    <Fact>
    Public Sub FilesAPostAsAnIncomingCard()
        modHost.fnDeliver(Outlook.OlDefaultFolders.olPublicFoldersAllPublicFolders, "Notice 12", "Omer Katz", fnFile("Notice12.txt", "Closed on Friday"))
        subSelect(PublicFolders, "Notice 12")
        subFile(fnOpenFiling("btCyraNia"))

        Dim id As Integer = fnCardID("in letters", "subject", "Notice 12")
        ' A post from the public folders is filed as an incoming card; CodeType 1 is what this
        ' test expects for it.
        Assert.Equal(1, CInt(fnScalar(strDb, "SELECT CodeType FROM [in letters] WHERE id=@p0", id)))
        Assert.Equal("Closed on Friday", File.ReadAllText(fnLibFile(id & "RRT1.txt")))
        Assert.Contains("Notice 12 (IN_" & id & ")", fnSubjects(Outlook.OlDefaultFolders.olPublicFoldersAllPublicFolders))
    End Sub

    <Fact>
    Public Sub LocatesTheCardFromTheSubjectTagAndAddsTheReplyToIt()
        Dim frFirst As OutlookConnector.frIn = fnDeliverAndOpen("Tender 13")
        subOnForm(frFirst, Sub() frFirst.txtFolder.Text = "General")
        subFile(frFirst)
        Dim id As Integer = fnCardID("in letters", "subject", "Tender 13")
        Dim strReply As String = "Re: Tender 13 (IN_" & id & ")"
        modHost.fnDeliver(Outlook.OlDefaultFolders.olFolderInbox, strReply, "Dana Levi", fnFile("Tender13.txt", "Our bid"))

        ' The reply opened in a read window: its tag names the card to add it to.
        subSelect(Inbox, strReply)
        Dim frIn As OutlookConnector.frIn = fnOpenFiling("btRead")
        subOnForm(frIn, Sub() frIn.TabControl1.SelectedTab = frIn.TabPage3)
        ' The card id is read from the tag "(IN_<id>)" in the reply's subject; btCardID then loads
        ' that card as incoming, under its original subject.
        Assert.Equal(id.ToString, frIn.txtCardID.Text)
        subOnForm(frIn, Sub() frIn.btCardID.PerformClick())
        Assert.True(frIn.opIn.Checked)
        Assert.Equal("Tender 13", frIn.lblInSubject.Text)
        ' "btAddToExistinCard" is the button's name exactly as spelled on the form.
        subFile(frIn, "btAddToExistinCard")

        ' The card had no attachments, so the reply's body becomes T1 and its attachment becomes
        ' T2.
        Assert.Contains(strReply, File.ReadAllText(fnLibFile(id & "RRT1.html")))
        Assert.Equal("Our bid", File.ReadAllText(fnLibFile(id & "RRT2.txt")))
        Assert.Equal("Re: Tender 13 (IN_" & id & ")", fnScalar(strDb, "SELECT VerDescription FROM tbDocVersions WHERE DocName=@p0", id & "RRT1.html"))
        ' The tag is in the subject already: it is not added twice.
        Assert.Contains(strReply, fnSubjects(Outlook.OlDefaultFolders.olFolderInbox))
    End Sub

    <Fact>
    Public Sub SendsAnAlertWithLinksToTheCardsFiles()
        Dim frIn As OutlookConnector.frIn = fnDeliverAndOpen("Invoice 14", fnFile("Invoice14.txt", "Total 40"))
        subClick(frIn, "btTasks")
        Dim frTasks As OutlookConnector.frTasks = fnWaitForForm(Of OutlookConnector.frTasks)()
        subOnForm(frTasks, Sub()
                               frTasks.lbUsers.SetSelected(frTasks.lbUsers.Items.IndexOf("Dana Levi"), True)
                               frTasks.btAdd.PerformClick()
                               frTasks.txtMessage.Text = "Please pay"
                           End Sub)
        subClick(frTasks, "btApplyTask")
        subWaitClosed(frTasks)
        ' The dialog opened again, and the text typed and applied again.
        subClick(frIn, "btTasks")
        frTasks = fnWaitForForm(Of OutlookConnector.frTasks)()
        subOnForm(frTasks, Sub() frTasks.txtMessage.Text = "Please pay")
        subClick(frTasks, "btApplyTask")
        ' The text was applied twice, and the check below counts "Please pay" by splitting the
        ' HTML body on it: one occurrence gives two pieces.
        subWaitClosed(frTasks)
        subFile(frIn)

        Dim id As Integer = fnCardID("in letters", "subject", "Invoice 14")
        Dim objAlert As Object = (From o As Object In New Outlook.Application().Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts).Items Where o.Subject = "Invoice 14 (IN_" & id & ")").Single
        Assert.Equal("dana@example.com", objAlert.To)
        Assert.Contains("Please pay<p>", objAlert.HTMLBody)
        Assert.Equal(1, Split(objAlert.HTMLBody, "Please pay").Length - 1)
        ' The alert links to the body file through an href to its full library path, and to each
        ' attachment under its original name.
        Assert.Contains("href='" & fx.strLib & "\" & id & "RR.html'", objAlert.HTMLBody)
        Assert.Contains(Path.Combine(fx.strLib, id & "RRT1.txt") & "'>Invoice14.txt</a>", objAlert.HTMLBody)
    End Sub

    <Fact>
    Public Sub FilesIntoTheFoldersChosenInTheFolderChooser()
        Dim frIn As OutlookConnector.frIn = fnDeliverAndOpen("Lease 15")
        subClick(frIn, "btFolder")
        Dim frFolders As OutlookConnector.frFolders = fnWaitForForm(Of OutlookConnector.frFolders)()
        subOnForm(frFolders, Sub()
                                 frFolders.lstCabinets.SelectedItem = "General"
                                 ' Nodes.Find with True searches all levels by node key; Single
                                 ' fails if no node or more than one node matches.
                                 frFolders.tvFolders.SelectedNode = frFolders.tvFolders.Nodes.Find("/ Contracts /", True).Single
                                 frFolders.btAddToMain.PerformClick()
                                 frFolders.tvFolders.SelectedNode = frFolders.tvFolders.Nodes.Find("/ Offers /", True).Single
                                 frFolders.btAddMore.PerformClick()
                             End Sub)
        subClick(frFolders, "btClose")
        subWaitClosed(frFolders)
        ' Only the folder chosen with btAddToMain is shown on the filing form; the one added with
        ' btAddMore is stored in tbDocFolders.
        Assert.Equal("General / Contracts", frIn.txtFolder.Text)
        subFile(frIn)

        Dim id As Integer = fnCardID("in letters", "subject", "Lease 15")
        Assert.Equal(fnScalar(strDb, "SELECT FileID FROM files WHERE FileName='General / Contracts'"), fnScalar(strDb, "SELECT FolderID FROM [in letters] WHERE id=@p0", id))
        Assert.Equal(fnScalar(strDb, "SELECT FileID FROM files WHERE FileName='General / Offers'"), fnScalar(strDb, "SELECT FolderID FROM tbDocFolders WHERE DocID=@p0 AND DocType=1", id))
    End Sub

    <Fact>
    Public Sub AddsTheChosenKeywordsToTheCard()
        Dim frIn As OutlookConnector.frIn = fnDeliverAndOpen("Tax 16")
        subOnForm(frIn, Sub()
                            frIn.TabControl1.SelectedTab = frIn.TabPage2
                            frIn.cmbKeyWordCategories.SelectedItem = "Tax"
                            frIn.lstKeywords.SetSelected(frIn.lstKeywords.Items.IndexOf("Invoice"), True)
                            frIn.btAdd.PerformClick()
                        End Sub)
        Assert.Equal({"Invoice"}, frIn.lstDocKeywords.Items.Cast(Of String).ToArray)
        subFile(frIn)

        Dim id As Integer = fnCardID("in letters", "subject", "Tax 16")
        Dim intKeyword As Integer = CInt(fnScalar(strDb, "SELECT DocKeywordID FROM tbDocKeywordList WHERE Keyword='Invoice'"))
        Assert.Equal(intKeyword, CInt(fnScalar(strDb, "SELECT DocKeywordID FROM tbDocKeywords WHERE DocID=@p0 AND DocType=1", id)))
        ' The keyword is also recorded in tbPersonalKeywords under the user name "admin".
        Assert.Equal("admin", fnScalar(strDb, "SELECT UserName FROM tbPersonalKeywords WHERE DocKeywordID=@p0", intKeyword))
    End Sub

    <Fact>
    Public Sub APostBeingWrittenIsNotFiledAsSentMail()
        subOnForm(fx.frHost, Sub()
                                 Dim objPost As Outlook.PostItem = objOutlook.CreateItem(Outlook.OlItemType.olPostItem)
                                 objPost.Subject = "Notice 18"
                                 objPost.Display()
                                 ' The post's compose window is displayed and its ribbon button
                                 ' clicked directly on the host form, with no host button in
                                 ' between.
                                 subClickRibbon(subLoadRibbon("RibbonInspectorCompose"))
                             End Sub)
        ' Neither a visible filing form nor an [out letters] card may follow from a post.
        Assert.False(fnOpenForms().OfType(Of OutlookConnector.frIn).Any(Function(f) f.Visible))
        Assert.Equal(0, CInt(fnScalar(strDb, "SELECT COUNT(*) FROM [out letters] WHERE reference='Notice 18'")))
    End Sub

    <Fact>
    Public Sub AComposedMailWithoutSubjectOrAddresseeIsNotFiled()
        ' The first round has an addressee but no subject; the second has the subject "Draft 17"
        ' but no addressee.
        For Each strTo As String In {"omer@example.com", ""}
            subOnForm(fx.frHost, Sub()
                                     fx.frHost.txtTo.Text = strTo
                                     fx.frHost.txtSubject.Text = If(strTo = "", "Draft 17", "")
                                 End Sub)
            subClick(fx.frHost, "btCompose")
            ' fnAnswerMessageBox returns the message box's text, so each round checks which of the
            ' two missing fields was reported.
            Assert.Equal(If(strTo = "", "Missing addressee", "Missing subject"), fnAnswerMessageBox())
        Next
        Assert.False(fnOpenForms().OfType(Of OutlookConnector.frIn).Any(Function(f) f.Visible))
        ' The draft was saved before the check, and nothing was filed or sent.
        Assert.Contains("Draft 17", fnSubjects(Outlook.OlDefaultFolders.olFolderDrafts))
        Assert.Equal(0, CInt(fnScalar(strDb, "SELECT COUNT(*) FROM [out letters] WHERE reference='Draft 17'")))
    End Sub

End Class
