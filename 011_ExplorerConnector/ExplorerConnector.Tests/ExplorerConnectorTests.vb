Imports System.IO.Compression
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' One linked database for the connector's tests, with what they file into: the document library's
''' folder, the cabinet Projects with its folders Alpha and Beta shared with workgroup 1 (the admin's),
''' the keyword Tax of the category Finance, and user 0001's rights on that workgroup's cards.
''' </summary>
Public Class ConnectorDatabase
    ''' <summary>
    ''' The value returned names the linked database and also its folder under the temp directory,
    ''' which holds this fixture's library and source folders.
    ''' </summary>
    Public ReadOnly strDb As String = fnLinkNewDatabase()
    Public ReadOnly strLib As String = Path.Combine(Path.GetTempPath(), strDb, "lib")
    Public ReadOnly strSource As String = Path.Combine(Path.GetTempPath(), strDb, "source")

    ''' <summary>
    ''' xUnit builds the fixture once for the test class, so every test shares these rows; the tests
    ''' tell their cards apart by the IDs that filing returns.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(strLib)
        Directory.CreateDirectory(strSource)
        ' Every library row points at strLib, so the files the connector stores appear where the
        ' tests read them, as <ID>M plus an extension.
        subExec(strDb, "UPDATE DocLib SET DocumentPath=@p0", strLib)
        subExec(strDb, "INSERT INTO FilesCategory(FileCategoryID, FileCategory) VALUES ('Projects', 'Projects')")
        For Each strFolder As String In {"Projects / Alpha", "Projects / Beta"}
            ' Folder names are stored as "cabinet / folder", the form fnFolderID and the MyFolder
            ' setting use; both belong to section 1 and are active (-1).
            subExec(strDb, "INSERT INTO files(FileName, FileDescription, FileCategoryID, SectionID, Active) VALUES (@p0, '', 'Projects', 1, -1)", strFolder)
        Next
        subExec(strDb, "INSERT INTO tbSharedFolders(SectionID, FileID, PermissionType) SELECT 1, FileID, -1 FROM files WHERE FileCategoryID='Projects'")
        subExec(strDb, "INSERT INTO tbDocKeywordsCategories(CategoryName) VALUES ('Finance')")
        ' The category ID is read from tbDocKeywordsCategories, which gets its Finance row just
        ' above.
        subExec(strDb, "INSERT INTO tbDocKeywordList(Keyword, KeywordCategory) SELECT 'Tax', CategoryID FROM tbDocKeywordsCategories")
        subExec(strDb, "INSERT INTO tbUsersPermissions(EmployeeID, SectionID, PermissionType) VALUES ('0001', 1, -1)")
        ' User 0000, whom the tests run as unless EmployeeID is set otherwise, gets
        ' AddKeywordsToSubject turned on.
        subExec(strDb, "UPDATE employees SET AddKeywordsToSubject=-1 WHERE ID='0000'")
        ' A second user in section 1; AUserFilesTheChosenKeywords logs in as this user.
        subExec(strDb, "INSERT INTO employees(ID, Fname, Lname, section, position, UserName, PW, SecurityLevel) VALUES ('0001', 'Dana', 'Levi', 1, -1, 'dana', '', 2)")
        ' Gives user 0001 library Lib1, the library the filed cards are expected to carry.
        subExec(strDb, "INSERT INTO tbDocLibPermissions(LibCode, UserID) VALUES ('Lib1', '0001')")
    End Sub

    ''' <summary>
    ''' The ID of a folder by its full "cabinet / folder" name, as inserted above.
    ''' </summary>
    Public Function fnFolderID(ByVal strFolder As String) As Integer
        Return CInt(fnScalar(strDb, "SELECT FileID FROM files WHERE FileName=@p0", strFolder))
    End Function
End Class

' The Explorer connector as Explorer's "send to" starts it, with the file or folder as its argument.
Public Class ExplorerConnectorTests
    Implements IClassFixture(Of ConnectorDatabase), IDisposable

    Private ReadOnly db As ConnectorDatabase
    ''' <summary>
    ''' The thread of the connector started last, kept for Dispose.
    ''' </summary>
    Private tConnector As Thread

    Public Sub New(ByVal fixture As ConnectorDatabase)
        db = fixture
    End Sub

    ''' <summary>
    ''' The connector started with these arguments, and its window. Each start of the real program is a
    ''' new process; here the collections its start fills without emptying them are made new first.
    ''' </summary>
    Private Function fnStartConnector(ByRef t As Thread, ByVal ParamArray args() As String) As frExplorerConnector
        objUserAccounts = New UserAcountCollection
        objDocLibs = New DocLibCollection
        objKeywords = New KeywordCollection
        objKeywordCategories = New KeywordCategoriesCollection
        objMyKeywordsCollection = New MyKeywordsCollection
        ' Cleared so that a test's Assert.Empty(strOtherMessages) sees only this run's messages.
        strOtherMessages.Clear()
        ' fnStartProgram runs the connector's entry on thread t with these arguments; the form is
        ' awaited before the caller touches it.
        t = fnStartProgram(GetType(frExplorerConnector).Assembly, args)
        tConnector = t
        Return fnWaitForForm(Of frExplorerConnector)()
    End Function

    ''' <summary>A connector that a failed test left open is closed, so that the next test meets none.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Each pass asks every visible form to close on its own thread with BeginInvoke, then
        ' waits up to a second; looping lets a form opened while others close be closed on a later
        ' pass.
        Do While tConnector IsNot Nothing AndAlso tConnector.IsAlive
            For Each f As Form In fnOpenForms().Where(Function(x) x.Visible)
                f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
            Next
            tConnector.Join(1000)
        Loop
    End Sub

    ''' <summary>
    ''' The source folder may need subfolders, as for "Site photos\east\east.txt", so the directory
    ''' is created first.
    ''' </summary>
    Private Function fnNewFile(ByVal strName As String, ByVal strText As String) As String
        Dim strFile As String = Path.Combine(db.strSource, strName)
        Directory.CreateDirectory(Path.GetDirectoryName(strFile))
        File.WriteAllText(strFile, strText)
        Return strFile
    End Function

    ''' <summary>"Add to CyraNia": the ID that its message names; the connector then ends.</summary>
    Private Function fnAddToCyraNia(ByVal f As frExplorerConnector, ByVal t As Thread) As Integer
        ' The success message ends with the new card's ID; its last space-separated word is read,
        ' so a message ending " 42" gives 42.
        subClick(f, "btAddToCyraNia")
        Dim strMsg As String = fnAnswerMessageBox()
        Assert.Matches("\d+$", strMsg)
        ' Filing ends the connector, so its thread must finish within 60 seconds.
        Assert.True(t.Join(60000), "the connector did not end")
        Return CInt(strMsg.Split(" "c).Last)
    End Function

    ''' <summary>The third tab: the card of this ID found and the file added to it (zipped or not); the connector then ends.</summary>
    Private Sub subAddToCard(ByVal strFile As String, ByVal id As Integer, ByVal bolZip As Boolean)
        Dim t As Thread = Nothing
        Dim f As frExplorerConnector = fnStartConnector(t, strFile)
        ' Runs on the form's thread in this order: zip choice, the third tab, the card lookup by
        ' ID, which enables the type options, then the internal type.
        subOnForm(f, Sub()
                         f.chkZip.Checked = bolZip
                         f.TabControl1.SelectedTab = f.TabPage3
                         f.txtCardID.Text = CStr(id)
                         f.btCardID.PerformClick()
                         f.opInternal.Checked = True
                     End Sub)
        ' Clicked outside subOnForm because the click raises a message box, which
        ' fnAnswerMessageBox then answers.
        subClick(f, "btAddToExistinCard")
        Assert.StartsWith("Adding to CyraNia completed successfully", fnAnswerMessageBox())
        Assert.True(t.Join(60000), "the connector did not end")
    End Sub

    Private Function fnCount(ByVal strSql As String, ByVal ParamArray values() As Object) As Integer
        ' strSql is the table and WHERE tail of a COUNT query; values fill @p0, @p1 and so on in
        ' order.
        Return CInt(fnScalar(db.strDb, "SELECT COUNT(*) FROM " & strSql, values))
    End Function

    <Fact>
    Public Sub FilesAFileAsANewInternalCardInMyFolder()
        ' MyFolder preselects the card's main folder and ClassificationInt its classification;
        ' both are checked in the card row below.
        SaveSetting("cyrania14", "ExplorerConnector", "MyFolder", "Projects / Alpha")
        SaveSetting("cyrania14", "defaults", "ClassificationInt", "General")
        Dim strFile As String = fnNewFile("Budget plan.txt", "the budget")
        Dim t As Thread = Nothing
        Dim id As Integer = fnAddToCyraNia(fnStartConnector(t, strFile), t)

        ' The stored file is named by the card ID, M and the source's extension, e.g. card 42
        ' gives 42M.txt.
        Assert.Equal("the budget", File.ReadAllText(Path.Combine(db.strLib, id & "M.txt")))
        ' The reference is the file name without extension, CodeType 4 is an internal card, and
        ' [file] is the folder path with " / " and the ID appended.
        Assert.Equal(1, fnCount("[out letters nail] WHERE ID=@p0 AND Reference='Budget plan' AND Classification='General' AND LibCode='Lib1' AND CodeType=4 AND FolderID=@p1 AND [file]=@p2",
                                id, db.fnFolderID("Projects / Alpha"), "Projects / Alpha / " & id))
        ' The fixture gave user 0001 rights on section 1's cards, and the new card must grant that
        ' user access; more than one row is allowed.
        Assert.NotEqual(0, fnCount("tbDocPermissions WHERE DocID=@p0 AND DocType=4 AND EmployeeID='0001'", id))
        ' Action 2 is CREATE_NEW_DOC; the row keeps the source path in txtOld.
        Assert.Equal(1, fnCount("tbTraceLog WHERE intActionID=2 AND intCardID=@p0 AND txtOld=@p1 AND txtMsg='ExplorerConnector'", id, strFile))
        Assert.Empty(strOtherMessages)
    End Sub

    <Fact>
    Public Sub FilesTheCardInTheChosenMainAndFurtherFolders()
        ' "NA" leaves the main folder to the chooser; after filing the setting holds the folder
        ' chosen, as the last assert checks.
        SaveSetting("cyrania14", "ExplorerConnector", "MyFolder", "NA")
        Dim t As Thread = Nothing
        Dim f As frExplorerConnector = fnStartConnector(t, fnNewFile("Minutes.txt", "minutes"))
        subClick(f, "btFolder")
        Dim frChoose As frFolders = fnWaitForForm(Of frFolders)()
        subOnForm(frChoose, Sub()
                                frChoose.lstCabinets.SelectedItem = "Projects"
                                ' The tree of the cabinet: its folders Alpha and Beta under the cabinet's node.
                                frChoose.tvFolders.SelectedNode = frChoose.tvFolders.Nodes(0).Nodes(0)
                                ' Alpha becomes the main folder and Beta, below, a further folder.
                                frChoose.btAddToMain.PerformClick()
                                frChoose.tvFolders.SelectedNode = frChoose.tvFolders.Nodes(0).Nodes(1)
                                frChoose.btAddMore.PerformClick()
                            End Sub)
        ' The chooser is closed and awaited before txtFolder is read, which shows only the main
        ' folder.
        subClick(frChoose, "btClose")
        subWaitClosed(frChoose)
        Assert.Equal("Projects / Alpha", f.txtFolder.Text)
        Dim id As Integer = fnAddToCyraNia(f, t)

        ' The main folder goes in FolderID and project of the card row; the further folder only in
        ' tbDocFolders.
        Assert.Equal(1, fnCount("[out letters nail] WHERE ID=@p0 AND FolderID=@p1 AND project='Projects / Alpha'", id, db.fnFolderID("Projects / Alpha")))
        Assert.Equal(1, fnCount("tbDocFolders WHERE DocID=@p0 AND DocType=4 AND FolderID=@p1", id, db.fnFolderID("Projects / Beta")))
        Assert.Equal("Projects / Alpha", GetSetting("cyrania14", "ExplorerConnector", "MyFolder"))
    End Sub

    <Fact>
    Public Sub AUserFilesTheChosenKeywords()
        ' The user CyraNia last logged in: Dana Levi of workgroup 1.
        SaveSetting("cyrania14", "defaults", "EmployeeID", "0001")
        ' VER and the EmployeeID setting are global, so both are restored in Finally and later
        ' tests run as user 0000 in the original edition.
        Dim intVer As Integer = VER
        Try
            Dim t As Thread = Nothing
            Dim f As frExplorerConnector = fnStartConnector(t, fnNewFile("Tax return.txt", "tax"))
            subOnForm(f, Sub()
                             ' The writer list starts on the logged-in user's full name.
                             Assert.Equal("Dana Levi", f.cmbWriter.Text)
                             f.TabControl1.SelectedTab = f.TabPage2
                             f.cmbKeyWordCategories.SelectedItem = "Finance"
                             f.lstKeywords.SelectedItem = "Tax"
                         End Sub)
            ' btAdd moves the selected keyword into the card's keyword list.
            subClick(f, "btAdd")
            subOnForm(f, Sub() Assert.Equal({"Tax"}, f.lstDocKeywords.Items.Cast(Of String)))
            ' In the workgroups' editions the user's folders are shown as the user's workgroup's.
            VER = 2
            ' Back to the first tab, where btFolder is.
            subOnForm(f, Sub() f.TabControl1.SelectedTab = f.TabPage1)
            subClick(f, "btFolder")
            Dim frChoose As frFolders = fnWaitForForm(Of frFolders)()
            subOnForm(frChoose, Sub()
                                    frChoose.lstCabinets.SelectedItem = "Projects"
                                    ' Both folders are shared with section 1, the user's
                                    ' workgroup, so every node must be drawn in black.
                                    Assert.All(frChoose.tvFolders.Nodes(0).Nodes.Cast(Of TreeNode), Sub(n) Assert.Equal(Drawing.Color.Black, n.ForeColor))
                                End Sub)
            subClick(frChoose, "btClose")
            subWaitClosed(frChoose)
            Dim id As Integer = fnAddToCyraNia(f, t)

            Dim intTax As Integer = CInt(fnScalar(db.strDb, "SELECT DocKeywordID FROM tbDocKeywordList WHERE Keyword='Tax'"))
            ' Writer holds the user ID and section the user's workgroup; the chosen keyword is
            ' also written as text.
            Assert.Equal(1, fnCount("[out letters nail] WHERE ID=@p0 AND Writer='0001' AND section=1 AND Keywords='Tax'", id))
            Assert.Equal(1, fnCount("tbDocKeywords WHERE DocID=@p0 AND DocType=4 AND DocKeywordID=@p1", id, intTax))
            ' Filing also records the keyword among the user's personal keywords, keyed by user
            ' name.
            Assert.Equal(1, fnCount("tbPersonalKeywords WHERE UserName='dana' AND DocKeywordID=@p0", intTax))
        Finally
            VER = intVer
            SaveSetting("cyrania14", "defaults", "EmployeeID", "0000")
        End Try
    End Sub

    <Fact>
    Public Sub FilesAFileZipped()
        Dim t As Thread = Nothing
        Dim strFile As String = fnNewFile("Drawing.dwg", "lines")
        Dim f As frExplorerConnector = fnStartConnector(t, strFile)
        subOnForm(f, Sub() f.chkZip.Checked = True)
        Dim id As Integer = fnAddToCyraNia(f, t)

        ' A zipped card file is <ID>M.zip with the source as its only entry, under its own name.
        Using zip As ZipArchive = ZipFile.OpenRead(Path.Combine(db.strLib, id & "M.zip"))
            Assert.Equal("Drawing.dwg", zip.Entries.Single.FullName)
            Assert.Equal("lines", New StreamReader(zip.Entries.Single.Open).ReadToEnd)
        End Using
        ' Added to the card again, zipped: its first version.
        subAddToCard(strFile, id, True)
        ' The second addition is version 1, stored as <ID>MT1.zip.
        Using zip As ZipArchive = ZipFile.OpenRead(Path.Combine(db.strLib, id & "MT1.zip"))
            Assert.Equal("Drawing.dwg", zip.Entries.Single.FullName)
        End Using
    End Sub

    <Fact>
    Public Sub FilesAFileWithoutExtensionAndAddsItAgainAsTheCardsNextVersion()
        Dim strFile As String = fnNewFile("Readme", "read me")
        Dim t As Thread = Nothing
        Dim id As Integer = fnAddToCyraNia(fnStartConnector(t, strFile), t)
        ' A file without extension is stored as <ID>M.xxx on the new card, while its version below
        ' keeps no extension.
        Assert.Equal("read me", File.ReadAllText(Path.Combine(db.strLib, id & "M.xxx")))

        subAddToCard(strFile, id, False)
        Assert.Equal("read me", File.ReadAllText(Path.Combine(db.strLib, id & "MT1")))
    End Sub

    <Fact>
    Public Sub FilesAWholeFolderZippedAtTheCompressionLevelItThenRemembers()
        Dim strFolder As String = Path.GetDirectoryName(fnNewFile(Path.Combine("Site photos", "north.txt"), "north"))
        fnNewFile(Path.Combine("Site photos", "east", "east.txt"), "east")
        ' CompLevel starts at 0; picking rbFast is saved, so the second start below shows it
        ' checked.
        SaveSetting("cyrania14", "ExplorerConnector", "CompLevel", "0")
        Dim t As Thread = Nothing
        Dim f As frExplorerConnector = fnStartConnector(t, strFolder)
        subOnForm(f, Sub()
                         Assert.True(f.chkZip.Checked And Not f.chkZip.Enabled, "a folder is always zipped")
                         f.rbFast.Checked = True
                     End Sub)
        Dim id As Integer = fnAddToCyraNia(f, t)

        Using zip As ZipArchive = ZipFile.OpenRead(Path.Combine(db.strLib, id & "M.zip"))
            ' Entries keep the folder's name as their root; separators are made "/" and the names
            ' sorted so the check depends on neither.
            Assert.Equal({"Site photos/east/east.txt", "Site photos/north.txt"}, zip.Entries.Select(Function(e) e.FullName.Replace("\", "/")).OrderBy(Function(s) s))
        End Using
        ' A folder's reference is its own name.
        Assert.Equal(1, fnCount("[out letters nail] WHERE ID=@p0 AND Reference='Site photos'", id))

        ' The second start reuses t; closing without filing still ends the thread.
        f = fnStartConnector(t, strFolder)
        subOnForm(f, Sub() Assert.True(f.rbFast.Checked))
        subClick(f, "btClose")
        Assert.True(t.Join(60000), "the connector did not end")
    End Sub

    <Fact>
    Public Sub LocatesACardAndAddsTheFileAsItsNextVersion()
        ' The card is inserted directly; @@IDENTITY gives the ID of the row just added.
        Dim id As Integer = CInt(fnScalar(db.strDb, "INSERT INTO [out letters nail](Reference, project, LibCode, CodeType) VALUES ('Contract', 'Projects / Alpha', 'Lib1', 4); SELECT ID FROM [out letters nail] WHERE ID=@@IDENTITY"))
        ' The card's original file, <ID>M.txt, so the added file becomes <ID>MT1.txt.
        File.WriteAllText(Path.Combine(db.strLib, id & "M.txt"), "first")
        Dim t As Thread = Nothing
        Dim f As frExplorerConnector = fnStartConnector(t, fnNewFile("Contract signed.txt", "signed"))
        subOnForm(f, Sub()
                         f.TabControl1.SelectedTab = f.TabPage3
                         f.txtCardID.Text = CStr(id)
                         f.btCardID.PerformClick()
                         ' Only the internal option is enabled for a card of CodeType 4.
                         Assert.True(f.opInternal.Enabled And Not f.opIn.Enabled And Not f.opOut.Enabled)
                         Assert.Equal("Contract", f.lblInternalSubject.Text)
                         f.opInternal.Checked = True
                     End Sub)
        subClick(f, "btAddToExistinCard")
        Assert.StartsWith("Adding to CyraNia completed successfully", fnAnswerMessageBox())
        Assert.True(t.Join(60000), "the connector did not end")

        Assert.Equal("signed", File.ReadAllText(Path.Combine(db.strLib, id & "MT1.txt")))
        ' The version's description is the source name without extension.
        Assert.Equal("Contract signed", fnScalar(db.strDb, "SELECT VerDescription FROM tbDocVersions WHERE DocName=@p0", id & "MT1.txt"))
        ' The trace row's txtNew ends in the version file's name.
        Assert.Equal(1, fnCount("tbTraceLog WHERE intActionID=2 AND intCardID=@p0 AND txtNew LIKE @p1", id, "%" & id & "MT1.txt"))
    End Sub

    <Fact>
    Public Sub AnUnknownCardIDOffersNoCardToAddTo()
        Dim t As Thread = Nothing
        Dim f As frExplorerConnector = fnStartConnector(t, fnNewFile("Note.txt", "note"))
        subOnForm(f, Sub()
                         f.TabControl1.SelectedTab = f.TabPage3
                         ' An ID with no card leaves every type option and the add button
                         ' disabled, and closing stores no file.
                         f.txtCardID.Text = "99999"
                         f.btCardID.PerformClick()
                         Assert.False(f.opIn.Enabled Or f.opOut.Enabled Or f.opInternal.Enabled Or f.btAddToExistinCard.Enabled)
                     End Sub)
        subClick(f, "btClose")
        Assert.True(t.Join(60000), "the connector did not end")
        Assert.False(File.Exists(Path.Combine(db.strLib, "99999M.txt")))
    End Sub

    <Fact>
    Public Sub OpenHandsTheSourceToTheDesktopsOpener()
        Dim strOpened As String = Path.Combine(db.strSource, "opened.txt")
        ' The assertion compares the path handed to the opener with the source file itself.
        subFakeOpener(strOpened)
        Dim strFile As String = fnNewFile("Open me.txt", "open")
        Dim t As Thread = Nothing
        Dim f As frExplorerConnector = fnStartConnector(t, strFile)
        subClick(f, "btOpenDoc")
        Assert.Equal(strFile, fnOpened(strOpened, "Open me.txt"))
        subClick(f, "btClose")
        Assert.True(t.Join(60000), "the connector did not end")
    End Sub

End Class
