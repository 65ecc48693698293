Imports System.Windows.Forms
Imports Xunit
Imports CyraNia

''' <summary>
''' One database and one started CyraNia for the search tests: a cabinet "Archive" with the folders
''' Tax, Tax / 2024, Legal, Bills and Bills / Paid (shared with workgroup 1, where the administrator's
''' cards go) and Projects (workgroup 2), made through the program's folder routines, and cards of the
''' three types made through their card forms from the main window, with a document each in library 1.
''' </summary>
Public Class SearchFixture
    Implements IDisposable

    Public ReadOnly strDb As String
    Public ReadOnly strLib As String
    ''' <summary>
    ''' frMain and the thread field are writable, not ReadOnly:
    ''' AStartWithAFolderSubjectAndWriterOpensTheSearchOnThem restarts the program and replaces
    ''' both. Dispose and later tests then use the new instance.
    ''' </summary>
    Public frMain As frCyraNiaMain
    Public t As Thread
    ''' <summary>The cards by their subject: (ID, type).</summary>
    Public ReadOnly dicCards As New Dictionary(Of String, Tuple(Of Integer, Integer))

    Public Sub New()
        strDb = fnLinkNewDatabase()
        ' The folder name includes strDb, so each fixture's library folder is its own.
        strLib = Path.Combine(Path.GetTempPath, "cyrania-search-" & strDb)
        Directory.CreateDirectory(strLib)
        ' Library 1's folder, as the administrator sets it in the libraries screen.
        subExec(strDb, "UPDATE DocLib SET DocumentPath=@p0 WHERE LibCode='Lib1'", strLib)
        ' The mail folder lies under strLib. SendToMakesAMailWithTheSelectedDocumentsAttached
        ' looks for the draft in Outlook\Mailbox\Drafts below it.
        SaveSetting("cyrania14", "Office", "OutlookFolder", Path.Combine(strLib, "Outlook"))
        ' opened.txt is the log that the document tests later pass to fnOpened.
        subFakeOpener(Path.Combine(strLib, "opened.txt"))
        ' What the administration screens would have made: a writer for the out letters and
        ' internal documents, a second library and workgroup, two keywords and a group of similar
        ' words.
        subExec(strDb, "INSERT INTO employees (ID, UserName, Fname, Lname, section, position, SecurityLevel) VALUES ('0001', 'dana', 'Dana', 'Levi', 1, -1, 2)")
        ' Library 2's folder is a sibling whose name is strLib with "2" appended, not a subfolder.
        ' Dispose deletes it separately.
        Directory.CreateDirectory(strLib & "2")
        ' The administrator (0000) gets a permission row for Lib2; the move-to-library test
        ' chooses "Library 2".
        subExec(strDb, "INSERT INTO DocLib (LibCode, LibDescription, DocumentPath) VALUES ('Lib2', 'Library 2', @p0); INSERT INTO tbDocLibPermissions (LibCode, UserID) VALUES ('Lib2', '0000')", strLib & "2")
        subExec(strDb, "INSERT INTO section (SectionID, SectionDescription) VALUES (2, 'Workgroup 2')")
        ' In this new database the tests take 'urgent' and 'yearly' as keyword IDs 1 and 2, in
        ' insert order.
        subExec(strDb, "INSERT INTO tbDocKeywordList (Keyword, KeywordCategory) VALUES ('urgent', 0); INSERT INTO tbDocKeywordList (Keyword, KeywordCategory) VALUES ('yearly', 0)")
        ' 'appeal' is a similar word of keyword 1, 'objection'. A similar-word search for
        ' "objection" is expected to find "Tax appeal".
        subExec(strDb, "INSERT INTO Keywords (Keyword) VALUES ('objection'); INSERT INTO KeywordsSimilar (KeyID, SimilarWord) VALUES (1, 'appeal')")
        frMain = fnStartCyraNia(strDb, t)
        subOnForm(frMain, Sub()
                              ' Runs inside subOnForm with the program's own routines and
                              ' connection string. The cabinet is created before any of its
                              ' folders.
                              modFolders.fnAddNewCabinet("Archive", "Archive cabinet", modPublic.connStr)
                              ' Shared with the administrator's cards' workgroup (1), and one with workgroup 2.
                              For Each strFolder As String In {"Archive / Tax", "Archive / Tax / 2024", "Archive / Legal", "Archive / Bills", "Archive / Bills / Paid"}
                                  ' Folder names are full paths that start with the cabinet, such
                                  ' as "Archive / Tax / 2024". These five go to workgroup 1;
                                  ' Projects alone goes to workgroup 2.
                                  modFolders.fnAddNewFolder("Archive", strFolder, "", 1, -1, modPublic.connStr)
                              Next
                              modFolders.fnAddNewFolder("Archive", "Archive / Projects", "", 2, -1, modPublic.connStr)
                              ' The cabinets screen reads the cabinets again once a cabinet's description is entered.
                              modCreateCollections.fnCreateCabinetCollection("")
                          End Sub)
        ' One card of each type in Tax, for the filters and the open-card test. "Income statement"
        ' sits in Tax / 2024 and shows only with subfolders. "Lease contract" is the only card in
        ' Legal.
        subNewCard(1, "Tax return 2024", "Archive / Tax", "Revenue Office")
        subNewCard(2, "Tax appeal", "Archive / Tax")
        subNewCard(4, "Tax memo", "Archive / Tax")
        subNewCard(1, "Income statement", "Archive / Tax / 2024", "Bank")
        subNewCard(2, "Lease contract", "Archive / Legal")
        ' The out letter's addressee and the memo's keyword, as the card form's lists add them.
        subExec(strDb, "INSERT INTO addressee (LetterID, addressee, email, FullAddress) VALUES (@p0, 'Tax Court', '', '')", dicCards("Tax appeal").Item1)
        ' Keyword 1 ('urgent') on the memo with DocType 4, so the keyword filter finds only the
        ' memo.
        subExec(strDb, "INSERT INTO tbDocKeywords (DocID, DocKeywordID, DocType) VALUES (@p0, 1, 4)", dicCards("Tax memo").Item1)
    End Sub

    ''' <summary>
    ''' A new card of this type, made as a user makes it: the card form from the main window, a
    ''' click on the writer box (which creates the card), the fields typed in, the form closed
    ''' (which saves it). Its document goes into library 1 under the card's file name.
    ''' </summary>
    Public Sub subNewCard(ByVal intDocType As Integer, ByVal strSubject As String, ByVal strFolder As String, Optional ByVal strWriter As String = "")
        ' Choose maps type 1, 2 or 4 to its card form. Type 3 gives "", and an index outside 1 to
        ' 4 gives Nothing, so only 1, 2 and 4 make a card.
        Dim strForm As String = Choose(intDocType, "frInLetter", "frOutletter", "", "frInternalDoc")
        ' The in-letter opens from a menu item and the other two from buttons, hence the different
        ' control names.
        subClick(frMain, Choose(intDocType, "tsInLetter", "btOutLetter", "", "btInternalDoc"))
        Dim frCard As Form = fnWaitFor(Function(f) f.Name = strForm, strForm)
        Dim intID As Integer
        subOnForm(frCard, Sub()
                              Dim cmbWriter As Control = fnControl(frCard, "cmbWriter")
                              ' OnClick is protected, so it is invoked through reflection to raise
                              ' the writer box's Click as a user's click would. By the summary
                              ' this creates the card, so txtID is read only afterwards, in the
                              ' same lambda.
                              cmbWriter.GetType.GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cmbWriter, {EventArgs.Empty})
                              If strWriter <> "" Then cmbWriter.Text = strWriter
                              fnControl(frCard, "txtSubject").Text = strSubject
                              fnControl(frCard, "txtFolder").Text = strFolder
                              ' Marks the card changed, so the close below saves the typed subject
                              ' and folder.
                              modPublic.bolDirty = True
                              intID = CInt(fnControl(frCard, "txtID").Text)
                          End Sub)
        subClick(frCard, "btClose")
        subWaitClosed(frCard)
        ' The document is named after the card's ID plus RR, R or M for type 1, 2 or 4: an
        ' in-letter with ID 12 gets "12RR.txt". Its text is the subject. The move, export and
        ' delete tests look files up by these names.
        File.WriteAllText(Path.Combine(strLib, intID & Choose(intDocType, "RR", "R", "", "M") & ".txt"), strSubject)
        dicCards.Add(strSubject, Tuple.Create(intID, intDocType))
    End Sub

    ''' <summary>Closes the program's windows but the main one.</summary>
    Public Sub subCloseOthers()
        ' Walks fnOpenForms' list from its end. Only visible forms that are not the main window
        ' are closed, each with Close posted to its own thread and waited for.
        For Each f As Form In fnOpenForms().Reverse()
            If f.Visible AndAlso Not TypeOf f Is frCyraNiaMain Then
                f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                subWaitClosed(f)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Other windows first, then the main window, then both library folders.
        subCloseOthers()
        subClose(frMain, t)
        Directory.Delete(strLib, True)
        Directory.Delete(strLib & "2", True)
    End Sub

