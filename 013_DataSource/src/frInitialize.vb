Imports System.IO
Imports System.Data.Sql
Imports System.Data.SqlClient
''' <summary>
''' Windows Forms dialog that points the application at a SQL Server database. It picks the server
''' and catalog, checks the connection and the admin password, and repairs or updates the schema. It
''' can also attach, detach, back up, restore and re-collate the database, install a local SQL
''' engine, and import a legacy Access file. Results are persisted to the registry under RegSection.
''' Much of the state it uses is shared module-level data defined elsewhere: VER, OSVersion,
''' bolRunTest, bolLinkStatus, appPath and Logo.
''' </summary>
Public Class frInitialize
    ''' <summary>
    ''' Default catalog name for the local engine. It is also the fallback name for attach and the
    ''' instance name when SQL Express is installed on older Windows. fnGetDbList and
    ''' subSC_SQLBrowser preselect this name whenever it shows up in the database list.
    ''' </summary>
    Private DbaseName As String = "CyraNia14"
    ''' <summary>
    ''' Admin password read from the employees row with ID '0000' during fnCheckConnection. It is
    ''' compared there against the text the user types in frPW, either directly or after hashing.
    ''' </summary>
    Dim adminPW As String

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        ' Closing the form raises FormClosing, which is where the registry gets written, so this
        ' button does not save anything itself.
        Me.Close()
    End Sub


    Private Sub frInitialize_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Settings are written back only after btTest has been pressed at least once in this
        ' session. Even then, fnUpdateRegistry writes only if the last test left bolLinkStatus
        ' True.
        If bolRunTest Then
            fnUpdateRegistry()
        End If
    End Sub


    Private Sub frInitialize_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The wait cursor covers the registry reads, the optional database enumeration and the
        ' collation lookup below. It is restored at the end of the method.
        Me.Cursor = Cursors.WaitCursor
        ' If fnTest fails, the application is asked to exit. The rest of this handler still runs
        ' before the exit takes effect.
        If Not fnTest() Then Application.Exit()

        ' The install path is recorded on every start, so other components can find the SQL
        ' installers and the SP script folder under it.
        SaveSetting(RegSection, "Locations", "AppPath", appPath)
        ' VER is the first character of the saved Ver value, with 1 as the default. For example, a
        ' stored "2x" yields "2", which the later comparisons treat as 2.
        VER = Microsoft.VisualBasic.Left(GetSetting(RegSection, "Titlebar", "Ver", 1), 1)
        ' Val reads the leading number of the OS version string and stops at the second period.
        ' For example, "6.1.7601.65536" gives 6.1, so the >= 6 tests below select the LocalDB
        ' path.
        OSVersion = Val(My.Computer.Info.OSVersion)
        subSetVersion()

        ' VER 1 and 9 carry the Express captions and need the taller layout that shows the attach,
        ' detach and install buttons. The other editions get a short form, with Close moved up to
        ' the connection-manager row.
        If VER = 1 Or VER = 9 Then
            Me.Height = 531
        Else
            Me.Height = 330
            btClose.Top = btConManager.Top
        End If


        cmbLocale.Text = "English"

        ' Each edition sets its caption and chooses where the server and catalog come from.
        ' Express reads them from fixed values or from discovery, while the other editions restore
        ' the last saved registry values.
        Select Case VER
            Case 1, 9
                lblInfo.Text = "CyraNia 14 Express"
                btAttachDbase.Visible = True
                btDetachDbase.Visible = True
                btInstallSQL.Visible = True
                ' On Windows 6.0 and above, Express always uses the LocalDB automatic instance.
                ' The server box is locked, collation and backup controls are shown, and backup
                ' and restore stay disabled until a test succeeds.
                If OSVersion >= 6 Then
                    btInstallSQL.Text = "Install LocalDB"
                    cmbServer.Text = "(localdb)\v11.0"
                    cmbDbList.Text = DbaseName
                    cmbServer.Enabled = False
                    btDbCollation.Visible = True
                    btStartBrowser.Visible = False
                    btBackup.Visible = True
                    lblCollation.Visible = True
                    btBackup.Enabled = False
                    btRestore.Enabled = False
                    ' This queries LocalDB right away. If LocalDB is not installed, fnGetDbList
                    ' reports "Install the LocalDB" and leaves the catalog blank.
                    fnGetDbList()
                End If
                ' The import button stays visible only when a SINGLEUSER value exists in the
                ' registry. The "NA" default marks the value as absent.
                If GetSetting("CyraNia", "TitleBar", "SINGLEUSER", "NA") = "NA" Then
                    btImport.Visible = False
                End If
            Case 2
                lblInfo.Text = "CyraNia 14 Professional"
                cmbServer.Text = GetSetting(RegSection, "locations", "SQLServer", "")
                cmbDbList.Text = GetSetting(RegSection, "locations", "DbaseName", "")

            Case 3
                lblInfo.Text = "CyraNia 14 Corporate"
                cmbServer.Text = GetSetting(RegSection, "locations", "SQLServer", "")
                cmbDbList.Text = GetSetting(RegSection, "locations", "DbaseName", "")
            Case 0
                lblInfo.Text = "CyraNia 14 Reader"
                cmbServer.Text = GetSetting(RegSection, "locations", "SQLServer", "")
                cmbDbList.Text = GetSetting(RegSection, "locations", "DbaseName", "")
                ' The Reader edition cannot change collation. The line at 98 disables this button
                ' again for every edition until a test passes.
                btDbCollation.Enabled = False

        End Select

        ' Express connects with integrated security only, so the SQL-login controls are locked.
        If VER = 1 Or VER = 9 Then
            chkSqlAuthentication.Enabled = False
            Panel1.Enabled = False
        End If

        ' VER 9 is checked after the Select, so it overrides the Express caption set in Case 1, 9
        ' and hides import even when SINGLEUSER is present.
        If VER = 9 Then
            lblInfo.Text = "CyraNia 14 Express Free"
            btImport.Visible = False
        End If

        Dim cTmpServer, cTmpDbase As String

        ' The saved server and catalog are held in locals because the older-OS Express path below
        ' refreshes the database list. That refresh clears cmbDbList, and the saved values have to
        ' be put back afterwards.
        cTmpServer = GetSetting(RegSection, "Locations", "SQLServer", "")
        cTmpDbase = GetSetting(RegSection, "Locations", "DbaseName", "")
        txtUserName.Text = GetSetting(RegSection, "Titlebar", "UID", "")
        txtPW.Text = GetSetting(RegSection, "Titlebar", "PWD", "")
        ' The registry returns a string, which VB converts to Boolean. "0" becomes False, and the
        ' -1 written by fnUpdateRegistry for a checked box becomes True.
        chkSqlAuthentication.Checked = GetSetting(RegSection, "Titlebar", "SqlAuthentication", 0)
        Me.Text = "CyraNia Data Source  " & Application.ProductVersion
        ' Locale and collation editing stay disabled until btTest confirms a working connection.
        cmbLocale.Enabled = False
        btDbCollation.Enabled = False
        ' This shows the collation of the last saved catalog before any test is run.
        cmbLocale.Text = fnGetCollation(cTmpDbase)

        ' Panel1 is set to follow the checkbox state just loaded from the registry.
        fnSqlAuthentication()
        ' On Windows versions before 6.0, Express uses a named instance rather than LocalDB. The
        ' server comes from the registry, and the list is filled from that server.
        If (VER = 1 Or VER = 9) And (OSVersion < 6) Then
            cmbServer.Text = cTmpServer
            cmbDbList.Text = cTmpDbase
            fnGetDbList()
            ' fnGetDbList blanks the catalog text and preselects only DbaseName. This loop puts
            ' the saved catalog back when it is among the listed databases, so a custom name
            ' selected earlier survives.
            For Each tmpName As Object In cmbDbList.Items
                If tmpName = cTmpDbase Then
                    cmbDbList.Text = cTmpDbase
                End If
            Next
        End If
        ' This decides whether the integrity check is forced, based on the admin row's grade
        ' compared with the running version.
        subUpdateStatus()
        Me.Cursor = Cursors.Default
        ' lblVer is emptied, so its double-click target (admin password reset) has no visible
        ' text.
        lblVer.Text = ""
    End Sub
    Private Sub btTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTest.Click
        ' Any runtime error in the steps below jumps to ErrHandler, which restores the cursor and
        ' shows the error text.
        On Error GoTo ErrHandler
        ' This is set before validation, so closing the form afterwards always goes through
        ' fnUpdateRegistry. Nothing is saved unless bolLinkStatus ends up True.
        bolRunTest = True
        ''Check valid dbase selection 
        If cmbServer.Text = "" Then
            MessageBox.Show("Select a SQL server", Logo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If cmbDbList.Text = "" Then
            MessageBox.Show("Select a Dbase ", Logo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        ' The connection string is built once from the current server, catalog and authentication
        ' inputs, and it is used only for the check below.
        Dim strConnectionString = fnConnectionString()
        ' User columns are added before the password check, because fnCheckConnection reads the
        ' employees table.
        subAddUserColumns()

        ' For the editions other than Express, this also prompts for the admin password, so True
        ' means the server was reached and the password matched.
        If fnCheckConnection(strConnectionString) Then
            ' Marking the link valid here is what lets FormClosing save the server, catalog and
            ' credentials.
            bolLinkStatus = True

            ' Schema repair runs before the ODBC entry and the version stamp, so both see the
            ' updated schema.
            subDBIntegrity()

            ' The Reader edition (VER 0) gets no ODBC entry. The fourth argument is "No" when SQL
            ' authentication is checked and "Yes" when it is not.
            If Not VER = 0 Then subCreateODBC(DbaseName, cmbServer.Text, cmbDbList.Text, IIf(chkSqlAuthentication.Checked, "No", "Yes"))

            ' The version is recorded after the integrity work has finished.
            subRecordVer()

            MessageBox.Show("Connection completed successfully", Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The file path is resolved and the collation is read again from the catalog just
            ' tested. This replaces the value shown at load, which came from the saved catalog.
            fnDbFilePath()
            cmbLocale.Text = fnGetCollation(cmbDbList.Text)
            cmbLocale.Enabled = True
            btDbCollation.Enabled = True
            btBackup.Enabled = True
            btRestore.Enabled = True
            ' Express resets the DocLib Lib1 path to the shared library path saved in the
            ' registry.
            If VER = 1 Or VER = 9 Then
                subSetLib1Path()
            End If
        Else
            ' fnCheckConnection sets bolLinkStatus False when opening the connection throws, and
            ' True when the password is wrong. This flag is how the two failures are told apart
            ' here.
            If Not bolLinkStatus Then
                MessageBox.Show("Server not found", Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Wrong password ", Logo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The flag is cleared after the message, so a failed test never persists its settings
            ' on close.
            bolLinkStatus = False
        End If
        Me.Cursor = Cursors.Default
        Exit Sub
' Reached from any error after On Error GoTo. The flags already set in the try path, such as
' bolLinkStatus, stay as they were when the error happened.
ErrHandler:
        Me.Cursor = Cursors.Default
        MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Function fnUpdateRegistry()
        ' The connection settings are written only after a successful link. The password goes into
        ' the registry as plain text, exactly as typed.
        If bolLinkStatus Then
            SaveSetting(RegSection, "Locations", "SQLServer", cmbServer.Text)
            SaveSetting(RegSection, "Locations", "DbaseName", cmbDbList.Text)
            SaveSetting(RegSection, "Titlebar", "UID", txtUserName.Text)
            SaveSetting(RegSection, "Titlebar", "PWD", txtPW.Text)
            ' CInt(True) is -1 and CInt(False) is 0, and the load path reads these values back
            ' into the checkbox.
            SaveSetting(RegSection, "Titlebar", "SqlAuthentication", CInt(chkSqlAuthentication.Checked))
        End If

    End Function

    Function fnSqlAuthentication()
        ' Panel1 follows the SQL authentication checkbox. It is called at load and on every change
        ' of the box.
        If chkSqlAuthentication.Checked Then
            Panel1.Enabled = True
        Else
            Panel1.Enabled = False
        End If
    End Function

    Private Sub chkSqlAuthentication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSqlAuthentication.CheckedChanged
        fnSqlAuthentication()

    End Sub

    ''' <summary>
    ''' Fills the server dropdown with every SQL Server instance found by network discovery and
    ''' returns False if discovery throws. Discovery can take several seconds, which is why this
    ''' runs only when the dropdown opens.
    ''' </summary>
    Function fnGetSqlServers() As Boolean
        Dim strInstanceName As String
        Dim tmpName = My.Computer.Name
        Try

            cmbServer.Items.Clear()

            Cursor.Current = Cursors.WaitCursor
            ' GetDataSources broadcasts on the network and returns one row per instance. Its
            ' column set includes ServerName and InstanceName, and InstanceName is empty for a
            ' default instance.
            Dim table As DataTable = SqlDataSourceEnumerator.Instance.GetDataSources()

            For Each row As DataRow In table.Rows
                ''Get a server name
                Dim strServerName = row.Item("ServerName").ToString
                strInstanceName = row.Item("InstanceName").ToString
                ''Get the instance name, if any
                If strInstanceName = "" Then
                    cmbServer.Items.Add(strServerName)
                Else
                    cmbServer.Items.Add(strServerName & "\" & strInstanceName)
                End If
                ' If this computer already hosts an instance named DbaseName, the install button
                ' is hidden. The match ignores case, so "pc1\" plus DbaseName matches "PC1\" plus
                ' DbaseName in uppercase.
                If (strServerName & "\" & strInstanceName).ToLower = (My.Computer.Name & "\" & DbaseName).ToLower Then
                    btInstallSQL.Visible = False
                End If
            Next

            Cursor.Current = Cursors.Default
            Return True

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lists the user databases on the chosen server into cmbDbList, preselecting DbaseName when
    ''' present, and returns True on success. An empty server shows a message and returns False.
    ''' </summary>
    Private Function fnGetDbList() As Boolean

        Try
            If cmbServer.Text = "" Then
                MsgBox("Select a server")
                Exit Function
            End If

            Cursor.Current = Cursors.WaitCursor

            ' sys.databases lists every database on the instance. The four system databases are
            ' filtered out in the loop below.
            Dim strSelect As String = "SELECT name from sys.databases;"
            ' Only Windows integrated security is used here, even when SQL authentication is
            ' checked, and the catalog is always master.
            Dim strConnectionString As String = "server = " & cmbServer.Text & ";Integrated Security=True;Initial Catalog=master"
            Dim con As New SqlConnection(strConnectionString)
            ' The list and text are cleared before connecting, so a failed connection leaves an
            ' empty selection rather than stale entries.
            cmbDbList.Items.Clear()
            cmbDbList.Text = ""
            con.Open()
            Dim cmd As New SqlCommand(strSelect, con)

            Dim reader As SqlDataReader = cmd.ExecuteReader()
            While reader.Read()
                If reader.Item(0).ToString <> "master" And reader.Item(0).ToString <> "tempdb" And reader.Item(0).ToString <> "model" And reader.Item(0).ToString <> "msdb" Then
                    cmbDbList.Items.Add(reader.Item(0).ToString)
                    ' DbaseName is selected automatically whenever it exists on the server.
                    If reader.Item(0).ToString = DbaseName Then
                        cmbDbList.Text = DbaseName
                    End If
                End If
            End While
            ' The reader and command are not closed separately. Closing the connection here ends
            ' the session for both.
            con.Close()
            con.Dispose()

            Cursor.Current = Cursors.Default
            Return True

        Catch ex As Exception
            Dim msg As String
            Cursor.Current = Cursors.Default
            ' On the LocalDB path the server is fixed, so a failure here is shown as a prompt to
            ' install LocalDB instead of the raw SQL error.
            If (VER = 1 Or VER = 9) And OSVersion >= 6 Then
                msg = "Install the LocalDB"
            Else
                msg = ex.Message
            End If

            MessageBox.Show(msg, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            cmbDbList.Text = ""
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Opening the dropdown runs a fresh network discovery each time, which replaces the previous
    ''' list.
    ''' </summary>
    Private Sub cmbServer_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbServer.DropDown
        fnGetSqlServers()
    End Sub

    ''' <summary>
    ''' Opens the given connection to prove the server and catalog are reachable. For VER 0, 2 and 3
    ''' it also requires the admin password, while Express (1, 9) needs only the open to succeed. It
    ''' sets bolLinkStatus on failure so the caller can choose its message.
    ''' </summary>
    Function fnCheckConnection(ByVal strConnectionString As String) As Boolean
        Dim con As New SqlConnection(strConnectionString)
        Try
            con.Open()

            Select Case VER
                Case 0, 2, 3
                    ' fnLookup reads the PW column of the admin row. An "NA" result means the
                    ' value was not found, so the missing columns are added and the lookup is
                    ' tried once more.
                    adminPW = fnLookup("PW", "employees", "ID='0000'")
                    If adminPW = "NA" Then
                        fnCAddColumns()
                        adminPW = fnLookup("PW", "employees", "ID='0000'")
                    End If
                    ' frPW is shown modally, and the password typed there is left in the shared
                    ' strPW.
                    frPW.ShowDialog()
                    Dim tmpPW As String = strPW
                    ' A stored password is accepted whether it was saved as plain text or as the
                    ' output of modSecurity.Hash. For example, a row holding the hash of "abc"
                    ' matches when the user types "abc".
                    If adminPW = tmpPW Or adminPW = CyraNia.modSecurity.Hash(tmpPW) Then
                        con.Close()
                        Return True
                    Else
                        con.Close()
                        ' The server was reachable but the password did not match. Setting True
                        ' here makes the caller report "Wrong password" rather than "Server not
                        ' found".
                        bolLinkStatus = True
                        Return False
                    End If

                ' Express editions skip the password prompt, so reaching the server is enough.
                Case 1, 9
                    con.Close()
                    Return True


            End Select

        Catch ex As Exception
            ' Any exception, usually from Open, counts as an unreachable server.
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            con.Close()
            bolLinkStatus = False
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Brings the selected database's schema and reference data up to the current version when the
    ''' integrity checkbox is ticked. The addressee, folder, keyword and document-folder integrity
    ''' passes and subSetTS run every time.
    ''' </summary>
    Private Sub subDBIntegrity()
        Me.Cursor = Cursors.WaitCursor

        ' subUpdateStatus ticks and locks this box whenever the product version is newer than the
        ' grade stored on the admin row.
        If chkICheckIntegrity.Checked Then
            ' Table creation, column additions and caption updates come first, because the lookup
            ' tables and stored procedures that follow depend on them.
            subCreateLocaleTables()
            fnCAddColumns()
            subUpdateCaptionTable("tbCaptions", "tbCaptions")
            subUpdateCaptionTable("tbMessages", "tbMessages")
            subUpdateCaptionTable("tbCaptionConnectors", "tbConnectors")

            fnCreatePixelTypeTable()
            fnCreateLicenseTable()
            fnPopulatePixelTypeTable()
            fnCreateScanSizeTable()
            fnPopulateScanSizeTable()
            fnCreateScanOptionsCyraniaTable()
            fnCAddColumnsToFileContentTemp()
            subCreateLFavoritesDocs()

            Dim fileList() As String, file As String
            ' Scripts matching sp*14_create.txt in the SP folder run first, so the objects exist
            ' before the other scripts use them. GetFiles does not guarantee any order within each
            ' group.
            fileList = Directory.GetFiles(appPath & "\SP", "sp*14_create.txt")
            For Each file In fileList
                subRunSP(file)
            Next file

            ' sp*14.txt does not match files ending in _create.txt, so this second pass runs only
            ' the other scripts. For example, spA14.txt runs here and spA14_create.txt runs only
            ' above.
            fileList = Directory.GetFiles(appPath & "\SP", "sp*14.txt")
            For Each file In fileList
                subRunSP(file)
            Next file

            ' Connectors are set and the database is shrunk only after all the scripts have
            ' completed.
            subSetConnectors()
            subShrinkDbase()

        End If

        subIntegrityAddressee()
        subIntegrityFolders()
        subIntegrityKeywords()
        subIntegrityDocFolders()

        ' subSetTS runs last, after every integrity pass.
        subSetTS()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' For Express editions only, it copies the SharedLibPath registry value into the DocumentPath
    ''' of the DocLib row whose LibCode is 'Lib1'. An empty registry value means there is nothing to
    ''' update.
    ''' </summary>
    Private Sub subSetLib1Path()
        If VER = 1 Or VER = 9 Then
            Try
                Dim strFullPath As String
                Dim con As New SqlConnection(fnConnectionString)
                strFullPath = GetSetting(RegSection, "Locations", "SharedLibPath", "")
                ' Exit Sub inside the Try skips the update when no shared library path has been
                ' saved.
                If strFullPath = "" Then Exit Sub
                ' The path is passed as a parameter, so backslashes and quotes in it need no
                ' escaping.
                Dim strUpdate = "UPDATE DocLib SET DocumentPath=@DocumentPath WHERE LibCode='Lib1'"
                Dim cmd = New SqlCommand(strUpdate, con)
                cmd.Parameters.AddWithValue("@DocumentPath", strFullPath)
                con.Open()
                cmd.ExecuteNonQuery()
                con.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Lets the user pick an .mdf file and attach it to the chosen server. A server has to be
    ''' entered first, because subAttachDB connects to its master database.
    ''' </summary>
    Private Sub btAttachDbase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAttachDbase.Click
        Dim strFilter = "mdf(*.mdf)|*.mdf"

        If cmbServer.Text = "" Then
            MsgBox("Select a server")
            Exit Sub
        End If

        With OpenFileDialog
            .Filter = strFilter
            ' Starts in the folder of the last attached file, or C:\ the first time.
            .InitialDirectory = GetSetting(RegSection, "Locations", "DbasePath", "C:\")
            ' The file name pattern pre-filters the dialog to .mdf files that begin with the
            ' application's database prefix.
            .FileName = "CyraNia*.mdf"

            If (.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                Dim strSelectedFile = .FileName
                subAttachDB(strSelectedFile)
                ' The folder is saved with a trailing backslash and becomes the start folder for
                ' the next attach.
                SaveSetting(RegSection, "Locations", "DbasePath", Path.GetDirectoryName(strSelectedFile) & "\")
            End If
        End With
    End Sub
    ''' <summary>
    ''' Attaches the given .mdf file under the name typed in cmbDbList, or under DbaseName when that
    ''' box is empty. It runs CREATE DATABASE ... FOR ATTACH through master with integrated
    ''' security.
    ''' </summary>
    Private Sub subAttachDB(ByVal strDbaseFullPath)
        Dim strConnectionString As String
        Dim strTmpDbaseName As String
        strConnectionString = "Server =" & cmbServer.Text & "; Database=master;Integrated Security=True;"
        Dim con As New SqlConnection(strConnectionString)
        Dim cmd As New SqlCommand("", con)

        ' The typed catalog name decides the name the attached database receives on the server.
        If cmbDbList.Text = "" Then
            strTmpDbaseName = DbaseName
        Else
            strTmpDbaseName = cmbDbList.Text
        End If
        ' Doubling "]" keeps the name inside its brackets, and doubling "'" keeps the path inside
        ' its quotes. For example, the name a]b becomes [a]]b], and the path O'Neil.mdf becomes
        ' 'O''Neil.mdf'.
        cmd.CommandText = "CREATE DATABASE [" & Replace(strTmpDbaseName, "]", "]]") & "] ON PRIMARY (FILENAME = '" + Replace(strDbaseFullPath, "'", "''") + "' ) FOR ATTACH"
        Try
            Cursor = Cursors.WaitCursor
            con.Open()
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            con.Dispose()
            ' fnGetDbList clears the catalog text, so the attached name is set again right after
            ' the refresh.
            fnGetDbList()
            cmbDbList.Text = strTmpDbaseName
            Cursor = Cursors.Default
            MessageBox.Show(strDbaseFullPath & Chr(13) & Chr(10) & " has been successfully attaced", Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            con.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Changes the current catalog's default collation to the collation mapped from a locale name.
    ''' It saves the locale choice to the registry and returns True on success.
    ''' </summary>
    Private Function xfnSetDbaseCollation(ByVal strLocale As String) As Boolean
        Dim strConnectionString As String
        strConnectionString = "Server =" & cmbServer.Text & "; Database=master;Integrated Security=True;"
        Dim con As New SqlConnection(strConnectionString)
        Dim cmd As New SqlCommand("", con)
        ' English is the starting value, so a locale name that matches no Case below keeps the
        ' English collation.
        Dim strNewLocale = strEnglish
        ''Select a Locale 
        Select Case strLocale
            Case "English"
                strNewLocale = strEnglish
            Case "Hebrew"
                strNewLocale = strHebrew
            Case "Arabic"
                strNewLocale = strArabic
            Case "French"
                strNewLocale = strFrench
            Case "German"
                strNewLocale = strGerman
            Case "italian"
                strNewLocale = strItalian
            Case "Spanish"
                strNewLocale = strSpanish
            Case "Russian"
                strNewLocale = strRussian
            Case "Chinese"
                strNewLocale = strChinese
        End Select

        Try
            Cursor = Cursors.WaitCursor
            con.Open()
            ' change to Single User mode.
            cmd.CommandText = "ALTER DATABASE  [" & Replace(cmbDbList.Text, "]", "]]") & "] SET SINGLE_USER WITH ROLLBACK IMMEDIATE"
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            ' The collation name is appended unbracketed, because COLLATE takes a bare collation
            ' identifier. The values come from the strXxx constants, not from user text.
            cmd.CommandText = "ALTER DATABASE [" & Replace(cmbDbList.Text, "]", "]]") & "]  COLLATE " & strNewLocale
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            ' It is important to return to Multi-User access, so let's do that now.
            cmd.CommandText = "ALTER DATABASE  [" & Replace(cmbDbList.Text, "]", "]]") & "] SET MULTI_USER WITH ROLLBACK IMMEDIATE"
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            con.Dispose()
            ' The registry stores the locale text from the combo box, not the collation name.
            SaveSetting(RegSection, "defaults", "SQLCollation", cmbLocale.Text)

            Cursor = Cursors.Default
            MessageBox.Show("Dbase Collation successfully set", Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Detaches the named database from the current server, connecting through master with
    ''' integrated security. The list is refreshed afterwards.
    ''' </summary>
    Private Sub subDetachDB(ByVal strDbaseName)

        Dim strConnectionString As String
        strConnectionString = "Server =" & cmbServer.Text & "; Database=master;Integrated Security=True;"
        Dim con As New SqlConnection(strConnectionString)
        Dim cmd As New SqlCommand("", con)
        Try
            Cursor = Cursors.WaitCursor
            con.Open()
            ' change to Single User mode.
            cmd.CommandText = " ALTER DATABASE  [" & Replace(strDbaseName, "]", "]]") & "] SET SINGLE_USER WITH ROLLBACK IMMEDIATE"
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            ' The second argument of sp_detach_db is skipchecks. 'true' skips running UPDATE
            ' STATISTICS before the detach.
            cmd.CommandText = " EXEC sp_detach_db '" & Replace(strDbaseName, "'", "''") & "', 'true'"
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            con.Dispose()
            ' After the refresh the detached name is gone from the list, and cmbDbList shows
            ' DbaseName only if that database still exists.
            fnGetDbList()
            Cursor = Cursors.Default
            MessageBox.Show(strDbaseName & " has been successfully detached", Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            con.Dispose()
            Cursor = Cursors.Default
        End Try


    End Sub

    Private Sub btDetachDbase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDetachDbase.Click
        subDetachDB(cmbDbList.Text)
    End Sub

    ''' <summary>
    ''' Installs a local SQL engine and its client drivers from the sql folder under appPath,
    ''' choosing the package by Windows version and bitness. It then runs the .NET 4.0 update
    ''' package in every case.
    ''' </summary>
    Private Sub btInstallSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btInstallSQL.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim iTmp As Integer

            ' On Windows 6.0 and above LocalDB is installed, and the automatic instance set at
            ' load is then usable. Older Windows gets a named SQL Express instance instead.
            If OSVersion >= 6 Then
                ' The 64-bit or 32-bit installers are chosen to match the operating system, not
                ' the process.
                If Environment.Is64BitOperatingSystem() Then
                    iTmp = fnRunProcess(appPath & "\sql\SqlLocalDB_x64_2012.msi", "/qb IACCEPTSQLLOCALDBLICENSETERMS=YES")
                    iTmp = fnRunProcess(appPath & "\sql\sqlncli_64.msi", " /qb IACCEPTSQLNCLILICENSETERMS=YES")
                Else
                    iTmp = fnRunProcess(appPath & "\sql\SqlLocalDB_x86_2012.msi", "/qb IACCEPTSQLLOCALDBLICENSETERMS=YES")
                    iTmp = fnRunProcess(appPath & "\sql\sqlncli_86.msi", " /qb IACCEPTSQLNCLILICENSETERMS=YES")
                End If
                ' After LocalDB is installed, the schema is built and the Lib1 path is applied
                ' straight away, without a separate test.
                subDBIntegrity()
                subSetLib1Path()
            Else
                Dim strSqlCollation As String
                strSqlCollation = "SQLCOLLATION=SQL_Latin1_General_Cp1_CI_AS"
                ' The named instance is created with the same name as DbaseName and with the
                ' collation in strSqlCollation. /qb shows basic progress UI only.
                iTmp = fnRunProcess(appPath & "\sql\SQLEXPR_2005_32+64_sp4.EXE", "/qb ADDLOCAL=SQL_Engine " & strSqlCollation & " INSTANCENAME=" & DbaseName)
                ' The server becomes "thiscomputer\" plus DbaseName, which is the form that
                ' fnGetSqlServers and fnGetDbList expect.
                cmbServer.Text = My.Computer.Name & "\" & DbaseName
                cmbDbList.Text = DbaseName
                ' A named instance is found by name only through the SQL Browser service, so the
                ' service is started before the database list is read.
                subSC_SQLBrowser()

                If Environment.Is64BitOperatingSystem() Then
                    iTmp = fnRunProcess(appPath & "\sql\sqlncli_64_10.msi", " /qb IACCEPTSQLNCLILICENSETERMS=YES")
                Else
                    iTmp = fnRunProcess(appPath & "\sql\sqlncli_86_10.msi", " /qb IACCEPTSQLNCLILICENSETERMS=YES")
                End If

                Cursor = Cursors.Default
            End If
            ' This package runs after either branch and is started with no arguments.
            iTmp = fnRunProcess(appPath & "\sql\NDP40-KB2544514-x86-x64.exe", "")

            MessageBox.Show("Server fix installed successfully", Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Cursor = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Configures the SQL Browser service to start automatically and starts it through sc.exe. It
    ''' then rediscovers the servers, refreshes the database list and selects DbaseName if present.
    ''' </summary>
    Private Sub subSC_SQLBrowser()
        Dim tmpName
        Try
            ' sc.exe requires a space after "start=", which is why the argument is written as
            ' "start= auto".
            Dim iTmp = fnRunProcess("SC.exe", " config SQLBrowser start= auto")
            iTmp = fnRunProcess("SC.exe", " start SQLBrowser")
            ' Rediscovery runs after Browser has started, so named instances on this computer can
            ' appear in the list.
            fnGetSqlServers()
            fnGetDbList()
            For Each tmpName In cmbDbList.Items
                If tmpName = DbaseName Then
                    cmbDbList.Text = DbaseName
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Changes the database collation to the chosen locale after asking for the admin password
    ''' again. Caption, message and connector tables are updated first, and the locale is recorded
    ''' on the admin row.
    ''' </summary>
    Private Sub btDbCollation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDbCollation.Click
        ' The connection string is built before validation. If the server or catalog is empty, the
        ' method exits before it is used.
        Dim strConnectionString = fnConnectionString()
        Try
            ''Check valid dbase selection 
            If cmbServer.Text = "" Then
                MessageBox.Show("Select a SQL server", Logo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If cmbDbList.Text = "" Then
                MessageBox.Show("Select a Dbase ", Logo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' For the editions other than Express, this shows the password dialog again, so
            ' collation changes need the admin password even after a successful test.
            If fnCheckConnection(strConnectionString) Then
                ''We must update the colation of the Tsql type columns in the DbCaptions tables
                subStartForm(frMsg, Me, False)
                frMsg.lblMsg.Text = "Collation setup is in progress." & vbCrLf & vbCrLf & _
                                    "This may take several minutes..."
                ' DoEvents lets the progress form paint before the long caption updates block the
                ' UI thread.
                Application.DoEvents()
                Me.Cursor = Cursors.WaitCursor

                ' Caption tables are updated and localized before the database collation changes.
                ' The localized text is in place first, and the collation change then applies on
                ' top of it.
                subUpdateCaptionTable("tbCaptions", "tbCaptions")
                subUpdateCaptionTable("tbMessages", "tbMessages")
                subUpdateCaptionTable("tbCaptionConnectors", "tbConnectors")
                subSetLocaleCaptions("tbCaptions", "tbCaptions")
                subSetLocaleCaptions("tbMessages", "tbMessages")
                subSetLocaleCaptions("tbCaptionConnectors", "tbConnectors")
                ' The employees row is updated only when the collation change reports success, so
                ' a failed change leaves the stored locale as it was.
                If fnSetDbaseCollation(cmbLocale.Text) Then
                    ''Just update the locale in the Dbase
                    Dim strUpdate = "UPDATE [employees] SET Collation =@Collation WHERE (ID='0000')"
                    Dim con As New SqlConnection(fnConnectionString)
                    Dim cmd = New SqlCommand(strUpdate, con)
                    cmd.Parameters.AddWithValue("@Collation", cmbLocale.Text)
                    con.Open()
                    cmd.ExecuteNonQuery()
                    con.Close()
                    MessageBox.Show("Dbase Collation successfully set", Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                frMsg.Dispose()
                Me.Cursor = Cursors.Default
            Else
                MessageBox.Show("Wrong Password", Logo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btStartBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btStartBrowser.Click
        subSC_SQLBrowser()
    End Sub

    ''' <summary>
    ''' Starts an external program, waits for it to finish, and returns its exit code. -1 means it
    ''' was not reported as exited. If the start throws, the message is shown and the function falls
    ''' through to 0.
    ''' </summary>
    Private Function fnRunProcess(ByVal strCmd As String, ByVal strArg As String) As Integer
        Dim p As System.Diagnostics.Process = Nothing
        Dim exitCode As Integer = -1
        Try
            p = System.Diagnostics.Process.Start(strCmd, strArg)
            Dim pid As Integer = p.Id
            ' WaitForExit with no timeout blocks the UI thread until the installer or sc.exe
            ' finishes.
            p.WaitForExit()
            If p.HasExited Then
                exitCode = p.ExitCode
            End If
            Return exitCode
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally runs on both the return and the exception path, so the Process handle is
            ' released either way.
            If p IsNot Nothing Then p.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Stops the service named in the first argument and runs the SQL Express setup with
    ''' REMOVE=SQL_Engine for the instance named DbaseName.
    ''' </summary>
    Private Sub btUninstallSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iTmp As Integer
        iTmp = fnRunProcess("SC.exe", " stop MSSQL$SQLCYRANIA14")
        iTmp = fnRunProcess(appPath & "\SQLEXPR_2005_32+64_sp4.EXE", "/qb REMOVE=SQL_Engine  INSTANCENAME=" & DbaseName)
    End Sub

    ''' <summary>
    ''' Choosing a server from the list reloads its databases at once, which clears the current
    ''' catalog selection.
    ''' </summary>
    Private Sub cmbServer_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbServer.SelectedValueChanged
        fnGetDbList()
    End Sub

    Private Sub imgHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        frHelp.Show()
    End Sub

    ''' <summary>
    ''' Overwrites the current SQL database with the contents of a legacy Access file. The user
    ''' confirms first, then every target table is emptied and subImport copies the rows across.
    ''' </summary>
    Private Sub btImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImport.Click
        Dim strFilter As String
        Dim strMsg As String
        strMsg = "This action will overwrite the existing Dbase." & vbCrLf & "Are you sure?"
        ''Warn the user and abort if requested
        If MessageBox.Show(strMsg, Logo, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        ' The filter accepts only a file named exactly post_db.mdb.
        strFilter = "mdb(post_db.mdb)|post_db.mdb"
        With OpenFileDialog
            .FileName = ""
            .Filter = strFilter
            ' The start folder comes from a registry section separate from RegSection, with C:\ as
            ' the fallback.
            .InitialDirectory = GetSetting("cyrania", "Locations", "DbPath", "C:\")

            If (.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                Dim strSelectedFile = .FileName
                Cursor = Cursors.WaitCursor
                ' Tables are emptied one at a time, each on its own connection. An error here is
                ' not caught in this handler and escapes before the import starts.
                subClearTable("[addressee]")
                subClearTable("[in letters]")
                subClearTable("[in letters nail]")
                subClearTable("[out letters]")
                subClearTable("[out letters nail]")
                subClearTable("[Templates]")
                subClearTable("[files]")
                subClearTable("[employees]")
                subClearTable("[classification]")
                subClearTable("[FilesCategory]")
                subClearTable("[tbSharedFolders]")
                subClearTable("[DocLib]")
                subClearTable("[headers]")
                subClearTable("[send to]")
                subClearTable("[TemplateLib]")
                subClearTable("[Templates]")
                subClearTable("[AddressBook]")
                subClearTable("[DistributionGroup]")
                subClearTable("[GroupList]")
                subClearTable("[KeyWords]")
                subClearTable("[KeywordsSimilar]")
                subClearTable("[Phones]")
                subClearTable("[tbDocFolders]")
                subClearTable("[tbDocKeywordsCategories]")
                subClearTable("[tbDocKeywordList]")
                subClearTable("[tbDocKeywords]")
                subClearTable("[tbDocLibPermissions]")
                subClearTable("[tbDocPermissions]")
                subClearTable("[tbUsersPermissions]")
                subClearTable("[tbPersonalKeywords]")
                subClearTable("[tbSharedFolders]")
                subClearTable("[tbDocVersions]")
                subClearTable("[tbFavoriteFolder]")
                subClearTable("[section]")
                ' Import starts only after every table has been cleared, because subImport inserts
                ' rows with their original IDs.
                subImport(strSelectedFile)
                Cursor = Cursors.Default
                MessageBox.Show("Import completed successfully", Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Import from Access aborted", Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
        End With
    End Sub
    ''' <summary>
    ''' Deletes every row of the given table on a fresh connection. The caller passes the name
    ''' already bracketed, for example "[in letters]", because several names contain spaces.
    ''' </summary>
    Private Sub subClearTable(ByVal strTableName As String)
        Dim con As New SqlConnection(fnConnectionString)
        ' The table name is concatenated into the SQL. Every caller passes a fixed literal.
        Dim strDelLetters = "DELETE FROM " & strTableName
        Dim cmd = New SqlCommand(strDelLetters, con)
        con.Open()
        cmd.ExecuteNonQuery()
        con.Close()
    End Sub
    ''' <summary>
    ''' Copies table after table from the Access file into the matching SQL tables. It opens one OLE
    ''' DB reader per table and inserts row by row with numbered parameters. Where the source
    ''' carries identity values, it inserts them explicitly, so references between tables keep
    ''' pointing at the same rows.
    ''' </summary>
    Private Sub subImport(ByVal strFullpath As String)
        Dim strSelCmd As String
        Dim Cmd As SqlCommand
        Dim oleCmd As OleDb.OleDbCommand
        ' strTmp is reused for every table, and slot 0 is never used. Each table fills only the
        ' slots it needs, so values from an earlier table can remain in higher slots.
        Dim strTmp(50) As String
        Dim oleReader As OleDb.OleDbDataReader
        Dim Scon As New SqlConnection(fnConnectionString)
        Dim strConStrAccess = "provider = Microsoft.Jet.OLEDB.4.0; Data Source =" & strFullpath
        Dim oleCon As New OleDb.OleDbConnection(strConStrAccess)
        oleCmd = New OleDb.OleDbCommand
        ' With Resume Next, any failing statement, such as a missing source column or a rejected
        ' insert, is skipped. The loop then carries on with the next statement, so the import
        ' never stops partway through.
        On Error Resume Next
        ''------------initializations--------------------
        Cursor = Cursors.WaitCursor

        ''------------------------
        ''  Import section
        ''------------------------

        Dim strTable = "[section]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleCon.Open()
        Scon.Open()
        oleReader = oleCmd.ExecuteReader()

        ' Each source row produces one INSERT, executed with ExecuteScalar. The result is assigned
        ' but not read.
        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("SectionID").ToString)
            strTmp(2) = Trim(oleReader("SectionDescription").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (SectionID,SectionDescription) VALUES(@p1,@p2)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        ''------------------------
        ''  Import classification
        ''------------------------
        strTable = "[classification]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("classification").ToString)
            Dim strIns = "INSERT INTO " & strTable & " (classification) VALUES(@p1)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        ''------------------------------------------------------------------------------------
        ''  Import FilesCategory
        ''-------------------------------------------------------------------------------------
        strTable = "[FilesCategory]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("FileCategoryID").ToString)
            strTmp(2) = Trim(oleReader("FileCategory").ToString)
            strTmp(3) = Trim(oleReader("xActive").ToString)


            Dim strIns = "INSERT INTO " & strTable & " (FileCategoryID,FileCategory,xActive) VALUES(@p1,@p2,@p3)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        ''---------------------------------
        ''  Import FILES
        ''----------------------------------
        strTable = "[files]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("fileID").ToString)
            strTmp(2) = Trim(oleReader("FileName").ToString)
            strTmp(3) = Trim(oleReader("FileDescription").ToString)
            strTmp(4) = Trim(oleReader("FileCategoryID").ToString)
            strTmp(5) = Trim(oleReader("SectionID").ToString)
            strTmp(6) = Trim(oleReader("Active").ToString)

            ' SET IDENTITY_INSERT ON, the insert and OFF are sent as one batch on the same
            ' connection. This lets fileID keep its Access value, and switching OFF again is
            ' required because only one table per session can have it ON.
            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " " & _
                           "(fileID,FileName,FileDescription,FileCategoryID,SectionID,Active)" & _
                           " VALUES(@p1,@p2,@p3,@p4,@p5,@p6) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3), strTmp(4), strTmp(5), strTmp(6))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        ''-----------------------------
        ''  tbSharedFolders
        ''-----------------------------
        strTable = "[tbSharedFolders]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("SectionID").ToString)
            strTmp(2) = Trim(oleReader("FileID").ToString)
            strTmp(3) = Trim(oleReader("PermissionType").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (SectionID,FileID,PermissionType) VALUES(@p1,@p2,@p3)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        ''---------------------------------
        ''  Import employees
        ''----------------------------------
        strTable = "[employees]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("ID").ToString)
            strTmp(2) = Trim(oleReader("Fname").ToString)
            strTmp(3) = Trim(oleReader("Lname").ToString)
            strTmp(4) = Trim(oleReader("section").ToString)
            ' Every imported employee gets position -1, since the Access table has no position
            ' column mapped here.
            strTmp(5) = "-1"
            strTmp(6) = Trim(oleReader("Email").ToString)
            ' UserName is built from the ID with an X appended. For example, ID 0012 becomes
            ' UserName 0012X.
            strTmp(7) = strTmp(1) & "X"
            Dim strIns = "INSERT INTO " & strTable & " (ID,Fname,Lname,section,position,Email,UserName) VALUES(@p1,@p2,@p3,@p4,@p5,@p6,@p7)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3), strTmp(4), strTmp(5), strTmp(6), strTmp(7))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        ''-----------------------------
        ''  DocLib
        ''-----------------------------
        strTable = "[DocLib]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("Libcode").ToString)
            strTmp(2) = Trim(oleReader("LibDescription").ToString)
            strTmp(3) = Trim(oleReader("DocumentPath").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (Libcode,LibDescription,DocumentPath) VALUES(@p1,@p2,@p3)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        ''-----------------------------
        ''  Headers
        ''-----------------------------
        strTable = "[headers]"
        ' Only the id column of headers is copied, which preserves the identity values that
        ' letters refer to.
        strSelCmd = "select id from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("id").ToString)

            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " (ID) VALUES(@p1) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1))
            Dim strResult = Cmd.ExecuteScalar
        Loop


        ''-----------------------------
        ''  out letters nail
        ''-----------------------------
        Dim clDate As String

        strTable = "[out letters nail]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("id").ToString)
            ' Dates are formatted as yyyy-MM-dd strings. For example, a value of 3 March 2010
            ' becomes "2010-03-03", which SQL Server converts regardless of the client locale.
            clDate = Format(oleReader("date"), "yyyy-MM-dd")
            strTmp(3) = Trim(oleReader("classification").ToString)
            strTmp(4) = Replace(Trim(oleReader("reference").ToString), "'", "")
            strTmp(5) = Trim(oleReader("writer").ToString)
            strTmp(6) = Trim(oleReader("file").ToString)
            strTmp(7) = Trim(oleReader("section").ToString)
            strTmp(8) = Trim(oleReader("project").ToString)
            strTmp(9) = Trim(oleReader("header").ToString)
            strTmp(10) = Trim(oleReader("comments").ToString)
            strTmp(11) = Trim(oleReader("template").ToString)
            strTmp(12) = Trim(oleReader("LibCode").ToString)
            strTmp(13) = Trim(oleReader("FolderID").ToString)
            strTmp(14) = Trim(oleReader("CodeType").ToString)

            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " (id,date,classification,reference,writer,[file],section,project,header,comments,template,LibCode,FolderID,CodeType) VALUES(@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13,@p14) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), clDate, strTmp(3), strTmp(4), strTmp(5), strTmp(6), strTmp(7), strTmp(8), strTmp(9), strTmp(10), strTmp(11), strTmp(12), strTmp(13), strTmp(14))
            Dim strResult = Cmd.ExecuteScalar
            ''Very important!
            ''The date must be updated
            strIns = "UPDATE " & strTable & " SET [date]=@p1  WHERE ID = @p2"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, clDate, strTmp(1))
            strResult = Cmd.ExecuteScalar
        Loop

        ''-----------------------------
        ''  out letters 
        ''-----------------------------
        Dim clDate2

        strTable = "[out letters]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("id").ToString)
            clDate2 = Format(oleReader("date"), "yyyy-MM-dd")
            strTmp(3) = Trim(oleReader("classification").ToString)
            strTmp(4) = Replace(Trim(oleReader("reference").ToString), "'", "")
            strTmp(5) = Trim(oleReader("writer").ToString)
            strTmp(6) = Trim(oleReader("file").ToString)
            strTmp(7) = Trim(oleReader("section").ToString)
            strTmp(8) = Trim(oleReader("project").ToString)
            strTmp(9) = Trim(oleReader("header").ToString)
            strTmp(10) = Trim(oleReader("comments").ToString)
            strTmp(11) = Trim(oleReader("template").ToString)
            strTmp(12) = Trim(oleReader("LibCode").ToString)
            strTmp(13) = Trim(oleReader("FolderID").ToString)
            strTmp(14) = Trim(oleReader("CodeType").ToString)

            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " (id,date,classification,reference,writer,[file],section,project,header,comments,template,LibCode,FolderID,CodeType) VALUES(@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13,@p14) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), clDate2, strTmp(3), strTmp(4), strTmp(5), strTmp(6), strTmp(7), strTmp(8), strTmp(9), strTmp(10), strTmp(11), strTmp(12), strTmp(13), strTmp(14))
            Dim strResult = Cmd.ExecuteScalar
            ''Very important!
            ''The date must be updated
            strIns = "UPDATE " & strTable & " SET [date]=@p1  WHERE ID = @p2"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, clDate2, strTmp(1))
            strResult = Cmd.ExecuteScalar
        Loop

        ''-----------------------------
        ''  addressee 
        ''-----------------------------
        strTable = "[addressee]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("id").ToString)
            strTmp(2) = Trim(oleReader("LetterID").ToString)
            ' A null addressee becomes an empty string, and apostrophes in names are replaced with
            ' hyphens. For example, O'Hara becomes O-Hara.
            strTmp(3) = IIf(IsDBNull(oleReader("addressee")), "", Replace(Trim(oleReader("addressee").ToString), "'", "-"))
            ' A null FullAddress is stored as "-" rather than left empty.
            If IsDBNull(oleReader("FullAddress")) Then
                strTmp(4) = "-"
            Else
                strTmp(4) = Replace(Trim(oleReader("FullAddress")), "'", "")
            End If
            strTmp(5) = Trim(oleReader("email").ToString)

            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " (id,LetterID,addressee,FullAddress,email) VALUES(@p1,@p2,@p3,@p4,@p5) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3), strTmp(4), strTmp(5))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        ''-----------------------------
        ''  in letters 
        ''-----------------------------
        Dim sDate, lDate, carofDate
        strTable = "[in letters]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("id").ToString)
            ' The three letter dates are read here but left out of the INSERT. The UPDATE after
            ' the insert writes all three together, keyed on the same ID.
            sDate = Format(oleReader("sending date"), "yyyy-MM-dd")
            lDate = Format(oleReader("letter date"), "yyyy-MM-dd")
            carofDate = Format(oleReader("care of date"), "yyyy-MM-dd")
            strTmp(2) = Trim(oleReader("classification").ToString)
            strTmp(3) = Replace(Trim(oleReader("subject").ToString), "'", "")
            strTmp(4) = Replace(Trim(oleReader("writer").ToString), "'", "")
            strTmp(5) = Trim(oleReader("file").ToString)
            strTmp(6) = Trim(oleReader("section").ToString)
            strTmp(7) = Trim(oleReader("reference").ToString)
            strTmp(8) = Trim(oleReader("comments").ToString)
            strTmp(9) = Trim(oleReader("care of").ToString)
            strTmp(10) = Trim(oleReader("LibCode").ToString)
            strTmp(11) = Trim(oleReader("FolderID").ToString)
            strTmp(12) = Trim(oleReader("CodeType").ToString)

            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " (id,classification,subject,writer,[file],section,reference,comments,[care of],LibCode,FolderID,CodeType) VALUES(@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3), strTmp(4), strTmp(5), strTmp(6), strTmp(7), strTmp(8), strTmp(9), strTmp(10), strTmp(11), strTmp(12))

            Dim strResult = Cmd.ExecuteScalar
            ''Very important!
            ''The date must be updated
            strIns = "UPDATE " & strTable & " SET [sending date]=@p1, [letter date]=@p2 , [care of date]=@p3  WHERE ID = @p4"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, sDate, lDate, carofDate, strTmp(1))
            strResult = Cmd.ExecuteScalar
        Loop

        ''-----------------------------
        ''  send to 
        ''-----------------------------
        Dim [cDate]
        strTable = "[send to]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("id").ToString)
            strTmp(2) = Trim(oleReader("send to").ToString)
            strTmp(3) = Trim(oleReader("id letter").ToString)

            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " (id,[send to],[id letter]) VALUES(@p1,@p2,@p3) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar
            ' The send-to date is formatted after the insert and applied with its own UPDATE, like
            ' the letter tables.
            [cDate] = Format(oleReader("date"), "yyyy-MM-dd")
            strIns = "UPDATE " & strTable & " SET [date]=@p1  WHERE ID = @p2"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, [cDate], strTmp(1))
            strResult = Cmd.ExecuteScalar
        Loop

        ''------------------------------------------------------------------------
        ''  Import TemplateLib
        ''-------------------------------------------------------------------------
        strTable = "[TemplateLib]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("LibID").ToString)
            strTmp(2) = Trim(oleReader("LibDescription").ToString)

            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " (LibID,[LibDescription]) VALUES(@p1,@p2) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        ''----------------------------------------------------------------------------------------
        ''  Import Templates
        ''---------------------------------------------------------------------------------------
        strTable = "[Templates]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("ID").ToString)
            strTmp(2) = Trim(oleReader("TemplateName").ToString)
            strTmp(3) = Trim(oleReader("TemplateLib").ToString)
            ' Apostrophes are stripped from descriptions, so "client's" is stored as "clients".
            strTmp(4) = Replace(Trim(oleReader("description").ToString), "'", "")
            strTmp(5) = Trim(oleReader("templateDot").ToString)
            strTmp(6) = Trim(oleReader("dateStyle").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (ID,[TemplateName],TemplateLib,description,templateDot,dateStyle) VALUES(@p1,@p2,@p3,@p4,@p5,@p6)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3), strTmp(4), strTmp(5), strTmp(6))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-----------------------------------------------------------------------------------------------------
        'Import Addressbook
        '-----------------------------------------------------------------------------------------------------
        strTable = "[AddressBook]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("ID").ToString)
            strTmp(2) = Trim(oleReader("telephone").ToString)
            strTmp(3) = Replace(Trim(oleReader("name").ToString), "'", "")
            strTmp(4) = Replace(Trim(oleReader("organization").ToString), "'", "")
            strTmp(5) = Trim(oleReader("fax").ToString)
            strTmp(6) = Trim(oleReader("email").ToString)
            strTmp(7) = Replace(Trim(oleReader("FullAddress").ToString), "'", "")
            strTmp(8) = Trim(oleReader("section").ToString)

            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " (ID,[telephone],[name],organization,fax,email,FullAddress,section) VALUES(@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3), strTmp(4), strTmp(5), strTmp(6), strTmp(7), strTmp(8))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        'Import DistributionGroup
        '-------------------------------
        strTable = "[DistributionGroup]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("Distribution Group").ToString)
            strTmp(2) = Trim(oleReader("GroupID").ToString)
            strTmp(3) = Trim(oleReader("section").ToString)

            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " ([Distribution Group],[GroupID],section) VALUES(@p1,@p2,@p3) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        'Import GroupList()
        '-------------------------------
        strTable = "[GroupList]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("GroupID").ToString)
            strTmp(2) = Trim(oleReader("AddressBookID").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (GroupID,[AddressBookID]) VALUES(@p1,@p2)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        'Import Keywords()
        '-------------------------------
        strTable = "[KeyWords]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("KeyID").ToString)
            strTmp(2) = Trim(oleReader("Keyword").ToString)

            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " ([KeyID],[Keyword]) VALUES(@p1,@p2) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        'Import KeywordsSimilar()
        '-------------------------------
        strTable = "[KeywordsSimilar]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("KeyID").ToString)
            strTmp(2) = Trim(oleReader("SimilarWord").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (KeyID,[SimilarWord]) VALUES(@p1,@p2)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2))
            Dim strResult = Cmd.ExecuteScalar
        Loop


        '-------------------------------
        'Import Phones()
        '-------------------------------
        strTable = "[Phones]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("ID").ToString)
            strTmp(2) = Trim(oleReader("description").ToString)
            strTmp(3) = Trim(oleReader("PhoneNumber").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (ID,[description],PhoneNumber) VALUES(@p1,@p2,@p3)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        'Import tbDocFolders()
        '-------------------------------
        strTable = "[tbDocFolders]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("DocID").ToString)
            strTmp(2) = Trim(oleReader("DocType").ToString)
            strTmp(3) = Trim(oleReader("FolderID").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (DocID,[DocType],FolderID) VALUES(@p1,@p2,@p3)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        'Import tbDocKeywordsCategories()
        '-------------------------------
        strTable = "[tbDocKeywordsCategories]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("CategoryID").ToString)
            strTmp(2) = Trim(oleReader("CategoryName").ToString)

            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " ([CategoryID],[CategoryName]) VALUES(@p1,@p2) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        'Import tbDocKeywordList()
        '-------------------------------
        strTable = "[tbDocKeywordList]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("DocKeywordID").ToString)
            strTmp(2) = Trim(oleReader("Keyword").ToString)
            strTmp(3) = Trim(oleReader("KeywordCategory").ToString)

            Dim strIns = "SET IDENTITY_INSERT " & strTable & " ON INSERT INTO " & strTable & " ([DocKeywordID],[Keyword],KeywordCategory) VALUES(@p1,@p2,@p3) SET IDENTITY_INSERT " & strTable & " OFF"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        'Import tbDocKeywords()
        '-------------------------------
        strTable = "[tbDocKeywords]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("DocID").ToString)
            strTmp(2) = Trim(oleReader("DocType").ToString)
            strTmp(3) = Trim(oleReader("DocKeywordID").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (DocID,[DocType],DocKeywordID) VALUES(@p1,@p2,@p3)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar
        Loop


        '-------------------------------
        'Import tbDocLibPermissions()
        '-------------------------------
        strTable = "[tbDocLibPermissions]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("LibCode").ToString)
            strTmp(2) = Trim(oleReader("UserID").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (LibCode,[UserID]) VALUES(@p1,@p2)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        'Import tbDocPermissions()
        '-------------------------------
        strTable = "[tbDocPermissions]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("DocID").ToString)
            strTmp(2) = Trim(oleReader("DocType").ToString)
            strTmp(3) = Trim(oleReader("EmployeeID").ToString)
            strTmp(4) = Trim(oleReader("PermissionType").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (DocID,[DocType],EmployeeID,PermissionType) VALUES(@p1,@p2,@p3,@p4)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3), strTmp(4))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        'Import tbUsersPermissions()
        '-------------------------------
        strTable = "[tbUsersPermissions]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("EmployeeID").ToString)
            strTmp(2) = Trim(oleReader("SectionID").ToString)
            strTmp(3) = Trim(oleReader("PermissionType").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (EmployeeID,[SectionID],PermissionType) VALUES(@p1,@p2,@p3)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        'Import tbPersonalKeywords()
        '-------------------------------
        strTable = "[tbPersonalKeywords]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("UserName").ToString)
            strTmp(2) = Trim(oleReader("DocKeywordID").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (UserName,[DocKeywordID]) VALUES(@p1,@p2)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        '------Import tbSharedFolders()
        '-------------------------------
        strTable = "[tbSharedFolders]"
        ' The target is emptied again here, so only the rows copied in this pass remain in
        ' tbSharedFolders.
        subClearTable(strTable)
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("SectionID").ToString)
            strTmp(2) = Trim(oleReader("FileID").ToString)
            strTmp(3) = Trim(oleReader("PermissionType").ToString)

            Dim strIns = "INSERT INTO " & strTable & " (SectionID,[FileID],PermissionType) VALUES(@p1,@p2,@p3)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        '------Import tbDocVersions()
        '-------------------------------
        strTable = "[tbDocVersions]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("DocName").ToString)
            strTmp(2) = Replace(Trim(oleReader("VerDescription").ToString), "'", "")

            Dim strIns = "INSERT INTO " & strTable & " (DocName,[VerDescription]) VALUES(@p1,@p2)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2))
            Dim strResult = Cmd.ExecuteScalar
        Loop

        '-------------------------------
        '------Import tbFavoriteFolder()
        '-------------------------------
        strTable = "[tbFavoriteFolder]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            strTmp(1) = Trim(oleReader("FolderID").ToString)
            strTmp(2) = Trim(oleReader("UserName").ToString)
            If IsDBNull(oleReader("Lock")) Then
                strTmp(3) = String.Empty
            Else
                strTmp(3) = oleReader("Lock")
            End If
            strTmp(3) = Trim(oleReader("Lock"))
            Dim strIns = "INSERT INTO " & strTable & " (FolderID,[UserName],Lock) VALUES(@p1,@p2,@p3)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar
            ''ADD date stamps for favorite Letters

            strIns = "UPDATE " & strTable & " SET [DateStamp]=@p1  WHERE FolderID = @p2"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, Format(oleReader("DateStamp"), "yyyy-MM-dd HH:mm:ss"), strTmp(1))
            strResult = Cmd.ExecuteScalar
        Loop
        ''---------------------------------------------------
        ''Import favorite files
        ''---------------------------------------------------------
        strTable = "[tbFavorites]"
        strSelCmd = "select * from " & strTable
        oleCmd = New OleDb.OleDbCommand(strSelCmd, oleCon)
        oleReader = oleCmd.ExecuteReader()

        Do While oleReader.Read

            ' Access favorites store full paths, but tbFavoriteDocs keeps only the file name. For
            ' example, C:\Docs\memo.doc becomes memo.doc.
            strTmp(2) = IO.Path.GetFileName(oleReader("Docpath").ToString)
            strTmp(1) = oleReader("UserName").ToString
            If IsDBNull(oleReader("Lock")) Then
                strTmp(3) = String.Empty
            Else
                strTmp(3) = oleReader("Lock")
            End If
            strTmp(3) = Trim(oleReader("Lock"))
            Dim strIns = "INSERT INTO tbFavoriteDocs (UserName,[FileName],Lock) VALUES(@p1,@p2,@p3)"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, strTmp(1), strTmp(2), strTmp(3))
            Dim strResult = Cmd.ExecuteScalar

            ''ADD date stamps for favorite documents

            strIns = "UPDATE tbFavoriteDocs SET [DateStamp]=@p1  WHERE FileName = @p2"
            Cmd = New SqlCommand(strIns, Scon)
            subAddImportParameters(Cmd, Format(oleReader("DateStamp"), "yyyy-MM-dd HH:mm:ss"), strTmp(2))
            strResult = Cmd.ExecuteScalar
        Loop

        ' Both connections are closed only here, after all tables, and the readers stay open until
        ' this point.
        oleCon.Close()
        Scon.Close()
        Cursor = Cursors.Default
    End Sub

    Private Sub subAddImportParameters(ByVal cmd As SqlCommand, ByVal ParamArray values() As Object)
        For i As Integer = 0 To values.Length - 1
            ' Nothing is replaced by an empty string, because AddWithValue cannot infer a type
            ' from Nothing. DBNull.Value is not Nothing, so it passes through and is stored as
            ' NULL.
            cmd.Parameters.AddWithValue("@p" & (i + 1), If(values(i), CObj(String.Empty)))
        Next
    End Sub

    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub


    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The wait cursor is shown while subBackup runs synchronously on the UI thread.
    ''' </summary>
    Private Sub btBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBackup.Click
        Cursor = Cursors.WaitCursor
        subBackup()
        Cursor = Cursors.Default
    End Sub
    Private Sub btRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRestore.Click
        Dim strFilter As String
        strFilter = "bak(*.bak)|*.bak"

        If cmbServer.Text = "" Then
            MsgBox("Select a server")
            Exit Sub
        End If

        With OpenFileDialog
            .Filter = strFilter
            ' Starts in the folder of the last backup. For the default "C:\", GetDirectoryName
            ' returns Nothing, and the dialog falls back to its own start folder.
            .InitialDirectory = Path.GetDirectoryName(GetSetting(RegSection, "Locations", "LastBackup", "C:\"))

            If (.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                Dim strSelectedFile = .FileName
                Cursor = Cursors.WaitCursor
                subRestore(strSelectedFile)
                Cursor = Cursors.Default
            End If
        End With
    End Sub

    ''' <summary>
    ''' Double-clicking the blank version label or PictureBox1 are the two entry points for
    ''' resetting the admin password.
    ''' </summary>
    Private Sub lblVer_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVer.DoubleClick
        subResetAdmin_PW()
    End Sub

    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        subResetAdmin_PW()
    End Sub

    ''' <summary>
    ''' Decides whether the integrity check must run. The running product version is compared
    ''' numerically with the grade stored on the admin employees row: newer versions force the
    ''' check, otherwise it is optional, and the Reader edition never runs it.
    ''' </summary>
    Private Sub subUpdateStatus()
        Dim VerSwitch As Integer
        Dim VerNum As String
        Dim TmpGrade As String

        VerNum = CInt(Replace(Application.ProductVersion, ".", ""))
        ' The admin row's grade field holds the version number to compare against.
        TmpGrade = fnLookup("grade", "employees", "ID='0000'")
        VerSwitch = 0

        ' A missing or non-numeric grade counts as 0, so any real version number forces the
        ' integrity check.
        If IsNumeric(TmpGrade) Then
            VerSwitch = TmpGrade
        Else
            VerSwitch = 0
        End If

        ' The string is converted to a number for this comparison. For example, version 14025
        ' against grade 14020 forces the check on and locks the box, while against 14025 it leaves
        ' the box unticked and editable.
        If VerNum > VerSwitch Then
            chkICheckIntegrity.Checked = True
            chkICheckIntegrity.Enabled = False
        Else
            chkICheckIntegrity.Enabled = True
            chkICheckIntegrity.Checked = False
        End If

        ' The Reader edition (VER 0) cannot run the integrity check, whatever the version
        ' comparison decided.
        If VER = 0 Then
            chkICheckIntegrity.Enabled = False
            chkICheckIntegrity.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' The connection manager opens modally, so this form waits until it is closed.
    ''' </summary>
    Private Sub btConManager_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btConManager.Click
        frManager.ShowDialog()
    End Sub

    ''' <summary>
    ''' Leaving the server box after typing a name reloads the database list. The same happens when
    ''' an item is chosen, so manually entered servers also get their catalogs listed.
    ''' </summary>
    Private Sub cmbServer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbServer.Leave
        fnGetDbList()
    End Sub

    ''' <summary>
    ''' Backs up the registry settings through subRegBackup.
    ''' </summary>
    Private Sub btReg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btReg.Click
        subRegBackup()
    End Sub
End Class
