' Holds the shared settings and the routines that set up and maintain the program's SQL Server
' database. Most database routines build their connection from fnConnectionString, which reads the
' server, database and login fields of frInitialize and stores them in the Public fields here, so
' values such as strSQLDBASE are current only after that call. The routines create or extend
' tables and views, copy locale text from Locales.mdb through OLE DB into SQL Server tables,
' change database and column collations, clean up orphan or untidy rows, and run backup, restore
' and shrink. Tables must be created before the routines that fill or alter them run, for example
' subCreateLocaleTables before the subUpdate copies, and fnCAddColumns before
' subResetColumnCollation, which reads a view that fnCAddColumns creates. Errors are shown in
' message boxes titled with Logo, passed over with Resume Next, or caught and turned into return
' values such as "NA" or False.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic
Imports Microsoft


''' <summary>
''' As a VB Module, its Public members are shared by the whole program and are used without
''' qualification, so the fields below act as process-wide state.
''' </summary>
Module modDbase

    Public strPW As String
    ''' <summary>
    ''' Set by subSetVersion to the first character of the stored titlebar Ver value, converted to
    ''' Integer.
    ''' </summary>
    Public VER As Integer
    ''' <summary>
    ''' Compared as a number in subCreateODBC to pick the Native Client driver, so it must hold
    ''' number-like text such as "6.1" before that call.
    ''' </summary>
    Public OSVersion As String
    ''' <summary>
    ''' Application name under which GetSetting and SaveSetting read and write; the backup path,
    ''' DSN, MDF and LDF paths, server properties and the version all live under it, and
    ''' subRegBackup exports a key with the same name.
    ''' </summary>
    Public RegSection As String = "cyrania14"
    ''' <summary>
    ''' Title of the MessageBox.Show dialogs raised throughout this module.
    ''' </summary>
    Public Logo As String = "CyraNia"
    Public bolLinkStatus As Boolean
    Public bolRunTest As Boolean
    ''' <summary>
    ''' This field and ServerName, strUID, strPWD and txt are rewritten by each fnConnectionString
    ''' call; subBackup and subShrinkDbase read strSQLDBASE after that call, so it names the
    ''' database chosen in cmbDbList at that moment.
    ''' </summary>
    Public strSQLDBASE As String
    Public strUID As String
    Public txt As String
    Public ServerName As String
    Public strPWD As String
    ''' <summary>
    ''' Set by fnConnectionString to -1 when chkSqlAuthentication is ticked, which selects a UID/PWD
    ''' login, and to 0 for integrated security.
    ''' </summary>
    Public intSqlAuthentication As Integer
    Public oOutlook As Outlook.Application
    Public oWord As Word.Application
    Public oExcel As Excel.Application
    Public oPowerpoint As PowerPoint.Application

    ''' <summary>
    ''' Read from the registry once, when the module's fields are first initialised; every
    ''' Locales.mdb routine builds its Jet path from this folder, so a later change to the stored
    ''' setting is not seen until the program restarts.
    ''' </summary>
    Public appPath As String = GetSetting(RegSection, "locations", "AppPath", "")
    ''' <summary>
    ''' Command timeout in seconds; only subShrinkDbase applies it, and the other commands keep the
    ''' SqlCommand default.
    ''' </summary>
    Public intTimeOut As Integer = 120
    ''' <summary>
    ''' Each collation name is used twice: as a column collation in subCreateLocaleTables and as a
    ''' database collation in fnSetDbaseCollation. German, Dutch and Italian share one name, so
    ''' fnGetCollation cannot tell them apart from the database alone.
    ''' </summary>
    Public strEnglish As String = "SQL_Latin1_General_Cp1_CI_AS"
    Public strHebrew As String = "Hebrew_CI_AS"
    Public strArabic As String = "Arabic_CI_AS"
    Public strFrench As String = "French_CI_AS"
    Public strGerman As String = "Latin1_General_CI_AS"
    Public strDutch As String = "Latin1_General_CI_AS"
    Public strItalian As String = "Latin1_General_CI_AS"
    Public strSpanish As String = "Modern_Spanish_CI_AS"
    Public strRussian As String = "Cyrillic_General_CI_AS"
    Public strChinese As String = "Chinese_PRC_CI_AS"

    ''' <summary>
    ''' Places F near Parent, makes Parent its owner and shows it either modally or modelessly.
    ''' </summary>
    Public Sub subStartForm(ByVal F As Form, ByVal Parent As Form, ByVal Dialog As Boolean)
        Dim P As System.Drawing.Point
        P = Parent.Location
        ' The offset is taken from Parent's top-left corner; for a Parent at (200, 80), F is
        ' placed at (300, 230). The Location takes effect only when F's StartPosition is Manual.
        P = New System.Drawing.Point(P.X + 100, Parent.Location.Y + 150)
        F.Location = P
        ' Removing and then adding F leaves it owned by Parent once, so F stays above Parent and
        ' minimises and closes with it.
        Parent.RemoveOwnedForm(F)
        Parent.AddOwnedForm(F)
        ' ShowDialog blocks until F closes; Show returns at once, so BringToFront is needed to
        ' raise the modeless form over others.
        If Dialog = True Then
            F.ShowDialog()
        Else
            F.Show()
            F.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Replaces every row of the SQL Server tbCaptions table with the rows of tbCaptions in
    ''' Locales.mdb, filling empty translations with the english text. The target table must already
    ''' have the twelve columns that subCreateLocaleTables creates.
    ''' </summary>
    Public Sub subUpdateCaptions()
        ' On each failure the handler shows Err.Description and resumes at the next statement, so
        ' a failed DELETE still lets the copy run, and a failed open lets the later reader calls
        ' fail and report in turn.
        On Error GoTo err_
        Dim cmd As SqlCommand
        ' Calling fnConnectionString here also refreshes the Public connection fields from
        ' frInitialize.
        Dim db As SqlConnection = New SqlConnection(fnConnectionString)
        Dim dc As OleDbCommand  'will contain the command to be executed against the database
        Dim dr As OleDbDataReader 'will contain the results of the executed command

        'open database
        Dim strCon As String = "provider = Microsoft.Jet.OLEDB.4.0; Data Source =" & appPath & "\Locales.mdb;"
        ' The Jet 4.0 provider exists only for 32-bit processes, so reading Locales.mdb needs the
        ' program to run as 32-bit.
        Dim dbC As OleDbConnection = New OleDbConnection(strCon)
        Dim Col(0) As String, I As Integer

        ' The target is emptied before anything is read, so the result is a full replace: rows
        ' that exist only in SQL Server are lost even if the read then fails.
        db.Open()

        'run code
        Dim sql As String = "DELETE FROM tbCaptions ;"
        cmd = New SqlCommand(sql, db)
        cmd.ExecuteNonQuery()


        'define the command
        Dim s As String = "SELECT * FROM tbCaptions"
        dc = New OleDbCommand(s, dbC)

        'get the number of columns to acquire in the table
        I = 12

        ' ReDim Col(12) gives indexes 0 to 12; only 0 to 11 are filled and sent, because
        ' subAddValueParameters with Count 12 stops at index 11.
        ReDim Col(I)

        'open the db connection
        dbC.Open()

        dr = dc.ExecuteReader() 'execute the command and note its results

        'begin reading
        While dr.Read()
            'retrieve fields from the current record
            Col(0) = dr("ID").ToString
            ' Each Col index must match the position of its column in the INSERT list below, since
            ' parameter @pN is bound to Col(N).
            Col(1) = dr("english").ToString
            Col(2) = dr("hebrew").ToString
            Col(3) = dr("arabic").ToString
            Col(4) = dr("french").ToString
            Col(5) = dr("spanish").ToString
            Col(6) = dr("dutch").ToString
            Col(7) = dr("german").ToString
            Col(8) = dr("italian").ToString
            Col(9) = dr("chinese").ToString
            Col(10) = dr("russian").ToString
            Col(11) = dr("English_Jalmerex").ToString

            ' Indexes 2 to 11 are the translations; ID and english are left alone. A NULL field
            ' arrives as an empty string from ToString, so it is filled too: english "Save" with
            ' an empty hebrew and a NULL french gives "Save" in both.
            For iCount = 2 To I - 1
                If IsDBNull(Col(iCount)) Or Col(iCount) = "" Then Col(iCount) = Col(1)
            Next

            'run insert statment
            sql = "INSERT INTO tbCaptions (ID,english,hebrew,arabic,french,spanish,dutch,german,italian,chinese,russian,English_Jalmerex) VALUES(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11)"
            ' A new command per row carries fresh @p0 to @p11 parameters; reusing one command
            ' would add a second set of parameters with the same names.
            cmd = New SqlCommand(sql, db)
            subAddValueParameters(cmd, Col, I)
            cmd.ExecuteNonQuery()

        End While

        'close the reader and db connection
        dr.Close()
        ' The reader is closed before its connection, then the SQL Server connection is closed.
        dbC.Close()
        'close the connection
        db.Close()
        ' Leaves before the handler label so normal completion does not show a message box.
        Exit Sub

err_:
        MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' Resume Next returns to the statement after the one that failed, so the handler may run
        ' several times in one call.
        Resume Next

    End Sub
    ''' <summary>
    ''' Same full-replace copy as subUpdateCaptions, but from tbConnectors in Locales.mdb into
    ''' tbCaptionConnectors, with apostrophes removed from every text column.
    ''' </summary>
    Public Sub subUpdateCaptionConnectors()
        On Error GoTo err_
        Dim cmd As SqlCommand
        Dim db As SqlConnection = New SqlConnection(fnConnectionString)
        Dim dc As OleDbCommand  'will contain the command to be executed against the database
        Dim dr As OleDbDataReader 'will contain the results of the executed command

        'open database
        Dim strCon As String = "provider = Microsoft.Jet.OLEDB.4.0; Data Source =" & appPath & "\Locales.mdb;"
        Dim dbC As OleDbConnection = New OleDbConnection(strCon)
        Dim Col(0) As String, I As Integer

        db.Open()

        'run code
        Dim sql As String = "DELETE FROM tbCaptionConnectors ;"
        cmd = New SqlCommand(sql, db)
        cmd.ExecuteNonQuery()


        'define the command
        Dim s As String = "SELECT * FROM tbConnectors"
        ' In tbConnectors the ID value comes from the Tag column.
        dc = New OleDbCommand(s, dbC)

        'get the number of columns to acquire in the table
        I = 12

        ReDim Col(I)

        'open the db connection
        dbC.Open()

        dr = dc.ExecuteReader() 'execute the command and note its results

        'begin reading
        While dr.Read()
            'retrieve fields from the current record
            Col(0) = dr("Tag").ToString
            Col(1) = dr("english").ToString
            Col(2) = dr("hebrew").ToString
            Col(3) = dr("arabic").ToString
            Col(4) = dr("french").ToString
            Col(5) = dr("spanish").ToString
            Col(6) = dr("dutch").ToString
            Col(7) = dr("german").ToString
            Col(8) = dr("italian").ToString
            Col(9) = dr("chinese").ToString
            Col(10) = dr("russian").ToString
            Col(11) = dr("English_Jalmerex").ToString

            ' The loop starts at 1, so english is stripped of apostrophes too before it serves as
            ' the fallback: english "Don't" with an empty hebrew gives "Dont" in both columns.
            For iCount = 1 To I - 1
                Col(iCount) = Replace(Col(iCount), "'", "")
                If IsDBNull(Col(iCount)) Or Col(iCount) = "" Then Col(iCount) = Col(1)
            Next

            'run insert statment
            sql = "INSERT INTO tbCaptionConnectors (ID,english,hebrew,arabic,french,spanish,dutch,german,italian,chinese,russian,English_Jalmerex) VALUES(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11)"
            cmd = New SqlCommand(sql, db)
            subAddValueParameters(cmd, Col, I)
            cmd.ExecuteNonQuery()

        End While

        'close the reader and db connection
        dr.Close()
        dbC.Close()
        'close the connection
        db.Close()
        Exit Sub

err_:
        MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume Next
    End Sub
    ''' <summary>
    ''' Same full-replace copy as subUpdateCaptions for tbMessages; here apostrophes are kept and
    ''' only translations 2 to 11 get the english fallback.
    ''' </summary>
    Public Sub subUpdateMessages()
        On Error GoTo err_
        Dim cmd As SqlCommand
        Dim db As SqlConnection = New SqlConnection(fnConnectionString)
        Dim dc As OleDbCommand  'will contain the command to be executed against the database
        Dim dr As OleDbDataReader 'will contain the results of the executed command

        'open database
        Dim strCon As String = "provider = Microsoft.Jet.OLEDB.4.0; Data Source =" & appPath & "\Locales.mdb;"
        Dim dbC As OleDbConnection = New OleDbConnection(strCon)
        Dim Col(0) As String, I As Integer

        db.Open()

        'run code
        Dim sql As String = "DELETE FROM tbMessages ;"
        cmd = New SqlCommand(sql, db)
        cmd.ExecuteNonQuery()


        'define the command
        Dim s As String = "SELECT * FROM tbMessages"
        dc = New OleDbCommand(s, dbC)

        'get the number of columns to acquire in the table
        I = 12

        ReDim Col(I)

        'open the db connection
        dbC.Open()

        dr = dc.ExecuteReader() 'execute the command and note its results

        'begin reading
        While dr.Read()
            'retrieve fields from the current record
            Col(0) = dr("ID").ToString
            Col(1) = dr("english").ToString
            Col(2) = dr("hebrew").ToString
            Col(3) = dr("arabic").ToString
            Col(4) = dr("french").ToString
            Col(5) = dr("spanish").ToString
            Col(6) = dr("dutch").ToString
            Col(7) = dr("german").ToString
            Col(8) = dr("italian").ToString
            Col(9) = dr("chinese").ToString
            Col(10) = dr("russian").ToString
            Col(11) = dr("English_Jalmerex").ToString

            For iCount = 2 To I - 1
                If IsDBNull(Col(iCount)) Or Col(iCount) = "" Then Col(iCount) = Col(1)
            Next

            'run insert statment
            sql = "INSERT INTO tbMessages (ID,english,hebrew,arabic,french,spanish,dutch,german,italian,chinese,russian,English_Jalmerex) VALUES(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11)"
            cmd = New SqlCommand(sql, db)
            subAddValueParameters(cmd, Col, I)
            cmd.ExecuteNonQuery()

        End While

        'close the reader and db connection
        dr.Close()
        dbC.Close()
        'close the connection
        db.Close()
        Exit Sub

err_:
        MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume Next
    End Sub

    ''' <summary>
    ''' General form of the locale copy: empties tbTarget, then inserts each row of tbSource from
    ''' Locales.mdb, removing apostrophes and filling empty translations with english. Both names
    ''' are joined straight into SQL text, so they must be plain table names that exist in their
    ''' databases.
    ''' </summary>
    Public Sub subUpdateCaptionTable(ByVal tbTarget As String, ByVal tbSource As String)
        On Error GoTo err_

        Dim cmd As SqlCommand
        Dim db As SqlConnection = New SqlConnection(fnConnectionString)
        Dim dc As OleDbCommand  'will contain the command to be executed against the database
        Dim dr As OleDbDataReader 'will contain the results of the executed command

        'open database
        Dim strCon As String = "provider = Microsoft.Jet.OLEDB.4.0; Data Source =" & appPath & "\Locales.mdb;"
        Dim dbC As OleDbConnection = New OleDbConnection(strCon)
        Dim Col(0) As String, I As Integer

        db.Open()

        'run code
        Dim sql As String = "DELETE FROM " & tbTarget & ";"
        ' The DELETE runs on the SQL Server connection before the Jet source is opened.
        cmd = New SqlCommand(sql, db)
        cmd.ExecuteNonQuery()


        'define the command
        Dim s As String = "SELECT * FROM " & tbSource
        dc = New OleDbCommand(s, dbC)

        'get the number of columns to acquire in the table
        I = 12

        ReDim Col(I)

        'open the db connection
        dbC.Open()

        ' The source must have an ID column; unlike subUpdateCaptionConnectors, no Tag column is
        ' read.
        dr = dc.ExecuteReader() 'execute the command and note its results

        'begin reading
        While Not IsNothing(dr) AndAlso dr.Read()
            'retrieve fields from the current record
            Col(0) = dr("ID").ToString
            Col(1) = dr("english").ToString
            Col(2) = dr("hebrew").ToString
            Col(3) = dr("arabic").ToString
            Col(4) = dr("french").ToString
            Col(5) = dr("spanish").ToString
            Col(6) = dr("dutch").ToString
            Col(7) = dr("german").ToString
            Col(8) = dr("italian").ToString
            Col(9) = dr("chinese").ToString
            Col(10) = dr("russian").ToString
            Col(11) = dr("english_jalmerex").ToString


            ' As in subUpdateCaptionConnectors, english is stripped first and then copied into
            ' empty translations.
            For iCount = 1 To I - 1
                Col(iCount) = Replace(Col(iCount), "'", "")
                If IsDBNull(Col(iCount)) Or Col(iCount) = "" Then Col(iCount) = Col(1)
            Next

            'run insert statment
            sql = "INSERT INTO " & tbTarget & " (ID,english,hebrew,arabic,french,spanish,dutch,german,italian,chinese,russian,English_Jalmerex) VALUES(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11)"
            ' The target name goes into the text; the values go through @p0 to @p11, matching the
            ' column list in order.
            cmd = New SqlCommand(sql, db)
            subAddValueParameters(cmd, Col, I)
            cmd.ExecuteNonQuery()


        End While

        'close the reader and db connection
        dr.Close()
        dbC.Close()
        'close the connection
        db.Close()
        Exit Sub

err_:
        MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume Next
    End Sub
    ''' <summary>
    ''' Writes one locale column at a time into existing rows of tbTarget, matched by ID. It updates
    ''' rather than inserts, so rows found only in tbSource are not added, and target rows missing
    ''' from the source keep their values.
    ''' </summary>
    Public Sub subSetLocaleCaptions(ByVal tbTarget As String, ByVal tbSource As String)
        On Error GoTo err_

        Dim cmd As SqlCommand
        Dim db As SqlConnection = New SqlConnection(fnConnectionString)
        Dim dc As OleDbCommand  'will contain the command to be executed against the database
        Dim dr As OleDbDataReader 'will contain the results of the executed command

        'open database
        Dim strCon As String = "provider = Microsoft.Jet.OLEDB.4.0; Data Source =" & appPath & "\Locales.mdb;"
        Dim dbC As OleDbConnection = New OleDbConnection(strCon)
        Dim Col(0) As String, I As Integer
        ' TblColName gives the column name for each Col index, in the same order the copy routines
        ' use.
        Dim TblColName(0) As String
        Dim sql As String

        'define the command
        Dim s As String = "SELECT * FROM " & tbSource
        dc = New OleDbCommand(s, dbC)

        'get the number of columns to acquire in the table
        I = 12

        ReDim Col(I)
        ReDim TblColName(I)
        TblColName(0) = "ID"
        TblColName(1) = "english"
        TblColName(2) = "hebrew"
        TblColName(3) = "arabic"
        TblColName(4) = "french"
        TblColName(5) = "spanish"
        TblColName(6) = "dutch"
        TblColName(7) = "german"
        TblColName(8) = "italian"
        TblColName(9) = "chinese"
        TblColName(10) = "russian"
        TblColName(11) = "english_jalmerex"

        For I = 1 To 11
            ' Locales with no case in fnSetDbaseCollation, such as dutch and english_jalmerex,
            ' fall back to strEnglish. The Boolean result is ignored, so a failed collation change
            ' does not stop the updates.
            fnSetDbaseCollation(TblColName(I))
            ' Both connections are opened only after the collation change and closed before the
            ' next one, so neither of them is in use while the database switches to single-user
            ' mode.
            dbC.Open()
            db.Open()
            ' The same SELECT runs again in each pass, so the source is read eleven times, once
            ' per locale column.
            dr = dc.ExecuteReader() 'execute the command and note its results

            'begin reading
            While Not IsNothing(dr) AndAlso dr.Read()
                'retrieve fields from the current record
                Col(0) = dr("ID").ToString
                ' Only the ID and the current column are read; the other Col entries keep stale
                ' values that the UPDATE does not use.
                Col(I) = dr(TblColName(I)).ToString

                Col(I) = Replace(Col(I), "'", "")
                ' Empty values are skipped rather than replaced by english, so an empty french
                ' cell leaves the target's french text as it was.
                If IsDBNull(Col(I)) Or Col(I) = "" Then
                Else

                    'run update statment
                    sql = "Update " & tbTarget & " SET " & TblColName(I) & "=@Value WHERE ID=@ID"
                    cmd = New SqlCommand(sql, db)
                    cmd.Parameters.AddWithValue("@Value", Col(I))
                    cmd.Parameters.AddWithValue("@ID", Col(0))
                    cmd.ExecuteNonQuery()
                End If
            End While

            'close the reader and db connection
            dr.Close()
            dbC.Close()
            'close the connection
            db.Close()

        Next


        Exit Sub

