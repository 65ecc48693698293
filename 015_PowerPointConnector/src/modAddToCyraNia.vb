' Registers the open document as a new card in a SQL Server database and files it in the chosen
' document library. fnCreateNewCard opens one connection, has fnCreateCard insert the card row and
' return its identity, then saves the document under that ID through fnAddMail. It passes the same
' connection and ID to the keyword, permission, folder and trace-log helpers. Most inputs are read
' from controls on frMain rather than from parameters, so the form must be filled in before the
' call. Only document types 4 and 2 insert a row; any other type yields ID 0 and every later step
' is skipped.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop


Module modAddToCyraNia
    ''' <summary>
    ''' Returns the new card ID, or 0 when no row was created or any step raised an exception. The
    ''' steps run without a transaction, so on an exception the rows already inserted for the card
    ''' stay in the database.
    ''' </summary>
    Public Function fnCreateNewCard(ByVal DocType As Integer, ByVal strConnectionString As String) As Integer
        Dim intCardID As Integer
        Dim conn As New SqlConnection(strConnectionString)


        ' The Finally block resets the cursor, so the wait cursor is cleared on both the success
        ' and the error path.
        Cursor.Current = Cursors.WaitCursor ' show the hourglass cursor

        Try
            conn.Open()


            ' fnCreateCard catches its own errors and returns 0, so 0 here covers both a failed
            ' insert and a DocType it does not handle.
            intCardID = fnCreateCard(DocType, conn)

            If intCardID <> 0 Then

                ' Here we store the document in appropriate folder 
                ' And fnAddMail returns WordFile name 

                Dim WordFile As String
                ' Saves the document into the library folder under the new ID and returns the full
                ' path, including the extension the save produced; that path is reused for the
                ' trace log and the Outlook task.
                WordFile = fnAddMail(intCardID, MailType, conn)


                ' Add keywords.

                fnAddKeywords(conn, intCardID, DocType)

                ' fnParseKeywords is evaluated first, and its result is handed to
                ' subAddParsedKeywords together with the same ID and type.
                subAddParsedKeywords(intCardID, DocType, fnParseKeywords(intCardID, DocType))

                ' Runs spDocPermissionsSharedFoldersCard for the card before the next call inserts
                ' the section and personal permission rows.
                fnDocPermissionsSharedFoldersCard(conn, intCardID, DocType)

                fnAddUsersPermissions(conn, intCardID, DocType)

                fnAddToMyKeywords(conn)

                fnAddMoreFolders(conn, intCardID, DocType)


                ' Add Trace Log.

                fnAddToTraceLog(conn, 2, intCardID, DocType, "", WordFile)


                ' The task is created only when the checkbox is ticked, and it attaches the file
                ' saved above.
                If frMain.chkAddToTask.Checked = True Then
                    fnAddToOutlookTasks(WordFile)
                End If

            End If


            conn.Close()
            fnCreateNewCard = intCardID

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK,
                MessageBoxIcon.Error)
            conn.Close()
            Return 0
        Finally
            Cursor.Current = Cursors.Default
        End Try


    End Function


    ''' <summary>
    ''' Inserts the card row for DocType 4 or 2 and returns its identity, or 0 on error or for any
    ''' other type. SQL text is built by concatenation, with single quotes in form text doubled so
    ''' they stay inside the string literals.
    ''' </summary>
    Public Function fnCreateCard(ByVal DocType As Integer, ByVal conn As SqlConnection) As Integer
        Dim strSQL As String
        Dim objCmd As New SqlCommand
        Dim CardID As Integer = 0
        Dim strDate, strTime, strDocClass, strHeader, strSection, strDocLib As String
        Dim intWriteID As String
        Dim strCreatedBy, strFullRef As String
        Dim intActive, intSubject As Integer
        Dim strFolderName, strFolder As String
        Dim strWriter As String
        Dim strYear As String
        ' Separator placed between consecutive text values: "a" & _Kwd & "b" inside the
        ' surrounding quotes produces 'a','b' in the VALUES list.
        Dim _Kwd As String = "','"


        Try

            strDate = Format(Now(), "MM/dd/yyyy")


            strYear = Format(Now(), "MM/dd/yyyy")
            strHeader = Replace(frMain.txtSubject.Text, "'", "''")
            strDocClass = "Email"
            ' strFullRef starts as the folder text and is replaced after the insert by the folder
            ' plus the new ID.
            strFullRef = Replace(frMain.txtFolder.Text, "'", "''")
            strFolder = Replace(frMain.txtFolder.Text, "'", "''")
            intActive = 1
            intSubject = 1

            strDocLib = objDocLibCollection.LibName(frMain.cmbDocLib.Text).Code

            strSection = SectionID

            strTime = Format(Now(), "MM/dd/yyyy")
            strCreatedBy = My.Computer.Name


            ' Looks up the folder's FileID by name; a result of "NA" means no match and is stored
            ' as "0" in FolderID.
            strSQL = "SELECT FileID FROM [files] " & _
                        "WHERE FileName='" & Replace(frMain.txtFolder.Text, "'", "''") & "'"
            strFolderName = fnFind(strSQL, "FileID")
            If strFolderName = "NA" Then
                strFolderName = 0
            End If

            ' The writer's ID is taken from the account whose full name is selected, and it is
            ' written to both the Writer and createdBy columns.
            strWriter = objUserAccounts.UserFullName(frMain.cmbWriter.Text).ID
            strWriter = Replace(strWriter, "'", "''")
            intWriteID = strWriter

            ' Types 4 and 2 use the same column list and differ only in the target table, the
            ' registry value read for the classification, and the addressee row added for type 2.
            Select Case DocType

                Case 4

                    ' Classification comes from a per-user registry setting read with GetSetting,
                    ' defaulting to "NA".
                    strDocClass = Replace(GetSetting("cyrania14", "defaults", "ClassificationInt", "NA"), "'", "''")
                    ' Values map in order: date, classification, subject as Reference, writer,
                    ' folder as File and as project, the numbers 1 and 1 for header and template,
                    ' library code, section, writer as createdBy, date again, computer name,
                    ' folder ID and DocType. The trailing SELECT on @@IDENTITY runs in the same
                    ' batch, so ExecuteScalar returns the new row's ID.
                    strSQL = "INSERT INTO [out letters nail] " & _
                            "([date], Classification, Reference, Writer, [File], project, header, template, LibCode, section, createdBy, " & _
                            "CreatedOnDate, CreatedOnComputer, FolderID,CodeType) " & _
                            " VALUES ('" & strYear & _Kwd & strDocClass & _Kwd & strHeader & _Kwd & strWriter & _Kwd & strFullRef & _
                            _Kwd & strFolder & "',  " & intActive & "," & intSubject & ",'" & strDocLib & _Kwd & strSection & _Kwd & intWriteID & _Kwd & strTime & _Kwd & strCreatedBy & _Kwd & strFolderName & "'," & DocType.ToString & " );" & _
                            " SELECT ID FROM  [out letters nail] WHERE ID=@@IDENTITY"
                    objCmd = New SqlClient.SqlCommand(strSQL, conn)
                    CardID = objCmd.ExecuteScalar()

                    ' File is rewritten once the ID exists; for example, folder "Projects" and ID
                    ' 57 give "Projects / 57".
                    strFullRef = Replace(frMain.txtFolder.Text, "'", "''") + " / " & CardID.ToString
                    strSQL = " UPDATE [out letters nail] SET [file] = '" & strFullRef & "' WHERE ID=" & CardID.ToString
                    objCmd = New SqlClient.SqlCommand(strSQL, conn)
                    objCmd.ExecuteNonQuery()


                Case 2

                    strDocClass = Replace(GetSetting("cyrania14", "defaults", "ClassificationOut", "NA"), "'", "''")

                    strSQL = "INSERT INTO [out letters] " & _
                                "([date], Classification, Reference, Writer, [File], project, header, template, LibCode, section, createdBy, " & _
                                "CreatedOnDate, CreatedOnComputer, FolderID,CodeType) " & _
                                " VALUES ('" & strYear & _Kwd & strDocClass & _Kwd & strHeader & _Kwd & strWriter & _Kwd & strFullRef & _
                                _Kwd & strFolder & "',  " & intActive & "," & intSubject & ",'" & strDocLib & _Kwd & strSection & _Kwd & intWriteID & _Kwd & strTime & _Kwd & strCreatedBy & _Kwd & strFolderName & "'," & DocType.ToString & " );" & _
                                " SELECT ID FROM  [out letters] WHERE ID=@@IDENTITY"
                    objCmd = New SqlClient.SqlCommand(strSQL, conn)
                    CardID = objCmd.ExecuteScalar()

                    strFullRef = Replace(frMain.txtFolder.Text, "'", "''") + " / " & CardID.ToString
                    strSQL = " UPDATE [out letters] SET [file] = '" & strFullRef & "' WHERE ID=" & CardID.ToString
                    objCmd = New SqlClient.SqlCommand(strSQL, conn)
                    objCmd.ExecuteNonQuery()

                    ' Only out letters get an addressee row; an error there is caught below and
                    ' makes the function return 0 even though the card row already exists.
                    subAddAddresseToOut(CardID, conn)

            End Select


            fnCreateCard = CardID

        Catch ex As Exception
            MessageBox.Show(ex.Message, "fnCreateCard", MessageBoxButtons.OK,
                  MessageBoxIcon.Error)
            fnCreateCard = 0
        End Try
    End Function


    ''' <summary>
    ''' Saves objDoc as the library path, a backslash and the ID, plus "M" for type 4 or "R" for
    ''' type 2, so ID 57 with type 2 ends in "\57R". SaveAs is given no extension, so Dir with ".*"
    ''' finds the written file, and its extension is appended to the returned path.
    ''' </summary>
    Public Function fnAddMail(ByVal CardID As Integer, ByVal DocType As Integer, ByVal conn As SqlConnection) As String
        Dim TargetFolder, TargetName As String
        Dim strExt As String


        TargetFolder = objDocLibCollection.LibName(frMain.cmbDocLib.Text).FullPath
        TargetName = TargetFolder + "\" + CardID.ToString

        Select Case DocType
            Case 4
                TargetName = TargetName + "M"
            Case 2
                TargetName = TargetName + "R"
        End Select
        objDoc.SaveAs(TargetName)
        strExt = Microsoft.VisualBasic.FileSystem.Dir(TargetName & ".*")
        strExt = Path.GetExtension(strExt)
        TargetName = TargetName & strExt

        fnAddMail = TargetName

    End Function

    ''' <summary>
    ''' Creates and saves an Outlook task with the file attached as a copy. Because of On Error
    ''' Resume Next, any failure, including Outlook being unavailable, is skipped and nothing is
    ''' reported.
    ''' </summary>
    Public Function fnAddToOutlookTasks(ByVal FileSpec As String)
        ' Creates an Outlook Task with a fileattachement.
        On Error Resume Next

        Dim MyOlApp As Outlook.Application
        Dim MyTaskItem As Outlook.TaskItem
        Dim MyAttachments As Outlook.Attachments


        ' GetObject reuses a running Outlook instance; when none is running it raises an error,
        ' which shows in Err and leads to starting a new instance.
        MyOlApp = GetObject(, "Outlook.Application")
        If Err.Number > 0 Then
            MyOlApp = CreateObject("Outlook.Application")
        End If

        MyTaskItem = MyOlApp.CreateItem(Outlook.OlItemType.olTaskItem)

        MyAttachments = MyTaskItem.Attachments

        With MyTaskItem
            .Subject = frMain.txtSubject.Text
            ' The body is the subject, a line break and the file path in double quotes.
            .Body = frMain.txtSubject.Text & vbCrLf & """" & FileSpec & """"
            .DueDate = frMain.dtTaskDate.Value
            MyAttachments.Add(FileSpec, Outlook.OlAttachmentType.olByValue)
            .Save()
        End With
    End Function


    ''' <summary>
    ''' Adds one tbDocKeywords row per entry in the form's keyword list, resolving each word to its
    ''' ID through objKeywords. The first failure shows a message and ends the loop, and rows
    ''' inserted before it remain.
    ''' </summary>
    Public Function fnAddKeywords(ByVal conn As SqlConnection, ByVal intCardID As Integer, ByVal DocType As Integer) As Boolean
        Dim strSQL, strWord As String
        Dim objCmd As New SqlCommand
        Dim RecordID As Integer
        Dim i As Integer

        Try
            For i = 0 To frMain.lstDocKeywords.Items.Count - 1
                strWord = frMain.lstDocKeywords.Items(i)
                RecordID = objKeywords(strWord).ID
                strSQL = "INSERT INTO tbDocKeywords(DocID,DocKeywordID,DocType) " & _
                        "VALUES(" & intCardID.ToString & "," & RecordID.ToString _
                        & "," & DocType.ToString & ")"
                objCmd = New SqlCommand(strSQL, conn)
                objCmd.ExecuteScalar()

            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK,
                MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Records each chosen keyword against the current user's name, with UserID "0000" mapped to
    ''' "admin". Because of On Error Resume Next, an insert that fails is skipped and the loop
    ''' continues with the next keyword.
    ''' </summary>
    Public Function fnAddToMyKeywords(ByVal conn As SqlConnection) As Boolean
        Dim objCmd As SqlCommand
        Dim i, RecordID As Integer
        Dim strSQL, strWord, strUser As String

        If UserID = "0000" Then
            strUser = "admin"
        Else
            strUser = objUserAccounts.UserID(UserID).UserName
        End If


        On Error Resume Next

        objCmd = New SqlCommand

        For i = 0 To frMain.lstDocKeywords.Items.Count - 1
            strWord = frMain.lstDocKeywords.Items(i)
            RecordID = objKeywords(strWord).ID
            strSQL = "INSERT INTO tbPersonalKeywords(DocKeywordID,UserName) " & _
                    "VALUES(" & RecordID.ToString & ",'" & Replace(strUser, "'", "''") & "')"
            objCmd = New SqlCommand(strSQL, conn)
            objCmd.ExecuteScalar()
        Next

    End Function

    ''' <summary>
    ''' Copies permissions to the new card in two passes: first the rows configured for the current
    ''' SectionID, then the personal permissions of the default sender, whose EmployeeID is read
    ''' from the registry. Errors are skipped silently.
    ''' </summary>
    Public Function fnAddUsersPermissions(ByVal conn As SqlConnection, ByVal CardId As Integer, ByVal DocType As Integer)
        ' This is the persmissions chosen when adding keywords in CyraNia - Table: tbUsersPermissions

        On Error Resume Next

        Dim objCmdSel, objCmdIns As SqlCommand
        ' The inserts need a second connection because conn holds an open SqlDataReader while the
        ' rows are read, and a connection without multiple active result sets allows only one open
        ' reader.
        Dim connInst As New SqlConnection(connStr)
        connInst.Open()

        Dim EmployeeID As String
        Dim reader As SqlDataReader
        Dim strPermType As String

        ' First: Get all Permission the current End User configured for the current Department.
        Dim strSQL As String = "SELECT * FROM tbUsersPermissions WHERE SectionID =" & SectionID.ToString

        objCmdSel = New SqlCommand(strSQL, conn)

        ' Then: Insert those Permissions to the Document:

        reader = objCmdSel.ExecuteReader()
        While reader.Read()
            EmployeeID = reader("EmployeeID")
            strPermType = reader("PermissionType").ToString

            Dim sqlStr As String = "INSERT INTO tbDocPermissions(DocID, EmployeeID, DocType, PermissionType) " & _
                "VALUES(" & CardId.ToString & ",'" & Replace(EmployeeID, "'", "''") & "'," & DocType.ToString & ",'" & Replace(strPermType, "'", "''") & "')"
            objCmdIns = New SqlCommand(sqlStr, connInst)
            objCmdIns.ExecuteScalar()
        End While

        connInst.Close()
        reader.Close()

        'Now - For the personal configuration - leters permissions - the default sender:

        EmployeeID = GetSetting("cyrania14", "defaults", "EmployeeID", "0")

        connInst.Open()
        ' The second pass reuses conn, which is free again once the first reader is closed; each
        ' ChildID found becomes an EmployeeID on the card.
        strSQL = "SELECT * FROM tbPersonalPermissions WHERE userID ='" & Replace(EmployeeID, "'", "''") & "'"
        objCmdSel = New SqlCommand(strSQL, conn)
        reader = objCmdSel.ExecuteReader()
        While reader.Read()
            EmployeeID = reader("ChildID")
            strPermType = reader("PermissionType").ToString

            Dim sqlStr As String = "INSERT INTO tbDocPermissions(DocID, EmployeeID, DocType, PermissionType) " & _
                "VALUES(" & CardId.ToString & ",'" & Replace(EmployeeID, "'", "''") & "'," & DocType.ToString & ",'" & Replace(strPermType, "'", "''") & "')"
            objCmdIns = New SqlCommand(sqlStr, connInst)
            objCmdIns.ExecuteScalar()
        End While

        connInst.Close()
        reader.Close()

    End Function

    ''' <summary>
    ''' Passes the card ID and type to the stored procedure as typed parameters; DocType goes as
    ''' TinyInt, which holds 0 to 255, so types 2 and 4 fit.
    ''' </summary>
    Public Function fnDocPermissionsSharedFoldersCard(ByVal conn As SqlConnection, ByVal ID As Integer, ByVal CodeType As Integer)
        Dim objSqlItem As SqlCommand

        '******** Permisions

        Try

            objSqlItem = New SqlCommand()
            objSqlItem.CommandType = CommandType.StoredProcedure 'use stored procedures
            objSqlItem.CommandText = "spDocPermissionsSharedFoldersCard" 'stored procedure
            objSqlItem.Connection = conn

            'parameters
            Dim CardIDParam As New SqlParameter
            With CardIDParam
                .ParameterName = "@DocID"
                .SqlDbType = SqlDbType.Int
                .Direction = ParameterDirection.Input
                .Value = ID
            End With
            objSqlItem.Parameters.Add(CardIDParam)

            Dim CodeTypeParam As New SqlParameter
            With CodeTypeParam
                .ParameterName = "@DocType"
                .SqlDbType = SqlDbType.TinyInt
                .Direction = ParameterDirection.Input
                .Value = CodeType
            End With
            objSqlItem.Parameters.Add(CodeTypeParam)

            objSqlItem.ExecuteScalar()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "fnDocPermissionsSharedFoldersCard", MessageBoxButtons.OK,
                 MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Has no Try, so an error here propagates to fnCreateCard's handler. Values are trimmed after
    ''' their quotes are doubled and are stored with the card ID as LetterID.
    ''' </summary>
    Private Sub subAddAddresseToOut(ByVal CardID As Integer, ByVal conn As SqlConnection)
        Dim strSQL, strEmail, strName, Address As String
        Dim objCmd As New SqlCommand


        strName = Trim(Replace(frMain.txtFullName.Text, "'", "''"))
        strEmail = Trim(Replace(frMain.txtEmail.Text, "'", "''"))
        Address = Trim(Replace(frMain.txtAddress.Text, "'", "''"))

        strSQL = "INSERT INTO [addressee](LetterID,Addressee,email,FullAddress) VALUES (" & CardID.ToString _
            & ",'" & strName & "','" & strEmail & "','" & Address & "')"
        objCmd = New SqlClient.SqlCommand(strSQL, conn)
        objCmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Stores a version file name and description in tbDocVersions on the caller's connection. An
    ''' empty description is stored as "NA"; doubling quotes first does not change whether it is
    ''' empty.
    ''' </summary>
    Public Sub subAddVersion(ByVal TargetName As String, ByVal Description As String, ByVal conn As SqlConnection)
        Dim objCmd As New SqlCommand
        Dim strSQL As String

        Description = Replace(Description, "'", "''")


        If Description = String.Empty Then
            Description = "NA"
        End If

        strSQL = "INSERT INTO [tbDocVersions](DocName,VerDescription) VALUES ('" & _
                                          Replace(TargetName, "'", "''") & "','" & Description & "')"

        objCmd = New SqlClient.SqlCommand(strSQL, conn)
        objCmd.ExecuteNonQuery()

    End Sub

End Module
