Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' One CyraNia, started by the administrator on a database of its own, for the document libraries,
''' the preferences and the contacts of the Tools menu: Library 1's folder, three more libraries (one
''' used by a card, one by an attachment; the library screen reads them when first opened), a user,
''' and the Outlook stand-in's mailbox with a contacts folder of two vCards; all under one temporary
''' folder.
''' </summary>
Public Class LibraryFixture
    Implements IDisposable

    Public ReadOnly strDb As String
    ''' <summary>
    ''' A fresh folder per fixture: eight hex characters of a new GUID go into its name. Dispose
    ''' deletes this whole tree, including every folder that fnFolder makes below it.
    ''' </summary>
    Public ReadOnly strWork As String = Path.Combine(Path.GetTempPath(), "cyrania-lib-" & Guid.NewGuid.ToString("N").Substring(0, 8))
    Public ReadOnly strLib As String = Path.Combine(strWork, "lib1")
    ''' <summary>
    ''' The mail folder saved under OutlookFolder is strWork\Outlook. The import test expects the
    ''' picked contacts folder back as the relative path "Mailbox\Contacts\", with a trailing
    ''' backslash.
    ''' </summary>
    Public ReadOnly strContacts As String = Path.Combine(strWork, "Outlook", "Mailbox", "Contacts")
    ''' <summary>
    ''' Set once, at the end of the constructor. Every test opens its screens from this window, and
    ''' Dispose hands it to subClose.
    ''' </summary>
    Public ReadOnly frMain As Form
    Private ReadOnly t As Thread

    Public Sub New()
        ' Everything below goes into this database and the registry before fnStartCyraNia. The
        ' library screen reads the libraries when it is first opened, so these rows must already
        ' exist then.
        strDb = fnLinkNewDatabase()
        Directory.CreateDirectory(strLib)
        Directory.CreateDirectory(strContacts)
        ' Two cards: the first carries a name, organisation, email, a WORK and a CELL number; the
        ' second only a WORK number. The import test counts two rows and checks the first card's
        ' email and its CELL number.
        File.WriteAllText(Path.Combine(strContacts, "people.vcf"),
            "BEGIN:VCARD" & vbCrLf & "FN:Noa Levi" & vbCrLf & "ORG:Levi Ltd" & vbCrLf & "EMAIL:noa@example.org" & vbCrLf &
            "TEL;TYPE=WORK:03-1111111" & vbCrLf & "TEL;TYPE=CELL:052-2222222" & vbCrLf & "END:VCARD" & vbCrLf &
            "BEGIN:VCARD" & vbCrLf & "FN:Omer Tal" & vbCrLf & "TEL;TYPE=WORK:03-3333333" & vbCrLf & "END:VCARD" & vbCrLf)
        ' Lib1 points at strLib. DocLib_NewWithPermission expects this folder back both as Lib1's
        ' FullPath and as the SharedLibPath setting.
        subExec(strDb, "UPDATE DocLib SET DocumentPath=@p0 WHERE LibCode='Lib1'", strLib)
        ' One folder each for Lib7, Lib8 and Lib9, so each library row points at a folder that
        ' exists.
        For Each strName As String In {"archive", "spare", "attached"}
            Directory.CreateDirectory(Path.Combine(strWork, strName))
        Next
        ' Lib7 ("Archive") is referenced by the out-letter row below, so it counts as used. Lib8
        ' ("Spare") is referenced nowhere, so DocLib_DeleteOnlyUnused may delete it.
        subExec(strDb, "INSERT INTO DocLib(LibCode,LibDescription,DocumentPath) VALUES ('Lib7','Archive',@p0), ('Lib8','Spare',@p1)", Path.Combine(strWork, "archive"), Path.Combine(strWork, "spare"))
        subExec(strDb, "INSERT INTO [out letters](reference, LibCode, CodeType) VALUES ('kept', 'Lib7', 2)")
        ' Lib9 is referenced only from [in letters nail], the attachment case. The delete button
        ' must stay disabled for it as well.
        subExec(strDb, "INSERT INTO DocLib(LibCode,LibDescription,DocumentPath) VALUES ('Lib9','Attached',@p0)", Path.Combine(strWork, "attached"))
        subExec(strDb, "INSERT INTO [in letters nail](LibCode) VALUES ('Lib9')")
        ' The permission test picks this user from the users list by first and last name joined
        ' with a space.
        subExec(strDb, "INSERT INTO employees (ID,Fname,Lname,section,position,UserName,SecurityLevel) VALUES ('0001','Dana','Writer',1,-1,'dana',3)")
        SaveSetting("cyrania14", "Office", "OutlookFolder", Path.Combine(strWork, "Outlook"))
        ' Started last, so the program sees the rows, folders and setting made above.
        frMain = fnStartCyraNia(strDb, t)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The program's window goes first, then the whole temporary tree, including any folders
        ' the tests made.
        subClose(frMain, t)
        Directory.Delete(strWork, True)
    End Sub