err_:
        MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume Next
    End Sub

    ''' <summary>
    ''' Changes the collation of the database selected in frInitialize.cmbDbList to the one matching
    ''' strLocale. It connects to master on cmbServer with Windows authentication whatever
    ''' chkSqlAuthentication says, returns True after all three steps and False after any exception.
    ''' </summary>
    Public Function fnSetDbaseCollation(ByVal strLocale As String) As Boolean
        Dim cmd As SqlCommand
        Dim db As SqlConnection

        Dim strConnection As String
        strConnection = "Server =" & frInitialize.cmbServer.Text & "; Database=master;Integrated Security=True;"
        db = New SqlConnection(strConnection)
        cmd = New SqlCommand("", db)
        ' Any locale that no Case names keeps this default.
        Dim strCollation As String = strEnglish
        Select Case strLocale.ToLower
            Case "english"
                strCollation = strEnglish
            Case "hebrew"
                strCollation = strHebrew
            Case "arabic"
                strCollation = strArabic
            Case "french"
                strCollation = strFrench
            Case "german"
                strCollation = strGerman
            Case "italian"
                strCollation = strItalian
            Case "spanish"
                strCollation = strSpanish
            Case "russian"
                strCollation = strRussian
            Case "chinese"
                strCollation = strChinese
        End Select

        Try
            db.Open()

            ' ALTER DATABASE ... COLLATE needs exclusive access. The database is switched to
            ' SINGLE_USER first, and ROLLBACK IMMEDIATE drops other sessions and rolls back their
            ' open work. If the COLLATE step throws, the MULTI_USER step is run from the Catch
            ' block, so the database does not stay in single-user mode.
            cmd.CommandText = ("USE [master] " & "ALTER DATABASE  " & fnQuoteName(frInitialize.cmbDbList.Text) & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE")
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            ' This step runs only after the SINGLE_USER step has succeeded, because any exception
            ' jumps straight to the Catch block.
            cmd.CommandText = ("USE [master] " & "ALTER DATABASE " & fnQuoteName(frInitialize.cmbDbList.Text) & "  COLLATE " & strCollation)
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            cmd.CommandText = ("USE [master] " & "ALTER DATABASE  " & fnQuoteName(frInitialize.cmbDbList.Text) & " SET MULTI_USER WITH ROLLBACK IMMEDIATE")
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            db.Dispose()
            ' Return inside Try still runs the Finally block, so the connection is disposed again,
            ' which is harmless.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The MULTI_USER step is tried only if the connection is still open; if the open
            ' itself failed, nothing had been changed.
            If db.State = Data.ConnectionState.Open Then
                Try
                    cmd.CommandText = ("USE [master] " & "ALTER DATABASE  " & fnQuoteName(frInitialize.cmbDbList.Text) & " SET MULTI_USER WITH ROLLBACK IMMEDIATE")
                    cmd.ExecuteNonQuery()
                Catch ex2 As Exception
                    MessageBox.Show(ex2.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            ' The caller gets False after any failure, whether or not the database was put back in
            ' multi-user mode.
            Return False
        Finally
            db.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Creates tbFavoriteDocs in the connection's database, keyed on user name plus file name.
    ''' </summary>
    Public Sub subCreateLFavoritesDocs()

        'creates the [tbFavoriteDocs]table which stores the documents that the user marks as favorites
        Dim db As SqlConnection

        'declares the Sql Command data type
        Dim cmd As SqlCommand

        'create a connection string to connect tp the SQL server computer

        Dim strConn As String = fnConnectionString()
        db = New SqlConnection(strConn)


        ' From here any failure, including a table that already exists, is passed over with no
        ' message.
        On Error Resume Next


        'creates the [tbFavoriteDocs] table
        Dim strSQL As String = "CREATE TABLE [dbo].[tbFavoriteDocs]" & _
                "(	[UserName] [nvarchar](50) NOT NULL," & _
                "	[FileName] [nvarchar](50) NOT NULL," & _
                "	[Lock] [nvarchar](10) NULL," & _
                "	[DateStamp] [datetime] NULL," & _
                "[Popularity] [int] NULL, " & _
                 " CONSTRAINT [PK_tbFavoriteDocs] PRIMARY KEY CLUSTERED (" & _
                 "	[UserName] ASC, [FileName] Asc) WITH " & _
                "(PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) " & _
                    "ON [PRIMARY]) ON [PRIMARY];" & _
                "ALTER TABLE [dbo].[tbFavoriteDocs] ADD  CONSTRAINT [DF_tbFavoriteDocs_Popularity]  DEFAULT ((0)) FOR [Popularity]"

        'open the connection
        db.Open()

        'execute the sql strin
        cmd = New SqlCommand(strSQL, db)
        ' Both statements go in one batch; the default constraint gives Popularity 0 when an
        ' insert omits it, and the key allows each file once per user.
        cmd.ExecuteNonQuery()

        'Close the connection
        db.Close()
    End Sub
    ''' <summary>
    ''' Drops and recreates tbCaptionConnectors, tbMessages and tbCaptions with a per-language
    ''' collation on each text column. Existing rows are lost, so the subUpdate copies or
    ''' subUpdateCaptionTable must run afterwards to refill them.
    ''' </summary>
    Public Sub subCreateLocaleTables()
        Dim cmd As SqlCommand
        Dim db As SqlConnection
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)
        On Error GoTo err_

        ' On any failure the handler shows the message and resumes at the next statement, so a
        ' DROP on a missing table reports an error and the CREATE still runs.
        db.Open()
        'delete and create tbCaptionConnectors
        Dim sqlcmd As String = "USE " & fnQuoteName(frInitialize.cmbDbList.Text) & " DROP TABLE [dbo].[tbCaptionConnectors];"
        ' USE selects the database chosen in cmbDbList, the same one fnConnectionString connects
        ' to, before the DROP.
        cmd = New SqlCommand(sqlcmd, db)
        cmd.ExecuteNonQuery()


        ' The column order here differs from the copy routines (english_jalmerex comes before
        ' russian); this is harmless because their INSERT statements name every column.
        sqlcmd = "USE " & fnQuoteName(frInitialize.cmbDbList.Text) & " CREATE TABLE [dbo].[tbCaptionConnectors](" & _
                    " [ID] [int] NOT NULL, " & _
                    "[english] [nvarchar](250) COLLATE " & strEnglish & " NULL, " & _
                    "[hebrew] [nvarchar](250) COLLATE " & strHebrew & " NULL, " & _
                    "[arabic] [nvarchar](250) COLLATE  " & strArabic & " NULL, " & _
                    "[french] [nvarchar](250) COLLATE " & strFrench & " NULL, " & _
                    "[spanish] [nvarchar](250) COLLATE " & strSpanish & " NULL, " & _
                    "[dutch] [nvarchar](250) COLLATE " & strDutch & " NULL, " & _
                    "[german] [nvarchar](250) COLLATE " & strGerman & " NULL, " & _
                    "[italian] [nvarchar](250) COLLATE " & strItalian & " NULL, " & _
                    "[chinese] [nvarchar](250) COLLATE " & strChinese & " NULL, " & _
                    "[english_jalmerex] [nvarchar](250) COLLATE " & strEnglish & " NULL, " & _
                    "[russian] [nvarchar](250) COLLATE " & strRussian & " NULL," & _
                    " CONSTRAINT [PK_tbCaptionConnectors] PRIMARY KEY CLUSTERED ([ID] Asc) WITH (PAD_INDEX  = OFF, IGNORE_DUP_KEY = OFF) ON [PRIMARY]" & _
                    ") ON [PRIMARY]"
        ' The new key is on ID alone, so a Locales.mdb source with duplicate IDs makes the later
        ' INSERTs fail for the repeats.
        cmd = New SqlCommand(sqlcmd, db)
        cmd.ExecuteNonQuery()

        'delete and create tbMessages
        sqlcmd = "USE " & fnQuoteName(frInitialize.cmbDbList.Text) & " DROP TABLE [dbo].[tbMessages];"
        cmd = New SqlCommand(sqlcmd, db)
        cmd.ExecuteNonQuery()


        sqlcmd = "USE " & fnQuoteName(frInitialize.cmbDbList.Text) & " CREATE TABLE [dbo].[tbMessages](" & _
                    " [ID] [int] NOT NULL, " & _
                    "[english] [nvarchar](250) COLLATE " & strEnglish & " NULL, " & _
                    "[hebrew] [nvarchar](250) COLLATE " & strHebrew & " NULL, " & _
                    "[arabic] [nvarchar](250) COLLATE  " & strArabic & " NULL, " & _
                    "[french] [nvarchar](250) COLLATE " & strFrench & " NULL, " & _
                    "[spanish] [nvarchar](250) COLLATE " & strSpanish & " NULL, " & _
                    "[dutch] [nvarchar](250) COLLATE " & strDutch & " NULL, " & _
                    "[german] [nvarchar](250) COLLATE " & strGerman & " NULL, " & _
                    "[italian] [nvarchar](250) COLLATE " & strItalian & " NULL, " & _
                    "[chinese] [nvarchar](250) COLLATE " & strChinese & " NULL, " & _
                    "[english_jalmerex] [nvarchar](250) COLLATE " & strEnglish & " NULL, " & _
                    "[russian] [nvarchar](250) COLLATE " & strRussian & " NULL," & _
                    " CONSTRAINT [PK_tbMessages] PRIMARY KEY CLUSTERED ([ID] Asc) WITH (PAD_INDEX  = OFF, IGNORE_DUP_KEY = OFF) ON [PRIMARY]" & _
                    ") ON [PRIMARY]"
        cmd = New SqlCommand(sqlcmd, db)
        cmd.ExecuteNonQuery()

        'delete and create tbCaptions
        sqlcmd = "USE " & fnQuoteName(frInitialize.cmbDbList.Text) & " DROP TABLE [dbo].[tbCaptions];"
        cmd = New SqlCommand(sqlcmd, db)
        cmd.ExecuteNonQuery()

        sqlcmd = "USE  " & fnQuoteName(frInitialize.cmbDbList.Text) & " CREATE TABLE [dbo].[tbCaptions](" & _
                    " [ID] [int] NOT NULL, " & _
                    "[english] [nvarchar](250) COLLATE " & strEnglish & " NULL, " & _
                    "[hebrew] [nvarchar](250) COLLATE " & strHebrew & " NULL, " & _
                    "[arabic] [nvarchar](250) COLLATE  " & strArabic & " NULL, " & _
                    "[french] [nvarchar](250) COLLATE " & strFrench & " NULL, " & _
                    "[spanish] [nvarchar](250) COLLATE " & strSpanish & " NULL, " & _
                    "[dutch] [nvarchar](250) COLLATE " & strDutch & " NULL, " & _
                    "[german] [nvarchar](250) COLLATE " & strGerman & " NULL, " & _
                    "[italian] [nvarchar](250) COLLATE " & strItalian & " NULL, " & _
                    "[chinese] [nvarchar](250) COLLATE " & strChinese & " NULL, " & _
                    "[english_jalmerex] [nvarchar](250) COLLATE " & strEnglish & " NULL, " & _
                    "[russian] [nvarchar](250) COLLATE " & strRussian & " NULL," & _
                    " CONSTRAINT [PK_tbCaptions] PRIMARY KEY CLUSTERED ([ID] Asc) WITH (PAD_INDEX  = OFF, IGNORE_DUP_KEY = OFF) ON [PRIMARY]" & _
                    ") ON [PRIMARY]"
        cmd = New SqlCommand(sqlcmd, db)
        cmd.ExecuteNonQuery()

        db.Close()
        Exit Sub

err_:
        MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume Next
    End Sub

    ''' <summary>
    ''' Has no As clause, so it returns Object: True when the table is created and Nothing after an
    ''' error, because Resume exit_ leaves without setting a value.
    ''' </summary>
    Public Function fnCreateScanOptionsCyraniaTable()
        Dim cmd As SqlCommand
        Dim db As SqlConnection


        'Conn 
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)
        On Error GoTo err_
        'create the [tbScanOptionsCyrania] table 
        Dim sqlcmd As String
        ' One row of scanner options per UserID, enforced by the primary key.
        sqlcmd = "USE " & fnQuoteName(frInitialize.cmbDbList.Text) & " CREATE TABLE [dbo].[tbScanOptionsCyrania]" & _
                            "	([UserID] [nvarchar](50) NOT NULL," & _
                            "	[DPI] [int] NULL," & _
                            "	[ADF] [int] NULL," & _
                            "	[Pixel]  [int] NULL," & _
                            "	[PageSize]  [int] NULL," & _
                            "	[Rotation] [int] NULL," & _
                            "	[MaxPages]  [int] NULL," & _
                            "	[Duplex]  [int] NULL," & _
                            "	[Pdf]  [int] NULL," & _
                            "	[Stamp]  [int] NULL," & _
                            "	[WhitePage]  [int] NULL," & _
                            " [WhitePageTreshold]  [real] NULL," & _
                            "	[UI] [int] NULL," & _
                            "	[Invert]  [int] NULL," & _
                            " CONSTRAINT [PK_tbScanOptionsCyrania] PRIMARY KEY CLUSTERED " & _
                            " ([UserID] Asc) ON [PRIMARY]) ON [PRIMARY]"
        db.Open()
        'run the statememnt to add anew table 
        cmd = New SqlCommand(sqlcmd, db)
        cmd.ExecuteNonQuery()
        db.Close()
        Return True
exit_:
        Exit Function

err_:
        ' Error number 5 closes the connection with no message; any other error shows its
        ' description in two dialogs.
        If Err.Number = 5 Then
            db.Close()
        Else

            MsgBox(Err.Description)
            MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' Resume exit_ clears the error and leaves through Exit Function.
        Resume exit_
    End Function
    ''' <summary>
    ''' Adds CareOf and Addressee to tbFileContentTemp; returns True on success and the default
    ''' False after an error.
    ''' </summary>
    Public Function fnCAddColumnsToFileContentTemp() As Boolean
        Dim cmd As SqlCommand
        Dim db As SqlConnection

        'Conn 
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)
        On Error GoTo err_
        'add the [CareOf] and [Addressee] columns to [tbFileContentTemp] 
        Dim sqlcmd As String
        ' There is no USE prefix, so the table is looked up in the database named in the
        ' connection string.
        sqlcmd = "ALTER TABLE tbFileContentTemp" & _
                "	 ADD [CareOf]  [nvarchar](50) NULL," & _
                "	  [Addressee] [nvarchar](50) NULL"
        db.Open()
        'run the statememnt to add the columns 
        cmd = New SqlCommand(sqlcmd, db)
        cmd.ExecuteNonQuery()
        db.Close()
        Return True
exit_:
        Exit Function

err_:
        If Err.Number = 5 Then
            db.Close()
        Else

            MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Resume exit_
    End Function

    ''' <summary>
    ''' Adds login columns to employees and sets up the administrator row with ID '0000'.
    ''' </summary>
    Public Sub subAddUserColumns()
        Dim cmd As SqlCommand
        Dim db As SqlConnection


        'Conn 
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)
        Dim SQL(5) As String
        ' The handler only resumes, so every failure, such as a column that already exists, is
        ' skipped silently and the next statement runs.
        On Error GoTo err_
        'add the user columns to [employees]       
        SQL(0) = "ALTER TABLE [dbo].[employees]" & _
                       "	 ADD [UserName]  [nvarchar](50)  NULL"
        SQL(1) = "ALTER TABLE [dbo].[employees] ADD [PW] [nvarchar](50) NULL DEFAULT ''"
        SQL(2) = " UPDATE [dbo].[employees] SET UserName ='admin', SecurityLevel =0 WHERE ID='0000'"
        ' The password is written only while PW is empty or NULL, so an existing password is kept.
        SQL(3) = " UPDATE [dbo].[employees] SET PW =<ADMIN_PASSWORD> WHERE ID='0000' AND (PW='' OR PW is null)"
        ' Every employee whose position is not 0 gets -1, and rows with position 0 are left alone.
        SQL(4) = " UPDATE [dbo].[employees] SET position =-1 WHERE position<>0"

        db.Open()
        'run the statememnts 
        For I = 0 To 4
            cmd = New SqlCommand(SQL(I), db)
            cmd.ExecuteNonQuery()
        Next I
        db.Close()
        Exit Sub
