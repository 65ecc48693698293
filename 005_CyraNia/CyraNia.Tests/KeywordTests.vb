Imports System.Windows.Forms
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports Xunit

''' <summary>
''' One linked Corporate database and one started CyraNia for the administrator's keywords,
''' similar words, classifications and document templates: a library folder, a second workgroup,
''' a keyword category, and an in letter with two keywords for the keywords' sync (the captions come
''' with the link).
''' </summary>
Public Class KeywordFixture
    Implements IDisposable

    Public ReadOnly strDb As String
    Public ReadOnly strWork As String = Path.Combine(Path.GetTempPath(), "cyrania-keywords-" & Guid.NewGuid.ToString("N").Substring(0, 8))
    Public ReadOnly strLib As String = Path.Combine(strWork, "lib1")
    Public ReadOnly frMain As CyraNia.frCyraNiaMain
    Private ReadOnly t As Thread
    Private ReadOnly ctlTestInvoke As Object

    Public Sub New()
        strDb = fnLinkNewDatabase()
        Directory.CreateDirectory(strLib)
        subExec(strDb, "UPDATE DocLib SET DocumentPath=@p0 WHERE LibCode='Lib1'", strLib)
        subExec(strDb, "INSERT INTO section(SectionID, SectionDescription) VALUES (2, 'Sales')")
        subExec(strDb, "INSERT INTO tbDocKeywordsCategories(CategoryName) VALUES ('Office')")
        subExec(strDb, "INSERT INTO tbDocKeywordList(Keyword) VALUES ('Invoice'), ('Tax')")
        subExec(strDb, "INSERT INTO [in letters](subject, section, CodeType) VALUES ('keywords', 1, 1)")
        subExec(strDb, "INSERT INTO tbDocKeywords(DocID, DocType, DocKeywordID) SELECT c.ID, 1, k.DocKeywordID FROM [in letters] c, tbDocKeywordList k WHERE c.subject='keywords'")
        frMain = fnStartCyraNia(strDb, t)
        ctlTestInvoke = fnPostToProgram(frMain)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        subClose(frMain, t)
        subPostToTest(ctlTestInvoke)
        Directory.Delete(strWork, True)
    End Sub
End Class

