' Shared state and helpers for a form that files Outlook items into a SQL Server store. Registry
' values read through GetSetting under RegSection supply the connection string, user ID, locale
' and per-MailType defaults, and connStr is built from them when the module first initializes.
' subFormInitialize sets up frMain in a fixed order: captions, then users, section and header,
' then libraries, classifications, attachments, keyword categories, keywords, folder and format.
' Each fnCreate* loader clears its shared collection, fills it through a data reader, and on error
' shows a message box and returns False. The item fields (MailType, strSUBJECT, dtMailDate,
' strSENDER and the Safe* wrappers) are read by subFormInitialize and copied onto frMain.
Imports Redemption
Imports System.IO
Imports System.Data.SqlClient
Imports Outlook = Microsoft.Office.Interop.Outlook
Module modExplorer
    ''' <summary>
    ''' frMain is the one form instance that every helper here reads from and writes to.
    ''' </summary>
    Public frMain As frIn = New frIn
    Public frMainFolders As New frFolders
    Public frMainTasks As New frTasks

    ''' <summary>
    ''' MailType picks the defaults and the item source. For defaults, 1 and 3 use the "In" registry
    ''' keys, 2 uses "Out" and 4 uses "Int". For attachments, 1 and 2 enumerate objSafeMailItem and
    ''' 3 enumerates objSafePostItem.
    ''' </summary>
    Public MailType As Integer

    Public MirrorStatus As Boolean
    ''' <summary>
    ''' When True, subSetHeader resets the title to drop the selected-item count, but leaves the
    ''' attachment controls as it set them.
    ''' </summary>
    Public SendStatus As Boolean

    ''' <summary>
    ''' When True, fnCheckForKeywords fails while lstDocKeywords is empty.
    ''' </summary>
    Public bolKeywordsRequired As Boolean

    Public strMessage As String
    Public strCareOf As String
    Public strEmail As String
    Public strSUBJECT As String
    Public strSENDER As String
    Public strADDRESSEE As String
    Public strWRITER As String
    ''' <summary>
    ''' Copied into txtRef by subFormInitialize; "Email" is used unless another value is assigned
    ''' first.
    ''' </summary>
    Public strREF As String = "Email"
    ''' <summary>
    ''' Shown in dtEmail. An unset Date is its default minimum value, which the picker may reject.
    ''' </summary>
    Public dtMailDate As Date
    Public strDocType As String
    Public WithEvents objExplorer As Microsoft.Office.Interop.Outlook.Explorer
    Public WithEvents objInspector As Microsoft.Office.Interop.Outlook.Inspector

    Public WithEvents objMailItem As Outlook.MailItem
    Public WithEvents objPostItem As Outlook.PostItem
    Public WithEvents objReportItem As Outlook.ReportItem

    Public WithEvents objOutlook As Outlook.Application
    Public WithEvents objNameSpace As Outlook.NameSpace
    Public oOutlook As Microsoft.Office.Interop.Outlook.Application


    Public WithEvents objCalendar As Outlook.CalendarView

    ''' <summary>
    ''' These wrappers are created up front so that subFormInitialize can enumerate their
    ''' Attachments without a Nothing check.
    ''' </summary>
    Public WithEvents objSafeMailItem As New SafeMailItem
    Public WithEvents objSafePostItem As New SafePostItem
    Public WithEvents objSafereportItem As New SafeReportItem

    Public strTargetFullPath As String

    ''' <summary>
    ''' Each collection is cleared and refilled by its fnCreate* loader. Lookups go by key
    ''' (objDocLibCollection(LibCode)) or by user ID (objUserAccounts.UserID(...)).
    ''' </summary>
    Public objDocLibCollection As DocLibCollection = New DocLibCollection
    Public objUserAccounts As UserAcountCollection = New UserAcountCollection
    Public objKeywords As KeywordCollection = New KeywordCollection
    Public objKeywordCategories As KeywordCategoriesCollection = New KeywordCategoriesCollection
    Public objMyKeywordsCollection As MyKeywordsCollection = New MyKeywordsCollection
    ''' <summary>
    ''' Start position for the next Type 2 search in subSearchListbox. It is advanced past each
    ''' match and reset to 0 on a miss or by a Type 3 search.
    ''' </summary>
    Public intSearchIndex As Integer
    ''' <summary>
    ''' Caption used for every message box in this module.
    ''' </summary>
    Public Const Logo = "CyraNia14"
    ''' <summary>
    ''' Application name passed to every GetSetting call in this module.
    ''' </summary>
    Public Const RegSection = "cyrania14"
    ''' <summary>
    ''' "0000" means no employee ID was found in either registry key. That case is handled as user
    ''' "admin" in section 1.
    ''' </summary>
    Public UserID As String
    Public SectionID As Integer
    Public LibCode As String
    ''' <summary>
    ''' 0 means "use the registry FolderIn/FolderOut value for the MailType". Any other value is
    ''' used directly as the FileID.
    ''' </summary>
    Public DefaultFolder As Integer = 0
    Public DefaultClassification As String
    ''' <summary>
    ''' Only the first character of the registry string is used, so "31" gives 3 and a missing value
    ''' gives 1. A non-digit first character makes CInt throw during module initialization. VER 3
    ''' limits classifications to the user's section, and subSetHeader handles 1/9 and 2/3
    ''' differently.
    ''' </summary>
    Public VER As Integer = CInt(Left(GetSetting(RegSection, "TitleBar", "Ver", "1"), 1))
    Public Locale As String
    Public RTL As Boolean

    ''' <summary>
    ''' Built once, when the module initializes. Registry changes made after that do not affect
    ''' connStr.
    ''' </summary>
    Public connStr As String = fnConnectionString("SQL")

    Public ThreadCardID As Integer = 0
    Public ThreadCardType As Integer
    ''' <summary>
    ''' Localized UI strings indexed by number. This module reads indices 2, 18, 53 and 70.
    ''' </summary>
    Public arCaptions(200) As String
    Public Const CREATE_NEW_DOC = 2
    Public Const CREATE_NEW_CARD = 1
    Public arFolderTree(5, 50000) As String

    ''' <summary>
    ''' Sets Locale as a side effect. Hebrew or Arabic, in any case, returns True. The exact value
    ''' "NA" is rewritten to "english" and returns False. Anything else returns False unchanged.
    ''' </summary>
    Public Function fnSetRTL() As Boolean
        Locale = GetSetting(RegSection, "defaults", "Locale", "english")
        If Locale.ToLower = "hebrew" Or Locale.ToLower = "arabic" Then
            fnSetRTL = True
        ElseIf Locale = "NA" Then
            Locale = "english"
            fnSetRTL = False
        Else
            fnSetRTL = False
        End If
    End Function
    ''' <summary>
    ''' Accepts the combo text only when it matches an item exactly, ignoring case. For example,
    ''' "sales" matches "Sales", but "Sale" does not. On a miss it shows a message, focuses the box
    ''' and opens its list so the user can pick an item.
    ''' </summary>
    Public Function fnMustBeFromList(ByVal cmb As System.Windows.Forms.ComboBox) As Boolean
        fnMustBeFromList = cmb.FindStringExact(cmb.Text) <> -1
        If Not fnMustBeFromList Then
            MessageBox.Show("Must be from list", Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            cmb.Focus()
            cmb.DroppedDown = True
            Cursor.Current = Cursors.Arrow
        End If
    End Function
    ''' <summary>
    ''' Opens and immediately closes a connection only to test reachability. Any failure is shown to
    ''' the user and returns False.
    ''' </summary>
    Public Function fnCheckConnection(ByVal strConnectionString As String) As Boolean
        Dim cnPubs As New SqlConnection(strConnectionString)
        Try
            cnPubs.Open()
            cnPubs.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Public Function fnCreateUsersCollection() As Boolean
        Try
            objUserAccounts.Clear()
            objUserAccounts.ClearHash()

            Dim cmdUsers As SqlCommand
            Dim cnUsers As SqlConnection = New SqlConnection(connStr)
            cmdUsers = New SqlCommand()

            Dim myReader As SqlDataReader

            Dim objUserAccount As New UserAccount

            With cmdUsers
                .CommandType = CommandType.StoredProcedure
                .CommandText = "spCreateUsersCollection14"
                .Connection = cnUsers
                .Parameters.AddWithValue("@VER", 11)
            End With

            cnUsers.Open()
            Try
                ' CloseConnection ties the connection's lifetime to the reader, and the Finally
                ' below closes it even when reading throws.
                myReader = cmdUsers.ExecuteReader(CommandBehavior.CloseConnection)

                While myReader.Read
                    With objUserAccount
                        .ID = myReader("ID").ToString
                        .UserName = myReader("Username").ToString
                        .FName = myReader("FName").ToString
                        .LName = myReader("LName").ToString
                        .Active = myReader("position").ToString
                        .Email = myReader("Email").ToString
                        .Role = myReader("Role").ToString
                        .Section = myReader("Section").ToString
                        .Title = myReader("Title").ToString
                        .SecurityLevel = myReader("SecurityLevel").ToString
                        .PW = myReader("PW").ToString
                    End With
                    objUserAccounts.Add(objUserAccount)

                End While
            Finally
                cnUsers.Close()
            End Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Loads the document libraries the stored procedure returns for this employee ID, keeping
    ''' code, description and path. fnDefaultDocLib looks libraries up by code.
    ''' </summary>
    Public Function fnCreateDocLibCollection(ByVal UserID As String) As Boolean
        Try
            objDocLibCollection.Clear()
            objDocLibCollection.ClearHash()

            Dim cmdDocLibs As SqlCommand
            Dim cnDocLibs As SqlConnection = New SqlConnection(connStr)

            cmdDocLibs = New SqlCommand()

            With cmdDocLibs
                .CommandType = CommandType.StoredProcedure
                .CommandText = "spCreateDocLibCollection14"
                .Parameters.AddWithValue("@EmployeeID", UserID)
                .Connection = cnDocLibs
            End With
            Dim myReader As SqlDataReader

            Dim oDocLib As New DocLib
            cnDocLibs.Open()
            myReader = cmdDocLibs.ExecuteReader(CommandBehavior.CloseConnection)

            While myReader.Read
                With oDocLib
                    .Code = myReader("libCode").ToString
                    .Name = myReader("LibDescription").ToString
                    .FullPath = myReader("DocumentPath").ToString

                End With
                objDocLibCollection.Add(oDocLib)
            End While

            cnDocLibs.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Appends classification names to cmbClassification without clearing it, so the caller clears
    ''' first. With VER 3, only rows for section 0 or the current SectionID are kept. For example,
    ''' SectionID 4 keeps rows with SectionID 0 or 4.
    ''' </summary>
    Public Function fnPopulateClassification() As Boolean
        Try
            Dim strSql As String
            If VER = 3 Then
                strSql = "SELECT * FROM Classification WHERE SectionID=0 OR SectionID=" & SectionID
            Else
                strSql = "SELECT * FROM Classification"
            End If

            Dim cnClass As SqlConnection = New SqlConnection(connStr)
            Dim cmd As SqlCommand = New SqlCommand(strSql, cnClass)
            Dim myReader As SqlDataReader

            cnClass.Open()
            myReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            While myReader.Read
                frMain.cmbClassification.Items.Add(myReader.Item("Classification").ToString)
            End While

            cnClass.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Loads the full keyword list. DocKeywordID goes through CInt, so a non-numeric value stops
    ''' the loop, keeps the rows added so far and returns False.
    ''' </summary>
    Public Function fnCreateKeywordCollection() As Boolean
        Try
            objKeywords.Clear()
            objKeywords.ClearHash()

            Dim cmdKeywords As SqlCommand
            Dim cnKeywords As SqlConnection = New SqlConnection(connStr)

            cmdKeywords = New SqlCommand
            With cmdKeywords
                .CommandType = CommandType.StoredProcedure
                .CommandText = "spCreateKeywordCollection14"
                .Connection = cnKeywords
            End With
            Dim myReader As SqlDataReader

            Dim oKeyword As New KeyWord
            cnKeywords.Open()
            myReader = cmdKeywords.ExecuteReader(CommandBehavior.CloseConnection)

            While myReader.Read
                With oKeyword
                    .ID = CInt(myReader("DocKeywordID").ToString)
                    .Keyword = myReader("Keyword").ToString
                    .Category = myReader("KeywordCategory").ToString
                End With
                objKeywords.Add(oKeyword)
            End While

            cnKeywords.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' An empty strSql falls back to all categories ordered by name. subFormInitialize passes a
    ''' UNION query that adds two caption rows instead.
    ''' </summary>
    Public Function fnCreateKeywordCategoriesCollection(ByVal strSql As String) As Boolean
        Try
            If strSql = "" Then
                strSql = "Select * FROM [tbDocKeywordsCategories] ORDER BY CategoryName"
            End If

            objKeywordCategories.Clear()
            objKeywordCategories.ClearHash()
            Dim cnCategories As SqlConnection = New SqlConnection(connStr)
            Dim cmdCategories As SqlCommand
            Dim myReader As SqlDataReader
            Dim oCategories As New KeywordCategories
            cmdCategories = New SqlCommand(strSql, cnCategories)
            cnCategories.Open()
            myReader = cmdCategories.ExecuteReader(CommandBehavior.CloseConnection)

            While myReader.Read
                oCategories.ID = myReader.Item("CategoryID").ToString
                oCategories.Name = myReader.Item("CategoryName").ToString
                objKeywordCategories.Add(oCategories)
            End While
            cnCategories.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' An empty strSql loads every personal keyword. subFormInitialize passes a query limited to
    ''' the current user name.
    ''' </summary>
    Public Function fnCreateMyKeywordCollection(ByVal strSql As String) As Boolean
        Try
            If strSql = "" Then
                strSql = "Select * FROM [tbPersonalKeywords] "
            End If

            objMyKeywordsCollection.Clear()
            objMyKeywordsCollection.ClearHash()
            Dim cnCategories As SqlConnection = New SqlConnection(connStr)
            Dim cmdCategories As SqlCommand
            Dim myReader As SqlDataReader
            Dim oCategories As New MyKeywords
            cmdCategories = New SqlCommand(strSql, cnCategories)
            cnCategories.Open()
            myReader = cmdCategories.ExecuteReader(CommandBehavior.CloseConnection)

            While myReader.Read
                oCategories.ID = CInt(myReader.Item("DocKeywordID").ToString)
                oCategories.Keyword = myReader.Item("Keyword").ToString
                objMyKeywordsCollection.Add(oCategories)
            End While
            cnCategories.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills lst with the SearchField column of every row the query returns. When there are no
    ''' rows, the method exits before touching the list, so its old items stay. Otherwise the items
    ''' are replaced, and BeginUpdate/EndUpdate stop the list from repainting on each add.
    ''' </summary>
    Public Sub subPopulateList(ByVal lst As ListBox, ByVal cmdString As String, ByVal strConnectionString As String, ByVal SearchField As String)
        Dim cnLookUp As SqlConnection = New SqlConnection(strConnectionString)
        Dim cmdLookup As SqlCommand
        Dim myReader As SqlDataReader
        Dim AccountName As List(Of String) = New List(Of String)
        Dim strAccount As String

        Try
            cmdLookup = New SqlCommand(cmdString, cnLookUp)
            cnLookUp.Open()
            myReader = cmdLookup.ExecuteReader(CommandBehavior.CloseConnection)

            While myReader.Read
                AccountName.Add(myReader.Item(SearchField).ToString)
            End While
            myReader.Close()
            If AccountName.Count = 0 Then Exit Sub
            lst.Text = AccountName(0)

            lst.Items.Clear()
            lst.BeginUpdate()
            For Each strAccount In AccountName
                lst.Items.Add(strAccount)
            Next
            lst.EndUpdate()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the trimmed SearchField value of the last row read. For example, rows "A " and "B "
    ''' give "B". No rows, or any error, gives "NA".
    ''' </summary>
    Public Function fnFind(ByVal cmdString As String, ByVal SearchField As String) As String
        Dim cnLookUp As SqlConnection = New SqlConnection(connStr)
        Dim cmdLookup As SqlCommand
        Try
            Dim myReader As SqlDataReader
            Dim strString As String = "NA"

            cmdLookup = New SqlCommand(cmdString, cnLookUp)
            cnLookUp.Open()
            myReader = cmdLookup.ExecuteReader(CommandBehavior.CloseConnection)

            While myReader.Read
                strString = myReader.Item(SearchField).ToString
            End While
            myReader.Close()
            fnFind = Trim(strString)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            fnFind = "NA"
        End Try
    End Function

    Public Function fnAddToMyKeywords()
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Writes one audit row through the caller's connection, which is not opened here and so must
    ''' already be open. UserID must exist in objUserAccounts, because its user name and full name
    ''' are read first. txtFileName fills both txtFileName and txtNew, and quotes are stripped from
    ''' the subject.
    ''' </summary>
    Public Function fnAddToTraceLog(ByVal conn As SqlConnection, ByVal intActionID As Integer, ByVal intCardID As Integer, ByVal intDocType As Integer, ByVal txtOldFile As String, ByVal txtFileName As String) As Boolean
        Dim strSql As String

        Dim cmd As New SqlCommand
        Dim strDate As String
        Dim strTime As String
        Dim strComputerName As String
        Dim strAPPName As String

        Dim strUserFullName As String
        Dim strUserName As String
        Dim strSubject As String
        Dim DateCreated As String
        Dim strLastWriteTime As String
        Dim strLastAccessTime As String
        Try
            strDate = Format(Now, "MM/dd/yyyy HH:mm:ss")
            strTime = TimeValue(Now)
            strComputerName = My.Computer.Name
            strAPPName = "OulookConnector"

            strUserName = objUserAccounts.UserID(UserID).UserName
            strUserFullName = objUserAccounts.UserID(UserID).FullName
            strSubject = Replace(frMain.txtSubject.Text, "'", "")

            DateCreated = strDate

            ' When the file exists, its creation date replaces the timestamp in DateCreated, and
            ' its write and access dates are filled in as MM/dd/yyyy. Otherwise DateCreated keeps
            ' the full timestamp, and the two other dates become empty strings.
            If txtFileName <> "" Then
                Dim MyFile As FileInfo
                MyFile = New FileInfo(txtFileName)
                If MyFile.Exists Then
                    DateCreated = Format(MyFile.CreationTime, "MM/dd/yyyy")
                    strLastWriteTime = Format(MyFile.LastWriteTime, "MM/dd/yyyy")
                    strLastAccessTime = Format(MyFile.LastAccessTime, "MM/dd/yyyy")
                End If
            End If
            strSql = "INSERT INTO tbTraceLog(intActionID, intCardID, intDocType, varDate, varTime, txtUserName, txtUserID, " & _
            "txtComputerID, txtDocSubject, txtFileName, txtOld, txtNew, txtMsg, " & _
            " varDateCreated, varDateLastModified, varDateLastAccessed) Values(@intActionID, @intCardID, @intDocType, @varDate, @varTime, @txtUserName, @txtUserID, " & _
            "@txtComputerID, @txtDocSubject, @txtFileName, @txtOld, @txtNew, @txtMsg, @varDateCreated, @varDateLastModified, @varDateLastAccessed)"

            cmd = New SqlCommand(strSql, conn)
            With cmd.Parameters
                .AddWithValue("@intActionID", intActionID)
                .AddWithValue("@intCardID", intCardID)
                .AddWithValue("@intDocType", intDocType)
                .AddWithValue("@varDate", strDate)
                ' If(x, "") turns Nothing into an empty string. A Nothing value would leave the
                ' parameter unset when the command runs.
                .AddWithValue("@varTime", If(strTime, ""))
                .AddWithValue("@txtUserName", If(strUserFullName, ""))
                .AddWithValue("@txtUserID", If(strUserName, ""))
                .AddWithValue("@txtComputerID", If(strComputerName, ""))
                .AddWithValue("@txtDocSubject", If(strSubject, ""))
                .AddWithValue("@txtFileName", If(txtFileName, ""))
                .AddWithValue("@txtOld", If(txtOldFile, ""))
                .AddWithValue("@txtNew", If(txtFileName, ""))
                .AddWithValue("@txtMsg", strAPPName)
                .AddWithValue("@varDateCreated", If(DateCreated, ""))
                .AddWithValue("@varDateLastModified", If(strLastWriteTime, ""))
                .AddWithValue("@varDateLastAccessed", If(strLastAccessTime, ""))
            End With
            ' The INSERT runs through ExecuteScalar, and its return value is ignored.
            cmd.ExecuteScalar()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Only strType "SQL" produces a string; any other value returns Nothing. A SqlAuthentication
    ''' value of 0, the default, selects integrated security. Any other number embeds the registry
    ''' UID and PWD.
    ''' </summary>
    Public Function fnConnectionString(ByVal strType As String) As String
        Dim DBName As String = GetSetting(RegSection, "Locations", "DbaseName", "")
        Dim SQLserver As String = GetSetting(RegSection, "Locations", "SQLServer", "")
        Dim UID As String = GetSetting(RegSection, "Titlebar", "UID", "")
        Dim PWD As String = GetSetting(RegSection, "Titlebar", "PWD", "")
        Dim SqlAuthentication As String = GetSetting(RegSection, "Titlebar", "SqlAuthentication", 0)

        Dim theFilePath As String = GetSetting(RegSection, "Locations", "DbasePath", "C:\")

        Dim strConnectionString As String

        Select Case strType
            Case "SQL"
                If SqlAuthentication = 0 Then
                    strConnectionString = "Server = " & SQLserver & "; Database = " & DBName & "; Integrated Security = True;"
                Else
                    strConnectionString = "Server =" & SQLserver & "; Database=" & DBName & "; UID=" & UID & "; PWD=" & PWD & ";"
                End If


        End Select
        Return strConnectionString
    End Function

    ''' <summary>
    ''' The order of these steps matters. Captions must exist before the title is set. The user
    ''' collection must be loaded before SectionID, the header and the writer list. The library
    ''' collection must be loaded before fnDefaultDocLib looks up a code. The classification combo
    ''' is cleared before it is appended to.
    ''' </summary>
    Public Sub subFormInitialize()
        Dim strGsql As String
        Dim i As Integer
        Dim strAttName As String
        Dim strFileName As String
        Dim bolSuccess As Boolean
        Dim strMsg As String
        Dim strUserName As String

        With frMain.cmbWriter
            .Sorted = True
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
            .MaxDropDownItems = 16
        End With

        With frMain.cmbDocLib
            .Sorted = True
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
            .MaxDropDownItems = 16
        End With

        With frMain.cmbKeyWordCategories
            .Sorted = False
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
            .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
            .MaxDropDownItems = 16
        End With
        With frMain.lstKeywords
            .Sorted = True
            .SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        End With

        With frMain.lstDocKeywords
            .Sorted = True
            .SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        End With

        With frMain.dtTaskDate
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = "dd MMMM yyyy"
        End With

        frMain.lstAttachments.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended

        subSetCaptions()
        frMain.Text = arCaptions(18)
        fnMirrorTab()
        ' The OutlookConnector key is tried first, then the defaults key. "0000" from both means
        ' no user.
        UserID = GetSetting(RegSection, "OutlookConnector", "EmployeeID", "0000")
        If UserID = "0000" Then
            UserID = GetSetting(RegSection, "defaults", "EmployeeID", "0000")
        End If
        'Populate Writer info
        fnCreateUsersCollection()
        If UserID = "0000" Then
            SectionID = 1
            frMain.cmbWriter.Text = GetSetting(RegSection, "defaults", "LastWriter", "")
            strUserName = "admin"
        Else
            ' Users at security level 1 get a message and the form is closed. Close does not leave
            ' this method, so the remaining setup still runs.
            If objUserAccounts.UserID(UserID).SecurityLevel = 1 Then
                strMsg = "No permission to add to CyraNia"
                MessageBox.Show(strMsg, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                frMain.Close()
            End If
            SectionID = objUserAccounts.UserID(UserID).Section
            strUserName = objUserAccounts.UserID(UserID).UserName
            frMain.cmbWriter.Text = objUserAccounts.UserID(UserID).FullName
        End If
        subSetHeader()
        frMain.cmbWriter.Items.Clear()
        Dim UserAccounts As UserAccount
        For Each UserAccounts In objUserAccounts

            ' Only users in the same section as the current user are offered as writers. The same
            ' rule fills cmbCareOf below.
            If UserAccounts.Section = SectionID Then
                frMain.cmbWriter.Items.Add(UserAccounts.FullName)
            End If

        Next
        'Populate DocLib
        fnCreateDocLibCollection(UserID)
        Dim DocLibs As DocLib
        frMain.cmbDocLib.Items.Clear()
        For Each DocLibs In objDocLibCollection
            frMain.cmbDocLib.Items.Add(DocLibs.Name)
        Next
        frMain.cmbDocLib.Text = fnDefaultDocLib(MailType)

        ' Populate Classifications
        frMain.cmbClassification.Items.Clear()
        bolSuccess = fnPopulateClassification()
        frMain.cmbClassification.Text = fnDefaultClassification(MailType)

        frMain.lstAttachments.Items.Clear()

        ' The first entry stands for the message itself, followed by each attachment's file name.
        ' The loop after that selects every entry.
        frMain.lstAttachments.Items.Add(strSUBJECT)

        Select Case MailType
            Case 1, 2
                Dim objAttachment As Microsoft.Office.Interop.Outlook.Attachment
                For Each objAttachment In objSafeMailItem.Attachments
                    strAttName = objAttachment.DisplayName
                    strFileName = objAttachment.FileName
                    frMain.lstAttachments.Items.Add(strFileName)
                    frMain.lstAttachments.SelectedItem = frMain.lstAttachments.Items(0)
                Next
                For i = 0 To frMain.lstAttachments.Items.Count - 1
                    frMain.lstAttachments.SetSelected(i, True)
                Next
            Case 3
                Dim objAttachment As Microsoft.Office.Interop.Outlook.Attachment
                For Each objAttachment In objSafePostItem.Attachments
                    strAttName = objAttachment.DisplayName
                    strFileName = objAttachment.FileName
                    frMain.lstAttachments.Items.Add(strFileName)
                    frMain.lstAttachments.SelectedItem = frMain.lstAttachments.Items(0)
                Next
                For i = 0 To frMain.lstAttachments.Items.Count - 1
                    frMain.lstAttachments.SetSelected(i, True)
                Next
        End Select

        ' SectionID is computed again with the same rule used above.
        If UserID = "0000" Then
            SectionID = 1
        Else
            SectionID = objUserAccounts.UserID(UserID).Section
        End If
        frMain.cmbCareOf.Text = arCaptions(70)
        frMain.cmbCareOf.Items.Clear()
        Dim oUserAccounts As UserAccount
        For Each oUserAccounts In objUserAccounts
            If oUserAccounts.Section = SectionID Then
                frMain.cmbCareOf.Items.Add(oUserAccounts.FullName)
            End If
        Next

        subSetHeader()

        ' Populate keyword categories
        strGsql = "Select '-1' AS CategoryID,'" & Replace(arCaptions(2), "'", "''") & "' AS  CategoryName FROM [tbDocKeywordsCategories] " & _
        "UNION Select '0' AS CategoryID,'" & Replace(arCaptions(53), "'", "''") & "' AS  CategoryName FROM [tbDocKeywordsCategories] " & _
        "UNION Select CategoryID,CategoryName FROM [tbDocKeywordsCategories] ORDER BY CategoryName"

        fnCreateKeywordCategoriesCollection(strGsql)
        Dim oKeyWordCategory As KeywordCategories
        frMain.cmbKeyWordCategories.Items.Clear()
        For Each oKeyWordCategory In objKeywordCategories
            frMain.cmbKeyWordCategories.Items.Add(oKeyWordCategory.Name)
        Next

        'Populate Keywords
        fnCreateKeywordCollection()

        'Populate myKeywords
        strGsql = "SELECT  tbDocKeywordList.DocKeywordID, tbDocKeywordList.Keyword " & _
        "  FROM tbDocKeywordList INNER JOIN tbPersonalKeywords ON tbDocKeywordList.DocKeywordID = tbPersonalKeywords.DocKeywordID " & _
        " WHERE tbPersonalKeywords.UserName ='" & Replace(strUserName, "'", "''") & "'"
        fnCreateMyKeywordCollection(strGsql)

        Dim lngFolder As Integer
        ' For MailType 4, or any type not listed, with DefaultFolder 0, lngFolder stays 0 and the
        ' lookups below search for FileID 0.
        If DefaultFolder = 0 Then
            Select Case MailType
                Case 1, 3
                    lngFolder = CInt(GetSetting(RegSection, "defaults", "FolderIn", 0))
                Case 2
                    lngFolder = CInt(GetSetting(RegSection, "defaults", "FolderOut", 0))
            End Select
        Else
            lngFolder = DefaultFolder
        End If
        ' A missing row leaves the box empty, because fnLookup returns Nothing. A query error
        ' shows "NA".
        frMain.txtFolder.Text = fnLookup("FileName", "files", "FileID =" & lngFolder)
        frMain.lblFolderDescription.Text = fnLookup("FileDescription", "files", "FileID =" & lngFolder)
        frMain.txtCabinet.Text = fnLookup("FileCategoryID", "files", "FileID =" & lngFolder)

        Dim DefaultFormat As String = GetSetting(RegSection, "defaults", "olFormat", "html")

        ' Only "html", "txt" and "msg" set a radio button. For "msg", the attachment controls are
        ' also disabled, matching subSetHeader.
        If DefaultFormat = "html" Then
            frMain.rbHTML.Checked = True
        ElseIf DefaultFormat = "txt" Then
            frMain.rbTXT.Checked = True
        ElseIf DefaultFormat = "msg" Then
            frMain.rbMSG.Checked = True
            frMain.chkAttachments.Enabled = False
            frMain.chkEmail.Enabled = False
            frMain.lstAttachments.Enabled = False
        End If

        frMain.txtSubject.Text = strSUBJECT
        frMain.dtEmail.Value = dtMailDate
        frMain.txtSender.Text = strSENDER
        frMain.txtRef.Text = strREF
    End Sub
    ''' <summary>
    ''' Builds the title from caption 18 plus the number of items selected in Outlook's active
    ''' explorer. For example, VER 1 with 3 items gives caption 18 followed by "   -3 Emails-".
    ''' Selecting more than one item disables the attachment controls. VER 2 and 3 also insert the
    ''' user's full name, so UserID must exist in objUserAccounts. Any other VER leaves the title
    ''' and controls as they were, apart from the MSG rule at the end.
    ''' </summary>
    Public Sub subSetHeader()
        Dim nSelected As Integer = objOutlook.ActiveExplorer.Selection.Count
        Select Case VER
            Case 1, 9
                If nSelected > 1 Then
                    frMain.Text = arCaptions(18) & "   -" & nSelected & " Emails-"
                    frMain.lstAttachments.Enabled = False
                    frMain.chkAttachments.Enabled = False
                    frMain.chkEmail.Enabled = False
                Else
                    frMain.Text = arCaptions(18)
                    frMain.lstAttachments.Enabled = True
                    frMain.chkAttachments.Enabled = True
                    frMain.chkEmail.Enabled = True
                End If
                If SendStatus = True Then
                    frMain.Text = arCaptions(18)
                End If

            Case 2, 3
                If nSelected > 1 Then
                    frMain.Text = arCaptions(18) & " - " & objUserAccounts.UserID(UserID).FullName & "   -" & nSelected & " Emails-"
                    frMain.lstAttachments.Enabled = False
                    frMain.chkAttachments.Enabled = False
                    frMain.chkEmail.Enabled = False
                Else
                    frMain.Text = arCaptions(18) & " - " & objUserAccounts.UserID(UserID).FullName
                    frMain.lstAttachments.Enabled = True
                    frMain.chkAttachments.Enabled = True
                    frMain.chkEmail.Enabled = True
                End If
                If SendStatus = True Then
                    frMain.Text = arCaptions(18) & " - " & objUserAccounts.UserID(UserID).FullName
                End If
        End Select

        If frMain.rbMSG.Checked = True Then
            frMain.lstAttachments.Enabled = False
            frMain.chkAttachments.Enabled = False
            frMain.chkEmail.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Sets the module-level LibCode from the registry for the MailType. A type outside 1–4 keeps
    ''' the previous LibCode. If that code's library has an empty Name, the "lib1" library's name is
    ''' returned instead.
    ''' </summary>
    Public Function fnDefaultDocLib(ByVal MailType As Integer) As String
        Select Case MailType
            Case 1, 3
                LibCode = GetSetting(RegSection, "defaults", "DocLibIn", "lib1")
            Case 2
                LibCode = GetSetting(RegSection, "defaults", "DocLibOut", "lib1")
            Case 4
                LibCode = GetSetting(RegSection, "defaults", "DocLibInt", "lib1")
        End Select
        If objDocLibCollection(LibCode).Name = "" Then
            fnDefaultDocLib = objDocLibCollection("lib1").Name
        Else
            fnDefaultDocLib = objDocLibCollection(LibCode).Name
        End If
    End Function

    ''' <summary>
    ''' Returns the registry classification for the MailType, defaulting to "lib1". A type outside
    ''' 1–4 returns whatever DefaultClassification already held.
    ''' </summary>
    Public Function fnDefaultClassification(ByVal MailType As Integer) As String
        Select Case MailType
            Case 1, 3
                DefaultClassification = GetSetting(RegSection, "defaults", "ClassificationIn", "lib1")
            Case 2
                DefaultClassification = GetSetting(RegSection, "defaults", "ClassificationOut", "lib1")
            Case 4
                DefaultClassification = GetSetting(RegSection, "defaults", "ClassificationInt", "lib1")
        End Select
        fnDefaultClassification = DefaultClassification
    End Function

    ''' <summary>
    ''' Runs "SELECT LookFor FROM Domain WHERE Criteria" and returns the first column of the first
    ''' row. No row gives Nothing. Any exception, including a value that cannot become a String,
    ''' closes the connection and returns "NA".
    ''' </summary>
    Public Function fnLookup(ByVal LookFor As String, ByVal Domain As String, ByVal Criteria As String) As String
        Dim strSql As String
        Dim cmd As SqlCommand
        Dim cnSearch As SqlConnection = New SqlConnection(connStr)
        Dim strAns As String
        Dim strResult As String

        Try
            strSql = "SELECT " & LookFor & " FROM " & Domain & " WHERE " & Criteria

            cmd = New SqlCommand(strSql, cnSearch)

            cnSearch.Open()
            strResult = cmd.ExecuteScalar()
            cnSearch.Close()

            strAns = strResult

            fnLookup = strAns
        Catch ex As Exception
            cnSearch.Close()
            fnLookup = "NA"
        End Try
    End Function
    ''' <summary>
    ''' Reads a card reference from markers in the subject, ignoring case. The checks run in the
    ''' order int_, out_, in_, so a later match overrides an earlier one. Val reads the leading
    ''' digits: "Re: x (out_123)" gives ID 123 and type 1. Without any marker, ThreadCardID and
    ''' ThreadCardType keep their previous values.
    ''' </summary>
    Public Sub subCreateThread(ByVal strSubject As String)
        Dim i As Integer
        Dim str As String = String.Empty

        i = 0
        i = InStr(1, strSubject, "(int_", CompareMethod.Text)
        If i > 0 Then
            ThreadCardID = Val(Mid(strSubject, i + 5))
            ThreadCardType = 4
        End If
        i = InStr(1, strSubject, "(out_", CompareMethod.Text)
        If i > 0 Then
            ThreadCardID = Val(Mid(strSubject, i + 5))
            ThreadCardType = 1
        End If
        i = InStr(1, strSubject, "(in_", CompareMethod.Text)
        If i > 0 Then
            ThreadCardID = Val(Mid(strSubject, i + 4))
            ThreadCardType = 2
        End If
    End Sub
    ''' <summary>
    ''' Attaches to a running Outlook instance, and starts one if that fails. On Error Resume Next
    ''' lets the method continue past either failure.
    ''' </summary>
    Public Function fnLoadOutlook() As Boolean
        On Error Resume Next
        oOutlook = GetObject(, "Outlook.Application")
        If Err.Number <> 0 Then
            oOutlook = CreateObject("Outlook.Application")
        End If
    End Function
    ''' <summary>
    ''' Opens a new Outlook mail for the user to review. Its HTML body is strBody followed by a link
    ''' to strFullPath, then one link per version file, each captioned with its VerDescription. The
    ''' local objSafeMailItem hides the module field, so the shared item stays untouched.
    ''' </summary>
    Public Sub subSendAlert(ByVal strEmail As String, ByVal strSubject As String, ByVal strBody As String, ByVal strFullPath As String)
        Try
            Dim oMail As Microsoft.Office.Interop.Outlook.MailItem
            Dim objSafeMailItem As SafeMailItem
            Dim objRecipient
            Dim strLinks As String
            Dim strFilePath As String
            Dim strBaseName As String
            Dim strVerDescription As String
            Dim strDocName As String
            fnLoadOutlook()
            oMail = oOutlook.CreateItem(Outlook.OlItemType.olMailItem)
            objSafeMailItem = CreateObject("Redemption.SafeMailItem")

            strDocName = ""
            strLinks = "<a href='" & strFullPath & "'>" & strSubject & "</a><p>"
            strFilePath = Path.GetDirectoryName(strFullPath)
            strBaseName = Path.Combine(strFilePath, Path.GetFileNameWithoutExtension(strFullPath))

            ' Version files share the document's base name followed by "T". For example,
            ' D:\docs\123.doc searches D:\docs\123T*, which can match 123T1.doc. Dir returns bare
            ' file names, so each one is combined with the folder again.
            strDocName = Dir(strBaseName + "T" & "*")
            strVerDescription = fnLookup("VerDescription", "tbDocVersions", "DocName='" & Replace(strDocName, "'", "''") & "'")
            If strDocName <> "" Then
                strLinks = strLinks & "<a href='" & Path.Combine(strFilePath, strDocName) & "'>" & strVerDescription & "</a><p>"
            End If
            ' Calling Dir() with no arguments continues the pattern above and returns "" when no
            ' files remain, which ends the loop.
            While strDocName <> ""
                strDocName = Dir()
                If strDocName = "" Then
                    Exit While
                End If
                strVerDescription = fnLookup("VerDescription", "tbDocVersions", "DocName='" & Replace(strDocName, "'", "''") & "'")
                strLinks = strLinks & "<a href='" & Path.Combine(strFilePath, strDocName) & "'>" & strVerDescription & "</a><p>"

            End While

            oMail.HTMLBody = strBody & strLinks

            objSafeMailItem.Item = oMail

            objRecipient = objSafeMailItem.Recipients.Add(strEmail)
            objSafeMailItem.Subject = strSubject
            objSafeMailItem.Display()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        Finally
            ' Resets the cursor whether or not the mail was built.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Returns False only when keywords are required and none have been added to the document's
    ''' list.
    ''' </summary>
    Public Function fnCheckForKeywords() As Boolean
        If bolKeywordsRequired = False Then
            fnCheckForKeywords = True
        Else
            If frMain.lstDocKeywords.Items.Count = 0 Then
                fnCheckForKeywords = False
            Else
                fnCheckForKeywords = True
            End If
        End If
    End Function
    ''' <summary>
    ''' Searches lb for searchString. Type 1 selects only the first item starting with the text.
    ''' Type 2 is a case-insensitive "find next": it selects the next item containing the text,
    ''' starting at intSearchIndex. Type 3 selects every matching item. Types 2 and 3 keep any
    ''' earlier selection. With bolMylist, each item is a MyList whose ItemData is the key into
    ''' CollectionObject.ID(...).Name.
    ''' </summary>
    Public Sub subSearchListbox(ByVal searchString As String, _
ByVal lb As ListBox, _
ByVal Type As Integer, _
ByVal bolMylist As Boolean, ByVal CollectionObject As Object)

        If searchString = String.Empty Then Exit Sub
        Dim Result As Integer
        Dim i As Integer
        Dim strItem As String

        Dim nItems As Integer
        nItems = lb.Items.Count - 1

        Select Case Type
            Case 1
                Result = lb.FindString(searchString)
                ' check to see if it was found
                If Result <> ListBox.NoMatches Then
                    ' it was found. Select the item and scroll
                    ' into view
                    lb.SelectedItems.Clear()
                    lb.SetSelected(Result, True)
                End If

            Case 2
                Dim objMyList As MyList
                ' Example with items alpha, beta, alphabet and search "alp": the first call
                ' selects 0 and stores 1. The next call skips beta, which resets the index to 0,
                ' then selects 2 and stores 3. Once the stored start is past the last item, the
                ' loop does not run and the index is left unchanged.
                For i = intSearchIndex To nItems
                    If bolMylist = True Then
                        objMyList = lb.Items(i)
                        strItem = CollectionObject.ID(objMyList.ItemData).Name
                    Else
                        strItem = lb.Items(i)
                    End If

                    If InStr(strItem.ToLower(), searchString.ToLower()) <> 0 Then
                        ' it was found. Select the item and scroll
                        ' into view
                        lb.SetSelected(i, True)
                        intSearchIndex = i + 1
                        Exit For
                    Else
                        intSearchIndex = 0
                    End If
                Next
            Case 3
                intSearchIndex = 0
                Dim objMyList As MyList
                For i = intSearchIndex To nItems
                    If bolMylist = True Then
                        objMyList = lb.Items(i)
                        strItem = CollectionObject.ID(objMyList.ItemData).Name
                    Else
                        strItem = lb.Items(i)
                    End If
                    If InStr(strItem.ToLower(), searchString.ToLower()) <> 0 Then
                        ' it was found. Select the item and scroll
                        ' into view
                        lb.SetSelected(i, True)
                    End If
                Next
        End Select
    End Sub
End Module
