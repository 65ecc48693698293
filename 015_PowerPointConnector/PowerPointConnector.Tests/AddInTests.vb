Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Each job of an add-in's filing form (TForm, with its folder chooser TFolders), from the ribbon
''' button to the rows and the library's files: the PowerPoint add-in's form, which the Excel add-in
''' shares.
''' </summary>
Public MustInherit Class AddInTests(Of TForm As Form, TFolders As Form)

    Private ReadOnly fx As AddInFixture

    Protected Sub New(ByVal fixture As AddInFixture)
        fx = fixture
        strOtherMessages.Clear()
    End Sub

    ''' <summary>Sets the control's text on the form's thread.</summary>
    Private Sub subType(ByVal f As Form, ByVal strName As String, ByVal strText As String)
        subOnForm(f, Sub() fnControl(f, strName).Text = strText)
    End Sub

    ''' <summary>Ticks or clears the check box or option button.</summary>
    Private Sub subCheck(ByVal f As Form, ByVal strName As String, ByVal bolChecked As Boolean)
        subOnForm(f, Sub()
                         Dim ctl As Object = fnControl(f, strName)
                         ctl.Checked = bolChecked
                     End Sub)
    End Sub

    Private Sub subTab(ByVal f As Form, ByVal strPage As String)
        subOnForm(f, Sub() DirectCast(fnControl(f, "TabControl1"), TabControl).SelectedTab = DirectCast(fnControl(f, strPage), TabPage))
    End Sub

    ''' <summary>Files the document with the form's add button; the form closes.</summary>
    Private Sub subAdd(ByVal f As Form, Optional ByVal strButton As String = "btAddToCyraNia")
        subClick(f, strButton)
        subWaitClosed(f)
        Assert.Empty(strOtherMessages)
    End Sub

    Private Function fnCard(ByVal strTable As String, ByVal strSubject As String) As Integer
        Return CInt(fnScalar(fx.strDb, "SELECT id FROM [" & strTable & "] WHERE reference=@p0", strSubject))
    End Function

    ''' <summary>The card's file of that name (its number, type letter and version) in the library.</summary>
    Private Function fnLibraryFile(ByVal strName As String) As String
        Return Path.Combine(fx.strLibrary, strName & fx.strExtension)
    End Function

    ''' <summary>The add-in's trace log entries of filing for the card, naming its file of that name.</summary>
    Private Function fnTraced(ByVal intID As Integer, ByVal strName As String) As Integer
        Return CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=2 AND intCardID=@p0 AND txtMsg=@p1 AND txtFileName LIKE @p2", intID, fx.strAddIn, "%\" & strName & fx.strExtension))
    End Function

    ''' <summary>The filing form of the document of that name, with the subject typed in, to file it as an internal document.</summary>
    Private Function fnOpenInternal(ByVal strName As String, ByVal strSubject As String) As TForm
        Dim f As TForm = fx.fnOpenForm(Of TForm)(strName)
        subType(f, "txtSubject", strSubject)
        subCheck(f, "chkOutDoc", False)
        Return f
    End Function

    <Fact>
    Public Sub FilesTheDocumentAsANewInternalDocument()
        subAdd(fnOpenInternal("Budget", "Budget 2027"))

        Dim intID As Integer = fnCard("out letters nail", "Budget 2027")
        Assert.Equal("Lib1", fnScalar(fx.strDb, "SELECT LibCode FROM [out letters nail] WHERE id=@p0", intID))
        Assert.True(File.Exists(fnLibraryFile(intID & "M")))
        Assert.Equal(1, fnTraced(intID, intID & "M"))
    End Sub

    ''' <summary>Files the document of that name as an out letter to the addressee typed in: its card.</summary>
    Private Function fnFileOutLetter(ByVal strName As String, ByVal strSubject As String, ByVal strAddressee As String, ByVal strEmail As String, ByVal strAddress As String) As Integer
        Dim f As TForm = fx.fnOpenForm(Of TForm)(strName)
        subType(f, "txtSubject", strSubject)
        subCheck(f, "chkOutDoc", True)
        subType(f, "txtFullName", strAddressee)
        subType(f, "txtEmail", strEmail)
        subType(f, "txtAddress", strAddress)
        subAdd(f)
        Return CInt(fnScalar(fx.strDb, "SELECT MAX(id) FROM [out letters]"))
    End Function

    <Fact>
    Public Sub FilesTheDocumentAsAnOutLetterToItsAddressee()
        Dim intID As Integer = fnFileOutLetter("Offer", "Offer to Acme", "Jane Roe", "jane@acme.example", "1 Main Street")
        Assert.Equal("Offer to Acme|Jane Roe|jane@acme.example|1 Main Street", fnScalar(fx.strDb, "SELECT reference + '|' + addressee + '|' + email + '|' + FullAddress FROM [out letters] INNER JOIN addressee ON LetterID=[out letters].id WHERE [out letters].id=@p0", intID))
        Assert.True(File.Exists(fnLibraryFile(intID & "R")))
    End Sub

    <Fact>
    Public Sub FilesTheDocumentInAFolderAndInMoreFolders()
        Dim f As TForm = fnOpenInternal("Plan", "Plan for Alpha")
        subClick(f, "btFolder")
        Dim frChoose As TFolders = fnWaitForForm(Of TFolders)()
        Dim tv As TreeView = DirectCast(fnControl(frChoose, "tvFolders"), TreeView)
        subOnForm(frChoose, Sub() DirectCast(fnControl(frChoose, "lstCabinets"), ListBox).SelectedItem = "Projects")
        subOnForm(frChoose, Sub() tv.SelectedNode = tv.Nodes.Find("/ Alpha /", True).Single)
        subClick(frChoose, "btAddToMain")
        subOnForm(frChoose, Sub() tv.SelectedNode = tv.Nodes.Find("/ Beta /", True).Single)
        subClick(frChoose, "btAddMore")
        subClick(frChoose, "btClose")
        subWaitClosed(frChoose)
        Assert.Equal("Projects / Alpha", fnControl(f, "txtFolder").Text)
        subAdd(f)

        Dim intID As Integer = fnCard("out letters nail", "Plan for Alpha")
        Dim intAlpha As Integer = CInt(fnScalar(fx.strDb, "SELECT FileID FROM files WHERE FileName='Projects / Alpha'"))
        Assert.Equal("Projects / Alpha / " & intID & "|" & intAlpha, fnScalar(fx.strDb, "SELECT [file] + '|' + CAST(FolderID AS nvarchar(10)) FROM [out letters nail] WHERE id=@p0", intID))
        Assert.Equal("Projects / Beta", fnScalar(fx.strDb, "SELECT FileName FROM tbDocFolders INNER JOIN files ON files.FileID=tbDocFolders.FolderID WHERE DocID=@p0 AND DocType=4", intID))
    End Sub

    <Fact>
    Public Sub FilesTheDocumentWithItsKeywords()
        Dim f As TForm = fnOpenInternal("Accounts", "Accounts 2026")
        subTab(f, "TabPage2")
        subOnForm(f, Sub()
                         DirectCast(fnControl(f, "cmbKeyWordCategories"), ComboBox).SelectedItem = "Finance"
                         Dim lst As ListBox = DirectCast(fnControl(f, "lstKeywords"), ListBox)
                         lst.SetSelected(lst.FindStringExact("Tax"), True)
                     End Sub)
        subClick(f, "btAdd")
        subAdd(f)

        Dim intID As Integer = fnCard("out letters nail", "Accounts 2026")
        Dim intTax As Integer = CInt(fnScalar(fx.strDb, "SELECT DocKeywordID FROM tbDocKeywordList WHERE Keyword='Tax'"))
        Assert.Equal(intTax, CInt(fnScalar(fx.strDb, "SELECT DocKeywordID FROM tbDocKeywords WHERE DocID=@p0 AND DocType=4", intID)))
        Assert.Equal("Tax", fnScalar(fx.strDb, "SELECT Keywords FROM [out letters nail] WHERE id=@p0", intID))
        Assert.Equal(1, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM tbPersonalKeywords WHERE UserName='admin' AND DocKeywordID=@p0", intTax)))
    End Sub

    ''' <summary>The filing form of the document of that name, with the card of that number located on its third tab.</summary>
    Private Function fnLocate(ByVal strName As String, ByVal intID As Integer) As TForm
        Dim f As TForm = fx.fnOpenForm(Of TForm)(strName)
        subTab(f, "TabPage3")
        subType(f, "txtCardID", intID.ToString)
        subClick(f, "btCardID")
        Return f
    End Function

    <Fact>
    Public Sub LocatesACardByItsNumberInEachTableThatHoldsIt()
        subExec(fx.strDb, "SET IDENTITY_INSERT [in letters] ON; INSERT INTO [in letters] (id, subject, [file], LibCode) VALUES (5000, 'Invoice 7', 'Projects / Alpha / 5000', 'Lib1')")
        subExec(fx.strDb, "SET IDENTITY_INSERT [out letters nail] ON; INSERT INTO [out letters nail] (id, reference, project, LibCode) VALUES (5000, 'Minutes', 'Projects / Beta', 'Lib1')")
        Dim f As TForm = fnLocate("Locate", 5000)
        ' The card is an in letter and an internal document, and no out letter: only the first two
        ' can take the document.
        Dim btAdd As Control = fnControl(f, "btAddToExistinCard")
        subOnForm(f, Sub()
                         Assert.Equal("Invoice 7|Projects / Alpha / 5000||Minutes|Projects / Beta", String.Join("|", {"lblInSubject", "lblInFolder", "lblOutSubject", "lblInternalSubject", "lblInternalFolder"}.Select(Function(s) fnControl(f, s).Text)))
                         Assert.False(btAdd.Enabled)
                     End Sub)
        subCheck(f, "opOut", True)
        subOnForm(f, Sub() Assert.False(btAdd.Enabled))
        subCheck(f, "opIn", True)
        subOnForm(f, Sub() Assert.True(btAdd.Enabled))
        subClick(f, "btClose")
        subWaitClosed(f)
    End Sub

    <Fact>
    Public Sub AddsTheDocumentToACardAsItsNextVersion()
        subExec(fx.strDb, "INSERT INTO [out letters nail] (reference, project, LibCode) VALUES ('Contract', 'Projects / Alpha', 'Lib1')")
        Dim intID As Integer = fnCard("out letters nail", "Contract")
        ' The card's file and three versions; Dir lists T10 before T9.
        For Each strVersion As String In {"", "T1", "T10", "T9"}
            File.WriteAllText(fnLibraryFile(intID & "M" & strVersion), strVersion)
        Next
        Dim f As TForm = fnLocate("Contract", intID)
        subType(f, "txtSubject", "Signed copy")
        subCheck(f, "opInternal", True)
        subAdd(f, "btAddToExistinCard")

        Assert.True(File.Exists(fnLibraryFile(intID & "MT11")))
        Assert.Equal("Signed copy", fnScalar(fx.strDb, "SELECT VerDescription FROM tbDocVersions WHERE DocName=@p0", intID & "MT11" & fx.strExtension))
        Assert.Equal(1, fnTraced(intID, intID & "M"))
    End Sub

    <Fact>
    Public Sub AnOutLetterWithoutSubjectOrAddresseeIsFiledAsNA()
        Dim intID As Integer = fnFileOutLetter("Untitled", "", "", "", "")
        Assert.Equal("NA|NA", fnScalar(fx.strDb, "SELECT reference + '|' + addressee FROM [out letters] INNER JOIN addressee ON LetterID=[out letters].id WHERE [out letters].id=@p0", intID))
    End Sub

End Class
