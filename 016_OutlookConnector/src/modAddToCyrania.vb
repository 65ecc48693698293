' Files the Outlook item currently being handled as a new card in a SQL Server database and copies
' the message and its attachments into the chosen document library folder. fnCreateNewCard drives
' the sequence on one connection: fnCreateCard inserts the card row and returns its ID, then
' fnAddMail writes the item to disk, and fnAddAttachments or subZipAttacments register each saved
' file through subAddVersion. After that, keyword, permission, trace-log and optional task steps
' run. Module-level state ties the calls together: the Outlook items objSafeMailItem and
' objSafePostItem, SendStatus, MailType, strDocType and strTargetFullPath. A card ID of 0 means
' failure, and several steps show their own error box instead of throwing, so later steps still
' run.
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports Redemption
Imports Microsoft.Office
Module modAddToCyraNia


    ''' <summary>
    ''' Opens its own connection and runs the whole filing sequence in order, because every later
    ''' step needs the card ID that fnCreateCard returns. It returns that ID, or 0 when fnCreateCard
    ''' reports failure or any exception reaches the Catch.
    ''' </summary>
    Public Function fnCreateNewCard(ByVal DocType As Integer, ByVal strConnectionString As String) As Integer

        Dim i As Integer
        Dim conn As New SqlConnection(strConnectionString)
        ' The wait cursor is set before any database work and is restored in Finally on both the
        ' success and error paths.
        Cursor.Current = Cursors.WaitCursor
        Try
            conn.Open()
            i = fnCreateCard(DocType, conn)
            ' A non-zero Integer converts to True here. A card ID of 0 skips every follow-up step,
            ' and the function still returns 0.
            If i Then
                ' MailType, not DocType, is passed as fnAddMail's type, so the file naming and the
                ' choice of mail or post item follow MailType. The returned path goes into
                ' module-level strTargetFullPath, which the trace log and the task step read
                ' later.
                strTargetFullPath = fnAddMail(i, MailType, conn)

                'Update DocType Table
                fnAddKeywords(conn, i, DocType)
                'Update Automatic Keywords Table
                subAddParsedKeywords(i, DocType, fnParseKeywords(i, DocType))


                ' Update permissions
                fnDocPermissionsSharedFoldersCard(conn, i, DocType)

                ' This step opens a second connection of its own for its inserts while it reads
                ' through conn.
                fnAddUsersPermissions(conn, i, DocType)
                ' The same keyword list is also copied into the current user's personal keyword
                ' table.
                fnAddToMyKeywords(conn)
                fnAddMoreFolders(conn, i, DocType)


                ' The saved file path is recorded in the trace log together with the card ID and
                ' the type.
                fnAddToTraceLog(conn, 2, i, DocType, "", strTargetFullPath)

                ' The task gets the saved file attached, so this step depends on strTargetFullPath
                ' pointing at a file on disk.
                If frMain.chkAddToTask.Checked Then
                    fnAddToOutlookTasks(strTargetFullPath)
                End If

                'Update Original Mail
                If SendStatus = True Then
                    ' An item filed with SendStatus set is only closed with its changes discarded.
                    ' Any other item is marked for delete, and its subject is tagged with the
                    ' card, e.g. card 57 with strDocType "IN" gives "Subject (IN_57)".
                    objSafeMailItem.Close(Outlook.OlInspectorClose.olDiscard)
                Else
                    Select Case MailType
                        ' MailType 3 means the post item is the one open, so the post object is
                        ' tagged instead of the mail object.
                        Case 3
                            objSafePostItem.RemoteStatus = Outlook.OlRemoteStatus.olMarkedForDelete
                            objSafePostItem.Subject = objSafePostItem.Subject + Space(1) + "(" + strDocType + "_" + CType(i, String) + ")"
                        Case Else
                            objSafeMailItem.RemoteStatus = Outlook.OlRemoteStatus.olMarkedForDelete
                            objSafeMailItem.Subject = objSafeMailItem.Subject + Space(1) + "(" + strDocType + "_" + CType(i, String) + ")"
                    End Select
                End If

            End If

            ' Finally closes the connection again after this, and a second Close on a
            ' SqlConnection does not throw.
            conn.Close()
            Return i
        Catch ex As Exception
            ' Any exception from the steps above, including a failed save in fnAddMail, ends here
            ' and the caller gets 0.
            MessageBox.Show(ex.Message, "CyraNia14", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return 0

        Finally
            conn.Close()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Inserts one row into [in letters] for DocType 1 or 3, or into [out letters] for DocType 2,
    ''' using values from the form and the current Outlook item. The new ID comes back from the
    ''' SELECT in the same batch, and any other DocType leaves the result at 0. Errors are shown in
    ''' a message box and the function returns 0.
    ''' </summary>
    Public Function fnCreateCard(ByVal DocType As Integer, ByVal conn As SqlConnection) As Integer
        Dim i As Integer = 0
        Dim cmd As New SqlCommand
        Dim strSQL, strWriter, strCareOf, strSender As String
        Dim strSendingDate, strDate, strSectionID, strSubject, strReference, strClassification, strFolder, strPrecedentFolder, strDocLibCode, strOwnerID, strForD, strCreatedBy, strComputer, strCyraniaFile As String
        Dim intSectionID, TypeID As Integer
        Try
            strForD = "','"
            'Assign Doc Properties from the Open Card
            strSendingDate = Format(Now(), "MM/dd/yyyy")
            strDate = Format(Now(), "MM/dd/yyyy")
            ' When SendStatus is set, the letter date is today. Otherwise it is the date the mail
            ' was sent.
            If SendStatus = True Then
                strDate = Format(Now(), "MM/dd/yyyy")
            Else

                strDate = Format(objSafeMailItem.SentOn, "MM/dd/yyyy")
            End If
            strSubject = modExplorer.strSUBJECT
            strReference = frMain.txtRef.Text
            strClassification = frMain.cmbClassification.Text
            strFolder = frMain.txtFolder.Text
            ' The folder text feeds both variables. For in letters it fills [file], and for out
            ' letters it fills project and, later, [file] with the ID appended.
            strPrecedentFolder = frMain.txtFolder.Text
            TypeID = 1
            intSectionID = 1
            Dim objDocLib As DocLib
            ' The library is looked up by the text shown in the combo box, and its Code is stored
            ' as LibCode.
            objDocLib = objDocLibCollection.LibName(frMain.cmbDocLib.Text)
            strDocLibCode = objDocLib.Code
            strSectionID = SectionID
            ' This variable holds today's date and is bound to CreatedOnDate. The CreatedBy column
            ' receives strWriter instead.
            strCreatedBy = Format(Now(), "MM/dd/yyyy")
            strComputer = My.Computer.Name
            ' The folder's FileID is looked up by exact name, with apostrophes doubled. A result
            ' of "NA" becomes folder ID 0.
            strSQL = "SELECT FileID FROM [files] WHERE FileName='" & Replace(frMain.txtFolder.Text, "'", "''") & "'"
            strCyraniaFile = fnFind(strSQL, "FileID")
            If strCyraniaFile = "NA" Then strCyraniaFile = 0

            Select Case DocType
                Case 1, 3 ' In Letter
                    strSender = modExplorer.strSENDER
                    strWriter = frMain.cmbWriter.Text
                    ' An empty care-of box falls back to the caption entry arCaptions(70).
                    If frMain.cmbCareOf.Text = "" Then
                        strCareOf = arCaptions(70)
                    Else
                        strCareOf = frMain.cmbCareOf.Text
                    End If
                    ' DocType 3 is normalised to 1 before it is concatenated into CodeType, so
                    ' posts are stored like incoming mail. The parameter is ByVal, so the caller's
                    ' later steps still see 3.
                    DocType = 1
                    strSQL = "INSERT INTO [in letters] ([sending date], writer, subject, [letter date], [reference], classification, [file], [care of], section, [care of date], LibCode, CreatedBy,CreatedOnDate, CreatedOnComputer, FolderID,CodeType) " _
                    & " VALUES (@SendingDate, @Writer, @Subject, @LetterDate, @Reference, @Classification, @File, @CareOf, @Section, @CareOfDate, @LibCode, @CreatedBy, @CreatedOnDate, @CreatedOnComputer, @FolderID," & DocType.ToString & " ); SELECT ID FROM  [in letters] WHERE ID=@@IDENTITY"
                    Cmd = New SqlCommand(strSQL, conn)
                    Cmd.Parameters.AddWithValue("@SendingDate", strSendingDate)
                    Cmd.Parameters.AddWithValue("@Writer", strSender)
                    Cmd.Parameters.AddWithValue("@Subject", strSubject)
                    Cmd.Parameters.AddWithValue("@LetterDate", strDate)
                    Cmd.Parameters.AddWithValue("@Reference", strReference)
                    Cmd.Parameters.AddWithValue("@Classification", strClassification)
                    Cmd.Parameters.AddWithValue("@File", strPrecedentFolder)
                    Cmd.Parameters.AddWithValue("@CareOf", strCareOf)
                    Cmd.Parameters.AddWithValue("@Section", strSectionID)
                    Cmd.Parameters.AddWithValue("@CareOfDate", strSendingDate)
                    Cmd.Parameters.AddWithValue("@LibCode", strDocLibCode)
                    Cmd.Parameters.AddWithValue("@CreatedBy", strWriter)
                    Cmd.Parameters.AddWithValue("@CreatedOnDate", strCreatedBy)
                    Cmd.Parameters.AddWithValue("@CreatedOnComputer", strComputer)
                    Cmd.Parameters.AddWithValue("@FolderID", strCyraniaFile)
                    ' ExecuteScalar returns the ID from the trailing SELECT, which is converted to
                    ' Integer.
                    i = Cmd.ExecuteScalar()
                    ' strDocType is module-level, and fnCreateNewCard reads it to build the
                    ' subject tag.
                    strDocType = "IN"
                Case 2 'Out Letter
                    ' For out letters, the writer is stored as the ID of the user account whose
                    ' full name is selected, not as the name itself.
                    strOwnerID = objUserAccounts.UserFullName(frMain.cmbWriter.Text).ID
                    strWriter = strOwnerID
                    strSQL = "INSERT INTO [out letters] ([date], Classification, Reference, Writer, [File], project, header, template, LibCode, section, createdBy, CreatedOnDate, CreatedOnComputer, FolderID,CodeType) " _
                    & " VALUES (@Date, @Classification, @Reference, @Writer, @File, @Project,  1,1,@LibCode, @Section, @CreatedBy, @CreatedOnDate, @CreatedOnComputer, @FolderID," & DocType.ToString & " ); SELECT ID FROM  [out letters] WHERE ID=@@IDENTITY"
                    Cmd = New SqlCommand(strSQL, conn)
                    Cmd.Parameters.AddWithValue("@Date", strDate)
                    Cmd.Parameters.AddWithValue("@Classification", strClassification)
                    ' The mail subject is stored in the Reference column, and the folder text goes
                    ' to project.
                    Cmd.Parameters.AddWithValue("@Reference", strSubject)
                    Cmd.Parameters.AddWithValue("@Writer", strOwnerID)
                    Cmd.Parameters.AddWithValue("@File", strFolder)
                    Cmd.Parameters.AddWithValue("@Project", strPrecedentFolder)
                    Cmd.Parameters.AddWithValue("@LibCode", strDocLibCode)
                    Cmd.Parameters.AddWithValue("@Section", strSectionID)
                    Cmd.Parameters.AddWithValue("@CreatedBy", strWriter)
                    Cmd.Parameters.AddWithValue("@CreatedOnDate", strCreatedBy)
                    Cmd.Parameters.AddWithValue("@CreatedOnComputer", strComputer)
                    Cmd.Parameters.AddWithValue("@FolderID", strCyraniaFile)
                    i = Cmd.ExecuteScalar()
                    ' The [file] value needs the new ID, so it is written by a second statement
                    ' after the insert, e.g. folder "Contracts" and ID 512 give "Contracts / 512".
                    strFolder = frMain.txtFolder.Text & " / " & i.ToString
                    strSQL = " UPDATE [out letters] SET [file] = @File WHERE ID=" & i.ToString
                    Cmd = New SqlCommand(strSQL, conn)
                    Cmd.Parameters.AddWithValue("@File", strFolder)
                    Cmd.ExecuteNonQuery()
                    strDocType = "OUT"
                    ' Each non-empty recipient field is split into separate addressee rows for the
                    ' new out letter.
                    If Not objSafeMailItem.To = Nothing Then subAddAddresseToOut(i, objSafeMailItem.To, conn)
                    If Not objSafeMailItem.CC = Nothing Then subAddAddresseToOut(i, objSafeMailItem.CC, conn)
                    If Not objSafeMailItem.BCC = Nothing Then subAddAddresseToOut(i, objSafeMailItem.BCC, conn)

            End Select
            Return i

        Catch ex As Exception
            MessageBox.Show(ex.Message, "fnCreateCard", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Saves the open item into the library folder in the format picked by the radio buttons and
    ''' returns the path to report. The name is the card ID plus a suffix, e.g. card 57, type 1 and
    ''' HTML give "&lt;library&gt;\57RR.html". Attachments are either zipped, saved next to the
    ''' message, or saved alone.
    ''' </summary>
    Public Function fnAddMail(ByVal CardID As Integer, ByVal DocType As Integer, ByVal conn As SqlConnection) As String
        Dim strSaveType As String
        Dim olMailSaveType As Outlook.OlSaveAsType

        Dim strLibPath As String = objDocLibCollection.LibName(frMain.cmbDocLib.Text).FullPath
        ' The three radio buttons choose both the file extension and the matching Outlook save
        ' format.
        If frMain.rbHTML.Checked = True Then
            strSaveType = ".html"
            olMailSaveType = Outlook.OlSaveAsType.olHTML
        ElseIf frMain.rbMSG.Checked = True Then
            strSaveType = ".msg"
            olMailSaveType = Outlook.OlSaveAsType.olMSGUnicode
        ElseIf frMain.rbTXT.Checked = True Then
            strSaveType = ".txt"
            olMailSaveType = Outlook.OlSaveAsType.olTXT
        End If

        Dim strFileName As String = strLibPath & "\" & CardID.ToString
        Select Case DocType
            Case 1
                strFileName = strFileName & "RR" & strSaveType
                ' In zip mode the message is saved, and all of its attachments go into a single
                ' zip file next to it.
                If frMain.chkZip.Checked Then
                    objSafeMailItem.SaveAs(strFileName, olMailSaveType)
                    If objSafeMailItem.Attachments.Count > 0 Then
                        subZipAttacments(CardID, DocType, strLibPath)
                    End If
                Else
                    ' With attachments-only checked, the message itself is not written. The
                    ' returned path becomes the first saved attachment's path from
                    ' fnAddAttachments, but only when the item has attachments.
                    If frMain.chkAttachments.Checked Then
                        If objSafeMailItem.Attachments.Count > 0 Then strFileName = fnAddAttachments(strLibPath, CardID, DocType, True, 1, conn)
                    Else
                        objSafeMailItem.SaveAs(strFileName, olMailSaveType)
                        ' Here the message and its attachments are both saved. Numbering starts at
                        ' 1, so attachments get names like "57RRT1.pdf".
                        If objSafeMailItem.Attachments.Count > 0 Then fnAddAttachments(strLibPath, CardID, DocType, False, 1, conn)
                    End If
                End If

            Case 2
                ' Type 2 (out letters) uses the single "R" suffix instead of "RR".
                strFileName = strFileName & "R" & strSaveType
                If frMain.chkZip.Checked Then
                    objSafeMailItem.SaveAs(strFileName, olMailSaveType)
                    If objSafeMailItem.Attachments.Count > 0 Then subZipAttacments(CardID, DocType, strLibPath)
                Else
                    If frMain.chkAttachments.Checked Then
                        If objSafeMailItem.Attachments.Count > 0 Then strFileName = fnAddAttachments(strLibPath, CardID, DocType, True, 1, conn)
                    Else
                        objSafeMailItem.SaveAs(strFileName, olMailSaveType)
                        If objSafeMailItem.Attachments.Count > 0 Then fnAddAttachments(strLibPath, CardID, DocType, False, 1, conn)
                    End If
                End If

            Case 3
                strFileName = strFileName & "RR" & strSaveType
                If frMain.chkZip.Checked Then
                    ' Type 3 saves from the post item, since no mail item is open.
                    objSafePostItem.SaveAs(strFileName, olMailSaveType)
                    If objSafePostItem.Attachments.Count > 0 Then subZipAttacments(CardID, DocType, strLibPath)
                Else
                    If frMain.chkAttachments.Checked Then
                        If objSafePostItem.Attachments.Count > 0 Then strFileName = fnAddAttachments(strLibPath, CardID, DocType, True, 1, conn)
                    Else
                        objSafePostItem.SaveAs(strFileName, olMailSaveType)
                        If objSafePostItem.Attachments.Count > 0 Then fnAddAttachments(strLibPath, CardID, DocType, False, 1, conn)
                    End If
                End If
        End Select
        Return strFileName
    End Function
    ''' <summary>
    ''' Creates and saves an Outlook task whose subject and due date come from the form. The body
    ''' holds the subject and the quoted file path, and a copy of the file is attached. Errors are
    ''' shown in a message box and not passed on.
    ''' </summary>
    Public Function fnAddToOutlookTasks(ByVal FileSpec As String)
        Try
            Dim myTask As Outlook.TaskItem
            myTask = objOutlook.CreateItem(Outlook.OlItemType.olTaskItem)
            Dim oAttachments As Outlook.Attachments = myTask.Attachments
            With myTask
                .Subject = frMain.txtSubject.Text
                .Body = frMain.txtSubject.Text + vbCrLf + """" + FileSpec + """"
                .DueDate = frMain.dtTaskDate.Value
                oAttachments.Add(FileSpec, Outlook.OlAttachmentType.olByValue)
                .Save()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia14", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)

        End Try
    End Function
    ''' <summary>
    ''' Adds one tbDocKeywords row for each keyword in the form's list, resolving each keyword's ID
    ''' through objKeywords by its text. The first failure stops the loop, shows the message, and
    ''' leaves the rows already inserted in place.
    ''' </summary>
    Public Function fnAddKeywords(ByVal conn As SqlConnection, ByVal intCardID As Integer, ByVal DocType As Integer) As Boolean
        Dim cmd As New SqlCommand
        Dim strTempKW, strSQL As String
        Dim intKeywordID, I As Integer
        Try
            For I = 0 To frMain.lstDocKeywords.Items.Count - 1
                strTempKW = CStr(frMain.lstDocKeywords.Items(I))
                Dim kw As KeyWord = objKeywords(strTempKW)
                intKeywordID = kw.ID
                strSQL = "INSERT INTO tbDocKeywords(DocID,DocKeywordID,DocType) VALUES(" & intCardID.ToString & "," & intKeywordID.ToString() & "," & DocType.ToString & ")"
                cmd = New SqlCommand(strSQL, conn)
                cmd.ExecuteScalar()
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia14", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)

        End Try
    End Function
    ''' <summary>
    ''' Copies each keyword ID into tbPersonalKeywords under the current user's name. User ID "0000"
    ''' is recorded as "admin", and any other ID is resolved through objUserAccounts.
    ''' </summary>
    Public Function fnAddToMyKeywords(ByVal conn As SqlConnection) As Boolean
        Dim cmd As SqlCommand
        Dim strTempKW, strSQL As String
        Dim intKeywordID, I As Integer
        Dim strUserName As String
        If UserID = "0000" Then
            strUserName = "admin"
        Else
            Dim objUser As UserAccount = objUserAccounts.UserID(UserID)
            strUserName = objUser.UserName
        End If
        ' From here on, a failing insert is skipped and the loop moves on to the next keyword.
        On Error Resume Next
        cmd = New SqlCommand
        For I = 0 To frMain.lstDocKeywords.Items.Count - 1
            strTempKW = CStr(frMain.lstDocKeywords.Items(I))
            Dim keyword As KeyWord = objKeywords(strTempKW)
            intKeywordID = keyword.ID
            strSQL = "INSERT INTO tbPersonalKeywords(DocKeywordID,UserName) VALUES(" & intKeywordID.ToString & ",'" & Replace(strUserName, "'", "''") & "')"
            cmd = New SqlCommand(strSQL, conn)
            cmd.ExecuteScalar()
        Next
    End Function
    ' Users Permission'
    Public Function fnAddUsersPermissions(ByVal conn As SqlConnection, ByVal CardId As Integer, ByVal DocType As Integer)
        ' Copies permissions into tbDocPermissions from two sources: section-wide rules, then the
        ' personal rules of the current employee. The inserts run on conn2 because conn is busy
        ' with an open data reader. Any failure is skipped silently.
        On Error Resume Next
        Dim cmd, cmd2 As SqlCommand
        Dim conn2 As New SqlConnection(connStr)
        Dim strSQL, strSQL2 As String
        conn2.Open()
        Dim strUser, strPermissionType As String

        'Fill Permissions
        strSQL = "SELECT * FROM tbUsersPermissions WHERE SectionID =" & SectionID.ToString
        cmd = New SqlCommand(strSQL, conn)
        Dim datareader As SqlDataReader = cmd.ExecuteReader()
        Dim Str1, Str2 As String

        While datareader.Read
            strUser = datareader("EmployeeID")
            strPermissionType = datareader("PermissionType").ToString
            Str1 = "INSERT INTO tbDocPermissions(DocID, EmployeeID, DocType, PermissionType) VALUES("
            Str2 = ",'"
            strSQL2 = Str1 & CardId.ToString & Str2 & strUser & "'," & DocType.ToString & Str2 & strPermissionType & "')"
            cmd2 = New SqlCommand(strSQL2, conn2)
            cmd2.ExecuteScalar()
        End While
        ' conn2 is closed here and reopened before the second pass, and the reader on conn is
        ' closed so conn can run the next query.
        conn2.Close()
        datareader.Close()

        'Fill Permissions for Personal Users
        strUser = GetSetting("cyrania14", "defaults", "EmployeeID", "0")

        conn2.Open()
        ' Each personal rule whose userID is this employee grants its ChildID the rule's
        ' permission type on the new card.
        strSQL = "SELECT * FROM tbPersonalPermissions WHERE userID ='" & Replace(strUser, "'", "''") & "'"
        cmd = New SqlCommand(strSQL, conn)
        datareader = cmd.ExecuteReader()
        While datareader.Read
            strUser = datareader("ChildID")
            strPermissionType = datareader("PermissionType").ToString
            Str1 = "INSERT INTO tbDocPermissions(DocID, EmployeeID, DocType, PermissionType) VALUES("
            Str2 = ",'"
            strSQL2 = Str1 & CardId.ToString & Str2 & strUser & "'," & DocType.ToString & Str2 & strPermissionType & "')"
            cmd2 = New SqlCommand(strSQL2, conn2)
            cmd2.ExecuteScalar()
        End While
        conn2.Close()
        datareader.Close()
    End Function
    ''' <summary>
    ''' Runs spDocPermissionsSharedFoldersCard with the card ID as Int and the type as TinyInt, so
    ''' the type must fit in 0 to 255. Errors are shown in a message box and not passed on.
    ''' </summary>
    Public Function fnDocPermissionsSharedFoldersCard(ByVal conn As SqlConnection, ByVal ID As Integer, ByVal CodeType As Integer)
        Try

            Dim cmd As New SqlCommand
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "spDocPermissionsSharedFoldersCard"
            cmd.Connection = conn

            Dim ProcParam As New SqlParameter
            With ProcParam
                .ParameterName = "@DocID"
                .SqlDbType = SqlDbType.Int
                .Direction = ParameterDirection.Input
                .Value = ID
            End With
            cmd.Parameters.Add(ProcParam)

            Dim ProcParam2 As New SqlParameter
            With ProcParam2
                .ParameterName = "@DocType"
                .SqlDbType = SqlDbType.TinyInt
                .Direction = ParameterDirection.Input
                .Value = CodeType
            End With
            cmd.Parameters.Add(ProcParam2)


            cmd.ExecuteScalar()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "fnDocPermissionsSharedFoldersCard", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
#Region "Add In Attachments"
    Private Sub subAddAddresseToOut(ByVal CardID As Integer, ByVal Str As String, ByVal conn As SqlConnection)
        'Create Sql Command Object
        Dim cmd As New SqlCommand
        Dim SQLstring, AddressWithoutApostr As String

        For Each AddressWithApostr As String In Str.Split(";")
            AddressWithoutApostr = Trim(Replace(AddressWithApostr, "'", "''"))
            SQLstring = "INSERT INTO [addressee](LetterID,Addressee) VALUES (" & CardID.ToString & ",'" & AddressWithoutApostr & "')"
            cmd = New SqlCommand(SQLstring, conn)
            cmd.ExecuteNonQuery()
        Next
    End Sub

    ''' <summary>
    ''' Saves the item's attachments into the library as CardID plus a type tag, a number and the
    ''' original extension, and registers each saved file as a version. It returns the path of the
    ''' first saved attachment when AttachmentsOnly is set, and "NA" otherwise.
    ''' </summary>
    Public Function fnAddAttachments(ByVal strLibPath As String, ByVal CardID As Integer, ByVal DocType As Integer, ByVal AttachmentsOnly As Boolean, ByVal intStart As Integer, ByVal conn As Data.SqlClient.SqlConnection) As String
        Dim strDocTypeDescr, strFileName, strDescription, AttachExt As String
        Dim cmd As New SqlCommand
        Dim strtarFullPath As String = "NA"

        ' Types 1 and 3 use "RRT", type 2 uses "RT" and type 4 uses "MT". Any other type leaves
        ' the tag empty.
        Select Case DocType
            Case 1, 3
                strDocTypeDescr = "RRT"
            Case 2
                strDocTypeDescr = "RT"
            Case 4
                strDocTypeDescr = "MT"
        End Select
        Dim I As Integer = intStart
        Select Case DocType
            Case 3
                For Each objAttachment As Outlook.Attachment In objSafePostItem.Attachments
                    strDescription = Replace(objAttachment.DisplayName, "'", "''")
                    AttachExt = IO.Path.GetExtension(objAttachment.FileName)
                    strFileName = CardID.ToString & strDocTypeDescr & I & AttachExt

                    ' Fix Single Attachments Handling
                    If AttachmentsOnly And I = intStart Then
                        ' In attachments-only mode the first saved file drops the "T". For
                        ' example, card 57, type 1 with report.pdf then data.xlsx gives 57RR.pdf
                        ' and then 57RRT2.xlsx.
                        strFileName = CardID.ToString & Replace(strDocTypeDescr, "T", "") & AttachExt
                        strtarFullPath = strLibPath & "\" & strFileName
                        I = 1
                    End If

                    ' Are we saving all attachments?
                    Dim SelectedCount As Integer = objOutlook.ActiveExplorer.Selection.Count
                    If SelectedCount = 1 Then
                        For Each Str As Object In frMain.lstAttachments.SelectedItems
                            If Str = objAttachment.FileName Then
                                objAttachment.SaveAsFile(strLibPath & "\" & strFileName)
                                subAddVersion(strFileName, strDescription, I, conn)
                                I += 1
                            End If
                        Next
                    Else
                        objAttachment.SaveAsFile(strLibPath & "\" & strFileName)
                        subAddVersion(strFileName, strDescription, I, conn)
                        I += 1
                    End If
                Next
            Case Else
                ' Mail items follow the same naming and selection rules as the post branch above.
                For Each objAttachment As Outlook.Attachment In objSafeMailItem.Attachments
                    strDescription = Replace(objAttachment.DisplayName, "'", "''")
                    AttachExt = IO.Path.GetExtension(objAttachment.FileName)
                    strFileName = CardID.ToString & strDocTypeDescr & I & AttachExt
                    If AttachmentsOnly And I = intStart Then
                        strFileName = CardID.ToString & Replace(strDocTypeDescr, "T", "") & AttachExt
                        strtarFullPath = strLibPath & "\" & strFileName
                        I = 1
                    End If
                    Dim SelectedCount As Integer = objOutlook.ActiveExplorer.Selection.Count
                    If SelectedCount = 1 Then
                        For Each Str As Object In frMain.lstAttachments.SelectedItems
                            If Str = objAttachment.FileName Then
                                objAttachment.SaveAsFile(strLibPath & "\" & strFileName)
                                subAddVersion(strFileName, strDescription, I, conn)
                                I += 1
                            End If
                        Next
                    Else
                        objAttachment.SaveAsFile(strLibPath & "\" & strFileName)
                        subAddVersion(strFileName, strDescription, I, conn)
                        I += 1
                    End If

                Next
        End Select
        Return strtarFullPath
    End Function
    ''' <summary>
    ''' Registers a saved file through spOLAddToVersion14. All apostrophes are removed from the
    ''' description, including those already doubled by fnAddAttachments. Only SqlException is
    ''' caught and shown, while other exceptions reach the caller.
    ''' </summary>
    Public Sub subAddVersion(ByVal TargetName As String, ByVal Description As String, ByVal attachmentID As Integer, ByVal conn As Data.SqlClient.SqlConnection)
        Description = Replace(Description, "'", "")
        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "spOLAddToVersion14"
        cmd.Connection = conn
        cmd.Parameters.AddWithValue("@TargetName", TargetName)
        cmd.Parameters.AddWithValue("@Description", Description)
        ' The heading points the user at a name clash, since a clash is what makes the procedure
        ' fail here.
        Dim ErrHead As String = "Same name of subject or attachments. Check if all items were added to CyraNia" & vbCrLf & vbCrLf
        Try
            cmd.ExecuteNonQuery()
        Catch ex As System.Data.SqlClient.SqlException
            MessageBox.Show(ErrHead & ex.Message, "spOLAddToVersion14", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the item's attachments (those chosen in the list when one item is filed) into one zip
    ''' file beside the saved message, "&lt;ID&gt;RRT1.zip" for incoming mail and posts and
    ''' "&lt;ID&gt;RT1.zip" for sent mail, and registers it as the card's first version.
    ''' </summary>
    Public Sub subZipAttacments(ByVal CardID As Integer, ByVal DocType As Integer, ByVal strLibPath As String)
        ' Only type 2 gets "RT". Every other type, including 3, uses "RRT".
        Dim strFileName As String = CardID.ToString & If(DocType = 2, "RT", "RRT") & "1.zip"
        Dim objAttachments As Outlook.Attachments = If(DocType = 3, objSafePostItem.Attachments, objSafeMailItem.Attachments)
        ' A random folder under the temp path holds the attachments so the zip contains only this
        ' item's files. It is deleted recursively after zipping.
        Dim strTemp As String = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)
        IO.Directory.CreateDirectory(strTemp)
        For Each objAttachment As Outlook.Attachment In objAttachments
            ' OrElse skips the list check when several items are selected, so every attachment is
            ' included in that case.
            If objOutlook.ActiveExplorer.Selection.Count <> 1 OrElse frMain.lstAttachments.SelectedItems.Contains(objAttachment.FileName) Then
                objAttachment.SaveAsFile(IO.Path.Combine(strTemp, objAttachment.FileName))
            End If
        Next
        ' CreateFromDirectory throws if a zip with this name already exists in the library folder.
        IO.Compression.ZipFile.CreateFromDirectory(strTemp, IO.Path.Combine(strLibPath, strFileName))
        IO.Directory.Delete(strTemp, True)
        ' A fresh connection is opened from connStr, because this method does not receive the
        ' caller's connection. The module-level subject is used as the version description.
        Using conn As New SqlConnection(connStr)
            conn.Open()
            subAddVersion(strFileName, strSUBJECT, 1, conn)
        End Using
    End Sub
#End Region
End Module