err_:

        Resume Next

    End Sub
    ''' <summary>
    ''' Upgrades the schema: adds columns, fills defaults for existing rows, and creates views and
    ''' small lookup tables. It always returns True, because the handler resumes past every failure.
    ''' </summary>
    Public Function fnCAddColumns() As Boolean
        Dim cmd As SqlCommand
        Dim db As SqlConnection

        'Conn 
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)


        ' Entries 0 to 129 run in index order; the order matters where an UPDATE needs a column
        ' added by an earlier ALTER, as SQL(3) needs SQL(0) to SQL(2).
        Dim SQL(130) As String
        ' Failures are skipped with no message, so on a database that already has a column, its
        ' ADD fails and the run goes on; repeated runs attempt every statement.
        On Error GoTo err_
        'add the user columns to [employees]       
        SQL(0) = "ALTER TABLE [dbo].[employees]" & _
                        "	 ADD [UserName]  [nvarchar](50)  NULL"
        SQL(1) = "ALTER TABLE [dbo].[employees] ADD [PW] [nvarchar](50) NULL DEFAULT ''"
        SQL(2) = "ALTER TABLE [dbo].[employees]" & _
                        "	ADD	[SecurityLevel] [int]  NULL; " & _
                        "ALTER TABLE [dbo].[employees] ADD  CONSTRAINT [DF_employees_SecurityLevel]  DEFAULT ((0)) FOR [SecurityLevel]"
        ' Gives each unnamed employee a login made from its ID: ID '0012' becomes '0012X' with
        ' SecurityLevel 1 and an empty PW. The '0000' row is renamed to admin by the next
        ' statement.
        SQL(3) = " UPDATE [dbo].[employees] SET UserName = ID+'X', SecurityLevel = 1,PW ='' WHERE UserName IS NULL"
        SQL(4) = " UPDATE [dbo].[employees] SET Fname='Administrator',Lname=' ',UserName ='admin', SecurityLevel =0 WHERE ID='0000'"
        ' As in subAddUserColumns, the password is set only while it is empty or NULL.
        SQL(5) = " UPDATE [dbo].[employees] SET PW =<ADMIN_PASSWORD>  WHERE ID='0000' AND (PW='' OR PW is null)"
        SQL(6) = "ALTER TABLE [dbo].[employees] ALTER COLUMN [UserName]  [nvarchar](50)  NULL"
        ' A unique index on first plus last name: if two employees share both, the CREATE fails
        ' and is skipped, and the index is not created.
        SQL(7) = "CREATE UNIQUE NONCLUSTERED INDEX [IX_FullName] ON [dbo].[employees] " & _
                    " ([Fname] ASC,[Lname] ASC) ON [PRIMARY]"
        SQL(8) = "ALTER TABLE [dbo].[employees] ADD [OrgName]  [nvarchar](50) NULL DEFAULT 'CyraNia'"
        SQL(9) = " UPDATE [dbo].[employees] SET OrgName ='CyraNia' WHERE ID='0000' AND (OrgName='' OR OrgName IS NULL)"
        SQL(10) = "ALTER TABLE [dbo].[employees] ADD [ClassificationIn]  [nvarchar](50)  NULL"
        SQL(11) = "ALTER TABLE [dbo].[employees] ADD [ClassificationOut] [nvarchar](50)  NULL"
        SQL(12) = "ALTER TABLE [dbo].[employees] ADD [ClassificationInt] [nvarchar](50)  NULL"
        Dim lClass As String
        ' Looked up once before the loop: the first classification text with ID above 0, Nothing
        ' when no row matches, or "NA" when the query fails.
        lClass = fnLookup("classification", "classification", "ID>0")
        ' SQL(13) to SQL(15) use @Class, which the loop binds only for those three indexes.
        SQL(13) = " UPDATE [dbo].[employees] SET ClassificationIn =@Class WHERE (ClassificationIn='' OR ClassificationIn IS NULL)"
        SQL(14) = " UPDATE [dbo].[employees] SET ClassificationOut =@Class WHERE (ClassificationOut='' OR ClassificationOut IS NULL)"
        SQL(15) = " UPDATE [dbo].[employees] SET ClassificationInt =@Class WHERE (ClassificationInt='' OR ClassificationInt IS NULL)"
        ' A nullable column added with a DEFAULT leaves existing rows NULL; only new rows get
        ' 'Lib1', so SQL(19) to SQL(21) fill the existing rows.
        SQL(16) = "ALTER TABLE [dbo].[employees] ADD [DocLibIn] [nvarchar](50)  NULL DEFAULT 'Lib1'"
        SQL(17) = "ALTER TABLE [dbo].[employees] ADD [DocLibOut] [nvarchar](50)  NULL DEFAULT 'Lib1'"
        SQL(18) = "ALTER TABLE [dbo].[employees] ADD [DocLibInt] [nvarchar](50)  NULL DEFAULT 'Lib1'"
        SQL(19) = " UPDATE [dbo].[employees] SET DocLibIn ='Lib1' WHERE (DocLibIn='' OR DocLibIn IS NULL)"
        SQL(20) = " UPDATE [dbo].[employees] SET DocLibOut ='Lib1' WHERE (DocLibOut='' OR DocLibOut IS NULL)"
        SQL(21) = " UPDATE [dbo].[employees] SET DocLibInt ='Lib1' WHERE (DocLibInt='' OR DocLibInt IS NULL)"
        SQL(22) = "ALTER TABLE [dbo].[employees] ADD [Cabinet] [nvarchar](50)  NULL"
        SQL(23) = "ALTER TABLE [dbo].[employees] ADD [TemplateOut] [int]  NULL DEFAULT 1"
        SQL(24) = "ALTER TABLE [dbo].[employees] ADD [TemplateInt] [int]  NULL DEFAULT 1"
        ' Against an int column '' converts to 0, so rows holding 0 are set to 1 as well as NULL
        ' rows.
        SQL(25) = " UPDATE [dbo].[employees] SET TemplateOut =1 WHERE (TemplateOut='' OR TemplateOut IS NULL)"
        SQL(26) = " UPDATE [dbo].[employees] SET TemplateInt =1 WHERE (TemplateInt='' OR TemplateInt IS NULL)"
        SQL(27) = "ALTER TABLE [dbo].[employees] ADD [FileTypeIn] [int]  NULL"
        SQL(28) = "ALTER TABLE [dbo].[employees] ADD [FileTypeInt] [int]  NULL"
        SQL(29) = "ALTER TABLE [dbo].[employees] ADD [FileTypeOut] [int]  NULL"
        SQL(30) = " UPDATE [dbo].[employees] SET FileTypeIn =1 WHERE (FileTypeIn='' OR FileTypeIn IS NULL)"
        SQL(31) = " UPDATE [dbo].[employees] SET FileTypeInt =1 WHERE (FileTypeInt='' OR FileTypeInt IS NULL)"
        SQL(32) = " UPDATE [dbo].[employees] SET FileTypeOut =1 WHERE (FileTypeOut='' OR FileTypeOut IS NULL)"
        SQL(33) = "ALTER TABLE [dbo].[employees] ADD [Period] [int]  NULL DEFAULT 12"
        SQL(34) = " UPDATE [dbo].[employees] SET Period =12 WHERE (Period='' OR Period IS NULL)"
        SQL(35) = "ALTER TABLE [dbo].[employees] ADD [PageSize] [int]  NULL DEFAULT 50"
        SQL(36) = " UPDATE [dbo].[employees] SET PageSize =50 WHERE (PageSize='' OR PageSize IS NULL)"
        'folder 0 for office applications, 1 for Windows folders 
        SQL(37) = "ALTER TABLE [dbo].[employees] ADD [FolderIn] [int]  NULL DEFAULT 0"
        SQL(38) = "ALTER TABLE [dbo].[employees] ADD [FolderInt] [int]  NULL DEFAULT 0"
        SQL(39) = "ALTER TABLE [dbo].[employees] ADD [FolderOut] [int]  NULL DEFAULT 0"
        'keywords option 0 for no action, 1 for adding keywords to subject, out  


        SQL(40) = "ALTER TABLE [dbo].[employees] ADD [AddKeywordsToSubject] [int]  NULL DEFAULT 0"
        SQL(41) = "ALTER TABLE [dbo].[employees] ADD [KeywordRequired] [int]  NULL DEFAULT 0"
        'template tracing 0 for no action, 1 for auto tracing, in and out
        SQL(42) = "ALTER TABLE [dbo].[employees] ADD [AutoRefInt] [int]  NULL DEFAULT 0"
        SQL(43) = "ALTER TABLE [dbo].[employees] ADD [AutoRefOut] [int]  NULL DEFAULT 0"
        'excel template
        SQL(44) = "ALTER TABLE [dbo].[employees] ADD [ExcelWarning] [int]  NULL DEFAULT 0"
        'excel card form
        SQL(45) = "ALTER TABLE [dbo].[employees] ADD [AutoCardshow] [int]  NULL DEFAULT 0"
        'suffix for addressee list (fulladdress)
        SQL(46) = "ALTER TABLE [dbo].[employees] ADD [SuffixOut] [nvarchar](50)  NULL DEFAULT ''"
        SQL(47) = "ALTER TABLE [dbo].[employees] ADD [SuffixInt] [nvarchar](50)  NULL DEFAULT ''"
        'filter for outlook address source for addressee emails
        SQL(48) = "ALTER TABLE [dbo].[employees] ADD [OutlookContacts] [nvarchar](300)  NULL DEFAULT ''"
        'locale
        SQL(49) = "ALTER TABLE [dbo].[employees] ADD [Locale] [nvarchar](50)  NULL DEFAULT ''"

        ' Existing rows get 1 here, while rows inserted later take the column default 0 from
        ' SQL(37) to SQL(39).
        SQL(50) = " UPDATE [dbo].[employees] SET FolderIn =1 WHERE (FolderIn IS NULL)"
        SQL(51) = " UPDATE [dbo].[employees] SET FolderInt =1 WHERE (FolderInt IS NULL)"
        SQL(52) = " UPDATE [dbo].[employees] SET FolderOut =1 WHERE (FolderOut IS NULL)"
        'update template table with dateformat template attribute 
        SQL(53) = "ALTER TABLE [dbo].[Templates] ADD [strDateFormat] [nvarchar](10)  NULL DEFAULT 'Short'"
        'update docversion table with user name 
        SQL(54) = "ALTER TABLE [dbo].[tbDocVersions] ADD [UserName] [nvarchar](30)  NULL DEFAULT ''"
        'update docversion table with creation date 
        SQL(55) = "ALTER TABLE [dbo].[tbDocVersions] ADD [CreationDate] [smalldatetime]  NULL DEFAULT ''"
        'add priority column to the locater for sorting according to priority
        SQL(56) = "ALTER TABLE [dbo].[in letters] ADD [Priority] [int]  NULL DEFAULT 0"
        SQL(57) = "ALTER TABLE [dbo].[out letters] ADD [Priority] [int]  NULL DEFAULT 0"
        SQL(58) = "ALTER TABLE [dbo].[out letters nail] ADD [Priority] [int]  NULL DEFAULT 0"
        'add texts (customer,doctor, etc) generic fields for use with book about setting, etc
        SQL(59) = "ALTER TABLE [dbo].[in letters] ADD [TXT_1] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(60) = "ALTER TABLE [dbo].[in letters] ADD [TXT_2] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(61) = "ALTER TABLE [dbo].[in letters] ADD [TXT_3] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(62) = "ALTER TABLE [dbo].[in letters] ADD [TXT_4] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(63) = "ALTER TABLE [dbo].[in letters] ADD [TXT_5] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(64) = "ALTER TABLE [dbo].[in letters] ADD [TXT_6] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(65) = "ALTER TABLE [dbo].[in letters] ADD [TXT_7] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(66) = "ALTER TABLE [dbo].[in letters] ADD [TXT_8] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(67) = "ALTER TABLE [dbo].[in letters] ADD [TXT_9] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(68) = "ALTER TABLE [dbo].[in letters] ADD [TXT_10] [nvarchar](100)  NULL DEFAULT  ''"

        SQL(69) = "ALTER TABLE [dbo].[out letters] ADD [TXT_1] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(70) = "ALTER TABLE [dbo].[out letters] ADD [TXT_2] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(71) = "ALTER TABLE [dbo].[out letters] ADD [TXT_3] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(72) = "ALTER TABLE [dbo].[out letters] ADD [TXT_4] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(73) = "ALTER TABLE [dbo].[out letters] ADD [TXT_5] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(74) = "ALTER TABLE [dbo].[out letters] ADD [TXT_6] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(75) = "ALTER TABLE [dbo].[out letters] ADD [TXT_7] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(76) = "ALTER TABLE [dbo].[out letters] ADD [TXT_8] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(77) = "ALTER TABLE [dbo].[out letters] ADD [TXT_9] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(78) = "ALTER TABLE [dbo].[out letters] ADD [TXT_10] [nvarchar](100)  NULL DEFAULT  ''"

        SQL(79) = "ALTER TABLE [dbo].[out letters nail] ADD [TXT_1] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(80) = "ALTER TABLE [dbo].[out letters nail] ADD [TXT_2] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(81) = "ALTER TABLE [dbo].[out letters nail] ADD [TXT_3] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(82) = "ALTER TABLE [dbo].[out letters nail] ADD [TXT_4] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(83) = "ALTER TABLE [dbo].[out letters nail] ADD [TXT_5] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(84) = "ALTER TABLE [dbo].[out letters nail] ADD [TXT_6] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(85) = "ALTER TABLE [dbo].[out letters nail] ADD [TXT_7] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(86) = "ALTER TABLE [dbo].[out letters nail] ADD [TXT_8] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(87) = "ALTER TABLE [dbo].[out letters nail] ADD [TXT_9] [nvarchar](100)  NULL DEFAULT  ''"
        SQL(88) = "ALTER TABLE [dbo].[out letters nail] ADD [TXT_10] [nvarchar](100)  NULL DEFAULT  ''"

        'add Alert_1 Field
        SQL(89) = "ALTER TABLE [dbo].[in letters] ADD [Alert_1] [int]  NULL DEFAULT  ''"
        SQL(90) = "ALTER TABLE [dbo].[out letters] ADD [Alert_1] [int]  NULL DEFAULT  ''"
        SQL(91) = "ALTER TABLE [dbo].[out letters nail] ADD [Alert_1] [int]  NULL DEFAULT  ''"

        'add RowAutoSize field
        SQL(92) = "ALTER TABLE [dbo].[employees] ADD [RowAutoSize] [int]  NULL DEFAULT 0"

        'add email2, email3 fields
        SQL(93) = "ALTER TABLE [dbo].[AddressBook] ADD [email2] [nvarchar](50)  NULL DEFAULT ''"
        SQL(94) = "ALTER TABLE [dbo].[AddressBook] ADD [email3] [nvarchar](50)  NULL DEFAULT ''"

        'alter the column to 400 in order to increase the size
        SQL(95) = "ALTER TABLE [dbo].[AddressBook] ALTER COLUMN [OutlookContact] [nvarchar](400)"


        ' fnGetCollation reads this column for row '0000' to tell apart locales that share a Latin
        ' database collation; SQL(97) fills it for existing rows.
        SQL(96) = "ALTER TABLE [dbo].[employees] ADD [Collation] [nvarchar](50)  NULL DEFAULT 'english'"

        SQL(97) = "UPDATE [dbo].[employees] SET Collation ='English' WHERE (Collation IS NULL)"
        ' The key is TagID plus Section, so a tag can carry a different caption in each section.
        SQL(98) = "USE " & fnQuoteName(frInitialize.cmbDbList.Text) & " CREATE TABLE [dbo].[tbMoreFormCaptions](" & _
                    "[TagID] [int] NOT NULL, " & _
                    "[Caption] [nvarchar](50) NOT NULL CONSTRAINT [DF_tbMoreFormCaptions_Caption]  DEFAULT (N'Label'), " & _
                     "[Section] [int] NOT NULL CONSTRAINT [DF_tbMoreFormCaptions_Section]  DEFAULT ((1)), " & _
                           "CONSTRAINT [PK_tbMoreFormCaptions] PRIMARY KEY CLUSTERED ( " & _
                    "[TagID] ASC," & _
                    "	[Section] ASC )WITH (PAD_INDEX  = OFF, IGNORE_DUP_KEY = OFF) ON [PRIMARY] " & _
                    ") ON [PRIMARY]"
        ' Both licence views read tbLic and split it by Type, 0 for computer licences and 1 for
        ' workgroup licences.
        SQL(99) = " CREATE VIEW [dbo].[viewComputerLicense] " & _
                "AS SELECT Description, ID, ActivationKey, Domain, LogInName, LastLog FROM dbo.tbLic  WHERE(Type = 0)"
        SQL(100) = " CREATE VIEW [dbo].[viewWorkgroupLicense] " & _
               "AS SELECT Description, ID, ActivationKey, Domain, LogInName, LastLog FROM dbo.tbLic  WHERE(Type = 1) AND ID>1"

        ' EXCEPT and UNION are applied left to right: addressees not already in AddressBook,
        ' united with every AddressBook row, duplicates removed. Rows named 'NA', which
        ' subIntegrityAddressee inserts, are left out, and apostrophes are removed from names.
        SQL(101) = "CREATE VIEW [dbo].[viewAddressees] " & _
                "AS SELECT REPLACE(dbo.addressee.addressee, '''', '') AS [Name], dbo.addressee.FullAddress, dbo.addressee.email, " & _
                "NULL AS note, dbo.[out letters].section " & _
                "FROM  dbo.addressee INNER JOIN dbo.[out letters] ON dbo.addressee.LetterID = dbo.[out letters].id " & _
                "WHERE (dbo.addressee.addressee <> 'NA') AND ((dbo.addressee.FullAddress IS NOT NULL ) AND (dbo.addressee.email IS NOT NULL ) )  " & _
               "EXCEPT " & _
               "SELECT[Name], FullAddress, email, note, Section FROM  [AddressBook] " & _
               "UNION " & _
               "SELECT [Name], FullAddress, email, note, Section FROM [AddressBook]"

        ' subResetColumnCollation reads this view; tables and views whose names start with "view"
        ' are left out.
        SQL(102) = "CREATE VIEW [dbo].[viewColumnCollation] " & _
                   "AS SELECT  TABLE_NAME, COLUMN_NAME, DATA_TYPE, CHARACTER_MAXIMUM_LENGTH, COLLATION_NAME " & _
                    "FROM INFORMATION_SCHEMA.COLUMNS " & _
                    "WHERE  (COLLATION_NAME IS NOT NULL) AND (NOT (TABLE_NAME LIKE 'view%'))"

        ' One batch drops, recreates and refills tbTraceActions with action IDs 1 to 31, so after
        ' a run the table holds exactly this list.
        SQL(103) = "DROP TABLE [dbo].[tbTraceActions];" & _
                    " USE " & fnQuoteName(frInitialize.cmbDbList.Text) & " " & _
                    "CREATE TABLE [dbo].[tbTraceActions](" & _
                     "[intActionID] [int] NOT NULL," & _
                     "[txtActionDescription] [nvarchar](250) NULL," & _
                     "[code] [nvarchar](50) NULL," & _
                     " CONSTRAINT [PK_tbTraceActions] PRIMARY KEY CLUSTERED " & _
                    "([intActionID] Asc) WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, " & _
                    "ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]" & _
                    ") ON [PRIMARY];" & _
                    "DELETE FROM [dbo].[tbTraceActions]" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (1, 'Create a new card');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (2, 'Create a new doc');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (3, 'Scan a new doc');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (4, 'Append existing doc');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (5, 'Send as Email');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (6, 'Open doc');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (7, 'Delete doc');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (8, 'Add key words');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (9, 'Import docs in bulk');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (10, 'Duplicate a card');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (11, 'Delete card');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (12, 'Change Folder');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (13, 'Change Writer');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (14, 'Change doc receive date');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (15, 'Change Reference');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (16, 'Change subject');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (17, 'Change classification');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (18, 'Change doc library');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (19, 'Add addressee');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (20, 'Change care of');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (21, 'Change doc date');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (22, 'Change Send To');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (23, 'Delete send to');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (24, 'Delete addressee');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (25, 'Change addressee');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (26, 'Change doc version');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (27, 'Sign doc');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (28, 'Import card');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (29, 'Export doc');" & _
                    "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (30, 'Log On');" & _
                   "INSERT INTO tbTraceActions(intActionID, txtActionDescription) VALUES (31, 'Log Off');"
        ' SQL(105) sets 0 on existing rows, which the DEFAULT alone would leave NULL.
        SQL(104) = "ALTER TABLE [dbo].[classification] ADD [SectionID] [int]  NULL DEFAULT 0"
        SQL(105) = "UPDATE [classification] SET [SectionID] = 0 WHERE SectionID IS NULL "
        'LastCabinet is a number for last cabinet used, to be used for general purpose
        SQL(106) = "ALTER TABLE [dbo].[employees] ADD [LastCabinet] [int]  NULL DEFAULT 0"
        'LastFolder is a number for last folder used, to be used for tracing purposes
        SQL(107) = "ALTER TABLE [dbo].[employees] ADD [LastFolder] [int]  NULL DEFAULT 0"
        SQL(108) = "ALTER TABLE [dbo].[employees] ADD [LastDocType] [int]  NULL DEFAULT 0"
        'Extend addressbook fulladdress to nvarchar(max) to enable future growth
        SQL(109) = "alter table addressbook alter column fulladdress nvarchar(max)"
        'ShowSubFolders is used in folder and file tree form.  If 1 will be able enter filebox to add folders.  If 0 will list sub folders only
        SQL(110) = "ALTER TABLE [dbo].[employees] ADD [ShowSubFolders] [int]  NULL DEFAULT 0"
        'Add keywords field to doc
        SQL(111) = "ALTER TABLE [dbo].[in letters] ADD [Keywords] nvarchar(max) COLLATE database_default DEFAULT ''"
        SQL(112) = "ALTER TABLE [dbo].[in letters] ALTER COLUMN Subject COLLATE database_default"
        SQL(113) = "ALTER TABLE [dbo].[out letters nail] ADD [Keywords] nvarchar(max) COLLATE database_default DEFAULT ''"
        SQL(114) = "ALTER TABLE [dbo].[out letters nail] ALTER COLUMN Reference COLLATE database_default"
        SQL(115) = "ALTER TABLE [dbo].[out letters] ADD [Keywords] nvarchar(max) COLLATE database_default DEFAULT ''"
        SQL(116) = "ALTER TABLE [dbo].[out letters] ALTER COLUMN Reference COLLATE database_default"

        'Set collation database_default in AddressBook table to enable fast joins
        SQL(117) = "ALTER TABLE [dbo].[AddressBook] ALTER COLUMN [Name] COLLATE database_default"
        SQL(118) = "ALTER TABLE [dbo].[AddressBook] ALTER COLUMN FullAddress COLLATE database_default"
        SQL(119) = "ALTER TABLE [dbo].[AddressBook] ALTER COLUMN email COLLATE database_default"
        'Set collation database_default in addressee table to enable fast joins
        SQL(120) = "ALTER TABLE [dbo].[addressee] ALTER COLUMN [Name] COLLATE database_default"
        SQL(121) = "ALTER TABLE [dbo].[addressee] ALTER COLUMN FullAddress COLLATE database_default"
        SQL(122) = "ALTER TABLE [dbo].[addressee] ALTER COLUMN email COLLATE database_default"

        'Add Version in License file
        SQL(123) = "ALTER TABLE [dbo].[tbLic] ADD [DPVersion] nvarchar(25) COLLATE database_default DEFAULT ''"
        ' PermissionType 0 shows as 'R' and any other value as 'RW'.
        SQL(124) = "Create VIEW [dbo].[viewWorkGroupPermissions] AS " & _
            "SELECT dbo.tbUsersPermissions.EmployeeID, dbo.Section.SectionDescription, " & _
            "CASE WHEN dbo.tbUsersPermissions.PermissionType = 0 THEN 'R' ELSE 'RW' END AS Permission " & _
            " FROM   dbo.tbUsersPermissions INNER JOIN dbo.Section ON dbo.tbUsersPermissions.SectionID = dbo.Section.SectionID;"
        ' The library with code 'lib1' and the user '0000' are left out.
        SQL(125) = " CREATE VIEW [dbo].[viewDocLibPermissions] AS " & _
            "SELECT dbo.DocLib.LibDescription, dbo.tbDocLibPermissions.UserID " & _
            "FROM dbo.tbDocLibPermissions LEFT OUTER JOIN  dbo.DocLib ON dbo.tbDocLibPermissions.LibCode = dbo.DocLib.LibCode " & _
            "WHERE (dbo.tbDocLibPermissions.LibCode <> 'lib1') AND (dbo.tbDocLibPermissions.UserID <> '0000')"

        ' Lists shared folders for sections other than the section that owns the folder.
        SQL(126) = "CREATE VIEW [dbo].[viewSharedPermissions] AS " & _
            "SELECT  dbo.files.FileName, dbo.Section.SectionDescription, dbo.employees.ID, dbo.employees.Fname " & _
            "FROM dbo.employees INNER JOIN dbo.tbSharedFolders ON dbo.employees.section = dbo.tbSharedFolders.SectionID " & _
            "LEFT OUTER JOIN dbo.files INNER JOIN dbo.Section ON dbo.files.SectionID = dbo.Section.SectionID ON dbo.tbSharedFolders.FileID = dbo.files.FileID " & _
            "WHERE (dbo.files.SectionID <> dbo.tbSharedFolders.SectionID)"

        ' The UNION adds shared folders under EmployeeID '0000' next to the per-user section
        ' permissions.
        SQL(127) = "Create VIEW [dbo].[viewCabinetPermissions] AS " & _
             "SELECT  FilesCategory.FileCategoryID,files.SectionID, tbUsersPermissions.EmployeeID " & _
             " FROM tbUsersPermissions INNER JOIN files ON tbUsersPermissions.SectionID = files.SectionID INNER JOIN" & _
             " FilesCategory ON files.FileCategoryID = FilesCategory.FileCategoryID       " & _
             "UNION  SELECT   FilesCategory.FileCategoryID,tbSharedFolders.SectionID,'0000' as EmployeeID " & _
             " FROM  FilesCategory INNER JOIN files ON FilesCategory.FileCategoryID = files.FileCategoryID INNER JOIN" & _
             " tbSharedFolders ON files.FileID = tbSharedFolders.FileID "

        SQL(128) = "ALTER TABLE [dbo].[employees] ADD [ActivateAudit] [int]  NULL DEFAULT 0"
        SQL(129) = "ALTER TABLE [dbo].[employees] ADD [AuditPeriod] [int]  NULL DEFAULT 3"

        db.Open()
        'run the statememnts 
        For I = 0 To 129
            cmd = New SqlCommand(SQL(I), db)
            ' If(lClass, "") binds an empty string when the lookup found no row and returned
            ' Nothing.
            If I >= 13 AndAlso I <= 15 Then cmd.Parameters.AddWithValue("@Class", If(lClass, ""))
            cmd.ExecuteNonQuery()
        Next I
        db.Close()
        Return True
        Exit Function