Public Class KeywordTests
    Implements IClassFixture(Of KeywordFixture)

    Private ReadOnly fx As KeywordFixture

    Public Sub New(ByVal fixture As KeywordFixture)
        fx = fixture
        ' What a failed test left open is closed first.
        For Each f As Form In fnOpenForms().Where(Function(x) x IsNot fx.frMain).Reverse()
            f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
            subWaitClosed(f)
        Next
        strOtherMessages.Clear()
    End Sub

    Private Sub subCloseForm(ByVal f As Form)
        subClick(f, "btClose")
        subWaitClosed(f)
        Assert.Empty(strOtherMessages)
    End Sub

    ''' <summary>
    ''' Types the names into a grid below the two names it lists, one after the other: each is stored
    ''' (the query counts it) and listed. Then one that exists, which message n refuses.
    ''' </summary>
    Private Sub subTypeBelowTwo(ByVal dg As DataGridView, ByVal strCount As String, ByVal strExisting As String, ByVal n As Integer, ByVal ParamArray strNames() As String)
        For Each strName As String In strNames
            subTypeStored(dg, strCount, strName)
        Next
        subNewRow(dg, strExisting)
        Assert.Equal("No Message Found - ID=" & n, fnAnswerMessageBox())
        Assert.Equal(1, fnCount(fx.strDb, strCount, strExisting))
    End Sub

    ''' <summary>Types the name into the grid's new row and waits until it is stored (the query counts it) and listed.</summary>
    Private Sub subTypeStored(ByVal dg As DataGridView, ByVal strCount As String, ByVal strName As String)
        subNewRow(dg, strName)
        subWaitRows(fx.strDb, 1, strCount, strName)
        subWaitUntil(Function() dg.Rows.Cast(Of DataGridViewRow).Any(Function(r) Convert.ToString(r.Cells(0).Value) = strName), "The name listed")
    End Sub

    ''' <summary>A new category on the second tab, then a keyword in it on the first.</summary>
    <Fact>
    Public Sub Keywords_CategoryWithAKeyword()
        Dim fr As CyraNia.frKeywords = fnOpen(Of CyraNia.frKeywords)(fx.frMain, "tsKeywords")
        subOnForm(fr, Sub() fr.TabCtrl.SelectedTab = fr.TabPage2)
        subNewRow(fr.dgCategories, "Finance")
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM tbDocKeywordsCategories WHERE CategoryName='Finance'")
        Dim intCat As Integer = fnCount(fx.strDb, "SELECT CategoryID FROM tbDocKeywordsCategories WHERE CategoryName='Finance'")

        subOnForm(fr, Sub()
                          fr.TabCtrl.SelectedTab = fr.TabPage1
                          fr.cmbSelectCategory.SelectedItem = "Finance"
                      End Sub)
        subNewRow(fr.dgKeywords, "Budget")
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM tbDocKeywordList WHERE Keyword='Budget' AND KeywordCategory=@p0", intCat)
        subCloseForm(fr)
    End Sub

    ''' <summary>Categories typed below two that are stored: a third and a fourth are added, one that exists is refused; the program runs on.</summary>
    <Fact>
    Public Sub Keywords_CategoriesBelowTwo()
        subExec(fx.strDb, "INSERT INTO tbDocKeywordsCategories(CategoryName) VALUES ('Travel')")
        Dim fr As CyraNia.frKeywords = fnOpen(Of CyraNia.frKeywords)(fx.frMain, "tsKeywords")
        subOnForm(fr, Sub() fr.TabCtrl.SelectedTab = fr.TabPage2)
        subTypeBelowTwo(fr.dgCategories, "SELECT COUNT(*) FROM tbDocKeywordsCategories WHERE CategoryName=@p0", "Travel", 41, "Health", "Sports")
        subCloseForm(fr)
    End Sub

    ''' <summary>The screen opened again after a category was typed lists every category, the typed one (the last) too.</summary>
    <Fact>
    Public Sub Keywords_CategoriesListedWhenOpenedAgain()
        Dim fr As CyraNia.frKeywords = fnOpen(Of CyraNia.frKeywords)(fx.frMain, "tsKeywords")
        subOnForm(fr, Sub() fr.TabCtrl.SelectedTab = fr.TabPage2)
        subTypeStored(fr.dgCategories, "SELECT COUNT(*) FROM tbDocKeywordsCategories WHERE CategoryName=@p0", "Zoning")
        subCloseForm(fr)
        fr = fnOpen(Of CyraNia.frKeywords)(fx.frMain, "tsKeywords")
        subOnForm(fr, Sub()
                          Dim strNames() As String = fr.dgCategories.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(0).Value)).Where(Function(n) n <> "").ToArray()
                          Assert.Contains("Zoning", strNames)
                          Assert.Equal(fnCount(fx.strDb, "SELECT COUNT(*) FROM tbDocKeywordsCategories"), strNames.Length)
                      End Sub)
        subCloseForm(fr)
    End Sub

    ''' <summary>Keywords typed one after another into a category's grid: the third, below two, is stored too.</summary>
    <Fact>
    Public Sub Keywords_ThirdTypedInACategory()
        subExec(fx.strDb, "INSERT INTO tbDocKeywordsCategories(CategoryName) VALUES ('Fleet')")
        Dim fr As CyraNia.frKeywords = fnOpen(Of CyraNia.frKeywords)(fx.frMain, "tsKeywords")
        subOnForm(fr, Sub() fr.cmbSelectCategory.SelectedItem = "Fleet")
        For Each strKeyword As String In {"Truck", "Van", "Trailer"}
            subNewRow(fr.dgKeywords, strKeyword)
            subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM tbDocKeywordList k INNER JOIN tbDocKeywordsCategories c ON c.CategoryID=k.KeywordCategory WHERE k.Keyword=@p0 AND c.CategoryName='Fleet'", strKeyword)
        Next
        subCloseForm(fr)
    End Sub

    ''' <summary>The sync writes each card's keywords into its Keywords column.</summary>
    <Fact>
    Public Sub Keywords_SyncedIntoTheCards()
        Dim fr As CyraNia.frKeywords = fnOpen(Of CyraNia.frKeywords)(fx.frMain, "tsKeywords")
        subClick(fr, "btSyncKeywords")
        Assert.Equal("This process may last several minutes", fnAnswerMessageBox())
        subWaitUntil(Function() CStr(fnScalar(fx.strDb, "SELECT Keywords FROM [in letters] WHERE subject='keywords'")) = "Invoice, Tax", "The card's keywords")
        subCloseForm(fr)
    End Sub

    ''' <summary>A word of the search's thesaurus and a similar word of it.</summary>
    <Fact>
    Public Sub SimilarWords_WordWithASimilarWord()
        Dim fr As CyraNia.frSimilarWords = fnOpen(Of CyraNia.frSimilarWords)(fx.frMain, "tsSimilarWords")
        subClick(fr, "btNewWord")
        subAnswerInputBox("car")
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM KeywordsSimilar s INNER JOIN KeyWords k ON k.KeyID=s.KeyID WHERE k.Keyword='car' AND s.SimilarWord='car'")
        subSelectRow(fr.dgWord, "car")
        subClick(fr, "btNewSimilar")
        subAnswerInputBox("automobile")
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM KeywordsSimilar s INNER JOIN KeyWords k ON k.KeyID=s.KeyID WHERE k.Keyword='car' AND s.SimilarWord='automobile'")
        subOnForm(fr, Sub() Assert.Equal("automobile", fr.dgWordsSimilar.Rows(0).Cells(0).Value))

        ' Deleted from "car", the similar word stays with another word that has it too.
        subExec(fx.strDb, "INSERT INTO KeyWords(Keyword) VALUES ('truck')")
        subExec(fx.strDb, "INSERT INTO KeywordsSimilar(SimilarWord, KeyID) SELECT 'automobile', KeyID FROM KeyWords WHERE Keyword='truck'")
        subOnForm(fr, Sub() fr.dgWordsSimilar.Rows(0).Selected = True)
        subClick(fr, "btDeleteSimilarWords")
        fnAnswerMessageBox("Yes")
        subWaitRows(fx.strDb, 0, "SELECT COUNT(*) FROM KeywordsSimilar s INNER JOIN KeyWords k ON k.KeyID=s.KeyID WHERE k.Keyword='car' AND s.SimilarWord='automobile'")
        Assert.Equal(1, fnCount(fx.strDb, "SELECT COUNT(*) FROM KeywordsSimilar s INNER JOIN KeyWords k ON k.KeyID=s.KeyID WHERE k.Keyword='truck' AND s.SimilarWord='automobile'"))
        subCloseForm(fr)
    End Sub

    ''' <summary>A word of the thesaurus typed in again is refused.</summary>
    <Fact>
    Public Sub SimilarWords_DuplicateWordIsRefused()
        subExec(fx.strDb, "INSERT INTO KeyWords(Keyword) VALUES ('contract')")
        Dim fr As CyraNia.frSimilarWords = fnOpen(Of CyraNia.frSimilarWords)(fx.frMain, "tsSimilarWords")
        subClick(fr, "btNewWord")
        subAnswerInputBox("contract")
        Assert.Equal("No Message Found - ID=20", fnAnswerMessageBox())
        Assert.Equal(1, fnCount(fx.strDb, "SELECT COUNT(*) FROM KeyWords WHERE Keyword='contract'"))
        subCloseForm(fr)
    End Sub

    ''' <summary>Classifications typed below two of a workgroup: a third and a fourth are added to it, one that exists is refused.</summary>
    <Fact>
    Public Sub Classifications_TypedBelowTwo()
        subExec(fx.strDb, "INSERT INTO classification(classification, SectionID) VALUES ('Orders', 2), ('Quotes', 2)")
        Dim fr As CyraNia.frClassifications = fnOpen(Of CyraNia.frClassifications)(fx.frMain, "tsCalassifications")
        subOnForm(fr, Sub() fr.cmbWorkgroups.SelectedItem = "Sales")
        subTypeBelowTwo(fr.dgClassifications, "SELECT COUNT(*) FROM classification WHERE classification=@p0 AND SectionID=2", "Orders", 20, "Payroll", "Travel")
        subCloseForm(fr)
    End Sub

    ''' <summary>A classification of a workgroup, shown with its section and moved to another.</summary>
    <Fact>
    Public Sub Classifications_NewWithItsSection()
        Dim fr As CyraNia.frClassifications = fnOpen(Of CyraNia.frClassifications)(fx.frMain, "tsCalassifications")
        subOnForm(fr, Sub() fr.cmbWorkgroups.SelectedItem = "General")
        subNewRow(fr.dgClassifications, "Contracts")
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM classification WHERE classification='Contracts' AND SectionID=1")

        subOnForm(fr, Sub() fr.cmbWorkgroups.SelectedItem = "Sales")
        subOnForm(fr, Sub() Assert.Equal(0, fr.dgClassifications.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)))
        subOnForm(fr, Sub() fr.cmbWorkgroups.SelectedItem = "All")
        subSelectRow(fr.dgClassifications, "Contracts")
        Assert.Equal("General", fr.cmbSection.Text)
        subOnForm(fr, Sub() fr.cmbSection.SelectedItem = "Sales")
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM classification WHERE classification='Contracts' AND SectionID=2")
        subCloseForm(fr)
    End Sub

    ''' <summary>A new template named as an existing one is told so, and its name gets the new ID.</summary>
    <Fact>
    Public Sub Templates_DuplicateNameIsMarked()
        subExec(fx.strDb, "INSERT INTO Templates (ID,TemplateLib,Description,TemplateDot,strDateFormat) VALUES (20,1,'Report','20.dotx','Short')")
        Dim fr As CyraNia.frDocTemplates = fnOpen(Of CyraNia.frDocTemplates)(fx.frMain, "tsDoctemplates")
        subClick(fr, "btNew")
        Dim frNew As CyraNia.frDocTemplateUpdate = fnWaitForForm(Of CyraNia.frDocTemplateUpdate)()
        subOnForm(frNew, Sub()
                             frNew.txtTemplateName.Focus()
                             frNew.txtTemplateName.Text = "Report"
                         End Sub)
        frNew.BeginInvoke(New MethodInvoker(Sub() frNew.cmbDateStyle.Focus()))
        Assert.Equal("No Message Found - ID=27", fnAnswerMessageBox())
        Dim strMarked As String = "Report  " & (fnCount(fx.strDb, "SELECT MAX(ID) FROM Templates") + 1)
        subWaitUntil(Function() frNew.txtTemplateName.Text = strMarked, "The duplicate name marked with the next ID")
        subClick(frNew, "btCancel")
        subWaitClosed(frNew)
        Assert.Equal(1, fnCount(fx.strDb, "SELECT COUNT(*) FROM Templates WHERE Description LIKE 'Report%'"))
        subCloseForm(fr)
    End Sub

    ''' <summary>
    ''' A new Word template (its file in the library's templates folder), duplicated, the copy
    ''' deleted, the template opened in Word, and a new template category.
    ''' </summary>
    <Fact>
    Public Sub Templates_NewDuplicateDeleteOpenAndCategory()
        Dim strTemplates As String = Path.Combine(fx.strLib, "templates")
        Dim intID As Integer = fnCount(fx.strDb, "SELECT MAX(ID) FROM Templates") + 1
        Dim fr As CyraNia.frDocTemplates = fnOpen(Of CyraNia.frDocTemplates)(fx.frMain, "tsDoctemplates")
        Assert.True(Directory.Exists(strTemplates))
        subClick(fr, "btNew")
        Dim frNew As CyraNia.frDocTemplateUpdate = fnWaitForForm(Of CyraNia.frDocTemplateUpdate)()
        subOnForm(frNew, Sub() frNew.txtTemplateName.Text = "Offer")
        subClick(frNew, "btOpen")
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM Templates WHERE ID=@p0 AND Description='Offer' AND TemplateDot=@p1 AND TemplateLib=1", intID, intID & ".dotx")
        Assert.True(File.Exists(Path.Combine(strTemplates, intID & ".dotx")))
        subClick(frNew, "btCancel")
        subWaitClosed(frNew)

        subSelectRow(fr.dgDocTemplates, "Offer", 1)
        subClick(fr, "btDuplicate")
        Dim frCopy As CyraNia.frDocTemplateUpdate = fnWaitForForm(Of CyraNia.frDocTemplateUpdate)()
        Assert.Equal("Offer-" & (intID + 1), frCopy.txtTemplateName.Text)
        subClick(frCopy, "btOpen")
        subWaitUntil(Function() File.Exists(Path.Combine(strTemplates, intID + 1 & ".dotx")), "The copy's file")
        subClick(frCopy, "btClose")
        subWaitClosed(frCopy)
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM Templates WHERE ID=@p0 AND Description=@p1 AND TemplateDot=@p2", intID + 1, "Offer-" & (intID + 1), intID + 1 & ".dotx")
        ' A copy made with OK alone gets a copy of the file too.
        subSelectRow(fr.dgDocTemplates, "Offer", 1)
        subClick(fr, "btDuplicate")
        frCopy = fnWaitForForm(Of CyraNia.frDocTemplateUpdate)()
        subClick(frCopy, "btClose")
        subWaitClosed(frCopy)
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM Templates WHERE ID=@p0 AND TemplateDot=@p1", intID + 2, intID + 2 & ".dotx")
        Assert.True(File.Exists(Path.Combine(strTemplates, intID + 2 & ".dotx")))

        subSelectRow(fr.dgDocTemplates, "Offer-" & (intID + 1), 1)
        subClick(fr, "btDelete")
        fnAnswerMessageBox("Yes")
        subWaitRows(fx.strDb, 0, "SELECT COUNT(*) FROM Templates WHERE ID=@p0", intID + 1)
        Assert.False(File.Exists(Path.Combine(strTemplates, intID + 1 & ".dotx")))
        Assert.True(File.Exists(Path.Combine(strTemplates, intID & ".dotx")))
        subSelectRow(fr.dgDocTemplates, "Offer", 1)
        subClick(fr, "btOpen")
        subWaitUntil(Function() CyraNia.modPublic.oWord.ActiveDocument.FullName.EndsWith(intID & ".dotx"), "Word with the template")

        subClick(fr, "btCategories")
        Dim frCat As CyraNia.frDocTemplateCategories = fnWaitForForm(Of CyraNia.frDocTemplateCategories)()
        subNewRow(frCat.dgLibraries, "Contracts")
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM TemplateLib WHERE LibDescription='Contracts'")
        subCloseForm(frCat)
        subOnForm(fr, Sub() Assert.Contains("Contracts", fr.cmbCategory.Items.Cast(Of String)))
        subCloseForm(fr)
    End Sub

    ''' <summary>A Word file of this text, as a user's own template to import.</summary>
    Private Sub subWordFile(ByVal strFile As String, ByVal strText As String)
        Using doc As WordprocessingDocument = WordprocessingDocument.Create(strFile, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            doc.AddMainDocumentPart().Document = New W.Document(New W.Body(New W.Paragraph(New W.Run(New W.Text(strText)))))
        End Using
    End Sub

    ''' <summary>Clicks the dialog's Bookmarks; the file's placeholder text bmSubject is then a bookmark of that name.</summary>
    Private Sub subMakeBookmarks(ByVal fr As Form, ByVal strFile As String)
        subClick(fr, "btCreateBookmarks")
        Assert.Equal("No Message Found - ID=76", fnAnswerMessageBox())
        Using doc As WordprocessingDocument = WordprocessingDocument.Open(strFile, False)
            Assert.Equal("bmSubject", doc.MainDocumentPart.Document.Descendants(Of W.BookmarkStart).Single().Name.Value)
        End Using
    End Sub

    ''' <summary>A Word file (its extension in capitals) imported as a template (its bookmarks made before OK): copied in as the new ID's .dot, listed under its name.</summary>
    <Fact>
    Public Sub Templates_Import()
        Dim strFile As String = Path.Combine(fx.strWork, "Minutes.DOCX")
        subWordFile(strFile, "Minutes of bmSubject")
        Dim intID As Integer = fnCount(fx.strDb, "SELECT MAX(ID) FROM Templates") + 1
        Dim fr As CyraNia.frDocTemplates = fnOpen(Of CyraNia.frDocTemplates)(fx.frMain, "tsDoctemplates")
        subClick(fr, "btImport")
        subAnswerFileDialog(strFile)
        Dim frImport As CyraNia.frDocTemplateUpdate = fnWaitForForm(Of CyraNia.frDocTemplateUpdate)()
        subMakeBookmarks(frImport, Path.Combine(fx.strLib, "templates", intID & ".dot"))
        subClick(frImport, "btClose")
        subWaitClosed(frImport)
        subWaitRows(fx.strDb, 1, "SELECT COUNT(*) FROM Templates WHERE ID=@p0 AND Description='Minutes' AND TemplateDot=@p1 AND TemplateLib=1", intID, intID & ".dot")
        subWaitUntil(Function() fr.dgDocTemplates.Rows.Cast(Of DataGridViewRow).Any(Function(r) Convert.ToString(r.Cells(1).Value) = "Minutes"), "The imported template listed")
        subCloseForm(fr)
    End Sub

    ''' <summary>A Word template's placeholder text (bmSubject) made a bookmark of that name.</summary>
    <Fact>
    Public Sub Templates_Bookmarks()
        Dim strFile As String = Path.Combine(fx.strLib, "templates", "30.dot")
        Dim fr As CyraNia.frDocTemplates = fnOpen(Of CyraNia.frDocTemplates)(fx.frMain, "tsDoctemplates")
        subWordFile(strFile, "Subject: bmSubject")
        subExec(fx.strDb, "INSERT INTO Templates (ID,TemplateLib,Description,TemplateDot,strDateFormat) VALUES (30,1,'Memo','30.dot','Short')")
        subOnForm(fr, Sub() fr.subGetData())
        subSelectRow(fr.dgDocTemplates, "Memo", 1)
        subClick(fr, "btUpdate")
        Dim frUpdate As CyraNia.frDocTemplateUpdate = fnWaitForForm(Of CyraNia.frDocTemplateUpdate)()
        subMakeBookmarks(frUpdate, strFile)
        subClick(frUpdate, "btCancel")
        subWaitClosed(frUpdate)
        subCloseForm(fr)
    End Sub

    ''' <summary>Template categories typed below two that are stored: a third and a fourth are added, one that exists is refused; the program runs on.</summary>
    <Fact>
    Public Sub Templates_CategoriesBelowTwo()
        subExec(fx.strDb, "INSERT INTO TemplateLib(LibDescription) VALUES ('Reports')")
        Dim fr As CyraNia.frDocTemplates = fnOpen(Of CyraNia.frDocTemplates)(fx.frMain, "tsDoctemplates")
        subClick(fr, "btCategories")
        Dim frCat As CyraNia.frDocTemplateCategories = fnWaitForForm(Of CyraNia.frDocTemplateCategories)()
        subTypeBelowTwo(frCat.dgLibraries, "SELECT COUNT(*) FROM TemplateLib WHERE LibDescription=@p0", "Reports", 20, "Minutes", "Letters")
        subCloseForm(frCat)
        subCloseForm(fr)
    End Sub

    ''' <summary>A template category typed in again is refused, and the program runs on.</summary>
    <Fact>
    Public Sub Templates_DuplicateCategoryIsRefused()
        Dim fr As CyraNia.frDocTemplates = fnOpen(Of CyraNia.frDocTemplates)(fx.frMain, "tsDoctemplates")
        subClick(fr, "btCategories")
        Dim frCat As CyraNia.frDocTemplateCategories = fnWaitForForm(Of CyraNia.frDocTemplateCategories)()
        subNewRow(frCat.dgLibraries, "General")
        Assert.Equal("No Message Found - ID=20", fnAnswerMessageBox())
        subWaitUntil(Function() frCat.dgLibraries.Rows.Cast(Of DataGridViewRow).Count(Function(r) Convert.ToString(r.Cells(0).Value) = "General") = 1, "The duplicate row removed")
        Assert.Equal(1, fnCount(fx.strDb, "SELECT COUNT(*) FROM TemplateLib WHERE LibDescription='General'"))
        subCloseForm(frCat)
        subCloseForm(fr)
    End Sub

End Class
