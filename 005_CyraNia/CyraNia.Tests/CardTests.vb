Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports CyraNia
Imports Xunit

''' <summary>
''' One CyraNia, started from the main window as the administrator, on a database that holds what a
''' workgroup's cards need, made as the administration screens make it: two libraries with their
''' folders, the administrator and a writer in Workgroup 1, two folders of the first cabinet shared
''' with it, two contacts in a group, the preferences of an automatic out-letter reference with the
''' suffix "Fin", and the settings that show the "More" and cost-data panels.
''' </summary>
Public Class CardFixture
    Implements IDisposable

    ''' <summary>
    ''' The name of the linked database. It is used for every direct query and for starting the
    ''' program.
    ''' </summary>
    Public ReadOnly strDb As String
    ''' <summary>
    ''' The full GUID in the folder name gives each fixture its own temporary tree. Library 1's
    ''' DocumentPath is pointed here, and the tests write card documents here as ID plus suffix,
    ''' such as "12R.pdf".
    ''' </summary>
    Public ReadOnly strLib1 As String = Path.Combine(Path.GetTempPath(), "cyrania-cards-" & Guid.NewGuid.ToString("N"), "Lib1")
    ''' <summary>
    ''' A sibling of Library 1 in the same GUID folder. It becomes Library 2's path, the target of
    ''' the library move.
    ''' </summary>
    Public ReadOnly strLib2 As String = Path.Combine(Path.GetDirectoryName(strLib1), "Lib2")
    ''' <summary>
    ''' The one main window, started at the end of the constructor. Every card form is opened
    ''' through its menu items, and being ReadOnly, no test can replace it.
    ''' </summary>
    Public ReadOnly frMain As frCyraNiaMain
    ''' <summary>
    ''' The program's thread, which fnStartCyraNia's second argument receives. Dispose hands it to
    ''' subClose with the main window.
    ''' </summary>
    Private ReadOnly t As Thread

    ''' <summary>
    ''' All rows and settings are written before fnStartCyraNia, so the program finds them when it
    ''' starts.
    ''' </summary>
    Public Sub New()
        strDb = fnLinkNewDatabase()
        ' The folders exist before their paths are stored in DocLib.
        Directory.CreateDirectory(strLib1)
        Directory.CreateDirectory(strLib2)
        subExec(strDb, "UPDATE DocLib SET DocumentPath=@p0 WHERE LibCode='Lib1'", strLib1)
        ' A second library row whose description "Library 2" is the text the move test picks in a
        ' card's library box.
        subExec(strDb, "INSERT INTO DocLib (LibCode,LibDescription,DocumentPath) VALUES ('Lib2','Library 2',@p0)", strLib2)
        ' Gives employee '0000' access to Library 2. Without this row the move target may not be
        ' offered.
        subExec(strDb, "INSERT INTO tbDocLibPermissions (LibCode,UserID) VALUES ('Lib2','0000')")
        ' Puts '0000' in workgroup 1 with the automatic out-letter reference on (-1) and suffix
        ' "Fin". For card 12 this is what yields "General / Contracts / 12 / Fin" in the folder
        ' test.
        subExec(strDb, "UPDATE employees SET section=1, AutoRefOut=-1, SuffixOut='Fin' WHERE ID='0000'")
        ' A second employee, '0001', in the same workgroup. The saved new out letter expects this
        ' ID as its writer.
        subExec(strDb, "INSERT INTO employees (ID,Fname,Lname,section,position,SecurityLevel,UserName,PW,Email) VALUES ('0001','Dana','Writer',1,-1,3,'dana','','dana@example.org')")
        ' Each folder is inserted first, and then its FileID is looked up by name to share it with
        ' workgroup 1. A duplicate name would share every match.
        For Each strFolder As String In {"General / Letters", "General / Contracts"}
            subExec(strDb, "INSERT INTO files (FileName,FileDescription,FileCategoryID,SectionID,Active) VALUES (@p0,'','General',1,-1)", strFolder)
            subExec(strDb, "INSERT INTO tbSharedFolders (SectionID,FileID,PermissionType) SELECT 1,FileID,-1 FROM files WHERE FileName=@p0", strFolder)
        Next
        ' Two contacts of workgroup 1. The group added below takes both.
        subExec(strDb, "INSERT INTO AddressBook ([name],email,FullAddress,section) VALUES ('Alice Buyer','alice@example.org','1 High Road',1)")
        subExec(strDb, "INSERT INTO AddressBook ([name],email,FullAddress,section) VALUES ('Bob Seller','bob@example.org','2 Low Road',1)")
        subExec(strDb, "INSERT INTO DistributionGroup ([Distribution Group],section) VALUES ('Suppliers',1)")
        ' Links every AddressBook row to GroupID 1. It runs after both contacts exist, so adding
        ' the group gives two addressees.
        subExec(strDb, "INSERT INTO GroupList (GroupID,AddressBookID) SELECT 1,ID FROM AddressBook")
        ' -1 is stored as true under Titlebar. These two settings let the cost-data panel and the
        ' More panel open beside the cards.
        SaveSetting("cyrania14", "Titlebar", "talvenor", "-1")
        SaveSetting("cyrania14", "Titlebar", "frMore", "-1")
        ' Started last, so the program reads everything above.
        frMain = fnStartCyraNia(strDb, t)
    End Sub

    ''' <summary>
    ''' Ends the program first, then removes the two panel settings so later fixtures start without
    ''' them.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        subClose(frMain, t)
        DeleteSetting("cyrania14", "Titlebar", "talvenor")
        DeleteSetting("cyrania14", "Titlebar", "frMore")
    End Sub
End Class

''' <summary>The card jobs: new cards of the three types and what is done on an open card.</summary>
Public Class CardTests
    Implements IClassFixture(Of CardFixture)

    Private ReadOnly fx As CardFixture

    Public Sub New(ByVal fixture As CardFixture)
        fx = fixture
    End Sub

    ''' <summary>Opens a card form through the main window's New Document menu item.</summary>
    Private Function fnOpen(Of T As Form)(ByVal strMenuItem As String) As T
        ' Clicks the menu item on the main window and returns the first open form of type T that
        ' fnWaitForForm finds.
        subClick(fx.frMain, strMenuItem)
        Return fnWaitForForm(Of T)()
    End Function

    ''' <summary>Enters the subject box of a new card (which creates the card), types the subject, returns the ID.</summary>
    Private Function fnNewCard(ByVal f As Form, ByVal strSubject As String) As Integer
        ' Filled inside the closure, which runs on the form's thread, and read after subOnForm
        ' returns.
        Dim strID As String = Nothing
        subOnForm(f, Sub()
                         ' Entering the subject box is what creates the card, so its ID box is
                         ' read only after focus and text are set.
                         fnControl(f, "txtSubject").Focus()
                         fnControl(f, "txtSubject").Text = strSubject
                         strID = fnControl(f, "txtID").Text
                     End Sub)
        ' CInt throws if the ID box is still empty. A card that was not created therefore fails
        ' here, not later.
        Return CInt(strID)
    End Function

    ''' <summary>A new out letter with this subject, from the main window.</summary>
    Private Function fnNewOutLetter(ByVal strSubject As String, ByRef intID As Integer) As frOutletter
        Dim f As frOutletter = fnOpen(Of frOutletter)("btOutLetter")
        ' intID is ByRef so the caller gets both the form and the new card's ID.
        intID = fnNewCard(f, strSubject)
        Return f
    End Function

    ''' <summary>Clicks a button of the form and waits for the form it opens.</summary>
    Private Function fnClickFor(Of T As Form)(ByVal f As Form, ByVal strButton As String) As T
        subClick(f, strButton)
        Return fnWaitForForm(Of T)()
    End Function

    ''' <summary>Types a card's ID into the ID box and leaves it, which loads the card.</summary>
    Private Sub subShowCard(ByVal f As Form, ByVal intID As Integer)
        subOnForm(f, Sub()
                         ' Focus goes into the ID box, the ID is typed, and focus moves to Close.
                         ' Leaving the box is what loads the card; without the last Focus nothing
                         ' loads.
                         fnControl(f, "txtID").Focus()
                         fnControl(f, "txtID").Text = CStr(intID)
                         fnControl(f, "btClose").Focus()
                     End Sub)
    End Sub

    ''' <summary>Raises an event that the window system raises for the user (a form left, a list item picked).</summary>
    Private Sub subRaise(ByVal f As Form, ByVal c As Control, ByVal strMethod As String)
        ' Reflection with NonPublic and Instance reaches the control's protected On... method,
        ' which is called with EventArgs.Empty. A misspelt name makes GetMethod return Nothing and
        ' the call fail.
        subOnForm(f, Sub() c.GetType.GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty}))
    End Sub

    Private Sub subCloseCard(ByVal f As Form)
        ' Close saves the card; waiting for it to close keeps the next query from running too
        ' early.
        subClick(f, "btClose")
        subWaitClosed(f)
    End Sub

    ''' <summary>
    ''' A new out letter with a main document and one version in Library 1, as an import leaves them,
    ''' shown again by its ID.
    ''' </summary>
    Private Function fnOutLetterWithDocuments(ByVal strSubject As String, ByRef intID As Integer) As frOutletter
        Dim f As frOutletter = fnNewOutLetter(strSubject, intID)
        ' The main document ("R") and a version ("RT1") are written into Library 1 with matching
        ' tbDocVersions rows. The card is then shown again so it sees them.
        File.WriteAllText(Path.Combine(fx.strLib1, intID & "R.pdf"), "%PDF-1.4")
        File.WriteAllText(Path.Combine(fx.strLib1, intID & "RT1.txt"), "notes")
        subExec(fx.strDb, "INSERT INTO tbDocVersions (DocName,VerDescription,UserName) VALUES (@p0,'Main','Dana Writer')", intID & "R.pdf")
        subExec(fx.strDb, "INSERT INTO tbDocVersions (DocName,VerDescription,UserName) VALUES (@p0,'Notes','Dana Writer')", intID & "RT1.txt")
        subShowCard(f, intID)
        Return f
    End Function

    Private Function fnRow(ByVal strSql As String, ByVal intID As Integer) As String
        ' Queries join their columns with +. Under SQL Server's default, a NULL column makes the
        ' whole row NULL, so every joined column here must hold a value, even an empty one.
        Return CStr(fnScalar(fx.strDb, strSql, intID))
    End Function

    <Fact>
    Public Sub ANewOutLetterIsCreatedOnEntryAndSaved()
        Dim intID As Integer
        Dim f As frOutletter = fnNewOutLetter("Offer for the new roof", intID)
        ' The note is typed after the card exists. Closing the card must save it.
        subOnForm(f, Sub() f.txtNote.Text = "By Friday")
        subCloseCard(f)

        ' The expected row is pipe-joined. For card 12 the folder part reads "General / General /
        ' 12".
        Assert.Equal("Offer for the new roof|0001|General / General|General / General / " & intID & "|Lib1|By Friday|Administrator",
            fnRow("SELECT reference+'|'+writer+'|'+project+'|'+[file]+'|'+LibCode+'|'+comments+'|'+CreatedBy FROM [out letters] WHERE id=@p0", intID))
    End Sub

    <Fact>
    Public Sub ANewInLetterIsSavedAndSentToAUser()
        Dim f As frInLetter = fnOpen(Of frInLetter)("tsInLetter")
        ' The sender is typed before the card is created, so it is stored with the new card.
        subOnForm(f, Sub() f.cmbWriter.Text = "City Council")
        Dim intID As Integer = fnNewCard(f, "Permit for the extension")
        subOnForm(f, Sub() f.lbUsers.SelectedItem = "Dana Writer")
        subClick(f, "btAddToSendTo")
        ' The user is only listed for sending until btSendTo. The dated [send to] row is checked
        ' after closing.
        subOnForm(f, Sub() Assert.Equal(1, f.dgSendTo.Rows.Count))
        subClick(f, "btSendTo")
        subCloseCard(f)

        Assert.Equal("City Council|Permit for the extension|Pending",
            fnRow("SELECT writer+'|'+subject+'|'+[care of] FROM [in letters] WHERE id=@p0", intID))
        Assert.Equal("0001", fnRow("SELECT [send to] FROM [send to] WHERE [id letter]=@p0 AND [date] IS NOT NULL", intID))
    End Sub

    <Fact>
    Public Sub AnInternalDocumentKeepsItsCostData()
        Dim f As frInternalDoc = fnOpen(Of frInternalDoc)("btInternalDoc")
        ' The cost-data panel opens on its own beside an internal document, because of the
        ' fixture's setting.
        Dim tal As frTALVENOR = fnWaitForForm(Of frTALVENOR)()
        Dim intID As Integer = fnNewCard(f, "Server maintenance")
        subOnForm(tal, Sub() Assert.Equal(CStr(intID), tal.txtCardID.Text))

        ' A supplier added to the catalogue as a new row of its grid
        Dim cat As frHUCAparameters = fnClickFor(Of frHUCAparameters)(tal, "btCataloge")
        ' Posted to the catalogue's thread without waiting. The edit goes into the new row's third
        ' cell, index 2, and EndEdit commits it as a new supplier.
        cat.BeginInvoke(New MethodInvoker(Sub()
                                              cat.dgView.CurrentCell = cat.dgView.Rows(cat.dgView.NewRowIndex).Cells(2)
                                              cat.dgView.BeginEdit(True)
                                              cat.dgView.EditingControl.Text = "Acme"
                                              cat.dgView.EndEdit()
                                          End Sub))
        subClick(cat, "btClose")
        subWaitClosed(cat)

        subOnForm(tal, Sub()
                           tal.cmbSupplier.SelectedItem = "Acme"
                           ' Moving focus from the sum box to the next box raises the sum's leave
                           ' handling. OnDeactivate is then raised so the panel stores its data.
                           tal.txtInvoiceSum.Focus()
                           tal.txtInvoiceSum.Text = "1234.5"
                           tal.txtMaintennance.Focus()
                       End Sub)
        subRaise(tal, tal, "OnDeactivate")
        ' The panel follows the card shown: a new card has no cost data, and the first one's come back
        subClick(f, "btNew")
        Dim intSecond As Integer = fnNewCard(f, "Second contract")
        ' An empty supplier shows that the panel now follows the second card and no longer the
        ' first.
        subOnForm(tal, Sub() Assert.Equal("", tal.cmbSupplier.Text))
        ' An invoice sum of millions is shown and stored to the cent.
        subOnForm(tal, Sub()
                           tal.txtInvoiceSum.Focus()
                           tal.txtInvoiceSum.Text = "1234567.89"
                           tal.txtMaintennance.Focus()
                       End Sub)
        subRaise(tal, tal, "OnDeactivate")
        ' The shown text carries group separators, while the CAST of the stored value has none.
        ' Both must agree to the cent.
        subOnForm(tal, Sub() Assert.Equal("1,234,567.89", tal.txtInvoiceSum.Text))
        Assert.Equal("1234567.89", fnRow("SELECT CAST(intInvoiceSum AS nvarchar(20)) FROM [out letters nail] WHERE id=@p0", intSecond))
        ' Showing the first card by ID again must bring back its supplier in the panel.
        subShowCard(f, intID)
        subOnForm(tal, Sub() Assert.Equal("Acme", tal.cmbSupplier.Text))
        subCloseCard(f)

        ' The supplier is stored as a tbHU ID, so the join gives back its description next to the
        ' sum.
        Assert.Equal("Acme|1234.5", fnRow("SELECT h.Description+'|'+CAST(n.intInvoiceSum AS nvarchar(20)) FROM [out letters nail] n INNER JOIN tbHU h ON h.ID=n.intSupplier WHERE n.id=@p0", intID))
        Assert.Equal("Server maintenance", fnRow("SELECT reference FROM [out letters nail] WHERE id=@p0", intID))
    End Sub

    <Fact>
    Public Sub TheCatalogueStoresEachSupplierTypedOnce()
        Dim f As frInternalDoc = fnOpen(Of frInternalDoc)("btInternalDoc")
        Dim tal As frTALVENOR = fnWaitForForm(Of frTALVENOR)()
        fnNewCard(f, "Office supplies")
        Dim cat As frHUCAparameters = fnClickFor(Of frHUCAparameters)(tal, "btCataloge")
        ' Each name typed into the new row is stored active, and listed once; a duplicate is refused.
        Dim strNames() As String = {"Steel Works", "Iron Mill", "Copper Co"}
        For Each strName As String In strNames
            ' Each name goes through the grid's new row. Its single active Type 1 row is awaited
            ' before the next name is typed.
            subNewRow(cat.dgView, strName, 2)
            subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM tbHU WHERE Type=1 AND Active=-1 AND Description=@p0", strName)
        Next
        ' Typing a stored name again raises a message box. Its text is answered and checked as it
        ' stands.
        subNewRow(cat.dgView, "Iron Mill", 2)
        Assert.Equal("תיאור זה כבר קיים", fnAnswerMessageBox())
        Dim strListed() As String = Nothing
        subWaitUntil(Function()
                         ' The placeholder new row is left out, so the grid's count can be
                         ' compared with all Type 1 rows. Rows from other tests count too.
                         strListed = cat.dgView.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) Convert.ToString(r.Cells(2).Value)).ToArray()
                         Return strListed.Length = fnCount(fx.strDb, "SELECT COUNT(*) FROM tbHU WHERE Type=1")
                     End Function, "The catalogue's list")
        ' Each typed name appears exactly once, so the refused duplicate added no row.
        Assert.All(strNames, Sub(strName) Assert.Single(strListed, strName))
        subClick(cat, "btClose")
        subWaitClosed(cat)
        subCloseCard(f)
    End Sub

    <Fact>
    Public Sub TheCostDataPanelOpensBesideEachInternalDocument()
        ' Two rounds show that a second internal document opens a fresh panel after the first one
        ' closed with its card.
        For Each strSubject As String In {"Heating", "Lighting"}
            Dim f As frInternalDoc = fnOpen(Of frInternalDoc)("btInternalDoc")
            Dim tal As frTALVENOR = fnWaitForForm(Of frTALVENOR)()
            Dim intID As Integer = fnNewCard(f, strSubject)
            subOnForm(tal, Sub() Assert.Equal(CStr(intID), tal.txtCardID.Text))
            ' The panel closes with its card, and the next card opens its own.
            subCloseCard(f)
            subWaitClosed(tal)
        Next
    End Sub

    <Fact>
    Public Sub ACardOpensByItsIDWithItsDocumentPanel()
        Dim intID As Integer
        Dim f As frOutletter = fnNewOutLetter("Quote for windows", intID)
        subCloseCard(f)
        ' The document is written only after the card closed. On reopening, the card must find it
        ' by its ID name.
        File.WriteAllText(Path.Combine(fx.strLib1, intID & "R.pdf"), "%PDF-1.4")

        f = fnOpen(Of frOutletter)("btOutLetter")
        subShowCard(f, intID)
        subOnForm(f, Sub()
                         Assert.Equal("Quote for windows", f.txtSubject.Text)
                         Assert.Equal("Dana Writer", f.cmbWriter.Text)
                         ' Green permission panel and an enabled open button follow from the
                         ' document file found in Library 1.
                         Assert.Equal(modPublic.dpColorGreen, f.PanelPermission.BackColor)
                         Assert.True(f.btOpenDoc.Enabled)
                     End Sub)
        subCloseCard(f)
    End Sub

    <Fact>
    Public Sub FoldersOfAnOutLetterGiveItsAutomaticReference()
        Dim intID As Integer
        Dim f As frOutletter = fnNewOutLetter("Roof repairs", intID)
        Dim fs As frFoldersSelect = fnClickFor(Of frFoldersSelect)(f, "btFolders")
        Dim subSelect = Sub(strPath As String)
                            ' First throws if no child of the first root node has this FullPath,
                            ' so a missing shared folder fails here.
                            subOnForm(fs, Sub() fs.tvFolders.SelectedNode = fs.tvFolders.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.FullPath = strPath))
                        End Sub
        subSelect("General / Contracts")
        ' The first folder is added as the main one, and the second only as an extra folder.
        subClick(fs, "btAddToMain")
        subSelect("General / Letters")
        subClick(fs, "btAddMore")
        subClick(fs, "btClose")
        subWaitClosed(fs)

        ' The main folder gives project and the automatic reference; for card 12 that is "General
        ' / Contracts / 12 / Fin". The extra folder is kept in tbDocFolders with DocType 2.
        Assert.Equal("General / Contracts|General / Contracts / " & intID & " / Fin",
            fnRow("SELECT project+'|'+[file] FROM [out letters] WHERE id=@p0", intID))
        Assert.Equal("General / Letters", fnRow("SELECT f.FileName FROM tbDocFolders d INNER JOIN files f ON f.FileID=d.FolderID WHERE d.DocType=2 AND d.DocID=@p0", intID))
        subCloseCard(f)
    End Sub

    <Fact>
    Public Sub FoldersOfAnInternalDocumentWithoutAutomaticReferenceLeaveItEmpty()
        Dim f As frInternalDoc = fnOpen(Of frInternalDoc)("btInternalDoc")
        Dim intID As Integer = fnNewCard(f, "Budget")
        Dim fs As frFoldersSelect = fnClickFor(Of frFoldersSelect)(f, "btFolders")
        subOnForm(fs, Sub() fs.tvFolders.SelectedNode = fs.tvFolders.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.FullPath = "General / Contracts"))
        subClick(fs, "btAddToMain")
        subClick(fs, "btClose")
        subWaitClosed(fs)

        ' Without the automatic reference the [file] column is an empty string, not NULL.
        ' Otherwise the joined row would not end in "|".
        Assert.Equal("General / Contracts|", fnRow("SELECT project+'|'+[file] FROM [out letters nail] WHERE id=@p0", intID))
        subCloseCard(f)
    End Sub

    <Fact>
    Public Sub AnOutLetterGetsAddresseesFromContactsAGroupAndANewOne()
        Dim intID As Integer
        Dim f As frOutletter = fnNewOutLetter("Invitation", intID)
        subOnForm(f, Sub()
                         f.TabControl.SelectedTab = f.TabPage3
                         ' FindStringExact returns the contact's index, or -1 if the name is not
                         ' listed.
                         f.lbContacts.SelectedIndex = f.lbContacts.FindStringExact("Alice Buyer")
                     End Sub)
        subClick(f, "btAddToAddressee")
        subOnForm(f, Sub()
                         f.TabControl.SelectedTab = f.TabPage4
                         f.lbGroups.SelectedIndex = 0
                     End Sub)
        ' The group adds both contacts, so the first contact is added a second time. Duplicates
        ' are kept.
        subClick(f, "btAddGroupToAddress")
        subOnForm(f, Sub() f.TabControl.SelectedTab = f.TabPage1)
        Dim a As frAddAddresse = fnClickFor(Of frAddAddresse)(f, "btAddNewAddresse")
        subOnForm(a, Sub()
                         a.txtAddressee.Text = "Carpenters Guild"
                         a.txtEmail.Text = "guild@example.org"
                     End Sub)
        subClick(a, "btAdd")
        subClick(a, "btClose")
        subWaitClosed(a)

        Dim lstNames As New List(Of String)
        ' Rows are ordered by id, that is in the order they were added: single contact, group
        ' members, new addressee.
        Using conn As New SqlConnection(fnConnectionString(fx.strDb))
            conn.Open()
            Dim cmd As New SqlCommand("SELECT addressee FROM addressee WHERE LetterID=@p0 ORDER BY id", conn)
            cmd.Parameters.AddWithValue("@p0", intID)
            Dim r As SqlDataReader = cmd.ExecuteReader()
            While r.Read
                lstNames.Add(r.GetString(0))
            End While
        End Using
        Assert.Equal({"Alice Buyer", "Alice Buyer", "Bob Seller", "Carpenters Guild"}, lstNames)
        ' The card's list must show the same four entries as the table.
        subOnForm(f, Sub() Assert.Equal(4, f.lbAddressees.Items.Count))
        subCloseCard(f)
    End Sub

    <Fact>
    Public Sub AnAddresseeTakenFromTheContactsIsRemovedAgain()
        ' Rows of other letters under the contacts' own IDs.
        subExec(fx.strDb, "INSERT INTO addressee(LetterID, addressee) SELECT 0, [name] FROM AddressBook")
        Dim intID As Integer
        Dim f As frOutletter = fnNewOutLetter("Reminder", intID)
        subOnForm(f, Sub()
                         ' The addressee-list box is ticked before the contact is added.
                         f.chkAddresseeList.Checked = True
                         f.TabControl.SelectedTab = f.TabPage3
                         f.lbContacts.SelectedIndex = f.lbContacts.FindStringExact("Alice Buyer")
                     End Sub)
        subClick(f, "btAddToAddressee")
        ' Selecting the only entry and removing it must empty both the list and this letter's
        ' table rows.
        subOnForm(f, Sub() f.lbAddressees.SelectedIndex = 0)
        subClick(f, "btRemoveAddressee")
        subOnForm(f, Sub() Assert.Equal(0, f.lbAddressees.Items.Count))
        Assert.Equal(0, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM addressee WHERE LetterID=@p0 AND addressee='Alice Buyer'", intID)))
        subCloseCard(f)
    End Sub

    <Fact>
    Public Sub AWriterChosenByTheKeyboardIsKeptOnTheNewCard()
        Dim f As frOutletter = fnOpen(Of frOutletter)("btOutLetter")
        subOnForm(f, Sub()
                         ' The writer is picked before the subject box creates the card. Creating
                         ' the card must keep that choice rather than reset it.
                         f.cmbWriter.Focus()
                         f.cmbWriter.SelectedItem = "Dana Writer"
                     End Sub)
        Dim intID As Integer = fnNewCard(f, "Chosen by the keyboard")
        subOnForm(f, Sub() Assert.Equal("Dana Writer", f.cmbWriter.Text))
        subCloseCard(f)
        Assert.Equal("Chosen by the keyboard", fnRow("SELECT reference FROM [out letters] WHERE id=@p0", intID))
    End Sub

    <Fact>
    Public Sub TheMoreFieldsAreSavedWithTheCard()
        Dim intID As Integer
        Dim f As frOutletter = fnNewOutLetter("Lease", intID)
        Dim m As frMore = fnClickFor(Of frMore)(f, "btMore")
        subOnForm(m, Sub()
                         m.txtBox1.Text = "Book 17"
                         m.txtBox3.Text = "Shelf B"
                     End Sub)
        ' btUpdate stores the More fields. For this card the reference gains a new line "# | Book
        ' 17 | Shelf B | #", with the empty second box left out.
        subClick(m, "btUpdate")
        subOnForm(m, Sub() Assert.Equal("Book 17", m.txtBox1.Text))

        Assert.Equal("Book 17|Shelf B|Lease" & vbCrLf & "# | Book 17 | Shelf B | #",
            fnRow("SELECT TXT_1+'|'+TXT_3+'|'+reference FROM [out letters] WHERE id=@p0", intID))
        ' The card window moves with the panel open after New has emptied the ID.
        subOnForm(f, Sub()
                         ' New empties the ID, and then the card window moves while the More panel
                         ' is still open. Closing afterwards must still work.
                         f.btNew.PerformClick()
                         f.Left += 8
                     End Sub)
        subCloseCard(f)
    End Sub

    <Fact>
    Public Sub TheDocumentsOfACardMoveToAnotherLibrary()
        Dim intID As Integer
        Dim f As frOutletter = fnOutLetterWithDocuments("Survey", intID)
        subOnForm(f, Sub()
                         ' Setting SelectedItem in code does not raise SelectionChangeCommitted in
                         ' Windows Forms, so it is raised by reflection next.
                         f.cmbDocLib.Focus()
                         f.cmbDocLib.SelectedItem = "Library 2"
                     End Sub)
        subRaise(f, f.cmbDocLib, "OnSelectionChangeCommitted")
        subCloseCard(f)

        ' Both the main file and its version must move. "R*" matches both names, which are sorted
        ' for comparison.
        Assert.Equal({intID & "R.pdf", intID & "RT1.txt"}, Directory.GetFiles(fx.strLib2, intID & "R*").Select(AddressOf Path.GetFileName).OrderBy(Function(s) s))
        Assert.Empty(Directory.GetFiles(fx.strLib1, intID & "R*"))
        Assert.Equal("Lib2", fnRow("SELECT LibCode FROM [out letters] WHERE id=@p0", intID))
    End Sub

    <Fact>
    Public Sub TheDocumentsOfACardAreDeleted()
        Dim intID As Integer
        Dim f As frOutletter = fnOutLetterWithDocuments("Draft", intID)
        subClick(f, "btDelete")
        ' The delete asks first, and "Yes" is answered.
        fnAnswerMessageBox("Yes")
        ' The permission panel turns transparent once the card has no documents.
        subWaitUntil(Function() f.PanelPermission.BackColor = Color.Transparent, "The card's document panel without documents")

        Assert.Empty(Directory.GetFiles(fx.strLib1, intID & "R*"))
        Assert.Equal(0, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM tbDocVersions WHERE DocName LIKE @p0", intID & "R%")))
        ' One trace row with action 7 is written for the card, not one per file.
        Assert.Equal(1, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=7 AND intCardID=@p0", intID)))
        subCloseCard(f)
    End Sub

    <Fact>
    Public Sub ACardIsDuplicatedWithItsDocuments()
        Dim intID As Integer
        Dim f As frOutletter = fnOutLetterWithDocuments("Contract draft", intID)
        Dim d As frDocVersions = fnClickFor(Of frDocVersions)(f, "btRevisions")
        ' Open with no version chosen opens nothing.
        subOnForm(d, Sub()
                         ' With no version chosen, Open must do nothing and leave the form usable
                         ' for the duplicate below.
                         d.dgDocVersions.ClearSelection()
                         d.btOpen.PerformClick()
                     End Sub)
        subOnForm(d, Sub()
                         d.TabControl.SelectedTab = d.TabPage2
                         ' The copy's type and subject are set on the second tab before the
                         ' duplicate. With these choices the copy opens as an in letter.
                         d.rb1.Checked = True
                         d.txtSubject.Text = "Contract copy"
                     End Sub)
        subClick(d, "btDuplicate")
        subWaitClosed(d)
        Dim i As frInLetter = fnWaitForForm(Of frInLetter)()
        ' The copy is taken to be the highest in-letter ID.
        Dim intNewID As Integer = CInt(fnScalar(fx.strDb, "SELECT MAX(id) FROM [in letters]"))
        ' The number is put in after the card form shows.
        subWaitUntil(Function() i.txtID.Text = CStr(intNewID), "The copy's number in its card")

        Assert.Equal("Contract copy", fnRow("SELECT subject FROM [in letters] WHERE id=@p0", intNewID))
        ' The copy's files get the new ID followed by the old names' suffixes, as "RR.pdf" and
        ' "RRT1.txt". The version description comes along too.
        Assert.True(File.Exists(Path.Combine(fx.strLib1, intNewID & "RR.pdf")))
        Assert.True(File.Exists(Path.Combine(fx.strLib1, intNewID & "RRT1.txt")))
        Assert.Equal("Notes", fnScalar(fx.strDb, "SELECT VerDescription FROM tbDocVersions WHERE DocName=@p0", intNewID & "RRT1.txt"))
        Assert.Equal("Contract draft", fnRow("SELECT reference FROM [out letters] WHERE id=@p0", intID))
        ' MIN and MAX give the two logged names in order, because "." sorts before "T":
        ' "12RR.pdf|12RRT1.txt" for copy 12.
        Assert.Equal(intNewID & "RR.pdf|" & intNewID & "RRT1.txt", fnRow("SELECT MIN(txtFileName)+'|'+MAX(txtFileName) FROM tbTraceLog WHERE intActionID=10 AND intCardID=@p0", intNewID))
        subCloseCard(i)
        subCloseCard(f)
    End Sub

    <Fact>
    Public Sub ACardWithoutASubjectStaysOpen()
        Dim intID As Integer
        Dim f As frOutletter = fnNewOutLetter("", intID)
        subClick(f, "btClose")
        ' Closing without a subject is refused with a message box. Its text is checked as it
        ' stands.
        Assert.Equal("No Message Found - ID=40", fnAnswerMessageBox())
        Assert.Contains(f, fnOpenForms())
        ' The card was created with an empty reference, not NULL, and stays so until a subject is
        ' given.
        Assert.Equal("", fnRow("SELECT reference FROM [out letters] WHERE id=@p0", intID))

        subOnForm(f, Sub()
                         ' Focus goes to Close and then back into the subject box. This enters the
                         ' box again, as a user would, before the subject is typed and then saved
                         ' on close.
                         f.btClose.Focus()
                         f.txtSubject.Focus()
                         f.txtSubject.Text = "Now with a subject"
                     End Sub)
        subCloseCard(f)
        Assert.Equal("Now with a subject", fnRow("SELECT reference FROM [out letters] WHERE id=@p0", intID))
    End Sub

End Class
