Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' One linked Corporate database for the administrator's import, security update, activation,
''' help, About and Exit: a library folder, a keyword and an audit row older than the audit
''' period (the captions come with the link). CyraNia is started (trial, administrator
''' logged in) when a test needs it, and stays running for the next one until a test ends it.
''' </summary>
Public Class AdministrationFixture
    Implements IDisposable

    Public ReadOnly strDb As String
    Public ReadOnly strWork As String = Path.Combine(Path.GetTempPath(), "cyrania-admin-" & Guid.NewGuid.ToString("N").Substring(0, 8))
    Public ReadOnly strLib As String = Path.Combine(strWork, "lib1")
    Public frMain As CyraNia.frCyraNiaMain
    Public t As Thread

    Public Sub New()
        strDb = fnLinkNewDatabase()
        Directory.CreateDirectory(strLib)
        subExec(strDb, "UPDATE DocLib SET DocumentPath=@p0 WHERE LibCode='Lib1'", strLib)
        subExec(strDb, "INSERT INTO tbDocKeywordList(Keyword) VALUES ('Invoice')")
        subExec(strDb, "INSERT INTO employees (ID,Fname,Lname,section,position,UserName,SecurityLevel) VALUES ('0001','Dana','Writer',1,-1,'dana',3)")
        subExec(strDb, "UPDATE employees SET ActivateAudit=-1, AuditPeriod=3 WHERE ID='0000'")
        subExec(strDb, "INSERT INTO tbTraceLog(intActionID, varDate, txtMsg) VALUES (30, @p0, 'old')", Now.AddMonths(-4))
    End Sub

    ''' <summary>The running CyraNia's main window, started when none runs.</summary>
    Public Function fnMain() As CyraNia.frCyraNiaMain
        If frMain Is Nothing Then subRunning(fnStartCyraNia(strDb, t), t)
        Return frMain
    End Function

    Private ctlTestInvoke As Object

    ''' <summary>Records the started program; its window thread takes the posted callbacks (fnPostToProgram).</summary>
    Public Sub subRunning(ByVal f As CyraNia.frCyraNiaMain, ByVal thread As Thread)
        frMain = f
        t = thread
        ctlTestInvoke = fnPostToProgram(f)
    End Sub

    ''' <summary>The program has ended (or is ended here, by its Exit).</summary>
    Public Sub subEnded(Optional ByVal bolExit As Boolean = False)
        If frMain Is Nothing Then Exit Sub
        If bolExit Then
            subClick(frMain, "tsExit")
            Assert.True(t.Join(60000), "CyraNia did not end")
        End If
        subPostToTest(ctlTestInvoke)
        frMain = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        subEnded(True)
        Directory.Delete(strWork, True)
    End Sub
End Class

Public Class AdministrationTests
    Implements IClassFixture(Of AdministrationFixture)

    Private ReadOnly fx As AdministrationFixture

    Public Sub New(ByVal fixture As AdministrationFixture)
        fx = fixture
        ' What a failed test left open is closed first.
        For Each f As Form In fnOpenForms().Where(Function(x) Not TypeOf x Is CyraNia.frCyraNiaMain)
            f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
            subWaitClosed(f)
        Next
        strOtherMessages.Clear()
    End Sub

    ''' <summary>A source folder with these files (name, text) under a new temporary folder.</summary>
    Private Function fnSourceFolder(ByVal strName As String, ByVal ParamArray strFiles() As String) As String
        Dim strFolder As String = Path.Combine(fx.strWork, strName)
        Directory.CreateDirectory(strFolder)
        For Each strFile As String In strFiles
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(strFolder, strFile)))
            File.WriteAllText(Path.Combine(strFolder, strFile), strFile)
        Next
        Return strFolder
    End Function

    ''' <summary>The import form, with the library chosen and the source folder chosen in its dialog.</summary>
    Private Function fnOpenImport(ByVal strSource As String, ByVal bolTree As Boolean) As CyraNia.frImport
        Dim fr As CyraNia.frImport = fnOpen(Of CyraNia.frImport)(fx.fnMain(), "tsImport")
        subOnForm(fr, Sub() fr.cmbDocLib.SelectedIndex = 0)
        ' Ticking "subfolders" chooses the folder again.
        subClick(fr, If(bolTree, "chkSubDirectories", "btSelectFolder"))
        subAnswerFolderDialog(strSource)
        Assert.Equal(strSource, GetSetting("cyrania14", "defaults", "BulkImportPath"))
        Return fr
    End Function

    ''' <summary>
    ''' A folder tree imported into a cabinet's folder with a keyword: its folders, one internal
    ''' document card per file, the files in the library and the audit trail.
    ''' </summary>
    <Fact>
    Public Sub Import_FolderTree()
        Dim strSource As String = fnSourceFolder("Scans", "offer.txt", Path.Combine("2024", "bill.txt"), Path.Combine("2024", "Q1", "receipt.txt"))
        Dim fr As CyraNia.frImport = fnOpenImport(strSource, True)
        Assert.Equal(3, fr.lstFiles.Items.Cast(Of String).Count(Function(s) s.Trim <> ""))

        subClick(fr, "btFolders")
        Dim frFolders As CyraNia.frFoldersSelect = fnWaitForForm(Of CyraNia.frFoldersSelect)()
        subOnForm(frFolders, Sub() frFolders.lstCabinets.SelectedItem = "General")
        subSelectNode(frFolders, frFolders.tvFolders, "General / General")
        subClick(frFolders, "btAddToMain")
        subClick(frFolders, "btClose")
        subWaitClosed(frFolders)
        Assert.Equal("General / General", fr.txtFolder.Text)

        subClick(fr, "btKeywords")
        Dim frKeywords As CyraNia.frKeywordsSelect = fnWaitForForm(Of CyraNia.frKeywordsSelect)()
        subOnForm(frKeywords, Sub()
                                 frKeywords.cmbCategories.SelectedIndex = 1
                                 frKeywords.lstKeywords.SelectedItem = "Invoice"
                             End Sub)
        subClick(frKeywords, "btAdd")
        subClick(frKeywords, "btClose")
        subWaitClosed(frKeywords)

        subClick(fr, "btImport")
        Dim strDb As String = fx.strDb
        subWaitRows(strDb, 3, "SELECT COUNT(*) FROM [out letters nail] WHERE [file]='Import'")
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM files WHERE FileName='General / General / Scans / 2024 / Q1'"))
        Dim intID As Integer = fnCount(strDb, "SELECT c.ID FROM [out letters nail] c INNER JOIN files f ON f.FileID=c.FolderID WHERE c.reference='receipt' AND f.FileName='General / General / Scans / 2024 / Q1'")
        Assert.Equal(Path.Combine("2024", "Q1", "receipt.txt"), File.ReadAllText(Path.Combine(fx.strLib, intID & "M.txt")))
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM tbDocVersions WHERE DocName=@p0", intID & "M.txt"))
        Assert.Equal(3, fnCount(strDb, "SELECT COUNT(*) FROM tbDocKeywords k INNER JOIN tbDocKeywordList l ON l.DocKeywordID=k.DocKeywordID WHERE l.Keyword='Invoice' AND k.DocType=4"))
        Assert.Equal(3, fnCount(strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=9"))
        subClick(fr, "btClose")
        subWaitClosed(fr)
        Assert.Empty(strOtherMessages)
    End Sub

    ''' <summary>Chosen files of a folder imported as out letters, each a card with the addressee "Import".</summary>
    <Fact>
    Public Sub Import_SelectedFilesAsOutLetters()
        Dim fr As CyraNia.frImport = fnOpenImport(fnSourceFolder("Letters", "to bank.txt", "to tax office.txt", "t.txt"), False)
        subOnForm(fr, Sub()
                          fr.cmbDocType.Text = "Out letters"
                          fr.cmbWriter.SelectedIndex = 0
                          fr.cmbCabinet.Text = "General"
                          fr.txtFolder.Text = "General / General"
                          fr.lstFiles.SelectedIndex = 0
                          fr.lstFiles.SetSelected(1, True)
                          fr.lstFiles.SetSelected(2, True)
                      End Sub)
        subClick(fr, "btImport")
        subWaitUntil(Function() fnCount(fx.strDb, "SELECT COUNT(*) FROM [out letters] c INNER JOIN addressee a ON a.LetterID=c.ID WHERE a.addressee='Import' AND c.reference LIKE 'to %'") = 2, "The out letters")
        Dim intID As Integer = fnCount(fx.strDb, "SELECT ID FROM [out letters] WHERE reference='to bank'")
        Assert.True(File.Exists(Path.Combine(fx.strLib, intID & "R.txt")))
        ' A name found again in its extension is named by the card all the same.
        subWaitUntil(Function() fnCount(fx.strDb, "SELECT COUNT(*) FROM [out letters] WHERE reference='t'") = 1, "The out letter of t.txt")
        intID = fnCount(fx.strDb, "SELECT ID FROM [out letters] WHERE reference='t'")
        subWaitUntil(Function() File.Exists(Path.Combine(fx.strLib, intID & "R.txt")), "The library file of t.txt")
        subOnForm(fr, Sub() Assert.Equal(0, fr.lstFiles.Items.Count))
        subClick(fr, "btClose")
        subWaitClosed(fr)
    End Sub

    ''' <summary>An empty folder leaves nothing to import: the form asks for what is missing.</summary>
    <Fact>
    Public Sub Import_EmptyFolderIsRefused()
        Dim intCards As Integer = fnCount(fx.strDb, "SELECT COUNT(*) FROM [in letters]")
        Dim fr As CyraNia.frImport = fnOpenImport(fnSourceFolder("Empty"), False)
        subOnForm(fr, Sub() fr.txtFolder.Text = "General / General")
        subClick(fr, "btImport")
        Assert.Equal("No Message Found - ID=35", fnAnswerMessageBox())
        Assert.Equal(intCards, fnCount(fx.strDb, "SELECT COUNT(*) FROM [in letters]"))
        subClick(fr, "btClose")
        subWaitClosed(fr)
    End Sub

    ''' <summary>Closing the import form enables the main window again.</summary>
    <Fact>
    Public Sub Import_CloseEnablesTheMainWindow()
        Dim fr As CyraNia.frImport = fnOpen(Of CyraNia.frImport)(fx.fnMain(), "tsImport")
        subClick(fr, "btClose")
        subWaitClosed(fr)
        subWaitUntil(Function() fx.frMain.Enabled, "The main window enabled")
    End Sub

    ''' <summary>
    ''' The security update that closing the cabinets runs (Corporate): the permissions of the
    ''' cards are made again from the workgroups' permissions, stale ones removed.
    ''' </summary>
    <Fact>
    Public Sub SecurityUpdate_RecomputesPermissions()
        Dim strDb As String = fx.strDb
        subExec(strDb, "INSERT INTO [in letters](subject, section, CodeType) VALUES ('security', 1, 1)")
        Dim intID As Integer = fnCount(strDb, "SELECT ID FROM [in letters] WHERE subject='security'")
        subExec(strDb, "INSERT INTO tbUsersPermissions(EmployeeID, SectionID, PermissionType) VALUES ('0007', 1, -1)")
        subExec(strDb, "INSERT INTO tbDocPermissions(DocID, DocType, EmployeeID, PermissionType) VALUES (@p0, 1, '0009', 0)", intID)

        Dim fr As CyraNia.frCabinetsAndFolders = fnOpen(Of CyraNia.frCabinetsAndFolders)(fx.fnMain(), "tsCabinetsAndFolders")
        subClick(fr, "btClose")
        Assert.Equal("Security update completed successfully", fnAnswerMessageBox())
        Assert.Equal(0, fnCount(strDb, "SELECT COUNT(*) FROM tbDocPermissions WHERE EmployeeID='0009'"))
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM tbDocPermissions WHERE DocID=@p0 AND DocType=1 AND EmployeeID='0007' AND PermissionType=-1", intID))
    End Sub

    ''' <summary>The start prunes the audit trail older than its period and records the log-on.</summary>
    <Fact>
    Public Sub AuditTrail_PrunedAtStart()
        fx.fnMain()
        Assert.Equal(0, fnCount(fx.strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE txtMsg='old'"))
        Assert.True(fnCount(fx.strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=30 AND txtUserID='admin'") > 0)
    End Sub

    ''' <summary>
    ''' A wrong key is refused and the dialog asks again, with the trial's days left; "Activate
    ''' later" then goes on in the trial.
    ''' </summary>
    <Fact>
    Public Sub Activation_WrongKeyIsRefused()
        fx.subEnded(True)
        CyraNia.modPublic.StartFolder = Nothing
        Dim t As Thread = fnStartProgram(GetType(CyraNia.frCyraNiaMain).Assembly)
        Dim frKey As CyraNia.frActivationKey = fnWaitForForm(Of CyraNia.frActivationKey)()
        Assert.EndsWith("  21", frKey.lblDemoperiod.Text)
        subOnForm(frKey, Sub() frKey.txtActivationKey.Text = "1234 - 5678")
        subClick(frKey, "btOK")
        Assert.Equal("No Message Found - ID=81", fnAnswerMessageBox())
        subWaitClosed(frKey)
        Assert.Equal("", GetSetting("cyrania14", "Titlebar", "HASH"))

        subActivateLater()
        subLogIn(AdminPassword, fx.strDb)
        fx.subRunning(DirectCast(fnWaitFor(Function(f) TypeOf f Is CyraNia.frCyraNiaMain AndAlso f.Text.Contains("Administrator"), "The main window"), CyraNia.frCyraNiaMain), t)
    End Sub

    ''' <summary>The help of the main window and of the import form, from the program's help folder.</summary>
    <Fact>
    Public Sub Help_ShowsTheFormsTopic()
        subClick(fx.fnMain(), "imgHelp")
        Dim frHelp As CyraNia.frHelp = fnWaitForForm(Of CyraNia.frHelp)()
        Assert.Equal(Path.Combine(appPath, "help", "frCyraNiaMain.rtf"), frHelp.strfullHelpFile)
        Assert.StartsWith("CyraNia", frHelp.txtHelp.Text)
        subOnForm(frHelp, AddressOf frHelp.Close)

        Dim fr As CyraNia.frImport = fnOpen(Of CyraNia.frImport)(fx.fnMain(), "tsImport")
        subClick(fr, "imgHelp")
        frHelp = DirectCast(fnWaitFor(Function(f) TypeOf f Is CyraNia.frHelp AndAlso f.Owner Is fr, "The import's help"), CyraNia.frHelp)
        Assert.Contains("import", frHelp.txtHelp.Text)
        subOnForm(frHelp, AddressOf frHelp.Close)
        subClick(fr, "btClose")
        subWaitClosed(fr)
    End Sub

    <Fact>
    Public Sub About_ShowsDatabaseUserAndEdition()
        subClick(fx.fnMain(), "tsAbout")
        Dim fr As CyraNia.frAbout = fnWaitForForm(Of CyraNia.frAbout)()
        Assert.Equal(fx.strDb, fr.lblDbaseName.Text)
        Assert.Equal("Administrator", fr.lblName.Text)
        Assert.StartsWith("CyraNia Corporate ", fr.lblVer.Text)
        subClick(fr, "btOK")
        subWaitClosed(fr)
    End Sub

    ''' <summary>Exit ends the program, which records the first library's folder and the log-off.</summary>
    <Fact>
    Public Sub Exit_SavesTheSharedLibraryPath()
        fx.fnMain()
        SaveSetting("cyrania14", "Locations", "SharedLibPath", "")
        Dim intLogOffs As Integer = fnCount(fx.strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=31")
        fx.subEnded(True)
        Assert.Equal(fx.strLib, GetSetting("cyrania14", "Locations", "SharedLibPath"))
        Assert.Equal(intLogOffs + 1, fnCount(fx.strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=31"))
    End Sub

End Class
