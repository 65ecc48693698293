' Files one chosen document into the CyraNia database and document library, and also measures and
' formats file and folder sizes. fnCreateNewCard drives the filing on one open connection:
' fnFillCard inserts the card row and returns its ID, fnAddDoc copies or zips the source into the
' library, and later steps add keywords, permissions, a trace-log entry and optionally an Outlook
' task. Input comes from the controls on frExplorerConnector and from module-level values such as
' strDocFullPath, SectionID and UserID. fnAddDoc sets strTargetFullPath, which the trace log and
' the Outlook task then read, so it must run before them.
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Module modAddToCyraNia

    ''' <summary>
    ''' Runs the filing steps in order on one open connection and returns the new card ID, or 0 when
    ''' the card could not be created, its file could not be copied, or any step throws.
    ''' </summary>
    Public Function fnCreateNewCard(ByVal strConnectionString As String) As Integer
        ' Stays 0 unless fnFillCard returns an ID, so a zero result tells the caller that no card
        ' exists.
        Dim intCardID As Integer
        Dim conn As New SqlClient.SqlConnection(strConnectionString)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try
            conn.Open()

            intCardID = fnFillCard(conn)
            ' fnFillCard returns 0 after showing its own error, and in that case every later step
            ' is skipped and 0 is returned.
            If intCardID <> 0 Then
                ' The card row already exists at this point, so a failed copy leaves it in the
                ' database with no library file.
                If Not fnAddDoc(intCardID) Then
                    Dim msg As String = "Access denied to a folder or file"
                    MessageBox.Show(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    frExplorerConnector.Close()
                    conn.Close()
                    Return 0
                End If
                ' Keyword, permission and folder steps each catch their own errors or resume past
                ' them, so one failing does not stop the ones after it.
                fnAddKeywords(conn, intCardID)

                subAddParsedKeywords(intCardID, 4, fnParseKeywords(intCardID, 4)) 'monitor
                fnDocPermissionsSharedFoldersCard(conn, intCardID, 4)
                fnAddUsersPermissions(conn, intCardID)
                fnAddToMyKeywords(conn)
                fnAddMoreFolders(conn, intCardID)

                ' strTargetFullPath is the library path that fnAddDoc just built, so this call
                ' must come after the copy.
                fnAddToTraceLog(conn, 2, intCardID, 4, strDocFullPath, strTargetFullPath) 'monitor
                If frExplorerConnector.chkAddToTask.Checked = True Then
                    fnAddToOutlookTasks(strTargetFullPath)
                End If
            End If

            conn.Close()
            Return intCardID

        Catch ex As Exception
            ' Any exception thrown here skips the remaining steps. The Finally block still
            ' restores the cursor.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Inserts the card row from the form's values and returns its new ID, or 0 on any failure,
    ''' including a failure in the follow-up update.
    ''' </summary>
    Function fnFillCard(ByVal conn As SqlConnection) As Integer
        Dim cmd As New SqlClient.SqlCommand
        Dim strSQL As String
        Dim strDate, strClassif, strFile As String
        Dim strSection, strDocLib As String, strWriter, strSubject As String
        Dim intFolderID As Integer
        Dim strAuthorID As String, strFolder As String
        Dim strComputer As String, strImportFrom As String
        Dim intSource As Integer, strParentFolder As String

        Try
            ' The date is stored as text in month/day/year form, for example "03/07/2024", and not
            ' as a date parameter.
            strDate = Format(Now, "MM/dd/yyyy")
            strClassif = GetSetting("cyrania14", "defaults", "ClassificationInt", "NA")
            strSubject = frExplorerConnector.txtSubject.Text
            strWriter = objUserAccounts.UserFullName(frExplorerConnector.cmbWriter.Text).ID
            ' A writer lookup that yields "NA" is stored as writer "0000". The same value also
            ' becomes createdBy below.
            If strWriter = "NA" Then strWriter = "0000"
            strFile = frExplorerConnector.txtFolder.Text 'Path where it stores the output file
            strFolder = frExplorerConnector.txtFolder.Text 'Path where it stores the output file
            intFolderID = 1
            intSource = 1
            strDocLib = objDocLibs.LibName(frExplorerConnector.cmbDocLib.Text).Code
            strSection = SectionID
            strAuthorID = strWriter
            strImportFrom = Format(Now, "MM/dd/yyyy")
            strComputer = My.Computer.Name
            'Check if the current file already has an entry in the files table
            strSQL = "SELECT FileID FROM [files] WHERE FileName='" & Replace(frExplorerConnector.txtFolder.Text, "'", "''") & "'"
            ' The parent FileID is looked up by the folder text. When the lookup yields "NA", the
            ' string "0" is stored as FolderID instead.
            strParentFolder = fnFind(strSQL, "FileID")
            If strParentFolder = "NA" Then
                strParentFolder = 0
            End If

            ' The insert and the SELECT run as one batch on the same connection, so ExecuteScalar
            ' returns the new row's ID. Header and template are fixed at 1, and CodeType is fixed
            ' at 4.
            strSQL = "INSERT INTO [out letters nail] ([date], Classification, Reference, Writer, [File], project, header, template, LibCode, section, createdBy, CreatedOnDate, CreatedOnComputer, FolderID,CodeType) " & _
                     " VALUES (@date, @Classification, @Reference, @Writer, @File, @project," & _
                     "  1,1, @LibCode, @section, @createdBy, @CreatedOnDate, @CreatedOnComputer, @FolderID, 4 ); " & _
                     "SELECT ID FROM  [out letters nail] WHERE ID=@@IDENTITY"

            cmd = New SqlCommand(strSQL, conn)
            cmd.Parameters.AddWithValue("@date", strDate)
            cmd.Parameters.AddWithValue("@Classification", strClassif)
            cmd.Parameters.AddWithValue("@Reference", strSubject)
            cmd.Parameters.AddWithValue("@Writer", strWriter)
            cmd.Parameters.AddWithValue("@File", strFile)
            cmd.Parameters.AddWithValue("@project", strFolder)
            cmd.Parameters.AddWithValue("@LibCode", strDocLib)
            cmd.Parameters.AddWithValue("@section", strSection)
            cmd.Parameters.AddWithValue("@createdBy", strAuthorID)
            cmd.Parameters.AddWithValue("@CreatedOnDate", strImportFrom)
            cmd.Parameters.AddWithValue("@CreatedOnComputer", strComputer)
            cmd.Parameters.AddWithValue("@FolderID", strParentFolder)

            fnFillCard = cmd.ExecuteScalar 'ID card

            'update file field
            strFile = frExplorerConnector.txtFolder.Text & " / " & fnFillCard.ToString
            strSQL = " UPDATE [out letters nail] " & _
                 "SET [file] = @File" & _
                 " WHERE ID=@ID"
            cmd = New SqlCommand(strSQL, conn)
            cmd.Parameters.AddWithValue("@File", strFile)
            cmd.Parameters.AddWithValue("@ID", fnFillCard)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "fnFillCard", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnFillCard = 0
        End Try

    End Function

    ''' <summary>
    ''' Builds the library target name from the card ID and places the source there, either as a
    ''' plain copy or as a zip file.
    ''' </summary>
    Function fnAddDoc(CardID As Integer) As Boolean
        Dim strFileType As String, strDocLib As String

        Try
            strFileType = Path.GetExtension(strDocFullPath)
            Dim strDocName As String = Path.GetFileName(strDocFullPath)
            ' GetExtension includes the dot, so "report.pdf" on card 512 gives "512M.pdf", while a
            ' file with no extension gives "512M.xxx".
            If strFileType = "" Then strFileType = ".xxx"
            strDocLib = objDocLibs.LibName(frExplorerConnector.cmbDocLib.Text).FullPath

            ' Sets the module-level strTargetFullPath, which fnCreateNewCard later passes to the
            ' trace log and the Outlook task.
            strTargetFullPath = strDocLib & "\" & CardID.ToString & "M" & strFileType 'Monitor

            If frExplorerConnector.chkZip.Checked = True Then
                ' When zipping, the target always ends in "M.zip" whatever the source extension
                ' was, so the name built above is replaced.
                strTargetFullPath = strDocLib & "\" & CardID.ToString & "M.zip" 'Monitor
                ' bolCompressFolder chooses between zipping a whole directory at strDocFullPath
                ' and zipping a single file under its own name.
                If bolCompressFolder = True Then
                    fnZipDirectory(strDocFullPath, strTargetFullPath, fnCompLevel)
                Else ' zip file
                    fnZipFile(strDocFullPath, strTargetFullPath, strDocName)
                End If
            Else
                ' CopyFile without an overwrite argument throws if the target already exists. The
                ' Catch then returns False, and the caller abandons the filing.
                My.Computer.FileSystem.CopyFile(strDocFullPath, strTargetFullPath)
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "fnAddDoc", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates and saves an Outlook task that carries the subject, the quoted path and the due date
    ''' from the form. The filed document is attached to the task.
    ''' </summary>
    Function fnAddToOutlookTasks(ByVal FileSpec As String)
        Dim oOutlook As Outlook.Application
        Dim oTask As Outlook.TaskItem
        Dim oAttachments As Outlook.Attachments

        Try
            Try
                'setup the outlook interface using the running application object
                oOutlook = GetObject(, "outlook.application")
            Catch ex As Exception
                oOutlook = CreateObject("outlook.application")
            End Try

            oTask = oOutlook.CreateItem(Outlook.OlItemType.olTaskItem)
            oAttachments = oTask.Attachments
            With oTask
                .Subject = frExplorerConnector.txtSubject.Text
                .Body = frExplorerConnector.txtSubject.Text & vbCrLf & """" & FileSpec & """"
                .DueDate = frExplorerConnector.dtTaskDate.Value
                ' olByValue embeds a copy of the file in the task, so later changes to the library
                ' file are not reflected in the attachment.
                oAttachments.Add(FileSpec, Outlook.OlAttachmentType.olByValue, Reflection.Missing.Value, Reflection.Missing.Value)

                .Save()
            End With
            oOutlook = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Adds one tbDocKeywords row per entry in the form's keyword list, with each name resolved to
    ''' its ID through objKeywords.
    ''' </summary>
    Function fnAddKeywords(ByVal conn As SqlConnection, ByVal CardID As Integer) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim strName As String, strSQL As String, strID As String
        Dim i As Integer, currID As Integer
        Dim kw As KeyWord

        Try
            currID = CardID

            For i = 0 To frExplorerConnector.lstDocKeywords.Items.Count - 1
                strName = frExplorerConnector.lstDocKeywords.Items(i)
                ' A failure here or in the insert ends the loop. Rows inserted for earlier
                ' keywords stay in place.
                kw = objKeywords(strName)
                strID = kw.ID

                strSQL = "INSERT INTO tbDocKeywords(DocID,DocKeywordID,DocType) " & _
                     "VALUES(@DocID,@DocKeywordID,4)"
                '16.5.2011, Codetype 4=Monitor SharedFolder
                cmd = New SqlCommand(strSQL, conn)
                cmd.Parameters.AddWithValue("@DocID", currID)
                cmd.Parameters.AddWithValue("@DocKeywordID", strID)
                cmd.ExecuteScalar()

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Records each listed keyword against the current user in tbPersonalKeywords.
    ''' </summary>
    Function fnAddToMyKeywords(ByVal conn As SqlConnection) As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim strName As String, strSQL As String, strID As String
        Dim i As Integer, strUser As String
        Dim kw As KeyWord

        ' This runs before On Error Resume Next, so a failure here propagates to fnCreateNewCard's
        ' Catch, which skips its remaining steps.
        strUser = objUserAccounts(UserID).UserName
        ' From here on, a failing insert is skipped and the loop moves on to the next keyword.
        On Error Resume Next
        cmd = New SqlCommand

        For i = 0 To frExplorerConnector.lstDocKeywords.Items.Count - 1
            strName = frExplorerConnector.lstDocKeywords.Items(i)
            kw = objKeywords(strName) 'find the ID
            strID = kw.ID

            strSQL = "INSERT INTO tbPersonalKeywords(DocKeywordID,UserName) VALUES(@DocKeywordID,@UserName)"

            cmd = New SqlCommand(strSQL, conn)
            cmd.Parameters.AddWithValue("@DocKeywordID", strID)
            cmd.Parameters.AddWithValue("@UserName", strUser)
            cmd.ExecuteScalar()
        Next

    End Function

    'Code 9-4-2007: add permissions for userCreate and others users
    Function fnAddUsersPermissions(ByVal conn As SqlConnection, ByVal CardId As Integer)
        ' Errors are ignored for the rest of the function, so a failed read or insert does not
        ' stop the later statements.
        On Error Resume Next
        ' A second connection is needed because conn is busy with the open data reader while the
        ' inserts run.
        Dim cmd1, cmd2 As SqlClient.SqlCommand, conn1 As New SqlConnection(connStr)
        Dim strSQL, strEmployee As String
        Dim dr As SqlDataReader
        Dim PermissionType As String

        conn1.Open()

        'From Permissions for all users - New for doc
        strSQL = "SELECT * FROM tbUsersPermissions WHERE SectionID =@SectionID"
        cmd1 = New SqlCommand(strSQL, conn)
        cmd1.Parameters.AddWithValue("@SectionID", SectionID)
        dr = cmd1.ExecuteReader
        Do While dr.Read = True
            strEmployee = dr("EmployeeID")
            PermissionType = dr("PermissionType").ToString
            strSQL = "INSERT INTO tbDocPermissions(DocID, EmployeeID, DocType, PermissionType) VALUES(" & _
                      "@DocID, @EmployeeID, 4, @PermissionType)"
            cmd2 = New SqlCommand(strSQL, conn1)
            cmd2.Parameters.AddWithValue("@DocID", CardId)
            cmd2.Parameters.AddWithValue("@EmployeeID", strEmployee)
            cmd2.Parameters.AddWithValue("@PermissionType", PermissionType)
            cmd2.ExecuteScalar()
        Loop

        conn1.Close()
        ' The reader on conn must be closed before conn can open the second reader below.
        dr.Close()

        ' Second pass: finds the personal permissions of the employee stored in the registry and
        ' grants each ChildID the matching permission on the card.
        strEmployee = GetSetting("cyrania14", "defaults", "EmployeeID", "0")
        conn1.Open()
        strSQL = "SELECT * FROM tbPersonalPermissions WHERE userID =@userID"
        cmd1 = New SqlCommand(strSQL, conn)
        cmd1.Parameters.AddWithValue("@userID", strEmployee)
        dr = cmd1.ExecuteReader
        Do While dr.Read = True
            strEmployee = dr("ChildID")
            PermissionType = dr("PermissionType").ToString
            strSQL = "INSERT INTO tbDocPermissions(DocID, EmployeeID, DocType, PermissionType) VALUES(" & _
                       "@DocID, @EmployeeID, 4, @PermissionType)"
            cmd2 = New SqlCommand(strSQL, conn1)
            cmd2.Parameters.AddWithValue("@DocID", CardId)
            cmd2.Parameters.AddWithValue("@EmployeeID", strEmployee)
            cmd2.Parameters.AddWithValue("@PermissionType", PermissionType)
            cmd2.ExecuteScalar()
        Loop

        conn1.Close()
        dr.Close()

    End Function

    'fnDocPermissionsSharedFoldersCard - function of calculated DocPermissions for sharedFoldersCard by created with monitor
    Function fnDocPermissionsSharedFoldersCard(ByVal conn As SqlConnection, ByVal ID As Integer, ByVal CodeType As Integer)
        ' Calls the stored procedure with the card ID as Int and the code type as TinyInt, so
        ' CodeType must lie between 0 and 255.
        Dim cmd As SqlClient.SqlCommand, Idparam As SqlParameter, CodeTypeParam As SqlParameter

        Try
            cmd = New SqlClient.SqlCommand()
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "spDocPermissionsSharedFoldersCard"
            cmd.Connection = conn

            'Add the DocID parameter
            Idparam = New SqlClient.SqlParameter
            With Idparam
                .ParameterName = "@DocID"
                .SqlDbType = SqlDbType.Int
                .Direction = ParameterDirection.Input
                .Value = ID
            End With
            cmd.Parameters.Add(Idparam)

            'Add the DocType parameter
            CodeTypeParam = New SqlClient.SqlParameter
            With CodeTypeParam
                .ParameterName = "@DocType"
                .SqlDbType = SqlDbType.TinyInt
                .Direction = ParameterDirection.Input
                .Value = CodeType
            End With
            cmd.Parameters.Add(CodeTypeParam)

            cmd.ExecuteScalar()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "fnDocPermissionsSharedFoldersCard", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Formats a byte count as a display string. Each threshold is strict, so exactly 1000 still
    ''' comes out in bytes.
    ''' </summary>
    Function fnConvertBytes(ByVal intByte As Single) As String
        'Convert bytes to KB, MB or GB
        If intByte > 1000000000 Then 'GB
            intByte = Format(intByte * 0.97656 * 0.000000001, ".##")
            Return Str(intByte) & " GB"
        ElseIf intByte > 1000000 Then 'MB
            ' Example: 2500000 becomes 2.4414, formats to "2.44", is stored back into the Single,
            ' and Str adds a leading space, giving " 2.44 MB".
            intByte = Format(intByte * 0.97656 * 0.000001, ".##")
            Return (Str(intByte) & " MB")
        ElseIf intByte > 1000 Then 'KB
            intByte = Format(intByte * 0.97656 * 0.001, ".")
            Return (Str(intByte) & " KB")
        Else 'bytes
            Return (Str(intByte) & " Bytes")
        End If
    End Function

    ''' <summary>
    ''' Sums file lengths in the folder and recurses into each subfolder when requested.
    ''' </summary>
    Public Function fnDirectorySize(dInfo As DirectoryInfo, includeSubDir As Boolean) As Double
        'Enumerate all the files
        Try
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            ' EnumerateFiles covers only this level. Subfolders are counted by the recursive calls
            ' below.
            Dim totalSize As Double = dInfo.EnumerateFiles().Sum(Function(file) file.Length)

            'If including subdirectories, then add the sizes of all the sub directories
            If includeSubDir Then totalSize +=
               dInfo.EnumerateDirectories().Sum(Function(dir) fnDirectorySize(dir, True))

            ' Nested calls reset the cursor as they finish, so it may return to normal before the
            ' outer total is done.
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

            Return totalSize
        Catch ex As Exception
            MessageBox.Show(ex.Message, "fnDirectorySize", MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Measures the whole tree in one pass, unlike fnDirectorySize, which recurses.
    ''' </summary>
    Public Function GetDirectorySize(ByVal path As String) As Long
        Try
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Dim arFiles As String()
            ' AllDirectories gathers every file in the tree at once. If any folder cannot be read,
            ' the whole call throws and 0 is returned, not a partial total.
            arFiles = Directory.GetFiles(path, "*", System.IO.SearchOption.AllDirectories)

            Dim aFile As String
            Dim info As FileInfo
            Dim total As Long = 0
            For Each aFile In arFiles
                info = New FileInfo(aFile)
                total += info.Length
            Next

            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Return total

        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetDirectorySize", MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' path does not exist
            Return 0
        End Try
    End Function

End Module
