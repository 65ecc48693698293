Imports System.IO
Imports Xunit

''' <summary>The jobs of frInitialize, each on a database of its own on the SQL Server stand-in.</summary>
Public Class frInitializeTests
    Implements IDisposable

    ''' <summary>
    ''' The form a test opened; xUnit makes a new instance per test and calls Dispose after it.
    ''' </summary>
    Private f As Global.DataSource.frInitialize

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Skipped when no form was opened or the test's own btClose click has already disposed it.
        If f IsNot Nothing AndAlso Not f.IsDisposed Then f.btClose.PerformClick()
    End Sub

    ''' <summary>
    ''' Link as the administrator, whose password the main program's Users screen set (the hash of
    ''' the text); Check Integrity is forced on a database of an older grade.
    ''' </summary>
    Private Function Link(ByVal dbName As String) As Global.DataSource.frInitialize
        ' Set before Open, whose timer types it into frPW when btTest asks for the administrator
        ' password.
        AdminPassword = "secret"
        ' The admin row (ID '0000') gets the hash of the same text, so the typed password matches
        ' it.
        Exec(Db(dbName), "UPDATE employees SET PW=@p0 WHERE ID='0000'", CyraNia.modSecurity.Hash(AdminPassword))
        f = Open(dbName)
        ' PerformClick blocks until the link ends; meanwhile the timer answers its dialogs and
        ' records each message box's text in Messages.
        f.btTest.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub Link_upgrades_the_database_and_records_the_version()
        ' A new database is named by the prefix plus eight hex characters of a new GUID, so tests
        ' never share rows.
        Dim name = NewDatabase("DsLink")
        Link(name)
        Assert.Contains("Connection completed successfully", Messages)
        ' the procedures of SP\sp*14*.txt and the tables the upgrade makes in code
        For Each sp In Directory.GetFiles(Path.Combine(Repo, "005_CyraNia", "SP"), "sp*14_create.txt")
            ' Group 2 is the bare name: 'CREATE PROCEDURE [dbo].[spX14]' gives spX14, with the
            ' optional [dbo]. and bracket skipped.
            Dim proc = Text.RegularExpressions.Regex.Match(File.ReadAllText(sp), "PROCEDURE\s+(\[dbo\]\.)?\[?(\w+)").Groups(2).Value
            ' OBJECT_ID gives NULL, seen here as DBNull, when no object has that name.
            Assert.False(IsDBNull(Scalar(Db(name), "SELECT OBJECT_ID(@p0)", proc)), proc)
        Next
        For Each table In {"tbPixelType", "tbLic", "tbScanSize", "tbScanOptionsCyrania", "tbFavoriteDocs", "tbCaptions", "tbTraceActions"}
            Assert.False(IsDBNull(Scalar(Db(name), "SELECT OBJECT_ID(@p0)", table)), table)
        Next
        ' The admin row's grade must read 14021 after the link, compared as text.
        Assert.Equal("14021", Scalar(Db(name), "SELECT grade FROM employees WHERE ID='0000'"))
        ' the captions of Locales.mdb, whose English stands in the languages it leaves empty
        Assert.Equal("In letters", Scalar(Db(name), "SELECT hebrew FROM tbCaptions WHERE ID=1"))
        Assert.Equal("My keywords", Scalar(Db(name), "SELECT english FROM tbCaptionConnectors WHERE ID=2"))
    End Sub

    <Fact>
    Public Sub Link_with_a_wrong_admin_password_is_refused_and_saves_nothing()
        ' The stored hash is of 'secret', while the timer will type 'guess'.
        Dim name = NewDatabase("DsWrong")
        Exec(Db(name), "UPDATE employees SET PW=@p0 WHERE ID='0000'", CyraNia.modSecurity.Hash("secret"))
        AdminPassword = "guess"
        f = Open(name)
        ' Cleared after Open wrote it, so the last assert shows that neither the refused link nor
        ' Close saved a database name.
        SaveSetting("cyrania14", "Locations", "DbaseName", "")
        f.btTest.PerformClick()
        Assert.Contains("Wrong password ", Messages)
        f.btClose.PerformClick()
        Assert.Equal("", GetSetting("cyrania14", "Locations", "DbaseName", ""))
    End Sub

    <Fact>
    Public Sub Close_after_a_link_saves_the_settings_the_main_program_reads()
        Dim name = NewDatabase("DsClose")
        Link(name)
        ' Blanked after the link, so the asserts below pass only if btClose writes these settings
        ' back.
        SaveSetting("cyrania14", "Locations", "SQLServer", "")
        SaveSetting("cyrania14", "Locations", "DbaseName", "")
        f.btClose.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Equal(Server, GetSetting("cyrania14", "Locations", "SQLServer", ""))
        Assert.Equal(name, GetSetting("cyrania14", "Locations", "DbaseName", ""))
        Assert.Equal(User, GetSetting("cyrania14", "Titlebar", "UID", ""))
        Assert.Equal(Password, GetSetting("cyrania14", "Titlebar", "PWD", ""))
        Assert.Equal("-1", GetSetting("cyrania14", "Titlebar", "SqlAuthentication", ""))
    End Sub

    <Fact>
    Public Sub No_database_chosen_asks_for_one_and_links_nothing()
        ' Open saves an empty database name, and the combo is blanked as well, so btTest has
        ' nothing chosen.
        f = Open("")
        f.cmbDbList.Text = ""
        f.btTest.PerformClick()
        Assert.Contains("Select a Dbase ", Messages)
        Assert.DoesNotContain("Connection completed successfully", Messages)
    End Sub

    <Fact>
    Public Sub Backup_then_Restore_bring_the_database_back()
        Dim name = NewDatabase("DsBak")
        ' Lib1's document path is pointed at a temp folder that exists and is named after the
        ' database.
        Dim folder = Path.Combine(Path.GetTempPath, name)
        Directory.CreateDirectory(folder)
        Exec(Db(name), "UPDATE DocLib SET DocumentPath=@p0 WHERE LibCode='Lib1'", folder)
        Link(name)
        ' the Backup button shows in the Express layout only; its handler does the job
        Handler(f, "btBackup_Click")
        ' The handler records the backup file under LastBackup; if that file is missing, the
        ' assert shows the messages gathered.
        Dim bak = GetSetting("cyrania14", "Locations", "LastBackup", "")
        Assert.True(File.Exists(bak), String.Join(" | ", Messages))

        ' Deleting a row lets the count after Restore show that the backup's contents came back.
        Exec(Db(name), "DELETE FROM section WHERE SectionID=1")
        FileAnswer = bak
        f.btRestore.PerformClick()
        Assert.Contains("Restored successfully", Messages)
        Assert.Equal(1, CInt(Scalar(Db(name), "SELECT COUNT(*) FROM section WHERE SectionID=1")))
    End Sub

    ''' <summary>
    ''' Import from Access: the letters of a post_db.mdb, read through Jet, arrive with their dates; each
    ''' row keeps its own fields, and the rows the database held give way to the imported ones.
    ''' </summary>
    <Fact>
    Public Sub Import_from_Access_stores_the_letters_with_their_dates()
        Dim name = NewDatabase("DsImport")
        ' Addressee 3 exists before the import, so the assert below shows the imported row
        ' replacing it.
        Exec(Db(name), "SET IDENTITY_INSERT [addressee] ON INSERT INTO [addressee] (id,LetterID,addressee) VALUES (3,1,'Old') SET IDENTITY_INSERT [addressee] OFF")
        ' The file is text: a [table] line starts each table, then a header row and data rows
        ' follow, with each | written as a tab.
        Dim mdb = Path.Combine(Path.GetTempPath, name & "post_db.mdb")
        Dim outHeader = "id|date|classification|reference|writer|file|section|project|header|comments|template|LibCode|FolderID|CodeType"
        File.WriteAllText(mdb, String.Join(vbLf, {
            "[section]", "SectionID|SectionDescription", "1|General",
            "[out letters]", outHeader, "5|2023-04-05|General|R-5|Dana|5R.doc|1||1||1|Lib1|1|2",
            "8|2023-04-08|General||Dana|8R.doc|1||1||1|Lib1|1|2",
            "[addressee]", "id|LetterID|addressee|FullAddress|email", "3|5|Omer Katz|1 Main St|omer@example.com",
            "[tbSharedFolders]", "SectionID|FileID|PermissionType", "1|1|-1",
            "[tbFavoriteFolder]", "FolderID|UserName|Lock|DateStamp", "1|dana|0|2023-04-08 13:30",
            "[out letters nail]", outHeader, "6|2023-04-06 10:30:00|General|M-6|Dana|6M.doc|1||1||1|Lib1|1|4",
            "[in letters]", "id|sending date|letter date|care of date|classification|subject|writer|file|section|reference|comments|care of|LibCode|FolderID|CodeType",
            "7|2023-04-07|2023-04-01|2023-04-09|General|Offer|Lee|7RR.pdf|1|X-7|||Lib1|1|1"}).Replace("|", vbTab))
        f = Open(name)
        FileAnswer = mdb
        Handler(f, "btImport_Click")
        Assert.Contains("Import completed successfully", Messages)
        Assert.Equal(#4/5/2023#, Scalar(Db(name), "SELECT [date] FROM [out letters] WHERE id=5"))
        ' Row 6's 10:30 time is expected to be dropped, since this assert compares with midnight.
        Assert.Equal(#4/6/2023#, Scalar(Db(name), "SELECT [date] FROM [out letters nail] WHERE id=6"))
        Assert.Equal(1, CInt(Scalar(Db(name), "SELECT COUNT(*) FROM [in letters] WHERE id=7 AND [sending date]=@p0 AND [letter date]=@p1 AND [care of date]=@p2",
                                    #4/7/2023#, #4/1/2023#, #4/9/2023#)))
        Assert.Equal("", Scalar(Db(name), "SELECT reference FROM [out letters] WHERE id=8"))
        Assert.Equal("Omer Katz", Scalar(Db(name), "SELECT addressee FROM [addressee] WHERE id=3"))
        Assert.Equal(1, CInt(Scalar(Db(name), "SELECT COUNT(*) FROM [tbSharedFolders]")))
        ' Unlike row 6 of the nail table, the favorite folder's DateStamp keeps its time, 13:30.
        Assert.Equal(#4/8/2023 1:30:00 PM#, Scalar(Db(name), "SELECT DateStamp FROM [tbFavoriteFolder] WHERE FolderID=1"))
    End Sub

    <Fact>
    Public Sub Help_shows_the_help_of_the_edition()
        f = Open("")
        Handler(f, "imgHelp_Click")
        Dim help = Global.DataSource.My.MyProject.Forms.frHelp
        ' The help text must match DS2.rtf's plain text, read through a RichTextBox that loads the
        ' same file.
        Dim expected As New RichTextBox
        expected.LoadFile(Path.Combine(Repo, "005_CyraNia", "help", "DS2.rtf"))
        Assert.Equal(expected.Text, help.txtHelp.Text)
        ' frHelp is the default instance, which Dispose does not close.
        help.Close()
    End Sub

    <Fact>
    Public Sub Double_click_on_the_version_resets_the_admin_password()
        Dim name = NewDatabase("DsReset")
        ' Both columns start at values other than the reset ones, so each assert shows that the
        ' double-click wrote it.
        Exec(Db(name), "UPDATE employees SET PW='forgotten', UserName='admin' WHERE ID='0000'")
        f = Open(name)
        Handler(f, "lblVer_DoubleClick")
        Assert.Equal("<ADMIN_PASSWORD>", Scalar(Db(name), "SELECT PW FROM employees WHERE ID='0000'"))
        Assert.Equal("Administrator", Scalar(Db(name), "SELECT UserName FROM employees WHERE ID='0000'"))
    End Sub
End Class