End Class

''' <summary>
''' What a test of the search form does often: open the search form from the main window, choose a
''' folder, read the rows, select rows.
''' </summary>
Public Module SearchDriver

    ''' <summary>The text of a workbook's sheets and shared strings (its XML parts, read as they are).</summary>
    Public Function fnWorkbookText(ByVal strFile As String) As String
        ' A .xlsx workbook is a zip archive. Every entry under xl/ is concatenated as raw XML, so
        ' the tests only check substrings; text that XML escapes would not match as typed.
        Using zip As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(strFile)
            Return String.Concat(zip.Entries.Where(Function(e) e.FullName.StartsWith("xl/")).Select(Function(e) New StreamReader(e.Open()).ReadToEnd()))
        End Using
    End Function

    Public Function fnOpenSearch(ByVal frMain As Form) As frFoldersSearch
        ' The menu item's name is spelled as the program has it.
        subClick(frMain, "tsSeachFolders")
        Return fnWaitForForm(Of frFoldersSearch)()
    End Function

    ''' <summary>Chooses the cabinet and clicks the folder (a path below the cabinet, or "" for the cabinet).</summary>
    Public Sub subSelectFolder(ByVal frSearch As frFoldersSearch, ByVal strCabinet As String, ByVal strFolder As String)
        subOnForm(frSearch, Sub()
                                frSearch.cmbCabinets.Text = strCabinet
                                ' Nodes(0) is the cabinet's root. A folder's node key is "/ " +
                                ' path + " /", so "Tax / 2024" is found as "/ Tax / 2024 /" at any
                                ' depth. First throws if there is no such node.
                                Dim tn As TreeNode = frSearch.tvFolders.Nodes(0)
                                If strFolder <> "" Then tn = tn.Nodes.Find("/ " & strFolder & " /", True).First
                                frSearch.tvFolders.SelectedNode = tn
                            End Sub)
    End Sub

    ''' <summary>A mouse click on the folder's node (a path below the cabinet), as the user clicks it.</summary>
    Public Sub subClickFolder(ByVal frSearch As frFoldersSearch, ByVal strFolder As String)
        subOnForm(frSearch, Sub()
                                Dim tn As TreeNode = frSearch.tvFolders.Nodes(0).Nodes.Find("/ " & strFolder & " /", True).First
                                frSearch.tvFolders.SelectedNode = tn
                                ' OnNodeMouseClick is protected, so it is invoked through
                                ' reflection with one left click on the node. This raises
                                ' NodeMouseClick, which setting SelectedNode alone, as
                                ' subSelectFolder does, does not.
                                GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
                                    frSearch.tvFolders, {New TreeNodeMouseClickEventArgs(tn, MouseButtons.Left, 1, 0, 0)})
                            End Sub)
    End Sub

    ''' <summary>The shown rows' subjects, in the grid's order.</summary>
    Public Function fnSubjects(ByVal frSearch As frFoldersSearch) As String()
        Dim strSubjects() As String = Nothing
        ' Column 3 holds the subject. The array is built inside the lambda and handed out through
        ' the captured variable.
        subOnForm(frSearch, Sub() strSubjects = frSearch.dgView.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(3).Value)).ToArray)
        Return strSubjects
    End Function

    Public Sub subCloseForm(ByVal f As Form)
        subClick(f, "btClose")
        subWaitClosed(f)
    End Sub

    ''' <summary>Selects the rows of these subjects, as a user does with the control key.</summary>
    Public Sub subSelectRows(ByVal frSearch As frFoldersSearch, ByVal ParamArray strSubjects() As String)
        subOnForm(frSearch, Sub()
                                ' The selection is cleared first, so only rows whose subject is
                                ' listed end up selected. Subjects not in the grid are ignored.
                                frSearch.dgView.ClearSelection()
                                For Each r As DataGridViewRow In frSearch.dgView.Rows
                                    If strSubjects.Contains(CStr(r.Cells(3).Value)) Then r.Selected = True
                                Next
                            End Sub)
    End Sub

End Module

Public Class SearchTests
    Implements IClassFixture(Of SearchFixture)

    Private ReadOnly fx As SearchFixture

    Public Sub New(ByVal fixture As SearchFixture)
        fx = fixture
        ' Each test starts from the main window alone, also after one that failed half-way.
        fx.subCloseOthers()
        strOtherMessages.Clear()
    End Sub

    ''' <summary>The search form from the main window on a folder of the cabinet Archive, with the rows of these subjects selected.</summary>
    Private Function fnSearch(ByVal strFolder As String, ByVal ParamArray strSubjects() As String) As frFoldersSearch
        Dim frSearch As frFoldersSearch = fnOpenSearch(fx.frMain)
        subSelectFolder(frSearch, "Archive", strFolder)
        ' With no subjects, the grid's selection is left as the folder choice made it.
        If strSubjects.Length > 0 Then subSelectRows(frSearch, strSubjects)
        Return frSearch
    End Function

    ''' <summary>Fills the search boxes as the user does, clicks Search, and returns the rows' subjects.</summary>
    Private Function fnFind(ByVal frSearch As frFoldersSearch, ByVal subFill As Action) As String()
        ' Text boxes such as subject, writer and addressee take effect only on the Search click.
        ' The radio buttons and combo boxes in the first test are read right after being set, with
        ' no click.
        subOnForm(frSearch, subFill)
        subClick(frSearch, "btSearch")
        Return fnSubjects(frSearch)
    End Function

    ''' <summary>Closes the search form: the test ends, and no message came up meanwhile.</summary>
    Private Sub subEnd(ByVal frSearch As frFoldersSearch)
        subCloseForm(frSearch)
        Assert.Empty(strOtherMessages)
    End Sub

    <Fact>
    Public Sub SearchListsAFoldersCardsOfAllTypesAndFiltersThem()
        Dim frSearch As frFoldersSearch = fnSearch("Tax")
        ' Sorted, since the grid's order is not what is tested. "Income statement" is missing
        ' because subfolders are off.
        Assert.Equal({"Tax appeal", "Tax memo", "Tax return 2024"}, fnSubjects(frSearch).OrderBy(Function(s) s))

        ' The next page holds them all as well (a page is 5,000,000 rows).
        subClick(frSearch, "btNext")
        Assert.Equal(3, fnSubjects(frSearch).Length)

        ' Filters: type and care-of, part of the subject, a similar word, writer, addressee, keyword.
        subOnForm(frSearch, Sub() frSearch.rbIn.Checked = True)
        Assert.Equal({"Tax return 2024"}, fnSubjects(frSearch))
        subOnForm(frSearch, Sub() frSearch.cmbCareOf.SelectedItem = "Pending")
        Assert.Equal({"Tax return 2024"}, fnSubjects(frSearch))
        ' Each fill undoes what the one before set: rbAll clears the type filter before the
        ' part-of-subject search.
        Assert.Equal({"Tax appeal"}, fnFind(frSearch, Sub()
                                                              frSearch.rbAll.Checked = True
                                                              frSearch.rbPart.Checked = True
                                                              frSearch.txtSubject.Text = "appe"
                                                          End Sub))
        Assert.Equal({"Tax appeal"}, fnFind(frSearch, Sub()
                                                              ' The similar-word search goes from keyword
                                                              ' 'objection' to its similar word 'appeal'.
                                                              frSearch.rbSimilar.Checked = True
                                                              frSearch.txtSubject.Text = "objection"
                                                          End Sub))
        Assert.Equal({"Tax return 2024"}, fnFind(frSearch, Sub()
                                                              ' The subject is emptied so only the writer filter
                                                              ' applies; "Revenue" matches part of the in-letter's
                                                              ' writer.
                                                              frSearch.txtSubject.Text = ""
                                                              frSearch.txtWriter.Text = "Revenue"
                                                          End Sub))
        Assert.Equal({"Tax appeal"}, fnFind(frSearch, Sub()
                                                              frSearch.txtWriter.Text = ""
                                                              frSearch.rbOut.Checked = True
                                                              frSearch.txtAddressee.Text = "Court"
                                                          End Sub))
        ' The keyword combo filters at once, leaving the memo, which carries keyword 1.
        subOnForm(frSearch, Sub()
                                frSearch.rbAll.Checked = True
                                frSearch.cmbKeyword.Text = "urgent"
                            End Sub)
        Assert.Equal({"Tax memo"}, fnSubjects(frSearch))

        ' The subfolders, and the dates.
        subClick(frSearch, "btReset")
        subOnForm(frSearch, Sub() frSearch.chkShowSubfolders.Checked = True)
        Assert.Equal({"Income statement", "Tax appeal", "Tax memo", "Tax return 2024"}, fnSubjects(frSearch).OrderBy(Function(s) s))
        subOnForm(frSearch, Sub()
                                ' The end date is moved to yesterday, and focus goes into the date
                                ' box and then away from it. The cards were made during fixture
                                ' setup, so none of them remains.
                                frSearch.DateTimeTo.Value = Now.AddDays(-1)
                                frSearch.DateTimeTo.Focus()
                                frSearch.btClose.Focus()
                            End Sub)
        Assert.Empty(fnSubjects(frSearch))

        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub ACabinetShowsItsDescription()
        Dim frSearch As frFoldersSearch = fnSearch("")
        ' The label joins the cabinet and its description with two spaces, a dash and two spaces.
        subOnForm(frSearch, Sub() Assert.Equal("Archive  -  Archive cabinet", frSearch.lblFolderFullPath.Text))
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub ACardOfEachTypeOpensFromTheResults()
        Dim frSearch As frFoldersSearch = fnSearch("Tax")
        For Each strSubject As String In {"Tax return 2024", "Tax appeal", "Tax memo"}
            subSelectRows(frSearch, strSubject)
            subClick(frSearch, "btOpenCard")
            ' The expected form for each card comes from its stored type, mapped the same way as
            ' in subNewCard.
            Dim strForm As String = Choose(fx.dicCards(strSubject).Item2, "frInLetter", "frOutletter", "", "frInternalDoc")
            Dim frCard As Form = fnWaitFor(Function(f) f.Name = strForm, strForm)
            subOnForm(frCard, Sub()
                                  Assert.Equal(fx.dicCards(strSubject).Item1.ToString, fnControl(frCard, "txtID").Text)
                                  Assert.Equal(strSubject, fnControl(frCard, "txtSubject").Text)
                              End Sub)
            subCloseForm(frCard)
        Next
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub TheSearchDefaultsAreSavedForTheUser()
        Dim frSearch As frFoldersSearch = fnOpenSearch(fx.frMain)
        subClick(frSearch, "pbDefaults")
        Dim frDefaults As frFoldersSearchDefaults = fnWaitForForm(Of frFoldersSearchDefaults)()
        subOnForm(frDefaults, Sub()
                                  frDefaults.txtPeriod.Text = "24"
                                  frDefaults.chkShowSubfolders.Checked = True
                              End Sub)
        subCloseForm(frDefaults)
        ' The period goes to the administrator's employees row and to the registry.
        Assert.Equal(24, CInt(fnScalar(fx.strDb, "SELECT Period FROM employees WHERE ID='0000'")))
        Assert.Equal("24", GetSetting("cyrania14", "defaults", "Period"))

        ' A folder with subfolders now shows theirs too.
        subSelectFolder(frSearch, "Archive", "Tax")
        Assert.Contains("Income statement", fnSubjects(frSearch))

        ' The defaults go back to 12 and no subfolders. The fixture is shared, so later tests such
        ' as the first one, which expects three rows in Tax, would otherwise see subfolders.
        subClick(frSearch, "pbDefaults")
        frDefaults = fnWaitForForm(Of frFoldersSearchDefaults)()
        subOnForm(frDefaults, Sub()
                                  frDefaults.txtPeriod.Text = "12"
                                  frDefaults.chkShowSubfolders.Checked = False
                              End Sub)
        subCloseForm(frDefaults)
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub AClickedFolderIsRecentAndCanBeAFavouriteThatOpensAgain()
        Dim frSearch As frFoldersSearch = fnSearch("")
        ' A mouse click, not just a selection, puts the folder in the recent-folders history
        ' checked below.
        subClickFolder(frSearch, "Legal")
        subClick(fx.frMain, "tsFolders")
        Dim frFavorites As frFavoriteFolders = fnWaitForForm(Of frFavoriteFolders)()
        subOnForm(frFavorites, Sub()
                                   ' Single fails if Legal is missing from the history or appears
                                   ' more than once.
                                   Dim r As DataGridViewRow = frFavorites.dgFoldersHistory.Rows.Cast(Of DataGridViewRow).Single(Function(x) CStr(x.Cells(0).Value) = "Archive / Legal")
                                   r.Selected = True
                               End Sub)
        subClick(frFavorites, "btAddToFavorites")
        subOnForm(frFavorites, Sub()
                                   Assert.Equal("Archive / Legal", CStr(frFavorites.dgFoldersFavorites.Rows(0).Cells(0).Value))
                                   frFavorites.dgFoldersFavorites.Rows(0).Selected = True
                               End Sub)
        ' The favourite's row is found through the files table by the folder's name.
        Assert.Equal("L", fnScalar(fx.strDb, "SELECT Lock FROM tbFavoriteFolder f JOIN files ON files.FileID=f.FolderID WHERE FileName='Archive / Legal'"))

        ' Tax is selected first, so opening the favourite must move the tree back to Legal and the
        ' grid to its one card.
        subSelectFolder(frSearch, "Archive", "Tax")
        subClick(frFavorites, "btOpenFolderfavorite")
        subOnForm(frFavorites, Sub() Assert.Equal("Archive / Legal", frSearch.tvFolders.SelectedNode.FullPath))
        Assert.Equal({"Lease contract"}, fnSubjects(frSearch))
        subCloseForm(frFavorites)
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub AnOpenedDocumentIsRecentAndOpensAgainWithItsCardFromTheFavourites()
        Dim strLog As String = Path.Combine(fx.strLib, "opened.txt")
        ' The memo's document name, its ID with M and .txt, as subNewCard wrote it.
        Dim strFile As String = fx.dicCards("Tax memo").Item1 & "M.txt"
        Dim frSearch As frFoldersSearch = fnSearch("Tax", "Tax memo")
        subClick(frSearch, "btOpenDoc")
        ' fnOpened is given the log and the file name, and is expected to return the full path
        ' opened from library 1.
        Assert.Equal(Path.Combine(fx.strLib, strFile), fnOpened(strLog, strFile))

        subClick(fx.frMain, "tsDocs")
        Dim frFavorites As frFavoriteDocs = fnWaitForForm(Of frFavoriteDocs)()
        subOnForm(frFavorites, Sub()
                                   ' The history row is found by the file name in column 2; column
                                   ' 0 holds the card's subject.
                                   Dim r As DataGridViewRow = frFavorites.dgDocsHistory.Rows.Cast(Of DataGridViewRow).Single(Function(x) CStr(x.Cells(2).Value) = strFile)
                                   Assert.Equal("Tax memo", CStr(r.Cells(0).Value))
                                   r.Selected = True
                               End Sub)
        subClick(frFavorites, "btAddToFavorites")
        subOnForm(frFavorites, Sub() frFavorites.dgDocsFavorites.Rows(0).Selected = True)
        Assert.Equal("L", fnScalar(fx.strDb, "SELECT Lock FROM tbFavoriteDocs WHERE FileName=@p0", strFile))
        ' The log is deleted, so the next fnOpened can only see the reopen from the favourites.
        File.Delete(strLog)
        subClick(frFavorites, "btOpenDocfavorite")
        fnOpened(strLog, strFile)
        ' Opening refreshes the lists: the user chooses the document again.
        subOnForm(frFavorites, Sub() frFavorites.dgDocsFavorites.Rows(0).Selected = True)
        subClick(frFavorites, "btOpenCardFavorite")
        Dim frCard As frInternalDoc = fnWaitForForm(Of frInternalDoc)()
        subWaitUntil(Function() frCard.txtID.Text = fx.dicCards("Tax memo").Item1.ToString, "The card's number in its form")
        subCloseForm(frCard)
        subCloseForm(frFavorites)
        subEnd(frSearch)
    End Sub

    ''' <summary>The bulk-move form on the selected rows, with a target folder chosen on its first page.</summary>
    Private Function fnMoveFiles(ByVal frSearch As frFoldersSearch, ByVal strTarget As String) As frMoveFiles
        ' With an empty target, no folder is chosen; tabs that don't use it are driven by the
        ' test.
        subClick(frSearch, "btMove")
        Dim frMove As frMoveFiles = fnWaitForForm(Of frMoveFiles)()
        subOnForm(frMove, Sub()
                              frMove.lstCabinets.SelectedItem = "Archive"
                              If strTarget <> "" Then frMove.tvFolders.SelectedNode = frMove.tvFolders.Nodes(0).Nodes.Find("/ " & strTarget & " /", True).First
                          End Sub)
        Return frMove
    End Function

    <Fact>
    Public Sub SelectedCardsAreCopiedSharedUnsharedAndMovedToAFolder()
        ' New cards with subjects used nowhere else, since dicCards rejects a repeated subject.
        fx.subNewCard(1, "Bill one", "Archive / Bills", "Utility")
        fx.subNewCard(4, "Bill two", "Archive / Bills")
        Dim intOne As Integer = fx.dicCards("Bill one").Item1
        Dim intTwo As Integer = fx.dicCards("Bill two").Item1
        Dim frSearch As frFoldersSearch = fnSearch("Bills", "Bill one", "Bill two")

        Dim frMove As frMoveFiles = fnMoveFiles(frSearch, "Bills / Paid")
        subClick(frMove, "btCopy")
        ' Each bulk action asks for confirmation, then shows a message starting with the number of
        ' cards handled: "2 " for these two.
        fnAnswerMessageBox("Yes")
        Assert.StartsWith("2 ", fnAnswerMessageBox())
        ' The copy is a second in-letter row with the same subject.
        Assert.Equal(2, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM [in letters] WHERE subject='Bill one'")))
        ' The copied memo is a new row in [out letters nail] in the target folder. Its document is
        ' copied under the new ID.
        Dim intCopy As Integer = CInt(fnScalar(fx.strDb, "SELECT id FROM [out letters nail] WHERE reference='Bill two' AND project='Archive / Bills / Paid'"))
        Assert.True(File.Exists(Path.Combine(fx.strLib, intCopy & "M.txt")))

        subClick(frMove, "btAdd")
        fnAnswerMessageBox("Yes")
        Assert.StartsWith("2 ", fnAnswerMessageBox())
        ' Sharing adds a tbDocFolders link from Paid to each original card.
        Assert.Equal(2, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM tbDocFolders f JOIN files ON files.FileID=f.FolderID WHERE FileName='Archive / Bills / Paid' AND DocID IN (@p0, @p1)", intOne, intTwo)))
        subClick(frMove, "btRemove")
        fnAnswerMessageBox("Yes")
        Assert.StartsWith("2 ", fnAnswerMessageBox())
        ' Unsharing removes those links; no link is left for either card.
        Assert.Equal(0, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM tbDocFolders WHERE DocID IN (@p0, @p1)", intOne, intTwo)))

        subClick(frMove, "btMove")
        fnAnswerMessageBox("Yes")
        Assert.StartsWith("2 ", fnAnswerMessageBox())
        ' Moving changes the card's own folder column: [file] for the in-letter, project for the
        ' memo.
        Assert.Equal("Archive / Bills / Paid", fnScalar(fx.strDb, "SELECT [file] FROM [in letters] WHERE id=@p0", intOne))
        Assert.Equal("Archive / Bills / Paid", fnScalar(fx.strDb, "SELECT project FROM [out letters nail] WHERE id=@p0", intTwo))
        subClick(frMove, "btCancel")
        subWaitClosed(frMove)
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub ACopiedOutLetterKeepsItsAddresseesAddresses()
        fx.subNewCard(2, "Notice to tenants", "Archive / Bills")
        ' An addressee with a full address. The copy must carry it to the new out-letter, checked
        ' as "addressee|address".
        subExec(fx.strDb, "INSERT INTO addressee (LetterID, addressee, email, FullAddress) VALUES (@p0, 'Tenant Board', '', '7 Market Street')", fx.dicCards("Notice to tenants").Item1)
        Dim frSearch As frFoldersSearch = fnSearch("Bills", "Notice to tenants")
        Dim frMove As frMoveFiles = fnMoveFiles(frSearch, "Bills / Paid")
        subClick(frMove, "btCopy")
        fnAnswerMessageBox("Yes")
        Assert.StartsWith("1 ", fnAnswerMessageBox())
        Assert.Equal("Tenant Board|7 Market Street", fnScalar(fx.strDb, "SELECT a.addressee+'|'+a.FullAddress FROM addressee a JOIN [out letters] o ON o.id=a.LetterID WHERE o.reference='Notice to tenants' AND o.project='Archive / Bills / Paid'"))
        subClick(frMove, "btCancel")
        subWaitClosed(frMove)
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub SelectedCardsMoveToAnotherLibraryAndWorkgroup()
        fx.subNewCard(2, "Permit", "Archive / Bills")
        Dim intID As Integer = fx.dicCards("Permit").Item1
        Dim frSearch As frFoldersSearch = fnSearch("Bills", "Permit")
        Dim frMove As frMoveFiles = fnMoveFiles(frSearch, "")
        subOnForm(frMove, Sub()
                              frMove.TabControl.SelectedTab = frMove.TabPage2
                              frMove.cmbDocLib.SelectedItem = "Library 2"
                              ' SelectedItem set in code doesn't raise SelectionChangeCommitted,
                              ' which WinForms raises only for a user's choice. It is raised here
                              ' through reflection.
                              GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frMove.cmbDocLib, {EventArgs.Empty})
                          End Sub)
        subClick(frMove, "btMoveToLib")
        fnAnswerMessageBox("Yes")
        Assert.StartsWith("1 ", fnAnswerMessageBox())
        ' The card's LibCode becomes Lib2. Its document, ID & "R.txt", moves from library 1's
        ' folder to library 2's.
        Assert.Equal("Lib2", fnScalar(fx.strDb, "SELECT LibCode FROM [out letters] WHERE id=@p0", intID))
        Assert.True(File.Exists(Path.Combine(fx.strLib & "2", intID & "R.txt")))
        Assert.False(File.Exists(Path.Combine(fx.strLib, intID & "R.txt")))

        subOnForm(frMove, Sub()
                              ' The workgroup tab has its own cabinet list and tree. Projects is
                              ' the folder shared with workgroup 2.
                              frMove.TabControl.SelectedTab = frMove.TabPage4
                              frMove.cmbWorkgroup.Text = "Workgroup 2"
                              frMove.lstCabinets1.SelectedItem = "Archive"
                              frMove.tvFolders1.SelectedNode = frMove.tvFolders1.Nodes(0).Nodes.Find("/ Projects /", True).First
                          End Sub)
        subClick(frMove, "btMoveToSection")
        fnAnswerMessageBox("Yes")
        Assert.StartsWith("1 ", fnAnswerMessageBox())
        ' The card takes the new workgroup in section and the chosen folder in project.
        Assert.Equal(2, CInt(fnScalar(fx.strDb, "SELECT section FROM [out letters] WHERE id=@p0", intID)))
        Assert.Equal("Archive / Projects", fnScalar(fx.strDb, "SELECT project FROM [out letters] WHERE id=@p0", intID))
        subClick(frMove, "btCancel")
        subWaitClosed(frMove)
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub SelectedCardsAreDeletedWithTheirDocuments()
        fx.subNewCard(1, "Old notice", "Archive / Bills", "Council")
        fx.subNewCard(4, "Old memo", "Archive / Bills")
        Dim intID As Integer = fx.dicCards("Old notice").Item1
        Dim intMemo As Integer = fx.dicCards("Old memo").Item1
        Dim frSearch As frFoldersSearch = fnSearch("Bills")
        ' Chosen from the lower row up, as the user clicks them.
        subOnForm(frSearch, Sub()
                                frSearch.dgView.ClearSelection()
                                ' Rows are selected from the bottom of the grid upwards.
                                For Each r As DataGridViewRow In frSearch.dgView.Rows.Cast(Of DataGridViewRow).Reverse()
                                    If {"Old notice", "Old memo"}.Contains(CStr(r.Cells(3).Value)) Then r.Selected = True
                                Next
                            End Sub)
        Dim frMove As frMoveFiles = fnMoveFiles(frSearch, "")
        subOnForm(frMove, Sub() frMove.TabControl.SelectedTab = frMove.TabPage3)
        subClick(frMove, "btDelete")
        ' Two confirmations are answered Yes, then the closing message is dismissed without
        ' checking its text.
        fnAnswerMessageBox("Yes")
        fnAnswerMessageBox("Yes")
        fnAnswerMessageBox()
        Assert.Equal(0, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM [in letters] WHERE id=@p0", intID)))
        Assert.Equal(0, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM [out letters nail] WHERE id=@p0", intMemo)))
        Assert.False(File.Exists(Path.Combine(fx.strLib, intID & "RR.txt")))
        Assert.False(File.Exists(Path.Combine(fx.strLib, intMemo & "M.txt")))
        ' Both rows and both documents are gone, and neither subject is left in the grid.
        Assert.Empty(fnSubjects(frSearch).Intersect({"Old notice", "Old memo"}))
        subClick(frMove, "btCancel")
        subWaitClosed(frMove)
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub SelectedDocumentsAreExportedUnderTheirFolderAndSubject()
        ' Inside strLib, so the fixture's Dispose removes it.
        Dim strTarget As String = Path.Combine(fx.strLib, "export")
        Directory.CreateDirectory(strTarget)
        Dim frSearch As frFoldersSearch = fnSearch("Tax", "Tax appeal", "Tax return 2024")
        subClick(frSearch, "btExport")
        Dim frExp As frExport = fnWaitForForm(Of frExport)()
        subOnForm(frExp, Sub() frExp.txtExportPath.Text = strTarget)
        subClick(frExp, "btExport")
        fnAnswerMessageBox("Yes")
        Assert.StartsWith("2 ", fnAnswerMessageBox())
        ' The documents land in a cabinet\folder tree under the target, each named subject + "_" +
        ' stored file name, such as "Tax appeal_" & ID & "R.txt".
        Assert.Equal({"Tax appeal_" & fx.dicCards("Tax appeal").Item1 & "R.txt", "Tax return 2024_" & fx.dicCards("Tax return 2024").Item1 & "RR.txt"},
                     Directory.GetFiles(Path.Combine(strTarget, "Archive", "Tax")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        ' The export folder is remembered in the registry.
        Assert.Equal(strTarget, GetSetting("cyrania14", "defaults", "ExportPath"))
        subCloseForm(frExp)
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub KeywordsAreAddedToAndRemovedFromTheSelectedCards()
        Dim frSearch As frFoldersSearch = fnSearch("Tax", "Tax appeal", "Tax return 2024")
        subClick(frSearch, "btKeywords")
        Dim frKeywords As frKeywordsSelect = fnWaitForForm(Of frKeywordsSelect)()
        subOnForm(frKeywords, Sub()
                                  ' "ALL" shows the keywords of every category, so 'yearly' can be
                                  ' chosen.
                                  frKeywords.cmbCategories.Text = "ALL"
                                  frKeywords.lstKeywords.SelectedItem = "yearly"
                              End Sub)
        subClick(frKeywords, "btAdd")
        ' btAdd takes 'yearly' into the chosen keywords; btAddAll writes them to every selected
        ' card after the confirmation.
        subClick(frKeywords, "btAddAll")
        fnAnswerMessageBox("Yes")
        ' Keyword 2 is 'yearly'. DocType 2 is the out letter "Tax appeal" and DocType 1 the
        ' in-letter "Tax return 2024".
        Dim strCount As String = "SELECT COUNT(*) FROM tbDocKeywords WHERE DocKeywordID=2 AND ((DocID=@p0 AND DocType=2) OR (DocID=@p1 AND DocType=1))"
        subWaitUntil(Function() CInt(fnScalar(fx.strDb, strCount, fx.dicCards("Tax appeal").Item1, fx.dicCards("Tax return 2024").Item1)) = 2, "The keyword on both cards")
        subClick(frKeywords, "btRemoveAll")
        fnAnswerMessageBox("Yes")
        subWaitUntil(Function() CInt(fnScalar(fx.strDb, strCount, fx.dicCards("Tax appeal").Item1, fx.dicCards("Tax return 2024").Item1)) = 0, "The keyword off both cards")
        subCloseForm(frKeywords)
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub SendToMakesAMailWithTheSelectedDocumentsAttached()
        Dim frSearch As frFoldersSearch = fnSearch("Tax", "Tax appeal", "Tax memo")
        subClick(frSearch, "btSendTo")
        Dim strDrafts As String = Path.Combine(fx.strLib, "Outlook", "Mailbox", "Drafts")
        ' Exactly one draft is written to Drafts under the mail folder set in the fixture.
        subOnForm(frSearch, Sub() Assert.Single(Directory.GetFiles(strDrafts)))
        Dim strMail As String = File.ReadAllText(Directory.GetFiles(strDrafts).Single)
        Assert.Contains("Subject: Tax", strMail)
        ' The attachments carry the cards' subjects as file names.
        Assert.Contains("Tax appeal.txt", strMail)
        Assert.Contains("Tax memo.txt", strMail)
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub TheResultsAndTheCostReportAreExportedToExcel()
        ' This setting is set here and deleted at the end of the test, so the other tests sharing
        ' the fixture don't see it.
        SaveSetting("cyrania14", "titlebar", "talvenor", "-1")
        Dim frSearch As frFoldersSearch = fnSearch("Tax")
        subClick(frSearch, "btCreateExcelReport")
        ' The results report goes to SearchFolders under library 1's folder. It is expected to be
        ' opened, as the log checked next shows.
        Dim strReports As String = Path.Combine(fx.strLib, "SearchFolders")
        subOnForm(frSearch, Sub() Assert.Single(Directory.GetFiles(strReports, "*.xlsx")))
        Dim strReport As String = Directory.GetFiles(strReports, "*.xlsx").Single
        Assert.Equal(strReport, fnOpened(Path.Combine(fx.strLib, "opened.txt"), Path.GetFileName(strReport)))
        Dim strSheet As String = fnWorkbookText(strReport)
        ' The workbook holds the three subjects, the in-letter's writer and the folder.
        Assert.All({"Tax appeal", "Tax memo", "Tax return 2024", "Revenue Office", "Archive / Tax"}, Sub(x) Assert.Contains(x, strSheet))

        ' Internal documents only, and the memo selected, for the cost report written to
        ' TALVENOR_Excel.
        subOnForm(frSearch, Sub() frSearch.rbInternal.Checked = True)
        subSelectRows(frSearch, "Tax memo")
        subClick(frSearch, "btExportToExcel")
        Dim strCosts As String = Path.Combine(fx.strLib, "TALVENOR_Excel")
        subOnForm(frSearch, Sub() Assert.Single(Directory.GetFiles(strCosts, "*.xlsx")))
        Assert.Contains("Tax memo", fnWorkbookText(Directory.GetFiles(strCosts, "*.xlsx").Single))
        DeleteSetting("cyrania14", "titlebar", "talvenor")
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub ASecondStartWithAFolderOpensTheSearchOnIt()
        ' The first start hears the second one on a thread of its own and posts it to its window
        ' thread through the one control Mono posts every thread's work through, made on the first
        ' window thread of the process: in this test process DataSource's, long ended. It is made
        ' again on CyraNia's, as in a process of CyraNia's own.
        fnPostToProgram(fx.frMain)
        ' A second program start with a folder, a subject and a writer. Its thread must end within
        ' 60 seconds, having handed the request to the running program.
        Dim t As Thread = fnStartProgram(GetType(frCyraNiaMain).Assembly, "#folder=Archive / Legal", "#subject=Lease", "#writer=Dana")
        Assert.True(t.Join(60000), "The second start did not hand on to the first")
        Dim frSearch As frFoldersSearch = fnWaitForForm(Of frFoldersSearch)()
        subOnForm(frSearch, Sub()
                                Assert.Equal("Archive / Legal", frSearch.tvFolders.SelectedNode.FullPath)
                                Assert.Equal("Lease", frSearch.txtSubject.Text)
                            End Sub)
        subWaitUntil(Function() fnSubjects(frSearch).SequenceEqual({"Lease contract"}), "The folder's card Lease contract")
        ' The main window stays visible after the hand-over.
        Assert.True(fx.frMain.Visible)
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub ASearchWithNoResultAndABulkActionWithNothingChosenChangeNothing()
        Dim frSearch As frFoldersSearch = fnSearch("Tax")
        subOnForm(frSearch, Sub()
                                frSearch.rbPart.Checked = True
                                frSearch.txtSubject.Text = "no such subject"
                            End Sub)
        subClick(frSearch, "btSearch")
        Assert.Empty(fnSubjects(frSearch))
        ' Appending "" turns a Nothing caption into "", so both sides are compared as strings.
        subOnForm(frSearch, Sub() Assert.Equal(arCaptions(200) & "", frSearch.lblRecordCount.Text))

        ' No rows: the bulk move does not open.
        subClick(frSearch, "btMove")
        ' With no rows, the bulk-move form must not be among the open forms.
        subOnForm(frSearch, Sub() Assert.DoesNotContain(fnOpenForms(), Function(f) TypeOf f Is frMoveFiles))

        ' No keyword chosen for the selected cards: the program says so and writes nothing.
        subClick(frSearch, "btReset")
        subSelectRows(frSearch, "Tax appeal")
        subClick(frSearch, "btKeywords")
        Dim frKeywords As frKeywordsSelect = fnWaitForForm(Of frKeywordsSelect)()
        subClick(frKeywords, "btAddAll")
        ' The message text is checked exactly, and no keyword row is written for the card.
        Assert.Equal("Select keywords to add", fnAnswerMessageBox())
        Assert.Equal(0, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM tbDocKeywords WHERE DocID=@p0 AND DocType=2", fx.dicCards("Tax appeal").Item1)))
        subCloseForm(frKeywords)
        subEnd(frSearch)
    End Sub

    <Fact>
    Public Sub AStartWithAFolderSubjectAndWriterOpensTheSearchOnThem()
        ' The shared program is closed and started again with arguments, and fx.frMain and fx.t
        ' are replaced. Later tests and Dispose then use this instance.
        subClose(fx.frMain, fx.t)
        fx.frMain = fnStartCyraNia(fx.strDb, fx.t, "#folder=Archive / Tax", "#subject=return", "#writer=Revenue")
        Dim frSearch As frFoldersSearch = fnWaitForForm(Of frFoldersSearch)()
        subOnForm(frSearch, Sub()
                                Assert.Equal("Archive / Tax", frSearch.tvFolders.SelectedNode.FullPath)
                                Assert.Equal("return", frSearch.txtSubject.Text)
                                Assert.Equal("Revenue", frSearch.txtWriter.Text)
                            End Sub)
        ' Only the in-letter matches the folder, the subject part and the writer part together.
        Assert.Equal({"Tax return 2024"}, fnSubjects(frSearch))
        subEnd(frSearch)
    End Sub

End Class