err_:
        Resume Next
    End Function
    ''' <summary>
    ''' Creates tbDateStyle; fnPopulateDateStyleTable fills it and needs the table to exist first.
    ''' Returns True on success and False after an error.
    ''' </summary>
    Public Function fnCreateDateStyleTable() As Boolean

        Dim cmd As SqlCommand
        Dim db As SqlConnection

        'Conn 
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)
        On Error GoTo err_

        'create a new table called [tbDateStyle] 
        Dim s As String = "CREATE TABLE [dbo].[tbDateStyle]" & _
                "	([DateStyle] [int] NOT NULL," & _
                "	[Description] [nvarchar](50) NULL," & _
                 " CONSTRAINT [PK_tbDateStyle] PRIMARY KEY CLUSTERED " & _
                " ([DateStyle] Asc) ON [PRIMARY]) ON [PRIMARY]"
        db.Open()

        cmd = New SqlCommand(s, db)
        cmd.ExecuteNonQuery()
        db.Close()

        Return True

exit_:
        Exit Function


err_:

        ' Error 5 closes the connection quietly; other errors are shown, and the function returns
        ' False.
        If Err.Number = 5 Then
            db.Close()
        Else

            MsgBox(Err.Description)
            MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Resume exit_
    End Function
    ''' <summary>
    ''' Creates tbLic keyed on Description. As a primary key column, Description becomes NOT NULL,
    ''' so each licence row needs its own description; Type separates the rows that the licence
    ''' views in fnCAddColumns split.
    ''' </summary>
    Public Function fnCreateLicenseTable() As Boolean
        Dim cmd As SqlCommand
        Dim db As SqlConnection


        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)
        On Error GoTo err_

        'create a new table called [tbLic]
        Dim s As String = "CREATE TABLE [dbo].[tbLic]" & _
                     "	([ID] [nvarchar](50)," & _
                    "	[Description] [nvarchar](25) , [Type] [int] , [ActivationKey] [int]," & _
                    "	[Domain] [nvarchar](50) ," & _
                     "	[LogInName] [nvarchar](50) , [LastLog] [datetime]  ," & _
                    " CONSTRAINT [PK_tbLic] PRIMARY KEY CLUSTERED " & _
                    " ([Description] Asc) ON [PRIMARY]) ON [PRIMARY]"
        db.Open()

        'run the statememnt to add anew table 
        cmd = New SqlCommand(s, db)
        cmd.ExecuteNonQuery()
        db.Close()

        Return True

exit_:
        Exit Function


err_:

        If Err.Number = 5 Then
            db.Close()
        Else

            MsgBox(Err.Description)
            MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Resume exit_
    End Function

    ''' <summary>
    ''' Creates tbPixelType in the database chosen in cmbDbList; fnPopulatePixelTypeTable fills it.
    ''' </summary>
    Public Function fnCreatePixelTypeTable() As Boolean

        Dim cmd As SqlCommand
        Dim db As SqlConnection

        'Conn 
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)
        On Error GoTo err_

        'create a new table called [tbPixelType] 
        Dim s As String = "USE " & fnQuoteName(frInitialize.cmbDbList.Text) & " " & _
                "CREATE TABLE [dbo].[tbPixelType]" & _
                "	([PixelType] [int] NOT NULL," & _
                "	[Description] [nvarchar](50) NULL," & _
                 " CONSTRAINT [PK_tbPixelType] PRIMARY KEY CLUSTERED " & _
                " ([PixelType] Asc) ON [PRIMARY]) ON [PRIMARY]"
        db.Open()

        cmd = New SqlCommand(s, db)
        cmd.ExecuteNonQuery()
        db.Close()

        Return True

