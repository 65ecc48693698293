Imports System.Data.SqlClient
Module modExplorer

    ''' <summary>
    ''' Caption passed to every message box this module shows.
    ''' </summary>
    Public Const Logo As String = "CyraNia"
    ''' <summary>
    ''' Registry section under which GetSetting reads all of this module's stored settings: title
    ''' bar, locations and defaults.
    ''' </summary>
    Public Const RegSection As String = "cyrania14"
    ''' <summary>
    ''' Keeps only the first character of the stored "Ver" value and converts it implicitly to
    ''' Integer, so a stored "14" yields 1. The default "1" applies when the setting is absent, and
    ''' a non-numeric first character makes the conversion throw when the module initializes.
    ''' </summary>
    Public VER As Integer = Left(GetSetting(RegSection, "TitleBar", "Ver", "1"), 1)

    ''' <summary>
    ''' Built once, when the module is first touched, from the registry settings read by
    ''' fnConnectionString, so later changes to those settings are not seen unless connStr is
    ''' reassigned. Every query in this module uses it except subPopulateList, fnCheckConnection and
    ''' fnAddToTraceLog, which take their connection from the caller.
    ''' </summary>
    Public connStr As String = fnConnectionString("SQL")

    Public DefaultFolder As Integer = 0

    ''' <summary>
    ''' UserID is the key into objUserAccounts when fnAddToTraceLog looks up the current user's
    ''' names.
    ''' </summary>
    Public UserID, LibCode As String

    Public bolKeywordsRequired As Boolean
    Public UserName As String
    Public SectionID As Integer
    ''' <summary>
    ''' Shared caches filled by the fnCreate...Collection functions below. The section,
    ''' shared-folder and folder loaders clear theirs before refilling, while the user, library and
    ''' keyword loaders only append.
    ''' </summary>
    Public objDocLibs As New DocLibCollection
    Public objUserAccounts As New UserAcountCollection
    Public objKeywords As New KeywordCollection
    Public objKeywordCategories As New KeywordCategoriesCollection
    Public objMyKeywordsCollection As New MyKeywordsCollection
    Public objSectionCollection As New SectionCollection
    Public objFolderCollection As New FolderCollection
    Public objSharedFoldersCollection As New SharedFoldersCollection

    ''' <summary>
    ''' Resume position for the repetitive listbox search in subSearchListbox. It holds the index
    ''' just after the last match, or 0 to restart from the top.
    ''' </summary>
    Public intSearchIndex As Integer
    Public Locale As String

    Public RTL As Boolean
    Public bolCompressFolder As Boolean

    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 201 captions (0 to 200) and arFolderTree holds
    ''' 6 by 50001 cells.
    ''' </summary>
    Public arCaptions(200) As String
    Public arFolderTree(5, 50000) As String
    ''' <summary>
    ''' Reads the stored locale into Locale and returns whether it is a right-to-left language. It
    ''' does not assign RTL itself, so callers store the result.
    ''' </summary>
    Public Function fnSetRTL() As Boolean
        'Set Locale and RTL values
        Locale = GetSetting(RegSection, "defaults", "Locale", "english")
        ' The comparison is case-insensitive, so "Hebrew" or "ARABIC" also return True.
        If Locale.ToLower = "hebrew" Or Locale.ToLower = "arabic" Then
            Return True
        Else
            ' Only the exact text "NA" is normalised to english; any other value, including "Na",
            ' is kept as stored.
            If Locale = "NA" Then
                Locale = "english"
            End If
            Return False
        End If
    End Function
    Public Function fnMustBeFromList(cmb As System.Windows.Forms.ComboBox) As Boolean
        ' FindStringExact matches the whole item text ignoring case and returns -1 when nothing
        ' matches. On a miss the user is warned, focus returns to the box and its list is opened
        ' for picking.
        If cmb.FindStringExact(cmb.Text) = -1 Then
            MessageBox.Show("Must be from list", Logo, MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmb.Focus()
            cmb.DroppedDown = True
            ' Resets the cursor in case the caller had set a wait cursor before validating.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        End If
    End Function
    Public Function fnCheckConnection(ByVal strConnectionString As String) As Boolean
        'Used
        Dim myConnection As New System.Data.SqlClient.SqlConnection(strConnectionString)
        ' Opens and immediately closes a throwaway connection purely as a reachability test. Any
        ' failure, such as a wrong server name or bad credentials, is shown to the user and
        ' reported as False.
        Try
            myConnection.Open()
            myConnection.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Public Function fnCreateUsersCollection()
        Try
            'Used
            Dim sqlConn As New SqlConnection(connStr)
            ' Every employee row is loaded except the one with ID '0000'.
            Dim cmdString As String = "Select * FROM [employees] WHERE ID <> '0000'"
            Dim sqlComm As New SqlCommand(cmdString, sqlConn)
            Dim sqlReader As SqlDataReader
            Dim UserAcc As New UserAccount
            sqlConn.Open()
            ' CloseConnection ties the connection's lifetime to the reader, so closing either one
            ' ends the connection.
            sqlReader = sqlComm.ExecuteReader(CommandBehavior.CloseConnection)
            While sqlReader.Read
                UserAcc.ID = sqlReader("ID").ToString
                UserAcc.UserName = sqlReader("Username").ToString
                UserAcc.FName = sqlReader("FName").ToString
                UserAcc.LName = sqlReader("LName").ToString
                UserAcc.Active = sqlReader("position").ToString
                UserAcc.Email = sqlReader("Email").ToString
                UserAcc.Role = sqlReader("Role").ToString
                UserAcc.Section = sqlReader("Section").ToString
                UserAcc.Title = sqlReader("Title").ToString
                UserAcc.SecurityLevel = sqlReader("SecurityLevel").ToString
                UserAcc.PW = sqlReader("PW").ToString
                objUserAccounts.Add(UserAcc)
            End While
            sqlConn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Runs the caller's query, which must return libCode, LibDescription and DocumentPath columns,
    ''' and appends one library per row to objDocLibs. An error is shown and leaves whatever rows
    ''' were already added.
    ''' </summary>
    Public Function fnCreateDocLibCollection(strSql As String)
        Try
            'Used
            Dim sqlConn As New SqlConnection(connStr)
            Dim sqlComm As New SqlCommand(strSql, sqlConn)
            Dim sqlReader As SqlDataReader
            Dim objDocLib As New DocLib
            sqlConn.Open()
            sqlReader = sqlComm.ExecuteReader(CommandBehavior.CloseConnection)
            While sqlReader.Read
                objDocLib.Code = sqlReader("libCode").ToString
                objDocLib.Name = sqlReader("LibDescription").ToString
                objDocLib.FullPath = sqlReader("DocumentPath").ToString
                objDocLibs.Add(objDocLib)
            End While
            sqlConn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The caller's query must return DocKeywordID, Keyword and KeywordCategory columns; results
    ''' are appended to objKeywords without clearing it.
    ''' </summary>
    Public Function fnCreateKeywordCollection(strSql As String)
        Try
            'Used
            Dim sqlConn As New SqlConnection(connStr)
            Dim sqlComm As New SqlCommand(strSql, sqlConn)
            Dim sqlReader As SqlDataReader
            Dim obj As New KeyWord
            sqlConn.Open()
            sqlReader = sqlComm.ExecuteReader(CommandBehavior.CloseConnection)
            While sqlReader.Read
                obj.ID = sqlReader("DocKeywordID").ToString
                obj.Keyword = sqlReader("Keyword").ToString
                obj.Category = sqlReader("KeywordCategory").ToString
                objKeywords.Add(obj)
            End While
            sqlConn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The query must supply CategoryID and CategoryName; rows are appended to
    ''' objKeywordCategories.
    ''' </summary>
    Public Function fnCreateKeywordCategoriesCollection(strSql As String)
        Try
            'Used
            Dim sqlConn As New SqlConnection(connStr)
            Dim sqlComm As New SqlCommand(strSql, sqlConn)
            Dim sqlReader As SqlDataReader
            Dim obj As New KeywordCategories
            sqlConn.Open()
            sqlReader = sqlComm.ExecuteReader(CommandBehavior.CloseConnection)
            While sqlReader.Read
                obj.ID = sqlReader("CategoryID").ToString
                obj.Name = sqlReader("CategoryName").ToString
                objKeywordCategories.Add(obj)
            End While
            sqlConn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as the keyword loader but without a category column, feeding
    ''' objMyKeywordsCollection.
    ''' </summary>
    Public Function fnCreateMyKeywordCollection(strSql As String)
        'Creates My Keyword Collection
        Try
            'used
            Dim sqlConn As New SqlConnection(connStr)
            Dim sqlComm As New SqlCommand(strSql, sqlConn)
            Dim sqlReader As SqlDataReader
            Dim obj As New MyKeywords
            sqlConn.Open()
            sqlReader = sqlComm.ExecuteReader(CommandBehavior.CloseConnection)
            While sqlReader.Read
                obj.ID = sqlReader("DocKeywordID").ToString
                obj.Keyword = sqlReader("Keyword").ToString
                objMyKeywordsCollection.Add(obj)
            End While
            sqlConn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Fills a listbox with the SearchField column of every row returned by cmdString, run against
    ''' the given connection string rather than connStr.
    ''' </summary>
    Public Sub subPopulateList(lst As ListBox, ByVal cmdString As String, ByVal strConnectionString As String, SearchField As String)
        'Used
        Dim sqlConn As New SqlConnection(strConnectionString)
        Dim sqlComm As SqlCommand        '***** NOT INITIALIZED HERE!
        Dim sqlReader As SqlDataReader
        Dim lstCollection As New List(Of String)

        Try
            sqlComm = New SqlCommand(cmdString, sqlConn)
            sqlConn.Open()
            sqlReader = sqlComm.ExecuteReader(CommandBehavior.CloseConnection)
            While sqlReader.Read
                lstCollection.Add(sqlReader(SearchField).ToString)
            End While
            sqlReader.Close()
            ' With no rows the listbox keeps its current items, since the method returns before
            ' clearing anything.
            If lstCollection.Count = 0 Then Exit Sub
            lst.Text = lstCollection(0)
            lst.Items.Clear()
            ' BeginUpdate and EndUpdate suspend repainting so adding many items does not redraw
            ' the box once per item.
            lst.BeginUpdate()
            For Each itm As String In lstCollection
                lst.Items.Add(itm)
            Next
            lst.EndUpdate()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the SearchField value of the last row read, trimmed. "NA" comes back both when the
    ''' query yields no rows and when it fails, and a failure also shows a message.
    ''' </summary>
    Function fnFind(cmdString As String, SearchField As String) As String
        'used
        Dim sqlConn As New SqlConnection(connStr)
        Dim sqlComm As SqlCommand        '***** NOT INITIALIZED HERE!
        Dim sqlReader As SqlDataReader
        Try
            Dim strName As String = "NA"
            sqlComm = New SqlCommand(cmdString, sqlConn)
            sqlConn.Open()
            sqlReader = sqlComm.ExecuteReader(CommandBehavior.CloseConnection)
            ' Each row overwrites strName, so for a query returning rows with values "A" and "B"
            ' the result is "B".
            While sqlReader.Read
                strName = sqlReader(SearchField).ToString
            End While
            sqlReader.Close()
            Return Trim(strName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return "NA"
        End Try
    End Function
    ''' <summary>
    ''' Writes one row to tbTraceLog describing an action on a card or document file. It uses the
    ''' caller's connection, which must already be open because it is neither opened nor closed
    ''' here.
    ''' </summary>
    Public Function fnAddToTraceLog(conn As SqlConnection, ByVal intActionID As Integer, ByVal intCardID As Integer, ByVal intDocType As Integer, ByVal txtOldFile As String, ByVal txtFileName As String) As Boolean
        Dim cmd As New SqlCommand
        Dim strSql As String
        Try
            Dim intCardType = Right(intCardID, 1)
            ' The date is sent as text in month/day/year 24-hour form, and the time of day is sent
            ' separately from TimeValue.
            Dim varDate = Format(Now(), "MM/dd/yyyy HH:mm:ss")
            Dim varTime = TimeValue(Now())
            Dim txtComputerID = My.Computer.Name
            Dim txtModuleName = "ExplorerConnector"
            Dim txtUserName = objUserAccounts(UserID).UserName
            Dim txtUserID = objUserAccounts(UserID).FullName
            Dim varDateCreated, varDateLastModifed, varDateLastAccessed As String
            ' File dates are only collected when a file name is given and the file exists.
            ' Otherwise the GoTo skips to the insert with the three date variables still Nothing.
            If txtFileName = "" Then GoTo Lookup
            Dim fi As New System.IO.FileInfo(txtFileName)
            If fi.Exists = False Then GoTo Lookup
            varDateCreated = Format(fi.CreationTime, "MM/dd/yyyy")
            varDateLastModifed = Format(fi.LastWriteTime, "MM/dd/yyyy")
            varDateLastAccessed = Format(fi.LastAccessTime, "MM/dd/yyyy")
Lookup:
            ' The document type column receives the literal 4 from the SQL text; the intDocType
            ' argument is not bound to it.
            strSql = "INSERT INTO tbTraceLog(intActionID, intCardID, intDocType, varDate, varTime, txtUserName, txtUserID, txtComputerID, txtDocSubject, txtFileName, txtOld, txtNew, txtMsg,  varDateCreated, varDateLastModified, varDateLastAccessed) Values(" _
                & "@intActionID, @intCardID, 4, @varDate, @varTime, @txtUserName, @txtUserID, @txtComputerID, @txtDocSubject, @txtFileName, @txtOld, @txtNew, @txtMsg, @varDateCreated, @varDateLastModified, @varDateLastAccessed)"
            cmd = New SqlCommand(strSql, conn)
            cmd.Parameters.AddWithValue("@intActionID", intActionID)
            cmd.Parameters.AddWithValue("@intCardID", intCardID)
            cmd.Parameters.AddWithValue("@varDate", varDate)
            cmd.Parameters.AddWithValue("@varTime", CStr(varTime))
            cmd.Parameters.AddWithValue("@txtUserName", If(txtUserID, ""))
            cmd.Parameters.AddWithValue("@txtUserID", If(txtUserName, ""))
            cmd.Parameters.AddWithValue("@txtComputerID", txtComputerID)
            ' Reads the subject directly from the main form's text box, so that form must be
            ' loaded when this runs.
            cmd.Parameters.AddWithValue("@txtDocSubject", frExplorerConnector.txtSubject.Text)
            cmd.Parameters.AddWithValue("@txtFileName", If(txtFileName, ""))
            cmd.Parameters.AddWithValue("@txtOld", If(txtOldFile, ""))
            cmd.Parameters.AddWithValue("@txtNew", If(txtFileName, ""))
            cmd.Parameters.AddWithValue("@txtMsg", txtModuleName)
            ' If(x, "") turns the Nothing left by a skipped file lookup into an empty string.
            cmd.Parameters.AddWithValue("@varDateCreated", If(varDateCreated, ""))
            cmd.Parameters.AddWithValue("@varDateLastModified", If(varDateLastModifed, ""))
            cmd.Parameters.AddWithValue("@varDateLastAccessed", If(varDateLastAccessed, ""))
            ' ExecuteScalar executes the insert, and its result is ignored.
            cmd.ExecuteScalar()
            Return True
        Catch ex As Exception
            ' On failure the message is shown and the function ends without a Return, so it yields
            ' the Boolean default False.
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Enables the given control only when the target directory exists, and returns the same result
    ''' so callers can branch on it.
    ''' </summary>
    Public Function fnTargetDirExist(ByVal strDocPath As String, ctrl As Control) As Boolean
        'Used
        If My.Computer.FileSystem.DirectoryExists(strDocPath) = True Then
            ctrl.Enabled = True
            Return True
        Else
            ctrl.Enabled = False
            Return False
        End If
    End Function
    ''' <summary>
    ''' Builds a SqlClient connection string from registry settings. Only the "SQL" type produces
    ''' one, so "OLEDB" or any other value returns Nothing.
    ''' </summary>
    Public Function fnConnectionString(strType As String) As String
        'Used
        Dim DbaseName As String = GetSetting(RegSection, "Locations", "DbaseName", "")
        Dim SQLserver As String = GetSetting(RegSection, "Locations", "SQLServer", "")
        Dim UID As String = GetSetting(RegSection, "Titlebar", "UID", "")
        Dim PWD As String = GetSetting(RegSection, "Titlebar", "PWD", "")
        ' The stored setting is text, and comparing it to 0 below converts it to a number. "0" or
        ' an absent setting selects Windows integrated security; any other number selects SQL
        ' login with the stored UID and PWD.
        Dim SqlAuthentication As String = GetSetting(RegSection, "Titlebar", "SqlAuthentication", 0)
        Dim DBasePath As String = GetSetting(RegSection, "Locations", "DbasePath", "C:\")

        Dim strConnStr As String
        Select Case strType
            Case "SQL"
                If SqlAuthentication = 0 Then
                    ' For example, server "DBSRV" and database "Docs" give "Server = DBSRV;
                    ' Database = Docs; Integrated Security = True;".
                    strConnStr = "Server = " & SQLserver & "; Database = " & DbaseName & "; Integrated Security = True;"
                Else
                    strConnStr = "Server =" & SQLserver & "; Database=" & DbaseName & "; UID=" & UID & "; PWD=" & PWD & ";"
                End If
            Case "OLEDB"
        End Select
        Return strConnStr

    End Function
    ''' <summary>
    ''' Returns the first column of the first row from a SELECT assembled from the three arguments;
    ''' errors return "NA" without any message.
    ''' </summary>
    Public Function fnLookup(ByVal LookFor As String, ByVal Domain As String, ByVal Criteria As String) As String
        'Used
        Dim strSql As String
        Dim cmd As SqlCommand
        Dim sqlConn As New SqlConnection(connStr)
        Try
            ' The pieces are concatenated as given, so fnLookup("Username", "employees", "ID =
            ' '12'") runs "SELECT Username FROM employees WHERE ID = '12'". Any quoting inside
            ' Criteria must already be present in the argument.
            strSql = "SELECT " & LookFor & " FROM " & Domain & " WHERE " & Criteria
            cmd = New SqlCommand(strSql, sqlConn)
            sqlConn.Open()
            ' ExecuteScalar returns Nothing when no row matches, so callers can receive Nothing as
            ' well as "NA".
            Dim response As String = cmd.ExecuteScalar
            sqlConn.Close()
            Return response
        Catch ex As Exception
            sqlConn.Close()
            Return "NA"
        End Try
    End Function
    ''' <summary>
    ''' Passes when keywords are optional; otherwise it requires at least one keyword in the main
    ''' form's document keyword list.
    ''' </summary>
    Public Function fnCheckForKeywords() As Boolean
        If bolKeywordsRequired = False Then Return True
        If frExplorerConnector.lstDocKeywords.Items.Count = 0 Then
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Type chooses the mode: 1 selects the first item starting with the text, 2 steps to the next
    ''' item containing it on each call, and 3 selects every item containing it. With bolMylist the
    ''' items are MyList entries whose display text is fetched late-bound from CollectionObject by
    ''' ItemData.
    ''' </summary>
    Public Sub subSearchListbox(searchString As String, lb As ListBox, Type As Integer, bolMylist As Boolean, CollectionObject As Object)
        'Searches listbox for partial or whole words as you type
        'Used
        If searchString = String.Empty Then Exit Sub
        'type=1 start with search
        'type=3 partial search
        'type=2 repetitive search
        Dim LastItem As Integer = lb.Items.Count - 1
        Dim index As Integer
        Dim strDesc As String
        Select Case Type
            Case 1
                ' FindString is a case-insensitive prefix match, and a miss leaves the current
                ' selection untouched.
                index = lb.FindString(searchString)
                If index <> -1 Then
                    lb.SelectedItems.Clear()
                    lb.SetSelected(index, True)
                    Exit Sub
                End If
            Case 2
                'Sets the search to continue from the item after the previous selection- intSearchIndex
                For i As Integer = intSearchIndex To LastItem
                    ' The search resumes at intSearchIndex. A match stores the next index, and
                    ' each non-match resets it to 0, so running out without a match restarts the
                    ' next call from the top. Example: with matches at items 2 and 5, successive
                    ' calls from 0 select 2, then 5, then find nothing and reset, then select 2
                    ' again.
                    If bolMylist = True Then
                        Dim MySelectedItem As MyList = lb.Items.Item(i)
                        strDesc = CollectionObject.ID(MySelectedItem.ItemData).Name
                    Else
                        strDesc = lb.Items.Item(i)
                    End If

                    ' InStr is 1-based and returns 0 when not found, so any nonzero value means
                    ' the item contains the text, compared in lower case on both sides.
                    If InStr(strDesc.ToLower, searchString.ToLower) <> 0 Then
                        lb.SetSelected(i, True)
                        intSearchIndex = i + 1
                        Exit Sub
                    Else
                        intSearchIndex = 0
                    End If
                Next
            Case 3
                ' Always scans the whole list; SetSelected adds matches to the existing selection
                ' without clearing earlier ones.
                intSearchIndex = 0
                For i As Integer = intSearchIndex To LastItem
                    If bolMylist = True Then
                        Dim MySelectedItem As MyList = lb.Items.Item(i)
                        strDesc = CollectionObject.ID(MySelectedItem.ItemData).Name
                    Else
                        strDesc = lb.Items.Item(i)
                    End If

                    If InStr(strDesc.ToLower, searchString.ToLower) <> 0 Then
                        lb.SetSelected(i, True)
                    End If
                Next

        End Select
    End Sub
    Public Const CREATE_NEW_DOC = 2
    Public Const CREATE_NEW_CARD = 1

    Public strDocFullPath, strTargetFullPath As String
    Public Function fnCreateSectionCollection(strSql As String) As Boolean
        Try
            'Used
            If strSql = "" Then
                ' An empty query falls back to loading every section's ID and description.
                strSql = "SELECT SectionID,SectionDescription FROM section"
            End If
            ' Both the collection and its hash are cleared before reloading, so repeated calls
            ' replace the sections rather than accumulating them.
            objSectionCollection.Clear()
            objSectionCollection.ClearHash()
            Dim sqlConn As New SqlConnection(connStr)
            Dim sqlComm As New SqlCommand(strSql, sqlConn)
            Dim sqlReader As SqlDataReader
            Dim objSection As New Section
            sqlConn.Open()
            sqlReader = sqlComm.ExecuteReader(CommandBehavior.CloseConnection)
            While sqlReader.Read
                objSection.ID = sqlReader("SectionID").ToString
                objSection.Name = sqlReader("SectionDescription").ToString
                objSectionCollection.Add(objSection)
            End While
            sqlConn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reloads objSharedFoldersCollection for one section from a stored procedure, replacing any
    ''' previous contents.
    ''' </summary>
    Public Function fnCreateSharedFolderCollection(ByVal intSectionID As Integer) As Boolean
        'Used
        Try
            objSharedFoldersCollection.Clear()
            objSharedFoldersCollection.ClearHash()
            Dim sqlConn As New SqlConnection(connStr)
            Dim command As New SqlClient.SqlCommand()
            Dim sqlReader As SqlDataReader
            Dim obj As New SharedFolders

            ' The section ID is passed as the @SectionID parameter, and each returned row
            ' contributes its fileID and SectionID.
            command.Parameters.AddWithValue("@SectionID", intSectionID)
            command.CommandType = CommandType.StoredProcedure
            command.CommandText = "spCreateSharedFolderCollection14"
            command.Connection = sqlConn
            sqlConn.Open()
            sqlReader = command.ExecuteReader(CommandBehavior.CloseConnection)
            While sqlReader.Read
                obj.FolderID = sqlReader("fileID")
                obj.SectionID = sqlReader("SectionID")
                objSharedFoldersCollection.Add(obj)
            End While
            sqlConn.Close()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' An empty strSql loads folders through the stored procedure. Any other text is run as a plain
    ''' query, which must return the same six columns read below.
    ''' </summary>
    Public Function fnCreateFolderCollection(ByVal strSql As String) As Boolean
        'Used
        Try
            Dim sqlConn As New SqlConnection(connStr)
            Dim command As New SqlClient.SqlCommand()
            Dim sqlReader As SqlDataReader
            Dim obj As New Folders
            objFolderCollection.Clear()
            objFolderCollection.ClearHash()
            If strSql = "" Then
                command.CommandType = CommandType.StoredProcedure
                command.CommandText = "spCreateFolderCollection14"
                command.Connection = sqlConn
            Else
                ' Replaces the command built above with a text command bound to the same
                ' connection.
                command = New SqlCommand(strSql, sqlConn)
            End If

            sqlConn.Open()
            sqlReader = command.ExecuteReader(CommandBehavior.CloseConnection)
            While sqlReader.Read
                obj.FolderID = sqlReader("fileID")
                obj.FolderName = sqlReader("FileName")
                obj.FolderDescription = sqlReader("FileDescription")
                obj.CabinetID = sqlReader("FileCategoryID")
                obj.Active = sqlReader("Active")
                obj.SectionID = sqlReader("SectionID")
                objFolderCollection.Add(obj)
            End While
            ' Closing the reader also closes the connection because of CloseConnection, so the
            ' following Close has nothing left to do.
            sqlReader.Close()
            sqlConn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Module
