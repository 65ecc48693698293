Option Explicit On 
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data
''' <summary>
''' Holds the shared state of the main entry form and the database helpers that fill it. Registry
''' settings under RegSection supply the connection string, the user ID, the locale and
''' per-mail-type defaults. Each fnCreate function clears one global collection and refills it from
''' a SELECT run over connStr. subFormInitialize ties these together in order: it styles frMain's
''' controls, loads captions and users, reads UserID, and then builds the writer, library, category
''' and keyword lists from the collections. Other helpers validate combo input, look up single
''' values, write trace-log rows and search list boxes, mostly turning database errors into a
''' message box and a False or "NA" result instead of throwing.
''' </summary>
Module modExplorer

    Public frMain As New frIn
    Public frMainFolders As New frFolders
    ''' <summary>
    ''' Evaluated once when the module initializes, so registry changes made afterwards are not
    ''' reflected in this field.
    ''' </summary>
    Public connStr As String = fnConnectionString("SQL")
    Public objDocLibCollection As New DocLibCollection
    Public objUserAccounts As New UserAcountCollection
    Public objKeywords As New KeywordCollection
    Public objKeywordCategories As New KeywordCategoriesCollection
    Public objMyKeywordsCollection As New MyKeywordsCollection
    ''' <summary>
    ''' fnDefaultDocLib reads the DocLibIn, DocLibOut and DocLibInt keys for values 1, 2 and 4, and
    ''' subFormInitialize reads the folder keys for 4 and 2; any other value leaves LibCode or the
    ''' folder ID unchanged.
    ''' </summary>
    Public MailType As Integer
    Public DefaultFolder As Integer = 0
    Public MirrorStatus As Boolean
    Public strSUBJECT As String
    Public strSENDER As String
    Public strADDRESSEE As String
    Public strWRITER As String
    Public dtMailDate As DateTime
    Public bolKeywordsRequired As Boolean
    Public Const Logo As String = "CyraNia"
    Public Const RegSection As String = "cyrania14"
    ''' <summary>
    ''' Takes only the first character of the stored "Ver" value (default "1") and converts it to
    ''' Integer, e.g. a stored "23" gives 2; subSetHeader chooses the title format from it.
    ''' </summary>
    Public VER As Integer = Left(GetSetting("cyrania14", "TitleBar", "Ver", "1"), 1)
    Public UserID As String
    Public SectionID As Integer
    ''' <summary>
    ''' Indices 0 to 200 are filled by subSetCaptions; this module reads fixed positions 2, 18 and
    ''' 53, so those must be loaded before the header or category list is built.
    ''' </summary>
    Public arCaptions(200) As String
    Public LibCode As String
    Public Locale As String
    Public RTL As Boolean
    Public Const CREATE_NEW_DOC As Integer = 2
    Public Const CREATE_NEW_CARD As Integer = 1
    ''' <summary>
    ''' Declared with bounds 5 and 50000, giving 6 by 50001 string slots.
    ''' </summary>
    Public arFolderTree(5, 50000) As String

    ''' <summary>
    ''' Persists between calls so that a type 2 search in subSearchListbox resumes just after the
    ''' last item it matched.
    ''' </summary>
    Public intSearchIndex As Integer


    ''' <summary>
    ''' Stores the registry locale in Locale and returns True only for "hebrew" or "arabic",
    ''' compared case-insensitively; the exact value "NA" (case-sensitive) is rewritten to
    ''' "english".
    ''' </summary>
    Public Function fnSetRTL() As Boolean
        Locale = GetSetting(RegSection, "defaults", "Locale", "english")
        If Locale.ToLower = "hebrew" Or Locale.ToLower = "arabic" Then
            Return True
        ElseIf Locale = "NA" Then
            Locale = "english"
            Return False
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' FindStringExact ignores case, so "abc" passes when the list holds "ABC". On a miss it
    ''' focuses the box, drops the list open so the user can pick, resets a wait cursor the caller
    ''' may have set, and returns False so the caller can abort its save.
    ''' </summary>
    Public Function fnMustBeFromList(cmb As ComboBox) As Boolean
        If cmb.FindStringExact(cmb.Text) = -1 Then
            MessageBox.Show("Must be from list", Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmb.Focus()
            cmb.DroppedDown = True
            Cursor.Current = Cursors.Arrow
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Opens and immediately closes a connection; any failure, including a malformed connection
    ''' string, is shown to the user and becomes False.
    ''' </summary>
    Public Function fnCheckConnection(ByVal strConnectionString As String) As Boolean
        Dim conn As New SqlConnection(strConnectionString)

        Try
            conn.Open()
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds objUserAccounts from the employees table; an empty strSql selects every employee
    ''' except ID '0000'. Clear and ClearHash are both called so the list and the lookup used by
    ''' UserID() start empty together. Caller SQL must return every mapped column (ID, Username,
    ''' FName, LName, position, Email, Role, Section, Title, SecurityLevel, PW), or reader.Item
    ''' throws and the function returns False.
    ''' </summary>
    Public Function fnCreateUsersCollection(strSql As String) As Boolean
        Try
            Dim cmd As SqlCommand
            Dim conn As New SqlConnection(connStr)
            Dim reader As SqlDataReader
            Dim objUser As New UserAccount
    
            If strSql = "" Then
                strSql = "Select * FROM [employees] WHERE ID <> '0000'"
            End If
            objUserAccounts.Clear()
            objUserAccounts.ClearHash()
            objUser = Nothing
            cmd = New SqlCommand(strSql, conn)
            conn.Open()
            Try
                ' The inner Try has no Catch: the Finally closes the connection even if a row
                ' fails to map, and the error then reaches the outer Catch.
                reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                While reader.Read()
                    objUser.ID = reader.Item("ID").ToString
                    objUser.UserName = reader.Item("Username").ToString
                    objUser.FName = reader.Item("FName").ToString
                    objUser.LName = reader.Item("LName").ToString
                    ' The position column becomes Active, which subFormInitialize compares with -1
                    ' to decide who appears as a writer.
                    objUser.Active = reader.Item("position").ToString
                    objUser.Email = reader.Item("Email").ToString
                    objUser.Role = reader.Item("Role").ToString
                    objUser.Section = reader.Item("Section").ToString
                    objUser.Title = reader.Item("Title").ToString
                    objUser.SecurityLevel = reader.Item("SecurityLevel").ToString
                    objUser.PW = reader.Item("PW").ToString
                    objUserAccounts.Add(objUser)
                End While
            Finally
                conn.Close()
            End Try
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds objDocLibCollection; the query must return libCode, LibDescription and
    ''' DocumentPath. subFormInitialize passes a join limited to the user's permitted libraries, and
    ''' an empty string loads every library.
    ''' </summary>
    Public Function fnCreateDocLibCollection(strSql As String) As Boolean
        Try
            Dim cmd As SqlCommand
            Dim conn As New SqlConnection(connStr)
            Dim reader As SqlDataReader
            Dim objDocLib As New DocLib
    
            If strSql = "" Then
                strSql = "SELECT * FROM DocLib"
            End If
            objDocLibCollection.Clear()
            objDocLibCollection.ClearHash()
            objDocLib = Nothing
            cmd = New SqlCommand(strSql, conn)
            conn.Open()
            reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read()
                objDocLib.Code = reader.Item("libCode").ToString
                objDocLib.Name = reader.Item("LibDescription").ToString
                objDocLib.FullPath = reader.Item("DocumentPath").ToString
                objDocLibCollection.Add(objDocLib)
            End While
            conn.Close()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Takes no SQL and always loads the full keyword list with its DocKeywordID, Keyword and
    ''' KeywordCategory columns.
    ''' </summary>
    Public Function fnCreateKeywordCollection() As Boolean

        Try
            Dim strSql As String = "SELECT * FROM tbDocKeywordList"
            Dim cmd As SqlCommand
            Dim conn As SqlConnection
            Dim reader As SqlDataReader
            Dim objKeyWord As New KeyWord
            objKeywords.Clear()
            objKeywords.ClearHash()
            conn = New SqlConnection(connStr)
            objKeyWord = Nothing
            cmd = New SqlCommand(strSql, conn)
            conn.Open()
            reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read()
                objKeyWord.ID = reader.Item("DocKeywordID").ToString
                objKeyWord.Keyword = reader.Item("Keyword").ToString
                objKeyWord.Category = reader.Item("KeywordCategory").ToString
                objKeywords.Add(objKeyWord)
            End While
            conn.Close()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An empty strSql loads every category ordered by name; a caller query must return CategoryID
    ''' and CategoryName, which become the collection's ID and Name.
    ''' </summary>
    Public Function fnCreateKeywordCategoriesCollection(strSql As String) As Boolean
        Try
            Dim cmd As SqlCommand
            Dim conn As New SqlConnection(connStr)
            Dim reader As SqlDataReader
            Dim objCategory As New KeywordCategories

            If strSql = "" Then
                strSql = "Select * FROM [tbDocKeywordsCategories] ORDER BY CategoryName"
            End If

            objKeywordCategories.Clear()
            objKeywordCategories.ClearHash()
            objCategory = Nothing
            cmd = New SqlCommand(strSql, conn)
            conn.Open()
            reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read()
                objCategory.ID = reader.Item("CategoryID").ToString
                objCategory.Name = reader.Item("CategoryName").ToString
                objKeywordCategories.Add(objCategory)
            End While
            conn.Close()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' The query must return DocKeywordID and Keyword; subFormInitialize narrows it to the current
    ''' user's personal keywords through a join, while the default reads tbPersonalKeywords
    ''' directly.
    ''' </summary>
    Public Function fnCreateMyKeywordCollection(strSql As String) As Boolean
        Try
            Dim cmd As SqlCommand
            Dim conn As New SqlConnection(connStr)
            Dim reader As SqlDataReader
            Dim objMyKeywordItem As New MyKeywords
            If strSql = "" Then
                strSql = "Select * FROM [tbPersonalKeywords] "
            End If

            objMyKeywordsCollection.Clear()
            objMyKeywordsCollection.ClearHash()
            objMyKeywordItem = Nothing
            cmd = New SqlCommand(strSql, conn)
            conn.Open()
            reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read()
                objMyKeywordItem.ID = reader.Item("DocKeywordID").ToString
                objMyKeywordItem.Keyword = reader.Item("Keyword").ToString
                objMyKeywordsCollection.Add(objMyKeywordItem)
            End While
            conn.Close()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs cmdString against the given connection string and shows the SearchField column of every
    ''' row. All rows are read into objList before the control is touched, so a failure mid-read
    ''' leaves the list box unchanged. With no rows it exits early and the old items stay. The
    ''' Finally still runs on that Exit Sub, so the connection is closed on every path.
    ''' </summary>
    Public Sub subPopulateList(lst As ListBox, cmdString As String, strConnectionString As String, SearchField As String)

        Dim strRet As String
        Dim cmd As SqlCommand
        Dim conn As New SqlConnection(strConnectionString)
        Dim reader As SqlDataReader
        Dim objList As New List(Of String)

        Try
            cmd = New SqlCommand(cmdString, conn)
            conn.Open()
            reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read()
                objList.Add(reader.Item(SearchField).ToString())
            End While

            If objList.Count = 0 Then
                Exit Sub
            End If

            lst.Text = objList(0)
            lst.Items.Clear()
            ' BeginUpdate and EndUpdate stop the list box from repainting after each added item.
            lst.BeginUpdate()
            For Each strRet In objList
                lst.Items.Add(strRet)
            Next
            lst.EndUpdate()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the trimmed SearchField value of the last row read. For example, rows "a " then "b "
    ''' give "b". No rows leave the initial "NA", and a database error is shown and also yields
    ''' "NA", so callers cannot tell those two cases apart. A NULL column becomes an empty string
    ''' through DBNull.ToString.
    ''' </summary>
    Public Function fnFind(cmdString As String, SearchField As String) As String

        Dim strRet As String
        Dim cmd As SqlCommand
        Dim conn As New SqlConnection(connStr)
        Dim reader As SqlDataReader

        Try
            Dim strTemp As String = "NA"
            cmd = New SqlCommand(cmdString, conn)
            conn.Open()
            reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            While reader.Read()
                strTemp = reader.Item(SearchField).ToString()
            End While
            strRet = Trim(strTemp)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            strRet = "NA"
        Finally
            conn.Close()
        End Try

        Return strRet
    End Function


    Public Function fnAddToMyKeywords()

        Try


        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Inserts one row into tbTraceLog over the caller's connection, which must already be open
    ''' because this function neither opens nor closes it. The user name and full name come from the
    ''' objUserAccounts entry for UserID, so the users collection must be loaded first. On success
    ''' it returns True; on error it shows the message and returns the Boolean default, False.
    ''' </summary>
    Public Function fnAddToTraceLog(conn As SqlConnection, intActionID As Integer, intCardID As Integer, intDocType As Integer, txtOldFile As String, txtFileName As String) As Boolean
        Dim mycommand As New SqlCommand()
        Dim strADO As String
        Dim strNow As String
        Dim strNowTime As String
        Dim strComputerName As String
        Dim strAppName As String
        Dim strUserFullName As String
        Dim strUserName As String
        Dim txtDocSubject As String
        Dim fil As FileInfo
        Dim DateCreated, Datelastaccessed, Datelastmodified As String


        Try
            strNow = Format(Now, "MM/dd/yyyy HH:mm:ss")
            strNowTime = TimeValue(Now)
            strComputerName = My.Computer.Name
            strAppName = Reflection.Assembly.GetExecutingAssembly().GetName().Name
            strUserName = objUserAccounts.UserID(UserID).UserName
            strUserFullName = objUserAccounts.UserID(UserID).FullName
            ' The subject is taken from frMain and stripped of single quotes before it is logged.
            txtDocSubject = Replace(frMain.txtSubject.Text, "'", "")

            'get date created + date modified for file
            If txtFileName <> "" Then
                fil = New FileInfo(txtFileName)
                If fil.Exists Then
                    DateCreated = Format(fil.CreationTime, "MM/dd/yyyy")
                    Datelastmodified = Format(fil.LastWriteTime, "MM/dd/yyyy")
                    Datelastaccessed = Format(fil.LastAccessTime, "MM/dd/yyyy")

                End If
            End If

            'add a log entry here
            'add record to file table
            strADO = "INSERT INTO tbTraceLog(intActionID, intCardID, intDocType, varDate, varTime, txtUserName, txtUserID, txtComputerID, txtDocSubject, txtFileName, txtOld, txtNew, txtMsg,  varDateCreated, varDateLastModified, varDateLastAccessed) Values(@ActionID, @CardID, 4, @Date, @Time, @UserFullName, @UserName, @ComputerID, @DocSubject, @FileName, @Old, @New, @Msg, @DateCreated, @DateLastModified, @DateLastAccessed)"
            ' The doc-type column is written as the literal 4 in the SQL text, while the other
            ' values go in as parameters.
            mycommand = New SqlClient.SqlCommand(strADO, conn)
            mycommand.Parameters.AddWithValue("@ActionID", intActionID)
            mycommand.Parameters.AddWithValue("@CardID", intCardID)
            ' If(x, String.Empty) swaps Nothing for an empty string, because AddWithValue with
            ' Nothing leaves the parameter without a value and the insert would fail as a missing
            ' parameter.
            mycommand.Parameters.AddWithValue("@Date", If(strNow, String.Empty))
            mycommand.Parameters.AddWithValue("@Time", If(strNowTime, String.Empty))
            mycommand.Parameters.AddWithValue("@UserFullName", If(strUserFullName, String.Empty))
            mycommand.Parameters.AddWithValue("@UserName", If(strUserName, String.Empty))
            mycommand.Parameters.AddWithValue("@ComputerID", If(strComputerName, String.Empty))
            mycommand.Parameters.AddWithValue("@DocSubject", If(txtDocSubject, String.Empty))
            mycommand.Parameters.AddWithValue("@FileName", If(txtFileName, String.Empty))
            mycommand.Parameters.AddWithValue("@Old", If(txtOldFile, String.Empty))
            ' The same file name fills both txtFileName and txtNew, with txtOldFile logged as the
            ' old value and the running assembly's name stored as the message.
            mycommand.Parameters.AddWithValue("@New", If(txtFileName, String.Empty))
            mycommand.Parameters.AddWithValue("@Msg", If(strAppName, String.Empty))
            mycommand.Parameters.AddWithValue("@DateCreated", If(DateCreated, String.Empty))
            mycommand.Parameters.AddWithValue("@DateLastModified", If(Datelastmodified, String.Empty))
            mycommand.Parameters.AddWithValue("@DateLastAccessed", If(Datelastaccessed, String.Empty))
            ' ExecuteScalar executes the INSERT; its return value is discarded.
            mycommand.ExecuteScalar()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Builds a connection string from registry values. With "SQL" and SqlAuthentication 0 (the
    ''' default) it uses Windows authentication and a 60-second connect timeout, e.g. server srv and
    ''' database docs give "Server = srv; Database = docs; Integrated Security = True; Connect
    ''' Timeout=60". Any other authentication value embeds UID and PWD. For "OLEDB" or any other
    ''' type, strRet is never assigned and Nothing is returned.
    ''' </summary>
    Public Function fnConnectionString(strType As String) As String

        Dim strServer As String
        Dim strDatabase As String
        Dim strUID As String
        Dim strPWD As String
        Dim strPath As String
        Dim strSQLAuthentication As String
        Dim strRet As String

        strDatabase = GetSetting(RegSection, "Locations", "DbaseName", "")
        strServer = GetSetting(RegSection, "Locations", "SQLServer", "")
        strUID = GetSetting(RegSection, "Titlebar", "UID", "")
        strPWD = GetSetting(RegSection, "Titlebar", "PWD", "")
        strSQLAuthentication = GetSetting(RegSection, "Titlebar", "SqlAuthentication", 0)
        strPath = GetSetting(RegSection, "Locations", "DbasePath", "C:\")

        Select Case strType
            Case Is = "SQL"
                ' The registry string is compared with the number 0 by VB's loose conversion, so
                ' "0" selects integrated security.
                If strSQLAuthentication = 0 Then
                    strRet = "Server = " & strServer & "; Database = " & strDatabase & "; Integrated Security = True; Connect Timeout=60"
                Else
                    strRet = "Server =" & strServer & "; Database=" & strDatabase & "; UID=" & strUID & "; PWD=" & strPWD & ";"
                End If
            Case Is = "OLEDB"

        End Select

        Return strRet

    End Function
    ''' <summary>
    ''' The call order matters: captions must exist before the header and category query use
    ''' arCaptions, users must be loaded before the header or any UserID lookup, and libraries must
    ''' be loaded before fnDefaultDocLib picks the default. Both writer and library combos are
    ''' sorted with list-based autocomplete; the category combo keeps its query order.
    ''' </summary>
    Public Sub subFormInitialize()
        Dim strSql As String
        Dim objUserRecord As UserAccount
        Dim objDocLibRecord As DocLib
        Dim objCategory As KeywordCategories
        Dim strConnection As String
        Dim intFolderID As Integer
        Dim strUserName As String
        Dim strMessage As String

        'Set UI properties.
        With frMain.cmbWriter
            .Sorted = True
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DropDownStyle = ComboBoxStyle.DropDown
            .MaxDropDownItems = 16
        End With

        With frMain.cmbDocLib
            .Sorted = True
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DropDownStyle = ComboBoxStyle.DropDown
            .MaxDropDownItems = 16
        End With

        With frMain.cmbKeyWordCategories
            .Sorted = False
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DropDownStyle = ComboBoxStyle.DropDown
            .MaxDropDownItems = 16
        End With

        With frMain.lstKeywords
            .Sorted = True
            .SelectionMode = SelectionMode.MultiExtended
        End With

        With frMain.lstDocKeywords
            .Sorted = True
            .SelectionMode = SelectionMode.MultiExtended
        End With

        With frMain.dtTaskDate
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = "dd MMMM yyyy"
        End With

        'build application captions and save to an array
        subSetCaptions()

        'build user object from employees table
        fnCreateUsersCollection("")

        'Get EmployeeID from registry
        UserID = GetSetting(RegSection, "defaults", "EmployeeID", "0000")
        'Set Formheader 
        subSetHeader()

        'if the used is using an RTL language then mirror the display
        fnMirrorTab()

        fnCreateUsersCollection("")

        ' ID "0000", the registry default, is treated as the administrator: section 1, the last
        ' saved writer, user name "admin", and every library. Any other user with SecurityLevel 1
        ' is warned and the form is closed, though the rest of this method still runs after Close.
        If UserID = "0000" Then
            SectionID = 1
            frMain.cmbWriter.Text = GetSetting(RegSection, "defaults", "LastWriter", "")
            strUserName = "admin"
        Else
            If objUserAccounts.UserID(UserID).SecurityLevel = 1 Then
                strMessage = "No permission to add to CyraNia"
                MessageBox.Show(strMessage, Logo, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                frMain.Close()
            End If
            SectionID = objUserAccounts.UserID(UserID).Section
            strUserName = objUserAccounts.UserID(UserID).UserName
            frMain.cmbWriter.Text = objUserAccounts.UserID(UserID).FullName
            frMain.lblHeader.Text = frMain.lblHeader.Text & " - " & objUserAccounts.UserID(UserID).FullName
        End If

        'populate writer array
        frMain.cmbWriter.Items.Clear()
        ' Only users in the same section whose Active value equals -1 are offered as writers.
        For Each objUserRecord In objUserAccounts
            If objUserRecord.Section = SectionID And objUserRecord.Active = -1 Then
                frMain.cmbWriter.Items.Add(objUserRecord.FullName)
            End If
        Next

        'Populate doclib array
        If UserID = "0000" Then
            strSql = "SELECT LibCode, LibDescription, DocumentPath FROM DocLib ORDER BY LibDescription;"
        Else
            ' Non-admin users see only libraries that have a tbDocLibPermissions row for their
            ' UserID; single quotes in the ID are doubled before it is put into the SQL text.
            strSql = "SELECT DocLib.LibCode, DocLib.LibDescription, DocLib.DocumentPath, tbDocLibPermissions.UserID FROM DocLib INNER JOIN tbDocLibPermissions ON " & _
           "DocLib.LibCode = tbDocLibPermissions.LibCode WHERE tbDocLibPermissions.UserID = '" & Replace(UserID, "'", "''") & "' ORDER BY LibDescription;"
        End If

        fnCreateDocLibCollection(strSql)
        frMain.cmbDocLib.Items.Clear()
        For Each objDocLibRecord In objDocLibCollection
            frMain.cmbDocLib.Items.Add(objDocLibRecord.Name)
        Next

        'Set default document library
        frMain.cmbDocLib.Text = fnDefaultDocLib(MailType)

        'populate keyword categories array
        strSql = "Select '-1' AS CategoryID,'" & Replace(arCaptions(2), "'", "''") & "' AS  CategoryName FROM [tbDocKeywordsCategories] " & _
                       "UNION Select '0' AS CategoryID,'" & Replace(arCaptions(53), "'", "''") & "' AS  CategoryName FROM [tbDocKeywordsCategories] " & _
                       "UNION Select CategoryID,CategoryName FROM [tbDocKeywordsCategories] ORDER BY CategoryName"

        fnCreateKeywordCategoriesCollection(strSql)
        frMain.cmbKeyWordCategories.Items.Clear()
        For Each objCategory In objKeywordCategories
            frMain.cmbKeyWordCategories.Items.Add(objCategory.Name)
        Next

        'Populate Keyword list
        fnCreateKeywordCollection()

        'Populate My Keywords Listbox
        strSql = "SELECT  tbDocKeywordList.DocKeywordID, tbDocKeywordList.Keyword " & _
        "  FROM tbDocKeywordList INNER JOIN tbPersonalKeywords ON tbDocKeywordList.DocKeywordID = tbPersonalKeywords.DocKeywordID " & _
        " WHERE tbPersonalKeywords.UserName ='" & Replace(strUserName, "'", "''") & "'"
        fnCreateMyKeywordCollection(strSql)

        'Set DefaultFolder
        Select Case MailType
            Case Is = 4
                intFolderID = GetSetting(RegSection, "defaults", "FolderInt", 0)
            Case Is = 2
                intFolderID = GetSetting(RegSection, "defaults", "FolderOut", 0)
        End Select

        ' Each lookup queries the files row for the folder ID; no matching row sets the box to
        ' empty text, while an error or NULL value yields "NA".
        frMain.txtFolder.Text = fnLookup("FileName", "files", "FileID =" & intFolderID)
        frMain.lblFolderDescription.Text = fnLookup("FileDescription", "files", "FileID =" & intFolderID)
        frMain.txtCabinet.Text = fnLookup("FileCategoryID", "files", "FileID =" & intFolderID)

        'Set subject
        frMain.txtSubject.Text = strSUBJECT

    End Sub

    ''' <summary>
    ''' Picks the registry library code for MailType 1, 2 or 4 (default "lib1") and stores it in the
    ''' global LibCode; other types keep the previous LibCode. If the collection entry for that code
    ''' has an empty Name, the name of library "lib1" is returned instead.
    ''' </summary>
    Public Function fnDefaultDocLib(MailType As Integer) As String

        Select Case MailType

            Case Is = 1
                LibCode = GetSetting(RegSection, "defaults", "DocLibIn", "lib1")
            Case Is = 2
                LibCode = GetSetting(RegSection, "defaults", "DocLibOut", "lib1")
            Case Is = 4
                LibCode = GetSetting(RegSection, "defaults", "DocLibInt", "lib1")
        End Select

        If objDocLibCollection(LibCode).Name = "" Then
            Return objDocLibCollection("lib1").Name
        Else
            Return objDocLibCollection(LibCode).Name
        End If

    End Function

    ''' <summary>
    ''' Joins the column, table and WHERE text verbatim into a SELECT, so callers must pass valid
    ''' SQL fragments and quote any values themselves. ExecuteScalar returns the first column of the
    ''' first row or Nothing when there is none. A NULL value fails the String conversion, and that
    ''' or any other error silently yields "NA" with no message.
    ''' </summary>
    Public Function fnLookup(LookFor As String, Domain As String, Criteria As String) As String
        Dim conn As New SqlConnection(connStr)
        Dim strADO As String
        Dim cmd As SqlCommand
        Dim resobj As Object
        Dim result As String

        Try
            strADO = "SELECT " & LookFor & " FROM " & Domain & " WHERE " & Criteria
            cmd = New SqlClient.SqlCommand(strADO, conn)
            conn.Open()
            resobj = cmd.ExecuteScalar()
            conn.Close()
            result = resobj
        Catch ex As Exception
            conn.Close()
            result = "NA"
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Passes when keywords are not required; otherwise it needs at least one item in
    ''' lstDocKeywords.
    ''' </summary>
    Public Function fnCheckForKeywords() As Boolean
        If bolKeywordsRequired = False Then
            Return True
        End If
        If frMain.lstDocKeywords.Items.Count = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' VER 1 or 9 shows caption 18 alone, VER 2 or 3 appends the current user's full name, and any
    ''' other value leaves the title unchanged. The full-name branch needs objUserAccounts loaded
    ''' and UserID set.
    ''' </summary>
    Public Sub subSetHeader()
        Select Case VER
            Case Is = 1, 9
                frMain.Text = arCaptions(18)
            Case Is = 2, 3
                frMain.Text = arCaptions(18) & " - " & objUserAccounts.UserID(UserID).FullName
        End Select
    End Sub

    ''' <summary>
    ''' An empty searchString does nothing. Type 1 selects the first item starting with the text
    ''' (FindString ignores case) after clearing the selection. Type 2 selects the next item
    ''' containing the text, case-insensitively, starting at intSearchIndex. Type 3 selects every
    ''' item containing it. Earlier selections are kept in types 2 and 3. With bolMylist, items are
    ''' MyList entries, and the text compared is the Name found by looking up ItemData through the
    ''' late-bound CollectionObject.ID.
    ''' </summary>
    Public Sub subSearchListbox(searchString As String, lb As ListBox, Type As Integer, bolMylist As Boolean, CollectionObject As Object)

        If searchString = String.Empty Then
            Exit Sub
        End If

        Dim intPos As Integer, intCount As Integer, strX As String
        Dim mylistItem As MyList
        intCount = lb.Items.Count - 1


        Select Case Type
            Case Is = 1

                intPos = lb.FindString(searchString)
                If intPos <> -1 Then
                    lb.SelectedItems.Clear()
                    lb.SetSelected(intPos, True)
                Else
                    Exit Sub
                End If

            Case Is = 2
                For J As Integer = intSearchIndex To intCount
                    If bolMylist = True Then
                        mylistItem = lb.Items(J)
                        strX = CollectionObject.ID(mylistItem.ItemData).Name
                    Else
                        strX = lb.Items(J)
                    End If
                    ' InStr returns the 1-based match position, and any nonzero value counts as
                    ' True.
                    If InStr(strX.ToLower, searchString.ToLower) Then
                        lb.SetSelected(J, True)
                        ' For items "a", "ab" and "b" searching "b", the first call skips "a"
                        ' (index reset to 0), selects "ab" and stores 2. The next call starts at
                        ' "b", selects it and stores 3.
                        intSearchIndex = J + 1
                        Exit For
                    Else
                        ' Each non-matching item resets the index to 0, so a call that finds
                        ' nothing further makes the following search start from the top.
                        intSearchIndex = 0
                    End If
                Next
            Case Is = 3
                ' The reset is also written to the shared field, so a following type 2 search
                ' starts from the first item.
                intSearchIndex = 0 'For the next search loop
                For J As Integer = intSearchIndex To intCount
                    If bolMylist = True Then
                        mylistItem = lb.Items(J)
                        strX = CollectionObject.ID(mylistItem.ItemData).Name
                    Else
                        strX = lb.Items(J)
                    End If
                    If InStr(strX.ToLower, searchString.ToLower) Then
                        lb.SetSelected(J, True)
                    End If
                Next

        End Select
    End Sub

End Module