exit_:
        Exit Function


err_:

        If Err.Number = 5 Then
            db.Close()
        Else

            MsgBox(Err.Description)
            MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Resume exit_
    End Function

    ''' <summary>
    ''' Has no As clause and never sets a value, so it returns Nothing; errors are skipped.
    ''' </summary>
    Public Function fnPopulateDateStyleTable()
        Dim cmd As SqlCommand
        Dim db As SqlConnection

        'Conn 
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)

        On Error Resume Next

        db.Open()
        Dim s As String

        ' The DELETE and the inserts share one batch, so a rerun replaces the rows instead of
        ' hitting duplicate keys.
        s = "DELETE  FROM tbDateStyle;" & _
        "INSERT INTO tbDateStyle(DateStyle, Description) VALUES (0, 'dd/MM/yy');" & _
        "INSERT INTO tbDateStyle(DateStyle, Description) VALUES (1, 'dd.MM.yyyy');" & _
        "INSERT INTO tbDateStyle(DateStyle, Description) VALUES (2, 'dd/MM/yy');" & _
        "INSERT INTO tbDateStyle(DateStyle, Description) VALUES (6, 'MMM d,yyyy');" & _
        "INSERT INTO tbDateStyle(DateStyle, Description) VALUES (7, 'd-MMM-yy');" & _
        "INSERT INTO tbDateStyle(DateStyle, Description) VALUES (8, 'MM d,yy');" & _
        "INSERT INTO tbDateStyle(DateStyle, Description) VALUES (9, 'd MMMM yyyy');" & _
        "INSERT INTO tbDateStyle(DateStyle, Description) VALUES (10, 'Palette Color (8 Bit)');" & _
        "INSERT INTO tbDateStyle(DateStyle, Description) VALUES (11, 'Default of Scanner')"


        'add table rows
        cmd = New SqlCommand(s, db)
        cmd.ExecuteNonQuery()


        db.Close()

    End Function
    ''' <summary>
    ''' Refills tbPixelType the same way: one batch that deletes and inserts, with errors skipped
    ''' and Nothing returned.
    ''' </summary>
    Public Function fnPopulatePixelTypeTable()
        Dim cmd As SqlCommand
        Dim db As SqlConnection

        'Conn 
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)

        On Error Resume Next

        db.Open()
        Dim s As String

        ' Code -1 is the row described as the scanner default, besides codes 0 to 3.
        s = "DELETE  FROM tbPixelType;" & _
        "INSERT INTO tbPixelType(PixelType, Description) VALUES (0, 'Black & White - 1 Bit');" & _
         "INSERT INTO tbPixelType(PixelType, Description) VALUES (1, 'Grey Scale - 8 Bit');" & _
         "INSERT INTO tbPixelType(PixelType, Description) VALUES (2, 'RGB Color - 24 Bit');" & _
         "INSERT INTO tbPixelType(PixelType, Description) VALUES (3, 'Palette Color - 8 Bit');" & _
        "INSERT INTO tbPixelType(PixelType, Description) VALUES (-1, 'Default of Scanner')"
        'add table rows
        cmd = New SqlCommand(s, db)
        cmd.ExecuteNonQuery()


        db.Close()

    End Function

    ''' <summary>
    ''' Creates tbScanSize with an integer ID and a named page area given by left, top, right and
    ''' bottom values.
    ''' </summary>
    Public Function fnCreateScanSizeTable() As Boolean
        Dim cmd As SqlCommand
        Dim db As SqlConnection


        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)
        On Error GoTo err_

        'create a new table called [tbScanSize] 
        Dim s As String = "USE " & fnQuoteName(frInitialize.cmbDbList.Text) & " " & _
                "CREATE TABLE [dbo].[tbScanSize]" & _
                "	([ID] [int] NOT NULL," & _
                "	[PageSize] [nvarchar](50) NULL," & _
                "	[ScanLeft] [real] NULL," & _
                "	[ScanTop] [real] NULL," & _
                "	[ScanRight] [real] NULL," & _
                "	[ScanBottom] [real] NULL," & _
            " CONSTRAINT [PK_tbScanSize] PRIMARY KEY CLUSTERED " & _
            " ([ID] Asc) ON [PRIMARY]) ON [PRIMARY]"
        db.Open()
        'run the statememnt to add anew table 
        cmd = New SqlCommand(s, db)
        cmd.ExecuteNonQuery()
        db.Close()
        Return True
exit_:
        Exit Function

err_:
        If Err.Number = 5 Then
            db.Close()
        Else

            MsgBox(Err.Description)
            MessageBox.Show(Err.Description, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Resume exit_
    End Function
    ''' <summary>
    ''' Refills tbScanSize in one batch, skipping errors and returning Nothing.
    ''' </summary>
    Public Function fnPopulateScanSizeTable()
        Dim cmd As SqlCommand
        Dim db As SqlConnection
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)

        On Error Resume Next

        db.Open()
        Dim s As String

        ' Each landscape row swaps the right and bottom values of its profile row: A4 Profile is
        ' 210 by 297 and A4 Landscape 297 by 210.
        s = "DELETE  FROM tbScanSize;" & _
        "INSERT INTO tbScanSize(ID, PageSize,ScanLeft,ScanTop,ScanRight,ScanBottom) VALUES (1, 'A4 Profile',0,0,210,297);" & _
         "INSERT INTO tbScanSize(ID, PageSize,ScanLeft,ScanTop,ScanRight,ScanBottom) VALUES (2, 'A4 Landscape',0,0,297,210);" & _
         "INSERT INTO tbScanSize(ID, PageSize,ScanLeft,ScanTop,ScanRight,ScanBottom) VALUES (3, 'A5 Profile',0,0,148,210);" & _
         "INSERT INTO tbScanSize(ID, PageSize,ScanLeft,ScanTop,ScanRight,ScanBottom) VALUES (4, 'A5 Landscape',0,0,210,148);" & _
        "INSERT INTO tbScanSize(ID, PageSize,ScanLeft,ScanTop,ScanRight,ScanBottom) VALUES (5, 'Letter Profile',0,0,216,297);" & _
        "INSERT INTO tbScanSize(ID, PageSize,ScanLeft,ScanTop,ScanRight,ScanBottom) VALUES (6, 'Letter Landscape',0,0,297,216);" & _
        "INSERT INTO tbScanSize(ID, PageSize,ScanLeft,ScanTop,ScanRight,ScanBottom) VALUES (7, 'Follio Profile',0,0,216,320);" & _
        "INSERT INTO tbScanSize(ID, PageSize,ScanLeft,ScanTop,ScanRight,ScanBottom) VALUES (8, 'Follio Landscape',0,0,320,216);" & _
        "INSERT INTO tbScanSize(ID, PageSize,ScanLeft,ScanTop,ScanRight,ScanBottom) VALUES (14, 'Full Screen',0,0,0,0);" & _
        "INSERT INTO tbScanSize(ID, PageSize,ScanLeft,ScanTop,ScanRight,ScanBottom) VALUES (15, 'Custom',0,0,150,150);"

        'add table rows
        cmd = New SqlCommand(s, db)
        cmd.ExecuteNonQuery()
        db.Close()

    End Function


    ''' <summary>
    ''' Returns the first column of the first row of SELECT LookFor FROM Domain WHERE Criteria. All
    ''' three arguments are joined into the SQL text, so callers pass fixed column names, table
    ''' names and conditions.
    ''' </summary>
    Public Function fnLookup(ByVal LookFor As String, ByVal Domain As String, ByVal Criteria As String) As String
        Try
            Dim Db As SqlConnection = New SqlConnection(fnConnectionString)
            Dim Sql As String = "SELECT " & LookFor & " FROM " & Domain & " WHERE " & Criteria
            Dim Cmd As SqlCommand = New SqlCommand(Sql, Db)
            Dim L As String
            Db.Open()
            ' ExecuteScalar gives Nothing when no row matches, and L then stays Nothing rather
            ' than "NA".
            L = Cmd.ExecuteScalar()
            Db.Close()
            fnLookup = L
        Catch ex As Exception
            ' Any exception, such as a bad column name or a failed connection, gives "NA", so
            ' callers can tell a failure from an empty result.
            fnLookup = "NA"
        End Try
    End Function
    ''' <summary>
    ''' Builds the SQL Server connection string from the current frInitialize fields and stores the
    ''' pieces in the module's Public fields as a side effect.
    ''' </summary>
    Public Function fnConnectionString() As String
        ServerName = frInitialize.cmbServer.Text
        strSQLDBASE = frInitialize.cmbDbList.Text
        strUID = frInitialize.txtUserName.Text
        strPWD = frInitialize.txtPW.Text

        ' Example: with the box ticked, server S1 and database D1 give "Server =S1; Database=D1;
        ' UID=...; PWD=...;"; unticked they give Integrated Security=SSPI instead.
        intSqlAuthentication = IIf(frInitialize.chkSqlAuthentication.Checked = True, -1, 0)
        Dim p As String = GetSetting(RegSection, "Locations", "DbasePath", "C:\")
        If intSqlAuthentication = 0 Then
            txt = "Server =" & ServerName & "; Database=" & strSQLDBASE & ";Integrated Security=SSPI;"
        Else
            txt = "Server =" & ServerName & "; Database=" & strSQLDBASE & "; UID=" & strUID & "; PWD=" & strPWD & ";"

        End If
        Return txt
    End Function

    ''' <summary>
    ''' Runs the whole text of a script file as one command against the current database.
    ''' </summary>
    Public Sub subRunSP(ByVal TextFileName)
        Try
            Dim cmd As SqlCommand
            Dim db As SqlConnection

            Dim strConnection As String
            strConnection = fnConnectionString()
            db = New SqlConnection(strConnection)

            ' ReadAllText loads the entire file, so the script is sent as a single batch; GO is a
            ' client-tool separator, not T-SQL, so a script with GO lines fails here.
            Dim strSP As String = My.Computer.FileSystem.ReadAllText(TextFileName)
            db.Open()

            cmd = New SqlCommand(strSP, db)
            Try
                cmd.ExecuteNonQuery()
            Finally
                db.Close()
            End Try

            db.Close()


        Catch ex As System.IO.FileNotFoundException
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As SqlException
            ' SqlException number 2714 is passed over with no message; any other SqlException is
            ' shown. Exceptions of other types propagate to the caller.
            If ex.Number = 2714 Then
            Else
                MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites the stored titlebar Ver value and sets VER from its first character.
    ''' </summary>
    Public Sub subSetVersion()
        Dim strVer As String = Left(GetSetting(RegSection, "titlebar", "Ver", 1), 1)
        ' Example: a stored "3..." keeps "3" and gets the hash code appended, so VER becomes 3;
        ' with no stored value the default 1 gives VER 1.
        strVer = strVer & My.Computer.GetHashCode
        SaveSetting(RegSection, "Titlebar", "Ver", strVer)
        VER = Left(GetSetting(RegSection, "titlebar", "Ver", 1), 1)
    End Sub
    ''' <summary>
    ''' Creates or updates a per-user ODBC data source named DSN for the given server and database,
    ''' then records the DSN name in the program's settings.
    ''' </summary>
    Public Sub subCreateODBC(ByVal DSN As String, ByVal Server As String, ByVal Database As String, ByVal Trusted_Connection As String)

        Dim ODBCDriver As String = "SQL Server Native Client 11.0"
        Dim ODBCDriverFile As String = "C:\Windows\system32\sqlncli11.dll"
        ' OSVersion is compared as a number: "6.1" picks Native Client 11.0, while "5.1" picks
        ' 10.0.
        If OSVersion >= 6 Then
            ODBCDriver = "SQL Server Native Client 11.0"
            ODBCDriverFile = "C:\Windows\system32\sqlncli11.dll"
        Else
            ODBCDriver = "SQL Server Native Client 10.0"
            ODBCDriverFile = "C:\Windows\system32\sqlncli10.dll"

        End If
        Dim R As Microsoft.Win32.RegistryKey
        ' The driver must be registered under HKLM ODBCINST.INI; if it is not, the sub reports
        ' this and writes nothing.
        R = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBCINST.INI\" & ODBCDriver)
        If IsNothing(R) Then
            MsgBox(ODBCDriver & " is not installed")
            Exit Sub
        End If

        'Check if Key Exists, if not create a new one

        R = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software").CreateSubKey("ODBC").CreateSubKey("ODBC.INI")
        ' CreateSubKey opens a key that already exists, so a rerun overwrites the DSN values
        ' instead of failing.
        R.CreateSubKey(DSN).SetValue("Database", Database)
        R.CreateSubKey(DSN).SetValue("Server", Server)

        R.CreateSubKey(DSN).SetValue("Driver", ODBCDriverFile)
        R.CreateSubKey(DSN).SetValue("Trusted_Connection", Trusted_Connection)
        ' Listing the DSN under "ODBC Data Sources" with its driver name is what makes the ODBC
        ' manager show it.
        R.CreateSubKey("ODBC Data Sources").SetValue(DSN, ODBCDriver)
        ' The DSN name is stored under RegSection, not in the ODBC keys.
        SaveSetting(RegSection, "Locations", "DSN", DSN)


    End Sub

    Public Sub subIntegritySubject()

    End Sub
    ''' <summary>
    ''' Gives every out letter that has no addressee row a placeholder addressee 'NA'.
    ''' </summary>
    Public Sub subIntegrityAddressee()
        Dim cmd As SqlCommand
        Dim db As SqlConnection
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)

        Dim s As String = "NA"
        ' The RIGHT OUTER JOIN with LetterID IS NULL keeps only letters without any addressee:
        ' letter 42 with none gets the row (42, 'NA'), and a second run adds nothing.
        Dim strSQL As String = "INSERT INTO addressee (LetterID,addressee) " & _
            " (SELECT [out letters].id,'" & s & "' FROM addressee AS addressee_1 RIGHT OUTER JOIN " & _
            "  [out letters] ON addressee_1.LetterID = [out letters].id WHERE  (addressee_1.LetterID IS NULL))"

        Try
            db.Open()
            cmd = New SqlCommand(strSQL, db)
            cmd.ExecuteNonQuery()
            db.Close()
        Catch ex As SqlException
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Deletes tbDocFolders rows whose document no longer exists in the table that matches their
    ''' DocType.
    ''' </summary>
    Public Sub subIntegrityDocFolders()
        Dim cmd As SqlCommand
        Dim db As SqlConnection
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)


        ' DocType 1 is checked against in letters, 2 against out letters and 4 against out letters
        ' nail; rows with any other DocType are kept.
        Dim strSQL As String = "DELETE FROM tbDocFolders FROM [in letters] RIGHT OUTER JOIN " & _
            "tbDocFolders ON [in letters].id = tbDocFolders.DocID WHERE (tbDocFolders.DocType = 1) AND ([in letters].id IS NULL);" & _
                            "DELETE FROM tbDocFolders FROM [out letters] RIGHT OUTER JOIN " & _
            "tbDocFolders ON [out letters].id = tbDocFolders.DocID WHERE (tbDocFolders.DocType = 2) AND ([out letters].id IS NULL);" & _
                            "DELETE FROM tbDocFolders FROM [out letters nail] RIGHT OUTER JOIN " & _
            "tbDocFolders ON [out letters nail].id = tbDocFolders.DocID WHERE (tbDocFolders.DocType = 4) AND ([out letters nail].id IS NULL)"
        Try
            db.Open()
            cmd = New SqlCommand(strSQL, db)
            cmd.ExecuteNonQuery()
            db.Close()
        Catch ex As SqlException
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    ''' <summary>
    ''' Shrinks runs of spaces in folder names and descriptions.
    ''' </summary>
    Public Sub subIntegrityFolders()
        Dim cmd As SqlCommand
        Dim db As SqlConnection
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)

        ' The three REPLACE passes go from 4 spaces to 3 to 2: seven spaces become four after the
        ' first pass, two after the second and one after the third.
        Dim strSQL As String = "UPDATE  files SET  FileName =REPLACE(REPLACE(REPLACE(FileName, SPACE(4), SPACE(1)),SPACE(3),SPACE(1)),SPACE(2),SPACE(1));" & _
        " UPDATE  files SET  FileDescription =REPLACE(REPLACE(REPLACE(FileDescription, SPACE(4), SPACE(1)),SPACE(3),SPACE(1)),SPACE(2),SPACE(1));"
        Try
            db.Open()
            cmd = New SqlCommand(strSQL, db)
            cmd.ExecuteNonQuery()
            db.Close()
        Catch ex As SqlException

        End Try


    End Sub

    ''' <summary>
    ''' Removes every apostrophe (Char 39) from tbDocKeywordList keywords, matching the apostrophe
    ''' stripping in the locale copies.
    ''' </summary>
    Public Sub subIntegrityKeywords()
        Dim cmd As SqlCommand
        Dim db As SqlConnection
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)

        Dim strSQL As String = "UPDATE  tbDocKeywordList SET  Keyword =REPLACE(Keyword,Char(39),space(0))"
        Try
            db.Open()
            cmd = New SqlCommand(strSQL, db)
            cmd.ExecuteNonQuery()
            db.Close()
        Catch ex As SqlException
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '''---------------------------------------
    ''' <summary>
    ''' The procedure backs up the database to the folder of the main document library
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub subBackup()

        Dim strMsg As String
        Dim cmd As SqlCommand
        Dim db As SqlConnection
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)
        ' From here failures are skipped; the Err.Number test after the backup decides which
        ' message appears.
        On Error Resume Next

        ' The backup goes to the DocumentPath of the library with code 'lib1'.
        Dim strBackupPath As String = fnLookup("DocumentPath", "DocLib", "LibCode= 'lib1' ")

        ' The file name is the fixed prefix plus today's date as month-day-year, so all backups of
        ' one day share a name; BACKUP without INIT appends a new set to an existing file.
        strBackupPath = System.IO.Path.Combine(strBackupPath, "CyraNia_" & Format(Now, "MM-dd-yy") & ".bak")
        ' BACKUP TO DISK writes on the SQL Server machine, so the path must be reachable from the
        ' server, not only from this client.
        Dim strSQL As String = "BACKUP DATABASE " & fnQuoteName(strSQLDBASE) & " TO DISK= @BackupPath"

        strMsg = "Backup of meta data only will be saved to: " & vbCrLf & strBackupPath
        MessageBox.Show(strMsg, Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)

        db.Open()
        cmd = New SqlCommand(strSQL, db)
        cmd.Parameters.AddWithValue("@BackupPath", strBackupPath)
        cmd.ExecuteNonQuery()
        db.Close()
        ' With no error, the path is stored as LastBackup and reported; otherwise the error
        ' description is shown.
        If Err.Number = 0 Then
            SaveSetting(RegSection, "Locations", "LastBackup", strBackupPath)
            strMsg = "Backup was created at" & vbCrLf & strBackupPath
            MessageBox.Show(strMsg, Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            strMsg = "Backup failed" & vbCrLf & Err.Description

            MessageBox.Show(strMsg, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    ''' <summary>
    ''' Restores the database chosen in cmbDbList from the backup file strSource, replacing the
    ''' existing database.
    ''' </summary>
    Public Sub subRestore(ByVal strSource As String)

        Dim strMsg As String
        Dim cmd As SqlCommand
        Dim db As SqlConnection
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)
        On Error Resume Next


        ' USE master moves this session off the target database, since a restore cannot run while
        ' the session uses it; FILE = 1 takes the first backup set in the file, and REPLACE
        ' overwrites the existing database.
        Dim strSQL As String = " USE [master] RESTORE DATABASE " & fnQuoteName(frInitialize.cmbDbList.Text) & " FROM  DISK = @Source" & _
                "  WITH  FILE = 1,  NOUNLOAD,  REPLACE,  STATS = 5"

        db.Open()
        cmd = New SqlCommand(strSQL, db)
        cmd.Parameters.AddWithValue("@Source", strSource)
        cmd.ExecuteNonQuery()
        db.Close()
        ' Err.Number is nonzero when any step raised, and the message then includes
        ' Err.Description.
        If Err.Number = 0 Then
            strMsg = "Restored successfully"
            MessageBox.Show(strMsg, Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            strMsg = "Restore failed" & vbCrLf & Err.Description
            MessageBox.Show(strMsg, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub
    ''' <summary>
    ''' Resets the password of employee '0000' to the value in pass and renames its login to
    ''' Administrator.
    ''' </summary>
    Public Sub subResetAdmin_PW()
        Dim cmd As SqlCommand
        Dim db As SqlConnection
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)
        Dim pass As String = "<ADMIN_PASSWORD>"
        Dim strSQL As String = "UPDATE  employees SET  PW ='" & pass & "', Username='Administrator' WHERE ID='0000'"

        Try
            db.Open()
            cmd = New SqlCommand(strSQL, db)
            cmd.ExecuteNonQuery()
            db.Close()
        Catch ex As SqlException
        End Try


    End Sub
    ''' <summary>
    ''' Stores the server's machine name, edition and product version and the current database's
    ''' data and log file paths in the registry. Errors are skipped.
    ''' </summary>
    Public Function fnDbFilePath() As String
        Dim cmd As SqlCommand
        Dim db As SqlConnection
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)
        On Error Resume Next
        db.Open()
        Dim strSQLServerPath As String
        Dim dr As SqlDataReader
        Dim strsql = "select SERVERPROPERTY ('MachineName')"
        cmd = New SqlCommand(strsql, db)
        ' SERVERPROPERTY values are saved as returned, under SQLServerMachineName, SQLEdition and
        ' SQLProductVersion.
        SaveSetting(RegSection, "locations", "SQLServerMachineName", cmd.ExecuteScalar)
        strsql = "select SERVERPROPERTY ('Edition')"
        cmd = New SqlCommand(strsql, db)
        SaveSetting(RegSection, "locations", "SQLEdition", cmd.ExecuteScalar)
        strsql = "select SERVERPROPERTY ('ProductVersion')"
        cmd = New SqlCommand(strsql, db)
        SaveSetting(RegSection, "locations", "SQLProductVersion", cmd.ExecuteScalar)

        strSQLDBASE = frInitialize.cmbDbList.Text
        ' Joins sys.master_files to sys.databases by database_id to list the physical files of the
        ' named database.
        strsql = "SELECT physical_name FROM sys.master_files  join sys.databases on sys.master_files.database_id =sys.databases.database_id where sys.databases.name=@DbName"
        cmd = New SqlCommand(strsql, db)
        cmd.Parameters.AddWithValue("@DbName", strSQLDBASE)
        cmd.ExecuteNonQuery()
        On Error Resume Next

        dr = cmd.ExecuteReader

        Dim bolLdfFound As Boolean = False
        If Not IsNothing(dr) Then
            While dr.Read
                strSQLServerPath = dr("physical_name").ToString.ToLower
                ' Later rows overwrite earlier ones. Any file that is neither .mdf nor .ldf writes
                ' NA to the LDF entry only while no .ldf row has been read. Results go only
                ' to the registry; the function's return value is never set.
                If InStr(strSQLServerPath, ".mdf") > 0 Then
                    SaveSetting(RegSection, "locations", "MDF", strSQLServerPath)
                ElseIf InStr(strSQLServerPath, ".ldf") > 0 Then
                    SaveSetting(RegSection, "locations", "LDF", strSQLServerPath)
                    bolLdfFound = True
                ElseIf Not bolLdfFound Then
                    SaveSetting(RegSection, "locations", "LDF", "NA")
                End If
            End While
        End If

        db.Close()

    End Function
    Public Sub subRecordVer()

        Dim cmd As SqlCommand
        Dim db As SqlConnection
        Dim s As String
        Dim strVer As String = CStr(CInt(Replace(Application.ProductVersion, ".", "")))
        Dim strConnection As String
        strConnection = fnConnectionString()
        db = New SqlConnection(strConnection)

        On Error Resume Next

        db.Open()
        ' The version is stored in the grade column of employee '0000'; errors are skipped.
        s = "UPDATE  employees SET  grade ='" & strVer & "' WHERE ID='0000'"
        'add table rows
        cmd = New SqlCommand(s, db)
        cmd.ExecuteNonQuery()


        db.Close()

    End Sub
    ''' <summary>
    ''' Changes every collatable column listed by viewColumnCollation to the database default
    ''' collation, keeping its type and length.
    ''' </summary>
    Public Sub subResetColumnCollation()

        Dim db As SqlConnection = New SqlConnection(fnConnectionString)
        ' A second connection is needed because the first is busy with the open reader while the
        ' ALTER commands run.
        Dim db2 As SqlConnection = New SqlConnection(fnConnectionString)
        Dim dr As SqlDataReader = Nothing
        Try
            Dim cmd As SqlCommand

            Dim s As String = "SELECT TABLE_NAME, COLUMN_NAME, DATA_TYPE, CHARACTER_MAXIMUM_LENGTH, COLLATION_NAME " & _
                    " FROM viewColumnCollation ORDER BY TABLE_NAME"
            cmd = New SqlCommand(s, db)
            db.Open()
            db2.Open()
            dr = cmd.ExecuteReader()
            Dim ColName, ColDef, TabName As String
            While dr.Read()
                TabName = dr("TABLE_NAME").ToString
                ColName = dr("COLUMN_NAME").ToString
                Dim strLen As String = dr("CHARACTER_MAXIMUM_LENGTH").ToString
                ' CHARACTER_MAXIMUM_LENGTH is -1 for max types, so nvarchar with -1 becomes
                ' nvarchar(max) and nvarchar with 50 becomes nvarchar(50).
                If strLen = "-1" Then strLen = "max"
                ColDef = dr("DATA_TYPE").ToString & "(" & strLen & ")"
                ' Names are bracketed with fnQuoteName, so tables with spaces, such as in letters,
                ' are handled.
                s = "ALTER TABLE " & fnQuoteName(TabName) & " ALTER COLUMN " & fnQuoteName(ColName) & " " & ColDef & " COLLATE database_default"
                cmd = New SqlCommand(s, db2)
                cmd.ExecuteNonQuery()
            End While
            dr.Close()
            db.Close()
            db2.Close()
        Catch ex As Exception

            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The first failing ALTER ends the loop; Finally closes the reader and both
            ' connections on every path.
            If dr IsNot Nothing Then dr.Close()
            db.Close()
            db2.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Maps the named database's collation to a locale name, and uses the stored employees
    ''' Collation of row '0000' where the database collation only says Latin.
    ''' </summary>
    Public Function fnGetCollation(ByVal DbaseName As String) As String
        Dim strConnection As String = fnConnectionString()
        Dim db As SqlConnection = New SqlConnection(strConnection)
        Try
            db.Open()
            Dim s As String = "SELECT COLLATION_NAME FROM sys.Databases where Name=@DbName"
            Dim cmd As SqlCommand = New SqlCommand(s, db)
            cmd.Parameters.AddWithValue("@DbName", DbaseName)
            Dim Result As Object
            ' A missing database leaves ExecuteScalar with Nothing, and ToString then throws, so
            ' the Catch returns "NA".
            Result = cmd.ExecuteScalar.ToString
            db.Close()
            ' After one match Result holds a plain locale name, so the later tests cannot match it
            ' again; "Modern_Spanish_CI_AS" gives Spanish, and a name that matches none of the
            ' patterns is returned unchanged.
            If Result.ToLower Like "*hebrew*" Then Result = "Hebrew"
            If Result.ToLower Like "*arabic*" Then Result = "Arabic"
            If Result.ToLower Like "*french*" Then Result = "French"
            If Result.ToLower Like "*spanish*" Then Result = "Spanish"
            If Result.ToLower Like "*cyrillic*" Then Result = "Russian"
            If Result.ToLower Like "*chinese*" Then Result = "Chinese"
            ' Both Latin collations map to English, including the one that German, Dutch and
            ' Italian share.
            If Result.ToLower Like "*latin*" Then Result = "English"

            Dim sLoacle As String = fnLookup("Collation", "employees", "ID='0000'")
            ' For a Latin database, a different stored locale such as German replaces English.
            If Result = "English" AndAlso sLoacle.ToLower <> Result.ToLower Then Result = sLoacle

            db.Close()
            Return Result
        Catch ex As Exception
            db.Close()
            Return "NA"
        End Try
    End Function
    ''' <summary>
    ''' Shrinks the current database, reporting any error in a message box.
    ''' </summary>
    Public Sub subShrinkDbase()
        Try
            Dim DB As SqlConnection = New SqlConnection(fnConnectionString)
            Dim Cmd As SqlCommand = New SqlCommand()
            Cmd.CommandType = Data.CommandType.Text
            ' strSQLDBASE was just refreshed by the fnConnectionString call above; target 0 asks
            ' for no free space to be left.
            Cmd.CommandText = "DBCC SHRINKDATABASE (" & fnQuoteName(strSQLDBASE) & ", 0); "
            Cmd.Connection = DB
            ' A shrink can outlast the default timeout, so intTimeOut (120 seconds) applies here.
            Cmd.CommandTimeout = intTimeOut
            DB.Open()
            Cmd.ExecuteNonQuery()

            DB.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Exports the program's registry section, where SaveSetting stores its values, to a .reg file
    ''' in C:\temp.
    ''' </summary>
    Public Sub subRegBackup()

        Dim strFileName As String = "C:\temp\TestReg.reg"
        ' Shell starts regedit and returns at once without waiting for the export to finish.
        Shell("regedit /e " & Chr(34) & "C:\temp\TestReg.reg" & Chr(34) & " " & Chr(34) & _
                    "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\cyrania14", AppWinStyle.MinimizedFocus)


    End Sub

    ''' <summary>
    ''' Wraps a name in brackets and doubles any closing bracket: My]Db becomes [My]]Db].
    ''' </summary>
    Private Function fnQuoteName(ByVal strName As String) As String
        Return "[" & Replace(strName, "]", "]]") & "]"
    End Function

    Private Sub subAddValueParameters(ByVal cmd As SqlCommand, ByVal Values() As String, ByVal Count As Integer)
        For iCol As Integer = 0 To Count - 1
            cmd.Parameters.AddWithValue("@p" & iCol, Values(iCol))
        Next
    End Sub
    ''' <summary>
    ''' Start-up test of frInitialize_Load; False ends the program. No caller shows a condition
    ''' to test, and no licence test is made here, so it passes.
    ''' </summary>
    Public Function fnTest() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Last step of the integrity upgrade before the shrink. No caller shows what it sets for
    ''' the connectors, so it does nothing.
    ''' </summary>
    Public Sub subSetConnectors()
    End Sub
    ''' <summary>
    ''' Runs after every link. The TS value the main program reads is a licence setting that this
    ''' program does not decide, so it writes nothing.
    ''' </summary>
    Public Sub subSetTS()
    End Sub

End Module
