Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports PowerPointConnector
Imports Xunit

''' <summary>
''' PowerPoint as the host example plays it, shared by the add-in's tests: a database linked through
''' DataSource, whose library folder the administrator has set in the main program (which records it
''' as the shared library path); PowerPoint runs on a thread of its own, where it has started the
''' add-in and loaded its ribbon, and where the user's clicks on the ribbon run.
''' </summary>
Public Class PowerPointFixture

    Public ReadOnly strDb As String
    Public ReadOnly strLibrary As String
    Private frPowerPoint As Control
    Private app As PowerPoint.Application
    Private addIn As ThisAddIn

    Public Sub New()
        strDb = fnLinkNewDatabase()
        strLibrary = Path.Combine(Path.GetTempPath, strDb)
        Directory.CreateDirectory(strLibrary)
        subExec(strDb, "UPDATE DocLib SET DocumentPath=@p0", strLibrary)
        SaveSetting("cyrania14", "Locations", "SharedLibPath", strLibrary)
        ' The admin's preference that writes a card's keywords into it; a cabinet of two folders
        ' shared with the admin's workgroup; a keyword category with two words; the captions of the
        ' two keyword pseudo-categories.
        subExec(strDb, "UPDATE employees SET AddKeywordsToSubject=-1")
        subExec(strDb, "INSERT INTO FilesCategory (FileCategoryID, FileCategory) VALUES ('Projects', '')")
        For Each strFolder As String In {"Projects / Alpha", "Projects / Beta"}
            subExec(strDb, "INSERT INTO files (FileName, FileDescription, FileCategoryID, SectionID, Active) VALUES (@p0, '', 'Projects', 1, -1)", strFolder)
            subExec(strDb, "INSERT INTO tbSharedFolders (SectionID, FileID) SELECT 1, FileID FROM files WHERE FileName=@p0", strFolder)
        Next
        subExec(strDb, "INSERT INTO tbDocKeywordsCategories (CategoryName) VALUES ('Finance')")
        subExec(strDb, "INSERT INTO tbDocKeywordList (Keyword, KeywordCategory) SELECT 'Tax', CategoryID FROM tbDocKeywordsCategories")
        subExec(strDb, "INSERT INTO tbDocKeywordList (Keyword, KeywordCategory) SELECT 'Audit', CategoryID FROM tbDocKeywordsCategories")
        subExec(strDb, "INSERT INTO tbCaptionConnectors (ID, english) VALUES (2, 'My keywords'), (53, 'All keywords')")
        Dim started As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                frPowerPoint = New Control
                                Dim hwnd As IntPtr = frPowerPoint.Handle
                                app = New PowerPoint.Application
                                addIn = New ThisAddIn(New Microsoft.Office.Tools.Factory)
                                PowerPointHost.subStartAddIn(addIn)
                                started.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Assert.True(started.WaitOne(60000), "PowerPoint did not start the add-in")
    End Sub

    ''' <summary>
    ''' The user opens the presentation (a new one saved under that name) and clicks the ribbon's
    ''' CyraNia button: the add-in's filing form.
    ''' </summary>
    Public Function fnOpenForm(ByVal strName As String) As frIn
        frPowerPoint.BeginInvoke(New MethodInvoker(Sub()
                                                       Dim strFile As String = Path.Combine(Path.GetTempPath, strName & ".pptx")
                                                       app.Presentations.Add().SaveAs(strFile)
                                                       app.Presentations.Open(strFile)
                                                       PowerPointHost.subClick(addIn, "btCyrania")
                                                   End Sub))
        Return fnWaitForForm(Of frIn)()
    End Function

End Class