End Class

Public Class LibraryTests
    Implements IClassFixture(Of LibraryFixture)

    Private ReadOnly fx As LibraryFixture

    ''' <summary>
    ''' xUnit makes a new instance of this class for each test while sharing one LibraryFixture, so
    ''' this runs before every test.
    ''' </summary>
    Public Sub New(ByVal fixture As LibraryFixture)
        fx = fixture
        ' What a failed test left open is closed first.
        For Each f As Form In fnOpenForms().Where(Function(x) x IsNot fx.frMain)
            ' Dispose is posted with BeginInvoke to the form's own thread, the thread a WinForms
            ' control must be used from. subWaitClosed then blocks until the form is gone.
            f.BeginInvoke(New MethodInvoker(AddressOf f.Dispose))
            subWaitClosed(f)
        Next
        ' Each test ends with Assert.Empty on strOtherMessages. Clearing it here keeps messages
        ' from an earlier test out of that check.
        strOtherMessages.Clear()
    End Sub

    ''' <summary>A new folder under the test's folder.</summary>
    Private Function fnFolder(ByVal strName As String) As String
        ' Under strWork, so the fixture's Dispose removes it. Directory.CreateDirectory does
        ' nothing if the folder is already there.
        Dim strFolder As String = Path.Combine(fx.strWork, strName)
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ''' <summary>
    ''' A new library with its folder (chosen in the folder dialog), a user's permission to it, and
    ''' on close the administrator's row and the first library's folder as SharedLibPath.
    ''' </summary>
    <Fact>
    Public Sub DocLib_NewWithPermission()
        ' The folder exists before the dialog is answered, so the answer points at a real path.
        Dim strFolder As String = fnFolder("contracts")
        Dim fr As CyraNia.frDocLib = fnOpen(Of CyraNia.frDocLib)(fx.frMain, "tsDocLibraries")
        subClick(fr, "btNew")
        Dim frNew As CyraNia.frNewDocLib = fnWaitForForm(Of CyraNia.frNewDocLib)()
        subOnForm(frNew, Sub() frNew.txtDescription.Text = "Contracts")
        subClick(frNew, "btBrowse")
        ' Answers the folder dialog that the Browse click opened; the chosen path becomes the new
        ' library's DocumentPath.
        subAnswerFolderDialog(strFolder)
        subClick(frNew, "OK_Button")
        subWaitClosed(frNew)
        ' The program chooses the new library's code, so the test finds it by its description and
        ' folder.
        Dim strCode As String = CStr(fnScalar(fx.strDb, "SELECT LibCode FROM DocLib WHERE LibDescription='Contracts' AND DocumentPath=@p0", strFolder))
        Assert.NotNull(strCode)
        ' Each library keeps its own entry beside the others.
        Assert.Equal(strFolder, CyraNia.objDocLibCollection(strCode).FullPath)
        Assert.Equal(fx.strLib, CyraNia.objDocLibCollection("Lib1").FullPath)

        subClick(fr, "btPermissions")
        Dim frPerm As CyraNia.frDocLibPermissions = fnWaitForForm(Of CyraNia.frDocLibPermissions)()
        ' Focus moves to the users list before its item is chosen, as a user's click would move
        ' it.
        subOnForm(frPerm, Sub()
                              frPerm.lstDocLib.SelectedItem = "Contracts"
                              frPerm.lstUsers.Focus()
                              frPerm.lstUsers.SelectedItem = "Dana Writer"
                          End Sub)
        subClick(frPerm, "btAdd")
        ' Waited for rather than asserted at once; the users list on the form is then polled for
        ' the name.
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM tbDocLibPermissions WHERE LibCode=@p0 AND UserID='0001'", strCode)
        subWaitUntil(Function() frPerm.lstPermissions.Items.Cast(Of String).Contains("Dana Writer"), "Dana Writer among the library's users")
        subClick(frPerm, "btClose")
        subWaitClosed(frPerm)

        subClick(fr, "btClose")
        subWaitClosed(fr)
        ' Only after the libraries screen closes does the administrator (ID 0000) get a row for
        ' the new library. Exactly one row is expected, so a duplicate would fail here.
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM tbDocLibPermissions WHERE LibCode=@p0 AND UserID='0000'", strCode)
        ' SharedLibPath is Lib1's folder, not the folder of the library just added.
        Assert.Equal(fx.strLib, GetSetting("cyrania14", "Locations", "SharedLibPath"))
        Assert.Empty(strOtherMessages)
    End Sub

    ''' <summary>A library that a card uses can't be deleted; an unused one can.</summary>
    <Fact>
    Public Sub DocLib_DeleteOnlyUnused()
        Dim fr As CyraNia.frDocLib = fnOpen(Of CyraNia.frDocLib)(fx.frMain, "tsDocLibraries")
        ' "Archive" is Lib7, which the out-letter row in the fixture uses, so Delete is disabled.
        subSelectRow(fr.dgDocLibs, "Archive")
        Assert.False(fr.btDelete.Enabled)
        ' A library that only attachments use is in use as well.
        subSelectRow(fr.dgDocLibs, "Attached")
        Assert.False(fr.btDelete.Enabled)
        subSelectRow(fr.dgDocLibs, "Spare")
        Assert.True(fr.btDelete.Enabled)
        ' Delete asks for confirmation, and "Yes" is answered.
        subClick(fr, "btDelete")
        fnAnswerMessageBox("Yes")
        subWaitRows(fx.strDb, 0, "SELECT COUNT(*) FROM DocLib WHERE LibCode='Lib8'")
        ' Lib7 is still there after Lib8 is removed, so only the selected row was deleted.
        Assert.Equal(1, fnCount(fx.strDb, "SELECT COUNT(*) FROM DocLib WHERE LibCode='Lib7'"))
        subClick(fr, "btClose")
        subWaitClosed(fr)
        Assert.Empty(strOtherMessages)
    End Sub

    ''' <summary>The administrator's preferences, saved to the shared employees row and the registry.</summary>
    <Fact>
    Public Sub Preferences_Saved()
        ' Nothing is asserted until the form closes, so the values are expected to be saved on
        ' close.
        Dim fr As CyraNia.frPreferences = fnOpen(Of CyraNia.frPreferences)(fx.frMain, "tsDefaults")
        subOnForm(fr, Sub()
                          fr.txtPeriod.Text = "6"
                          fr.txtSuffixOut.Text = "OUT"
                          fr.chkRefOut.Checked = True
                          fr.txtOrgName.Text = "Cyra Ltd"
                      End Sub)
        subClick(fr, "btClose")
        subWaitClosed(fr)
        Assert.Equal("6", fnScalar(fx.strDb, "SELECT Period FROM employees WHERE ID='0000'").ToString)
        Assert.Equal("OUT", fnScalar(fx.strDb, "SELECT SuffixOut FROM employees WHERE ID='0000'").ToString)
        ' The checked box is stored as -1, VB's integer value of True.
        Assert.Equal(-1, CInt(fnScalar(fx.strDb, "SELECT AutoRefOut FROM employees WHERE ID='0000'")))
        Assert.Equal("Cyra Ltd", fnScalar(fx.strDb, "SELECT OrgName FROM employees WHERE ID='0000'").ToString)
        Assert.Equal("6", GetSetting("cyrania14", "Defaults", "Period"))
        Assert.Equal("OUT", GetSetting("cyrania14", "Defaults", "SuffixOut"))
        ' The administrator's ID is written to the OutlookConnector key as well.
        Assert.Equal("0000", GetSetting("cyrania14", "OutlookConnector", "EmployeeID"))
        Assert.Empty(strOtherMessages)
    End Sub

    ''' <summary>A new contact with a phone and a mobile number, a new group and the contact as its member.</summary>
    <Fact>
    Public Sub Contacts_ContactAndGroup()
        Dim fr As CyraNia.frContacts = fnOpen(Of CyraNia.frContacts)(fx.frMain, "tsContacts")
        ' The contact's name comes from the input box that this click opens.
        subClick(fr, "btNewContact")
        subAnswerInputBox("Ruth Baker")
        subWaitUntil(Function() fr.lbContacts.SelectedItem.ToString = "Ruth Baker", "The new contact selected")
        subOnForm(fr, Sub()
                          fr.txtPhone.Text = "03-5551234"
                          fr.txtMobile.Text = "050-1234567"
                          fr.txtNote.Text = "Call after ten"
                          ' Focus goes back to the list after the fields are typed. The shown
                          ' contact's fields are only checked after this.
                          fr.lbContacts.Focus()
                      End Sub)
        ' fnCount is used here to read the new contact's ID as an integer, not a count.
        Dim intID As Integer = fnCount(fx.strDb, "SELECT ID FROM AddressBook WHERE [name]='Ruth Baker'")
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM AddressBook WHERE ID=@p0 AND telephone='03-5551234'", intID)
        ' The mobile number goes to the Phones table under the description 'mobile', keyed by the
        ' contact's ID. The phone and the note go to AddressBook.
        Assert.Equal("050-1234567", fnScalar(fx.strDb, "SELECT PhoneNumber FROM Phones WHERE ID=@p0 AND description='mobile'", intID))
        Assert.Equal("Call after ten", fnScalar(fx.strDb, "SELECT note FROM AddressBook WHERE ID=@p0", intID))

        ' The groups tab; the new group is then named through an input box, like the contact.
        subOnForm(fr, Sub() fr.TabControl.SelectedTab = fr.TabPage2)
        subClick(fr, "btNewGroup")
        subAnswerInputBox("Board")
        subWaitUntil(Function() fr.lbGroups.SelectedItem.ToString = "Board", "The new group selected")
        ' The list holds objects, so the item is found by its ToString text.
        subOnForm(fr, Sub() fr.lbContactsGroups.SelectedItem = fr.lbContactsGroups.Items.Cast(Of Object).First(Function(o) o.ToString = "Ruth Baker"))
        subClick(fr, "btAdd")
        ' Membership is checked by the group's name through the DistributionGroup join, since the
        ' group's ID is the program's choice.
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM GroupList INNER JOIN DistributionGroup ON DistributionGroup.GroupID=GroupList.GroupID WHERE [Distribution Group]='Board' AND AddressBookID=@p0", intID)
        subWaitUntil(Function() fr.lbGroupMembers.Items.Cast(Of Object).Any(Function(o) o.ToString = "Ruth Baker"), "The member listed")
        subClick(fr, "btClose")
        subWaitClosed(fr)
        Assert.Empty(strOtherMessages)
    End Sub

    ''' <summary>
    ''' An import after the group buttons saves the shown contact as itself: the contact whose ID is
    ''' the group's keeps its own fields.
    ''' </summary>
    <Fact>
    Public Sub Contacts_ImportAfterAGroupKeepsTheOtherContacts()
        ' IDENTITY_INSERT fixes the IDs at 900 and 901, and the group below also at 900. One
        ' contact's ID therefore equals the group's ID, the case the summary describes.
        subExec(fx.strDb, "SET IDENTITY_INSERT AddressBook ON INSERT INTO AddressBook(ID, [name], telephone, section, OutlookContact) VALUES (900, 'Alice Stone', '03-9000000', 1, '0'), (901, 'Ben Gold', '03-9010000', 1, '0') SET IDENTITY_INSERT AddressBook OFF")
        subExec(fx.strDb, "SET IDENTITY_INSERT DistributionGroup ON INSERT INTO DistributionGroup(GroupID, [Distribution Group], [section]) VALUES (900, 'Family', 1) SET IDENTITY_INSERT DistributionGroup OFF")
        Dim fr As CyraNia.frContacts = fnOpen(Of CyraNia.frContacts)(fx.frMain, "tsContacts")
        subOnForm(fr, Sub()
                          fr.TabControl.SelectedTab = fr.TabPage2
                          fr.lbGroups.SelectedItem = fr.lbGroups.Items.Cast(Of Object).First(Function(o) o.ToString = "Family")
                          ' The contact with ID 901 is made a member of group 900.
                          fr.lbContactsGroups.SelectedItem = fr.lbContactsGroups.Items.Cast(Of Object).First(Function(o) o.ToString = "Ben Gold")
                      End Sub)
        subClick(fr, "btAdd")
        subWaitUntil(Function() fr.lbGroupMembers.Items.Cast(Of Object).Any(Function(o) o.ToString = "Ben Gold"), "Ben added to the group")
        subOnForm(fr, Sub() fr.TabControl.SelectedTab = fr.TabPage3)
        subClick(fr, "btUpdateContacts")
        ' Back on the contacts tab with focus on the list, which saves the shown contact. That
        ' contact must not be the one whose ID equals the group's.
        subOnForm(fr, Sub()
                          fr.TabControl.SelectedTab = fr.TabPage1
                          fr.lbContacts.Focus()
                      End Sub)
        subClick(fr, "btClose")
        subWaitClosed(fr)
        ' Contact 900's name and phone, and contact 901's phone, are all expected unchanged after
        ' the import.
        Assert.Equal("Alice Stone", fnScalar(fx.strDb, "SELECT [name] FROM AddressBook WHERE ID=900"))
        Assert.Equal("03-9000000", fnScalar(fx.strDb, "SELECT telephone FROM AddressBook WHERE ID=900"))
        Assert.Equal("03-9010000", fnScalar(fx.strDb, "SELECT telephone FROM AddressBook WHERE ID=901"))
    End Sub

    ''' <summary>Outlook's contacts folder picked and imported, with the mobile numbers, then imported again.</summary>
    <Fact>
    Public Sub Contacts_ImportFromOutlook()
        Dim fr As CyraNia.frContacts = fnOpen(Of CyraNia.frContacts)(fx.frMain, "tsContacts")
        ' The third tab holds the mail-folder picker and the import button.
        subOnForm(fr, Sub() fr.TabControl.SelectedTab = fr.TabPage3)
        subClick(fr, "btOutlookContacts")
        subAnswerFolderDialog(fx.strContacts)
        ' The folder is stored relative to the OutlookFolder setting, both in the administrator's
        ' employees row and in the text box.
        subWaitUntil(Function() fnScalar(fx.strDb, "SELECT OutlookContacts FROM employees WHERE ID='0000'").ToString = "Mailbox\Contacts\", "The Outlook folder saved")
        subWaitUntil(Function() fr.txtOutlookContacts.Text = "Mailbox\Contacts\", "The Outlook folder shown")
        subClick(fr, "btUpdateContacts")
        ' Both cards are imported and tagged with that relative folder in OutlookContact.
        subWaitRows(fx.strDb, 2, "SELECT COUNT(*) FROM AddressBook WHERE OutlookContact='Mailbox\Contacts\'")
        Assert.Equal("noa@example.org", fnScalar(fx.strDb, "SELECT email FROM AddressBook WHERE [name]='Noa Levi'"))
        Assert.Equal("052-2222222", fnScalar(fx.strDb, "SELECT PhoneNumber FROM Phones INNER JOIN AddressBook ON AddressBook.ID=Phones.ID WHERE [name]='Noa Levi'"))
        ' The contacts list is refreshed with the imported names.
        subWaitUntil(Function() fr.lbContacts.Items.Cast(Of Object).Any(Function(o) o.ToString = "Omer Tal"), "The imported contacts listed")

        ' Imported again, a contact stays the member of its group.
        Dim intNoa As Integer = fnCount(fx.strDb, "SELECT ID FROM AddressBook WHERE [name]='Noa Levi'")
        subExec(fx.strDb, "INSERT INTO DistributionGroup([Distribution Group],[section]) VALUES ('Suppliers', 1)")
        ' The first imported contact is put into a new group before the second import.
        subExec(fx.strDb, "INSERT INTO GroupList(GroupID, AddressBookID) SELECT GroupID, @p0 FROM DistributionGroup WHERE [Distribution Group]='Suppliers'", intNoa)
        subClick(fr, "btUpdateContacts")
        ' The second import gives that contact a new row: its old ID disappears.
        subWaitRows(fx.strDb, 0, "SELECT COUNT(*) FROM AddressBook WHERE ID=@p0", intNoa)
        ' There are still two rows for the folder, so the import replaced them rather than adding
        ' to them.
        Assert.Equal(2, fnCount(fx.strDb, "SELECT COUNT(*) FROM AddressBook WHERE OutlookContact='Mailbox\Contacts\'"))
        ' The group membership follows the contact to its new row.
        Assert.Equal("Noa Levi", fnScalar(fx.strDb, "SELECT [name] FROM AddressBook INNER JOIN GroupList ON AddressBook.ID=GroupList.AddressBookID INNER JOIN DistributionGroup ON DistributionGroup.GroupID=GroupList.GroupID WHERE [Distribution Group]='Suppliers'"))
        subClick(fr, "btClose")
        subWaitClosed(fr)
        Assert.Empty(strOtherMessages)
    End Sub

End Class
