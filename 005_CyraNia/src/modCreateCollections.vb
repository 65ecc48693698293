Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Fills the in-memory collections from the database. Each loader clears its collection first,
''' reads the rows into one reused record and adds it; an error is shown and gives False.
''' </summary>
Module modCreateCollections

    ''' <summary>
    ''' Loads the libraries for EmployeeID through spCreateDocLibCollection14; frNewDocLib calls it
    ''' with "0000" right after inserting a library. The collection is emptied before the query
    ''' runs. A failed call therefore returns False with the collection empty or holding only the
    ''' rows read before the error.
    ''' </summary>
    Public Function fnCreateDocLibCollection(ByVal EmployeeID As String) As Boolean
        Try
            objDocLibCollection.Clear()
            objDocLibCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand("spCreateDocLibCollection14", conn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@EmployeeID", EmployeeID)
            Dim oDocLib As New DocLib
            conn.Open()
            ' CloseConnection ties the connection to the reader's lifetime. On the success path
            ' the explicit conn.Close after the loop ends both.
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                ' SqlDataReader falls back to a case-insensitive match when looking up a column by
                ' name, so "libCode" reads the LibCode column that frNewDocLib inserts.
                oDocLib.Code = reader("libCode").ToString
                oDocLib.Name = reader("LibDescription").ToString
                oDocLib.FullPath = reader("DocumentPath").ToString
                objDocLibCollection.Add(oDocLib)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            ' Every loader in this module reports an error in a message box titled with Logo and
            ' returns False instead of throwing, so callers must check the result.
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An empty strSql loads every employee but the built-in admin ('0000').
    ''' </summary>
    Public Function fnCreateUsersCollection(ByVal strSql As String) As Boolean
        Try
            If strSql = "" Then
                strSql = "Select * FROM [employees] WHERE ID <> '0000'"
            End If
            objUserAccounts.Clear()
            objUserAccounts.ClearHash()
            Dim conn As New SqlConnection(connStr)
            ' A caller's strSql runs as given. It must return every column read below, because a
            ' missing column makes the reader throw and the call returns False.
            Dim cmd As New SqlCommand(strSql, conn)
            Dim objUser As New UserAccount
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read()
                objUser.ID = reader.Item("ID").ToString
                objUser.UserName = reader.Item("Username").ToString
                objUser.FName = reader.Item("FName").ToString
                objUser.LName = reader.Item("LName").ToString
                ' Active comes from the position column. Val reads the leading number of the text:
                ' "1" gives 1, while a NULL column (ToString gives "") or non-numeric text gives
                ' 0.
                objUser.Active = Val(reader.Item("position").ToString)
                objUser.Email = reader.Item("Email").ToString
                objUser.Role = reader.Item("Role").ToString
                ' Section also goes through Val, so an empty or NULL section becomes 0.
                objUser.Section = Val(reader.Item("Section").ToString)
                objUser.Title = reader.Item("Title").ToString
                ' SecurityLevel is kept as text; its numbers correspond to the IDs 0 to 3 built by
                ' fnCreateSecurityLevelCollection.
                objUser.SecurityLevel = reader.Item("SecurityLevel").ToString
                objUser.PW = reader.Item("PW").ToString
                objUserAccounts.Add(objUser)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An empty strSql loads all folders through spCreateFolderCollection14; otherwise strSql
    ''' selects rows of [files].
    ''' </summary>
    Public Function fnCreateFolderCollection(ByVal strSql As String) As Boolean
        Try
            objFolderCollection.Clear()
            objFolderCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As SqlCommand
            ' With no strSql the stored procedure supplies the rows. Otherwise the caller's query
            ' must return fileID, FileName, FileDescription, FileCategoryID, Active and SectionID.
            If strSql = "" Then
                cmd = New SqlCommand("spCreateFolderCollection14", conn)
                cmd.CommandType = CommandType.StoredProcedure
            Else
                cmd = New SqlCommand(strSql, conn)
            End If
            Dim obj As New Folders
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                ' fileID is assigned exactly as the reader returns it, with no ToString or Val,
                ' unlike the other columns.
                obj.FolderID = reader("fileID")
                obj.FolderName = reader("FileName").ToString
                obj.FolderDescription = reader("FileDescription").ToString
                ' FileCategoryID is the same column fnCreateCabinetCollection stores as
                ' CabinetName, so a folder's CabinetID corresponds to a cabinet's CabinetName.
                obj.CabinetID = reader("FileCategoryID").ToString
                ' Active and SectionID go through Val, so empty or NULL values become 0.
                obj.Active = Val(reader("Active").ToString)
                obj.SectionID = Val(reader("SectionID").ToString)
                objFolderCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the shared-folder list for one section through spCreateSharedFolderCollection14,
    ''' keeping only each row's fileID and SectionID.
    ''' </summary>
    Public Function fnCreateSharedFolderCollection(ByVal intSectionID As Integer) As Boolean
        Try
            objSharedFoldersCollection.Clear()
            objSharedFoldersCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand("spCreateSharedFolderCollection14", conn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@SectionID", intSectionID)
            Dim obj As New SharedFolders
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                obj.FolderID = reader("fileID")
                obj.SectionID = Val(reader("SectionID").ToString)
                objSharedFoldersCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' strSql must return SectionID and SectionDescription; an empty one reads every section.
    ''' </summary>
    Public Function fnCreateSectionCollection(ByVal strSql As String) As Boolean
        Try
            If strSql = "" Then
                strSql = "SELECT SectionID,SectionDescription FROM section"
            End If
            objSectionCollection.Clear()
            objSectionCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand(strSql, conn)
            Dim objSection As New Section
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                ' Both fields are stored as text, whatever the column types are.
                objSection.ID = reader("SectionID").ToString
                objSection.Name = reader("SectionDescription").ToString
                objSectionCollection.Add(objSection)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The template's file name is its TemplateDot; an empty strSql reads every template.
    ''' </summary>
    Public Function fnCreateTemplateCollection(ByVal strSql As String) As Boolean
        Try
            If strSql = "" Then
                strSql = "SELECT * FROM Templates"
            End If
            objTemplateCollection.Clear()
            objTemplateCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand(strSql, conn)
            Dim obj As New Template
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                ' ID is kept as returned. TemplateLib goes through Val, so an empty or NULL
                ' TemplateLib becomes 0.
                obj.ID = reader("ID")
                obj.FileName = reader("TemplateDot").ToString
                obj.Description = reader("Description").ToString
                obj.TemplateLib = Val(reader("TemplateLib").ToString)
                obj.strDateFormat = reader("strDateFormat").ToString
                objTemplateCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the template loader's pattern: an empty strSql reads all of TemplateLib, and any
    ''' other query must return LibID and LibDescription.
    ''' </summary>
    Public Function fnCreateTemplateLibCollection(ByVal strSql As String) As Boolean
        Try
            If strSql = "" Then
                strSql = "SELECT * FROM TemplateLib"
            End If
            objTemplateLibCollection.Clear()
            objTemplateLibCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand(strSql, conn)
            Dim obj As New TemplateLib
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                obj.LibID = reader("LibID")
                obj.LibDescription = reader("LibDescription").ToString
                objTemplateLibCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads every keyword through spCreateKeywordCollection14, with no filter parameter.
    ''' </summary>
    Public Function fnCreateKeywordCollection() As Boolean
        Try
            objKeywords.Clear()
            objKeywords.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand("spCreateKeywordCollection14", conn)
            cmd.CommandType = CommandType.StoredProcedure
            Dim oKeyword As New KeyWord
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                ' Unlike Val, CInt throws on empty or non-numeric text. "12" becomes 12, but a
                ' NULL DocKeywordID ends the whole load through the Catch, which returns False.
                oKeyword.ID = CInt(reader("DocKeywordID").ToString)
                oKeyword.Keyword = reader("Keyword").ToString
                ' Category uses Val, so a NULL category becomes 0 instead of stopping the load.
                oKeyword.Category = Val(reader("KeywordCategory").ToString)
                objKeywords.Add(oKeyword)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function fnCreateKeywordCategoriesCollection(ByVal strSql As String) As Boolean
        Try
            If strSql = "" Then
                ' The default query sorts by CategoryName, and rows are added in the order the
                ' reader returns them.
                strSql = "Select * FROM [tbDocKeywordsCategories] ORDER BY CategoryName"
            End If
            objKeywordCategories.Clear()
            objKeywordCategories.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand(strSql, conn)
            Dim oCategories As New KeywordCategories
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                oCategories.ID = reader.Item("CategoryID").ToString
                oCategories.Name = reader.Item("CategoryName").ToString
                objKeywordCategories.Add(oCategories)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Cabinets are the rows of FilesCategory: the name is the cabinet's key.
    ''' </summary>
    Public Function fnCreateCabinetCollection(ByVal strSql As String) As Boolean
        Try
            If strSql = "" Then
                strSql = "SELECT * FROM FilesCategory"
            End If
            objCabinetCollection.Clear()
            objCabinetCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand(strSql, conn)
            Dim obj As New Cabinets
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                ' The key comes from FileCategoryID and the description from FileCategory.
                obj.CabinetName = reader("FileCategoryID").ToString
                obj.CabinetDescription = reader("FileCategory").ToString
                objCabinetCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The cost catalog (tbHU); Active is stored as 0 or -1.
    ''' </summary>
    Public Function fnCreateTALVENORCollection(ByVal strSql As String) As Boolean
        Try
            If strSql = "" Then
                strSql = "SELECT * FROM tbHU"
            End If
            objTALVENORCollection.Clear()
            objTALVENORCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand(strSql, conn)
            Dim obj As New TALVENOR
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                ' ID is assigned as returned. Type goes through Val, so an empty or NULL type
                ' becomes 0.
                obj.ID = reader("ID")
                obj.Type = Val(reader("Type").ToString)
                obj.Description = reader("Description").ToString
                ' Any non-zero number counts as active: "-1" gives True, "0" gives False, and NULL
                ' (read as "") gives 0 and so False.
                obj.Active = (Val(reader("Active").ToString) <> 0)
                objTALVENORCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The levels an employee's SecurityLevel column holds: 0 administrator, 1 read only, 2 limited
    ''' user, 3 normal user.
    ''' </summary>
    Public Function fnCreateSecurityLevelCollection() As Boolean
        ' IDs come from array positions, so the order of these names fixes each level's number;
        ' for example, "Limited User" is 2. Nothing is read from the database, so the function
        ' always returns True.
        Dim arNames() As String = {"Administrator", "Read Only", "Limited User", "Normal User"}
        Dim obj As New SecurityLevel
        objSecurityLevelCollection.Clear()
        objSecurityLevelCollection.ClearHash()
        For i As Integer = 0 To arNames.Length - 1
            obj.ID = i
            obj.Name = arNames(i)
            objSecurityLevelCollection.Add(obj)
        Next
        Return True
    End Function

    ''' <summary>
    ''' The addressees of one out letter.
    ''' </summary>
    Public Function fnCreateAddresseeCollection(ByVal LetterID As Object) As Boolean
        Try
            objAddresseeCollection.Clear()
            objAddresseeCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand("Select * FROM [addressee] WHERE LetterID=@LetterID", conn)
            ' Val turns the value's text into a number, and CInt makes it an integer: "42" gives
            ' 42, "12abc" gives 12 and "abc" gives 0. That integer is the LetterID the query
            ' filters on.
            cmd.Parameters.AddWithValue("@LetterID", CInt(Val(LetterID)))
            Dim obj As New Addressee
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                obj.ID = reader("ID")
                obj.Name = reader("addressee").ToString
                obj.Email = reader("email").ToString
                obj.FullAddress = reader("FullAddress").ToString
                objAddresseeCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The distribution groups of the user's workgroup.
    ''' </summary>
    Public Function fnCreateContactGroupCollection(ByVal strSql As String) As Boolean
        Try
            objContactGroupCollection.Clear()
            objContactGroupCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As SqlCommand
            If strSql = "" Then
                ' With no strSql, only groups whose section equals the global SectionID are read,
                ' ordered by group name. A caller's query must return GroupID and [Distribution
                ' Group].
                cmd = New SqlCommand("SELECT * FROM DistributionGroup WHERE section=@Section ORDER BY [Distribution Group]", conn)
                cmd.Parameters.AddWithValue("@Section", SectionID)
            Else
                cmd = New SqlCommand(strSql, conn)
            End If
            Dim obj As New ContactGroup
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                obj.GroupID = reader("GroupID")
                obj.Name = reader("Distribution Group").ToString
                objContactGroupCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The address book. With bolSection set only the contacts of the given workgroup, otherwise all.
    ''' </summary>
    Public Function fnCreateContactCollection(ByVal bolSection As Boolean, ByVal intSectionID As Integer) As Boolean
        ' The command is built without a connection in both branches; fnFillContacts attaches one
        ' before running it.
        Dim cmd As New SqlCommand
        If bolSection Then
            cmd.CommandText = "SELECT * FROM AddressBook WHERE section=@Section ORDER BY [name]"
            cmd.Parameters.AddWithValue("@Section", intSectionID)
        Else
            cmd.CommandText = "SELECT * FROM AddressBook ORDER BY [name]"
        End If
        Return fnFillContacts(objContactCollection, cmd)
    End Function

    ''' <summary>
    ''' strSql selects AddressBook rows joined with GroupList for one group.
    ''' </summary>
    Public Function fnCreateGroupMembersCollection(ByVal strSql As String) As Boolean
        ' strSql must return ID, name, email and FullAddress, the columns fnFillContacts reads.
        ' The command gets its connection there.
        Return fnFillContacts(objContactGroupMembersCollection, New SqlCommand(strSql))
    End Function

    ''' <summary>
    ''' Shared reader for both contact loaders. It empties the given collection, sets a new
    ''' connection on cmd (replacing any it had), and adds one Contact per row.
    ''' </summary>
    Private Function fnFillContacts(ByVal objCollection As ContactCollection, ByVal cmd As SqlCommand) As Boolean
        Try
            objCollection.Clear()
            objCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            cmd.Connection = conn
            Dim obj As New Contact
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                obj.ID = reader("ID")
                obj.Name = reader("name").ToString
                obj.Email = reader("email").ToString
                obj.FullAddress = reader("FullAddress").ToString
                objCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The users an in letter was sent to ([send to]); SendDate is "" until it is mailed.
    ''' </summary>
    Public Function fnCreateSendToCollection(ByVal LetterID As Object) As Boolean
        Try
            objSendToCollection.Clear()
            objSendToCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand("SELECT * FROM [send to] WHERE [id letter]=@LetterID", conn)
            cmd.Parameters.AddWithValue("@LetterID", CInt(Val(LetterID)))
            Dim obj As New SendTo
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                obj.ID = reader("id")
                obj.employeeID = reader("send to").ToString
                ' The display name is looked up in objUserAccounts, so fnCreateUsersCollection
                ' must already have loaded the users for names to be filled.
                obj.UserName = objUserAccounts.UserID(obj.employeeID).FullName
                ' A NULL date gives "". Any other value is formatted as a four-digit year,
                ' two-digit month and two-digit day joined by hyphens, so the text sorts in date
                ' order.
                If IsDBNull(reader("date")) Then
                    obj.SendDate = ""
                Else
                    obj.SendDate = Format(CDate(reader("date")), "yyyy-MM-dd")
                End If
                objSendToCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The user's favourite (Lock "L") and recent folders, newest first.
    ''' </summary>
    Public Function fnCreateFavoriteFoldersCollection(ByVal strSql As String) As Boolean
        Try
            objFavoriteFoldersCollection.Clear()
            objFavoriteFoldersCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            ' The inner join keeps only favourites whose folder still has a row in [files]. Rows
            ' come newest DateStamp first, and SQL Server places NULL stamps last in descending
            ' order.
            Dim cmd As New SqlCommand("SELECT tbFavoriteFolder.FolderID, [files].FileName, tbFavoriteFolder.Lock, tbFavoriteFolder.DateStamp " &
                                      "FROM tbFavoriteFolder INNER JOIN [files] ON tbFavoriteFolder.FolderID = [files].FileID " &
                                      "WHERE tbFavoriteFolder.UserName=@UserName ORDER BY tbFavoriteFolder.DateStamp DESC", conn)
            ' If(UserName, "") sends an empty string when UserName is Nothing, so the parameter
            ' always carries a value.
            cmd.Parameters.AddWithValue("@UserName", If(UserName, ""))
            Dim obj As New FavoriteFolder
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                obj.FolderID = reader("FolderID")
                obj.FolderName = reader("FileName").ToString
                obj.Lock = reader("Lock").ToString
                ' A NULL stamp becomes Nothing, so DBNull never reaches DateStamp.
                If IsDBNull(reader("DateStamp")) Then obj.DateStamp = Nothing Else obj.DateStamp = reader("DateStamp")
                objFavoriteFoldersCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The user's favourite (Lock "L") and recent documents, newest first.
    ''' </summary>
    Public Function fnCreateFavoriteDocsCollection(ByVal strSql As String) As Boolean
        Try
            objFavoriteDocsCollection.Clear()
            objFavoriteDocsCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            ' Same shape as the folder list, but read straight from tbFavoriteDocs without a join,
            ' so entries are not filtered against any other table.
            Dim cmd As New SqlCommand("SELECT FileName, Lock, DateStamp FROM tbFavoriteDocs WHERE UserName=@UserName ORDER BY DateStamp DESC", conn)
            cmd.Parameters.AddWithValue("@UserName", If(UserName, ""))
            Dim obj As New FavoriteDoc
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                obj.FileName = reader("FileName").ToString
                obj.Lock = reader("Lock").ToString
                If IsDBNull(reader("DateStamp")) Then obj.DateStamp = Nothing Else obj.DateStamp = reader("DateStamp")
                objFavoriteDocsCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The words of the thesaurus group (Keywords/KeywordsSimilar) that strWord belongs to.
    ''' </summary>
    Public Function fnCreateSimilarWordsCollection(ByVal strWord As String) As Boolean
        Try
            ' Unlike the other loaders, only Clear is called here; ClearHash is not.
            objSimilarWordsCollection.Clear()
            Dim conn As New SqlConnection(connStr)
            ' The first part returns every SimilarWord in the groups where strWord is either the
            ' head KeyWord or a SimilarWord. The second part adds the head word of any group where
            ' strWord is a SimilarWord. UNION removes duplicates. For example, with Keywords (7,
            ' "car") and KeywordsSimilar (7, "auto") and (7, "vehicle"), the word "auto" yields
            ' "auto", "vehicle" and "car".
            Dim cmd As New SqlCommand("SELECT SimilarWord FROM KeywordsSimilar WHERE KeyID IN " &
                                      "(SELECT KeyID FROM Keywords WHERE KeyWord=@Word UNION SELECT KeyID FROM KeywordsSimilar WHERE SimilarWord=@Word) " &
                                      "UNION SELECT KeyWord FROM Keywords WHERE KeyID IN (SELECT KeyID FROM KeywordsSimilar WHERE SimilarWord=@Word)", conn)
            cmd.Parameters.AddWithValue("@Word", strWord)
            Dim obj As New SimilarWord
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                obj.c = reader(0).ToString
                ' The searched word itself is dropped, so in the example above only "vehicle" and
                ' "car" are added.
                If obj.c <> strWord Then objSimilarWordsCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function fnCreatePixelTypeCollection() As Boolean
        Try
            objPixelTypeCollection.Clear()
            objPixelTypeCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand("SELECT PixelType, Description FROM tbPixelType ORDER BY PixelType", conn)
            Dim obj As New PixelType
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                ' Rows arrive in PixelType order, and ID keeps the column value as returned.
                obj.ID = reader("PixelType")
                obj.Description = reader("Description").ToString
                objPixelTypeCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function fnCreatePageSizeCollection() As Boolean
        Try
            objPageSizeCollection.Clear()
            objPageSizeCollection.ClearHash()
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand("SELECT * FROM tbScanSize ORDER BY ID", conn)
            Dim obj As New PageSize
            conn.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                obj.ID = reader("ID")
                obj.a = reader("PageSize").ToString
                ' ScanRight and ScanBottom go through Val, so empty or NULL sizes become 0.
                obj.ScanRight = Val(reader("ScanRight").ToString)
                obj.ScanBottom = Val(reader("ScanBottom").ToString)
                objPageSizeCollection.Add(obj)
            End While
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The files of one card in its library: "<ID><RR|R|M>[T<n>].ext" (in letter, out letter,
    ''' internal document). VerID is n (0 for the main document); the subject is the version's
    ''' description in tbDocVersions, or strSubject where it has none.
    ''' </summary>
    Public Function fnCreateLinkedDocsCollection(ByVal LibCode As String, ByVal ID As String, ByVal DocType As Integer, ByVal strSubject As String) As Boolean
        Try
            objDocVersionsCollection.Clear()
            objDocVersionsCollection.ClearHash()
            Dim strLibPath As String = objDocLibCollection(LibCode).FullPath
            ' Returns False without a message when the library's path is empty or its folder is
            ' missing. The collection has already been emptied at that point, so callers see no
            ' documents.
            If strLibPath = "" OrElse Not Directory.Exists(strLibPath) Then Return False
            ' Choose counts from 1: DocType 1 gives "RR", 2 gives "R", 3 gives "" and 4 gives "M".
            ' For ID "123" and DocType 2 the search pattern is "123R*". Outside 1 to 4 Choose
            ' returns Nothing, and the stem is just the ID.
            Dim strStem As String = ID & Choose(DocType, "RR", "R", "", "M")
            Dim arFiles As New List(Of String)
            For Each strFile As String In Directory.GetFiles(strLibPath, strStem & "*")
                ' The wildcard can also catch other cards, so the name's number is checked too.
                ' With stem "123" (DocType 3), "1234.doc" matches the pattern, but Val reads 1234
                ' from it and it is skipped. "123RR.doc" reads as 123, so only the fnGetDocType
                ' comparison decides whether it is kept.
                If fnGetDocType(strFile) = DocType And Val(Path.GetFileName(strFile)) = Val(ID) Then arFiles.Add(strFile)
            Next
            ' Files are sorted ascending by the number fnGetDocVersionID returns. List.Sort is not
            ' stable, so files with equal numbers may come in any order.
            arFiles.Sort(Function(a, b) fnGetDocVersionID(a).CompareTo(fnGetDocVersionID(b)))

            Dim conn As New SqlConnection(connStr)
            ' One command with a typed NVarChar(255) parameter is reused for every file, with only
            ' its value changed. It runs over a connection opened once for the whole loop.
            Dim cmd As New SqlCommand("SELECT VerDescription FROM tbDocVersions WHERE DocName=@DocName", conn)
            cmd.Parameters.Add("@DocName", SqlDbType.NVarChar, 255)
            Dim obj As New DocVersion
            Dim objDescription As Object
            conn.Open()
            For Each strFile As String In arFiles
                obj.FileName = Path.GetFileName(strFile)
                obj.FullPath = strFile
                obj.FileExtension = Path.GetExtension(strFile)
                obj.VerID = fnGetDocVersionID(strFile)
                obj.DocType = DocType
                cmd.Parameters("@DocName").Value = obj.FileName
                objDescription = cmd.ExecuteScalar()
                ' ExecuteScalar returns Nothing when tbDocVersions has no row for the name, and
                ' DBNull when the column is NULL. Both cases, and an empty description, fall back
                ' to strSubject. When several rows match, only the first row's value is used.
                If objDescription Is Nothing OrElse IsDBNull(objDescription) OrElse objDescription.ToString = "" Then
                    obj.Subject = strSubject
                Else
                    obj.Subject = objDescription.ToString
                End If
                objDocVersionsCollection.Add(obj)
            Next
            conn.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Module