''' <summary>Each job of the PowerPoint add-in, from its ribbon button to the rows and the library's files.</summary>
Public Class AddInTests
    Implements IClassFixture(Of PowerPointFixture)

    Private ReadOnly fx As PowerPointFixture

    Public Sub New(ByVal fixture As PowerPointFixture)
        fx = fixture
        strOtherMessages.Clear()
    End Sub

    ''' <summary>Sets the control's text on the form's thread.</summary>
    Private Sub subType(ByVal f As Form, ByVal strName As String, ByVal strText As String)
        subOnForm(f, Sub() fnControl(f, strName).Text = strText)
    End Sub

    Private Sub subCheck(ByVal f As Form, ByVal strName As String, ByVal bolChecked As Boolean)
        subOnForm(f, Sub() DirectCast(fnControl(f, strName), CheckBox).Checked = bolChecked)
    End Sub

    ''' <summary>Files the presentation with the form's add button; the form closes.</summary>
    Private Sub subAdd(ByVal f As Form)
        subClick(f, "btAddToCyraNia")
        subWaitClosed(f)
        Assert.Empty(strOtherMessages)
    End Sub

    Private Function fnCard(ByVal strTable As String, ByVal strSubject As String) As Integer
        Return CInt(fnScalar(fx.strDb, "SELECT id FROM [" & strTable & "] WHERE reference=@p0", strSubject))
    End Function

    ''' <summary>The add-in's trace log entries of filing for the card, naming its file of that name.</summary>
    Private Function fnTraced(ByVal intID As Integer, ByVal strFile As String) As Integer
        Return CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=2 AND intCardID=@p0 AND txtMsg='PowerPointConnector' AND txtFileName LIKE @p1", intID, "%\" & strFile))
    End Function

    ''' <summary>The filing form of the presentation of that name, with the subject typed in, to file it as an internal document.</summary>
    Private Function fnOpenInternal(ByVal strName As String, ByVal strSubject As String) As frIn
        Dim f As frIn = fx.fnOpenForm(strName)
        subType(f, "txtSubject", strSubject)
        subCheck(f, "chkOutDoc", False)
        Return f
    End Function

    <Fact>
    Public Sub FilesThePresentationAsANewInternalDocument()
        Dim f As frIn = fnOpenInternal("Budget", "Budget 2027")
        subAdd(f)

        Dim intID As Integer = fnCard("out letters nail", "Budget 2027")
        Assert.Equal("Lib1", fnScalar(fx.strDb, "SELECT LibCode FROM [out letters nail] WHERE id=@p0", intID))
        Assert.True(File.Exists(Path.Combine(fx.strLibrary, intID & "M.pptx")))
        Assert.Equal(1, fnTraced(intID, intID & "M.pptx"))
    End Sub

    ''' <summary>Files the presentation of that name as an out letter to the addressee typed in: its card.</summary>
    Private Function fnFileOutLetter(ByVal strName As String, ByVal strSubject As String, ByVal strAddressee As String, ByVal strEmail As String, ByVal strAddress As String) As Integer
        Dim f As frIn = fx.fnOpenForm(strName)
        subType(f, "txtSubject", strSubject)
        subCheck(f, "chkOutDoc", True)
        subType(f, "txtFullName", strAddressee)
        subType(f, "txtEmail", strEmail)
        subType(f, "txtAddress", strAddress)
        subAdd(f)
        Return CInt(fnScalar(fx.strDb, "SELECT MAX(id) FROM [out letters]"))
    End Function

    <Fact>
    Public Sub FilesThePresentationAsAnOutLetterToItsAddressee()
        Dim intID As Integer = fnFileOutLetter("Offer", "Offer to Acme", "Jane Roe", "jane@acme.example", "1 Main Street")
        Assert.Equal("Offer to Acme|Jane Roe|jane@acme.example|1 Main Street", fnScalar(fx.strDb, "SELECT reference + '|' + addressee + '|' + email + '|' + FullAddress FROM [out letters] INNER JOIN addressee ON LetterID=[out letters].id WHERE [out letters].id=@p0", intID))
        Assert.True(File.Exists(Path.Combine(fx.strLibrary, intID & "R.pptx")))
    End Sub

    <Fact>
    Public Sub FilesThePresentationInAFolderAndInMoreFolders()
        Dim f As frIn = fnOpenInternal("Plan", "Plan for Alpha")
        subClick(f, "btFolder")
        Dim frChoose As frFolders = fnWaitForForm(Of frFolders)()
        Dim tv As TreeView = DirectCast(fnControl(frChoose, "tvFolders"), TreeView)
        subOnForm(frChoose, Sub() DirectCast(fnControl(frChoose, "lstCabinets"), ListBox).SelectedItem = "Projects")
        subOnForm(frChoose, Sub() tv.SelectedNode = tv.Nodes.Find("/ Alpha /", True).Single)
        subClick(frChoose, "btAddToMain")
        subOnForm(frChoose, Sub() tv.SelectedNode = tv.Nodes.Find("/ Beta /", True).Single)
        subClick(frChoose, "btAddMore")
        subClick(frChoose, "btClose")
        subWaitClosed(frChoose)
        Assert.Equal("Projects / Alpha", f.txtFolder.Text)
        subAdd(f)

        Dim intID As Integer = fnCard("out letters nail", "Plan for Alpha")
        Dim intAlpha As Integer = CInt(fnScalar(fx.strDb, "SELECT FileID FROM files WHERE FileName='Projects / Alpha'"))
        Assert.Equal("Projects / Alpha / " & intID & "|" & intAlpha, fnScalar(fx.strDb, "SELECT [file] + '|' + CAST(FolderID AS nvarchar(10)) FROM [out letters nail] WHERE id=@p0", intID))
        Assert.Equal("Projects / Beta", fnScalar(fx.strDb, "SELECT FileName FROM tbDocFolders INNER JOIN files ON files.FileID=tbDocFolders.FolderID WHERE DocID=@p0 AND DocType=4", intID))
    End Sub

    <Fact>
    Public Sub FilesThePresentationWithItsKeywords()
        Dim f As frIn = fnOpenInternal("Accounts", "Accounts 2026")
        subOnForm(f, Sub()
                         f.TabControl1.SelectedTab = f.TabPage2
                         f.cmbKeyWordCategories.SelectedItem = "Finance"
                         f.lstKeywords.SetSelected(f.lstKeywords.FindStringExact("Tax"), True)
                     End Sub)
        subClick(f, "btAdd")
        subAdd(f)

        Dim intID As Integer = fnCard("out letters nail", "Accounts 2026")
        Dim intTax As Integer = CInt(fnScalar(fx.strDb, "SELECT DocKeywordID FROM tbDocKeywordList WHERE Keyword='Tax'"))
        Assert.Equal(intTax, CInt(fnScalar(fx.strDb, "SELECT DocKeywordID FROM tbDocKeywords WHERE DocID=@p0 AND DocType=4", intID)))
        Assert.Equal("Tax", fnScalar(fx.strDb, "SELECT Keywords FROM [out letters nail] WHERE id=@p0", intID))
        Assert.Equal(1, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM tbPersonalKeywords WHERE UserName='admin' AND DocKeywordID=@p0", intTax)))
    End Sub

    <Fact>
    Public Sub LocatesACardByItsNumberInEachTableThatHoldsIt()
        subExec(fx.strDb, "SET IDENTITY_INSERT [in letters] ON; INSERT INTO [in letters] (id, subject, [file], LibCode) VALUES (5000, 'Invoice 7', 'Projects / Alpha / 5000', 'Lib1')")
        subExec(fx.strDb, "SET IDENTITY_INSERT [out letters nail] ON; INSERT INTO [out letters nail] (id, reference, project, LibCode) VALUES (5000, 'Minutes', 'Projects / Beta', 'Lib1')")
        Dim f As frIn = fx.fnOpenForm("Locate")
        subOnForm(f, Sub() f.TabControl1.SelectedTab = f.TabPage3)
        subType(f, "txtCardID", "5000")
        subClick(f, "btCardID")
        ' The card is an in letter and an internal document, and no out letter: only the first two
        ' can take the presentation.
        subOnForm(f, Sub()
                         Assert.Equal("Invoice 7|Projects / Alpha / 5000||Minutes|Projects / Beta", String.Join("|", f.lblInSubject.Text, f.lblInFolder.Text, f.lblOutSubject.Text, f.lblInternalSubject.Text, f.lblInternalFolder.Text))
                         Assert.False(f.btAddToExistinCard.Enabled)
                         f.opOut.Checked = True
                         Assert.False(f.btAddToExistinCard.Enabled)
                         f.opIn.Checked = True
                         Assert.True(f.btAddToExistinCard.Enabled)
                     End Sub)
        subClick(f, "btClose")
        subWaitClosed(f)
    End Sub

    <Fact>
    Public Sub AddsThePresentationToACardAsItsNextVersion()
        subExec(fx.strDb, "INSERT INTO [out letters nail] (reference, project, LibCode) VALUES ('Contract', 'Projects / Alpha', 'Lib1')")
        Dim intID As Integer = fnCard("out letters nail", "Contract")
        ' The card's file and three versions; Dir lists T10 before T9.
        For Each strSuffix As String In {"", "T1", "T10", "T9"}
            File.WriteAllText(Path.Combine(fx.strLibrary, intID & "M" & strSuffix & ".pptx"), strSuffix)
        Next
        Dim f As frIn = fx.fnOpenForm("Contract")
        subType(f, "txtSubject", "Signed copy")
        subOnForm(f, Sub() f.TabControl1.SelectedTab = f.TabPage3)
        subType(f, "txtCardID", intID.ToString)
        subClick(f, "btCardID")
        subOnForm(f, Sub() f.opInternal.Checked = True)
        subClick(f, "btAddToExistinCard")
        subWaitClosed(f)
        Assert.Empty(strOtherMessages)

        Assert.True(File.Exists(Path.Combine(fx.strLibrary, intID & "MT11.pptx")))
        Assert.Equal("Signed copy", fnScalar(fx.strDb, "SELECT VerDescription FROM tbDocVersions WHERE DocName=@p0", intID & "MT11.pptx"))
        Assert.Equal(1, fnTraced(intID, intID & "M.pptx"))
    End Sub

    <Fact>
    Public Sub AnOutLetterWithoutSubjectOrAddresseeIsFiledAsNA()
        Dim intID As Integer = fnFileOutLetter("Untitled", "", "", "", "")
        Assert.Equal("NA|NA", fnScalar(fx.strDb, "SELECT reference + '|' + addressee FROM [out letters] INNER JOIN addressee ON LetterID=[out letters].id WHERE [out letters].id=@p0", intID))
    End Sub

End Class
