Imports Outlook = Microsoft.Office.Interop.Outlook

Module modOutlook

    ''' <summary>
    ''' An empty strEmail leaves the To line blank.
    ''' </summary>
    Public Sub subSendMailFromCard(ByVal strEmail As String, ByVal DocType As Integer)
        Try
            Dim DocLibCode As String
            Dim objMail As Outlook.MailItem
            Dim strFilePath As String
            Dim strDocName As String
            Dim strTempFolder As String
            Dim objDocVer As DocVersion
            Dim objDocLib As CyraNia.DocLib
            Dim strPath As String
            'Loads MS Outlook
            Call fnLoadOutlook()

            'Create e-mail item
            objMail = CType(oOutlook.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)

            'Reads into the CyraNia Card Current Values
            Call subDocTypeValues(DocType)

            'Reads into the Email address of the recipient or sender
            If strEmail <> "" Then objMail.To = strEmail

            'Reads into the email subject
            objMail.Subject = dpSUBJECT

            'Load into the Document Version Collection
            objDocLib = objDocLibCollection.LibName(dpDOC_LIB_NAME)
            DocLibCode = objDocLib.Code
            ' Fills objDocVersionsCollection for the loop below. Each file is copied to Temp under
            ' its subject name so the attachment carries that name. Attachments.Add copies the
            ' file into the item, so the temp copy can be deleted right after.
            Call fnCreateLinkedDocsCollection(DocLibCode, dpID, DocType, dpSUBJECT)

            'Run through the current Document Version Collection
            For Each objDocVer In objDocVersionsCollection
                'The full path of the document
                strFilePath = objDocVersionsCollection(objDocVer.FileName).FullPath
                'The new name of the document
                strDocName = fnCheckNewName(objDocVersionsCollection(objDocVer.FileName).Subject)
                'The Temp Folder
                strTempFolder = My.Computer.FileSystem.SpecialDirectories.Temp
                'The Destination Path
                strPath = IO.Path.Combine(strTempFolder, strDocName & System.IO.Path.GetExtension(strFilePath))
                'Copy the file to the Temp folder
                IO.File.Copy(strFilePath, strPath, True)
                'Attach the file
                objMail.Attachments.Add(strPath)
                'Delete the file from the temp folder
                Kill(strPath)
            Next

            ' The mail is only displayed for the user to edit and send; nothing is sent here.
            objMail.Display()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Restores cursor
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Function fnCreateTask(ByVal StartDate As DateTime, ByVal DueDate As DateTime, ByVal Description As String, ByVal Subject As String, ByVal FullPath As String) As Boolean
        Dim objTaskItem As Outlook.TaskItem

        Try
            'Loads MS Outlook
            Call fnLoadOutlook()

            'Create task item
            objTaskItem = CType(oOutlook.CreateItem(Outlook.OlItemType.olTaskItem), Outlook.TaskItem)

            'Set task item Subject and Body
            objTaskItem.StartDate = StartDate
            objTaskItem.DueDate = DueDate
            objTaskItem.Subject = Subject
            ' The path goes in double quotes on its own line after a blank line.
            objTaskItem.Body = Description & vbNewLine & vbNewLine & Chr(34) & FullPath & Chr(34)

            'Save task item
            objTaskItem.Save()

            'Clean up
            objTaskItem = Nothing
            ' True only after Save succeeds. Any failure shows the message and returns False.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Sub subSendAlert(ByVal DocType As Integer, ByVal FormName As String)
        Dim sInnerText As String
        Dim objMail As Outlook.MailItem
        Dim strMsgBody As String
        Dim strAlertMsg As String
        Dim strAddress As String
        Dim objDocLib As CyraNia.DocLib
        Dim strLibCode As String
        Dim objMyConnection As SqlClient.SqlConnection
        Dim objMyCommand As SqlClient.SqlCommand
        Dim sSQlstring As String
        Dim strUserName As String
        Dim strTempName As String
        Dim strPath As String
        Dim strFileName As String
        Dim DocName As String
        Dim strFileInfo As String
        Dim strRecipientAddress As String
        Dim lstItem As DataGridViewRow
        Dim ID As Integer

        objMyConnection = New SqlClient.SqlConnection(connStr)
        Try
            Cursor.Current = Cursors.WaitCursor
            'Loads MS Outlook
            Call fnLoadOutlook()

            'Create e-mail item
            objMail = CType(oOutlook.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)

            ' Set before HTMLBody is assigned so the links in strFileInfo render as HTML.
            objMail.BodyFormat = Outlook.OlBodyFormat.olFormatHTML

            'Reads into the CyraNia Card Current Values
            Call subDocTypeValues(DocType)

            'Fetch Document Path
            objDocLib = objDocLibCollection(fnGetCardDocLib(CInt(dpID), DocType))
            strPath = objDocLib.FullPath


            ' Main document file. When nothing matches, the alert has no link to it and the letter
            ' branch falls back to a plain-text body without links.
            strFileName = Dir(strPath & "\" & dpID & dpEXT & ".*")
            strMsgBody = strPath & "\" & strFileName
            strFileInfo = ""
            If strFileName <> "" Then strFileInfo = "<a href='" & strMsgBody & "'>" & dpSUBJECT & "</a><p>"

            'Looks for the first matching file.
            DocName = Dir(strPath & "\" & dpID & dpEXT & "T*.*")
            If DocName <> String.Empty Then
                strMsgBody = strPath & "\" & DocName
                ' DocName goes inside a quoted SQL literal for fnLookup, so single quotes are
                ' doubled.
                strTempName = fnLookup("VerDescription", "tbDocVersions", "DocName='" & Replace(DocName, "'", "''") & "'")
                strFileInfo = strFileInfo & "<a href='" & strMsgBody & "'>" & strTempName & "</a><p>"
                Do
                    ' An argument-less Dir() continues the pattern given in the call above. Any
                    ' other Dir call in between would restart the search.
                    DocName = Dir()   'Get next matching file.
                    If String.IsNullOrEmpty(DocName) Then Exit Do 'If no more files are left then exit the loop

                    strMsgBody = strPath & "\" & DocName
                    strTempName = fnLookup("VerDescription", "tbDocVersions", "DocName='" & Replace(DocName, "'", "''") & "'")
                    strFileInfo = strFileInfo & "<a href='" & strMsgBody & "'>" & strTempName & "</a><p>"
                Loop Until DocName = ""
            End If

            objMail.Subject = dpSUBJECT

            objDocLib = objDocLibCollection.LibName(dpDOC_LIB_NAME)
            strLibCode = objDocLib.Code

            strRecipientAddress = ""

            'Checks which form is calling
            Select Case FormName
                Case "frAlerts"

                    '*********************Alerts Department for the body of the mail*****************************

                    'Adds the card description and the text the user wrote in the message box
                    strAlertMsg = dpCARD_DESCRIPTION & " " & dpID & "</p><p>" & fnParseMessage()

                    'Loops through all the Users in the users list
                    For Each sInnerText In frAlerts.lstUsers.SelectedItems
                        'Fetches the Email address of the user
                        strAddress = objUserAccounts.UserFullName(sInnerText).Email & ";"
                        'Adds email to the recipients line
                        strRecipientAddress = strRecipientAddress & strAddress
                    Next
                    ' Drops the trailing ";". With no user selected the length is 0, Left gets -1
                    ' and throws, so the catch shows the message and no mail is displayed.
                    strRecipientAddress = Left(strRecipientAddress, Len(strRecipientAddress) - 1)

                    objMail.Recipients.Add(strRecipientAddress)
                    objMail.HTMLBody = strFileInfo & strAlertMsg

                    objMail.Display()


                Case "frInLetter"

                    '*********************In LETTER- Sending letters by e-mail*****************************

                    'Inserts into the mail body the Card Code and Description, and goes a line down
                    strAlertMsg = dpCARD_DESCRIPTION & " " & dpID & "</p><p>"

                    For Each lstItem In frInLetter.dgSendTo.Rows
                        ID = CInt(lstItem.Cells(2).Value)
                        strUserName = objUserAccounts.UserID(CStr(objSendToCollection(ID).employeeID)).Email

                        ' Only rows with a non-empty user address and an empty second cell are
                        ' added. Each one gets its date written before the mail is displayed, so
                        ' the date is logged even if the user then discards the mail.
                        If strUserName <> "" And lstItem.Cells(1).Value = "" Then
                            strAddress = strUserName & ";"
                            strRecipientAddress = strRecipientAddress + strAddress

                            'Insert date of sent into the data base
                            sSQlstring = "UPDATE [send to] SET [date]= @SendDate WHERE ID=@ID"
                            ' The connection is opened and closed for each row. The catch below
                            ' closes it again when a row fails mid-update.
                            objMyConnection.Open()
                            objMyCommand = New SqlClient.SqlCommand(sSQlstring, objMyConnection)
                            ' Stored as a "yyyy-MM-dd" string, so the time of day is dropped.
                            objMyCommand.Parameters.AddWithValue("@SendDate", Format(DateValue(CStr(Now())), "yyyy-MM-dd"))
                            objMyCommand.Parameters.AddWithValue("@ID", ID)
                            objMyCommand.ExecuteNonQuery()
                            objMyConnection.Close()
                        End If
                    Next
                    Call subPopulateSendTo()

                    If strRecipientAddress <> String.Empty Then
                        strRecipientAddress = Mid(strRecipientAddress, 1, Len(strRecipientAddress) - 1) 'Trims last ; from string
                    End If

                    objMail.Recipients.Add(strRecipientAddress)

                    If Not IsNothing(objMail.To) Then


                        'Creating the mail with the information
                        If strFileName <> "" Then
                            ' Links are used only when a main document file was found. Otherwise
                            ' the body is plain text with the card description and ID.
                            objMail.HTMLBody = strFileInfo & strAlertMsg
                        Else
                            objMail.Body = dpCARD_DESCRIPTION & " " & dpID
                        End If

                        objMail.Display()
                    End If

            End Select
            'Restores cursor
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            objMyConnection.Close()
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Function fnParseMessage() As String
        Dim strLines As String() = frAlerts.txtMsg.Lines
        Dim sInnerText As String
        Dim k As Integer

        ' Each line of the message box becomes a paragraph, so lines "a" and "b" give "a<p>b<p>".
        ' An empty box has an upper bound of -1, the loop does not run and Nothing is returned,
        ' which concatenates as "".
        For k = 0 To strLines.GetUpperBound(0)
            sInnerText = sInnerText & strLines(k) & "<p>"
        Next

        Return sInnerText
    End Function

    Sub subSendSimpleMail(ByVal strEmail As String, ByVal strSubject As String, ByVal strBody As String)
        Dim objMail As Outlook.MailItem

        Try

            'Loads Outlook
            Call fnLoadOutlook()

            'Create e-mail item
            objMail = CType(oOutlook.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)

            'Reads into the Email address of the recipient or sender
            objMail.To = strEmail

            'Reads into the email subject
            objMail.Subject = strSubject

            'Reads into the e-mail body
            objMail.Body = strBody

            objMail.Display()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Restores cursor
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Function fnFolderPath() As String
        Dim objFolder As Outlook.MAPIFolder
        Dim ol As Outlook.NameSpace
        Dim strFolder As String

        Try
            'Loads MS Outlook
            Call fnLoadOutlook()

            'Select Outlook folder from which you want to import contacts
            ol = oOutlook.GetNamespace(("MAPI"))
            ' Prompts again until a contacts folder is picked or the dialog is cancelled.
            Do
                'Prompts you to select a folder.
                objFolder = ol.PickFolder()

                'If no folder was picked exit the loop
                If IsNothing(objFolder) Then Exit Do

                'Check if it is contact folder (with or without items)
                If (objFolder.DefaultItemType = Outlook.OlItemType.olContactItem) Then
                    strFolder = objFolder.FolderPath
                    ' FolderPath starts with "\\". Removing two characters and adding a trailing
                    ' "\" gives the form subImportContacts walks, so "\\Mailbox\Contacts" becomes
                    ' "Mailbox\Contacts\".
                    strFolder = strFolder.Remove(0, 2)
                    Return (strFolder & "\")
                Else
                    fnMessageBox(fnGetMsg(4), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
            Loop

            'Release MS Outlook
            oOutlook = Nothing

            ' Returned when the picker is cancelled, so the caller gets "" instead of a path.
            Return ""

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try

    End Function

    Sub subImportContacts(ByVal strFullPath As String)
        Dim sConName As String
        Dim sPhoneType As String
        Dim sEMail As String
        Dim sEMail2 As String
        Dim sEMail3 As String
        Dim outLookNS As Outlook.NameSpace
        Dim sFolderToScan As String
        Dim contactFolder As Outlook.MAPIFolder
        Dim contactItem As Outlook.ContactItem
        Dim sSQL As String
        Dim objMyCommand As SqlClient.SqlCommand
        Dim objMyConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(connStr)
        Dim oContacts As Outlook.Items
        Dim i As Integer
        Dim lblErrMsg As String
        Dim sWhere As String
        Dim ContactPath As String
        Dim lngID As Integer
        Dim lngOldID As Integer
        Dim lngLastOldID As Integer
        Dim outLookcriticalError As Integer
        Dim Counter As Integer
        Dim NumContacts As Integer

        ContactPath = strFullPath

        'Clear label
        frContacts.txtErrorMsg.Visible = False
        frContacts.txtErrorMsg.Text = String.Empty

        'Shows the wait cursor until the import is completed
        Cursor.Current = Cursors.WaitCursor
        Call fnLoadOutlook()
        outLookNS = oOutlook.GetNamespace("MAPI")

        ' Set to 1 only so the loop runs at least once. Counter = 1 marks the first segment.
        outLookcriticalError = 1
        Counter = 1

        Do While outLookcriticalError <> 0

            ' Takes the next "\"-separated segment. The path must end with "\": for
            ' "Mailbox\Contacts\Clients\" the passes open Mailbox, Contacts, then Clients. Without
            ' the trailing "\" the last segment is never opened, and a path with no "\" at all
            ' makes Left get a length of -1 and throw.
            outLookcriticalError = InStr(strFullPath, "\")

            sFolderToScan = Trim(Left(strFullPath, outLookcriticalError - 1))
            strFullPath = Trim(Mid(strFullPath, outLookcriticalError + 1))

            ' The first segment names a top-level store, so it is looked up on the namespace.
            ' Later segments are subfolders of the folder found on the previous pass.
            If Counter = 1 Then
                contactFolder = outLookNS.Folders.Item(sFolderToScan)
            Else
                contactFolder = contactFolder.Folders.Item(sFolderToScan)
            End If
            outLookcriticalError = InStr(strFullPath, "\")
            Counter = Counter + 1

        Loop

        oContacts = contactFolder.Items
        NumContacts = oContacts.Count

        'Send information to the progress bar
        With frContacts
            .lblNumberOfContacts.Text = NumContacts
            .ProgressBar.Maximum = NumContacts
            .ProgressBar.Minimum = 0
            .ProgressBar.Increment(1)
            .ProgressBar.Visible = True
        End With

        Counter = 0

        'Open Connection
        objMyConnection.Open()

        ' The rows there now, up to this ID, are the earlier import's. Those of this folder path are
        ' deleted after the loop, so that the lookup in the loop still finds a contact's earlier
        ' row and moves its group membership to the new one.
        lngLastOldID = Val(New SqlClient.SqlCommand("SELECT MAX(ID) FROM AddressBook", objMyConnection).ExecuteScalar & "")
        ' Outlook collections are 1-based. NumContacts is read once before the loop.
        For i = 1 To NumContacts

            Try
                contactItem = contactFolder.Items.Item(i)
                sConName = contactItem.FullName

                'Inserts the next item to the progress loading bar
                frContacts.ProgressBar.Value = Counter

                ' Matches on name, business phone, section and folder path. ContactPath has its
                ' quotes doubled because it is spliced into the SQL text.
                sWhere = "([name]='" & fnRemoveApastrophe(contactItem.FullName) & "' AND telephone='" & fnRemoveApastrophe(contactItem.BusinessTelephoneNumber) & "' AND [section]=" & SectionID & " AND OutlookContact='" & Replace(ContactPath, "'", "''") & "')"

                lngOldID = fnLookup("ID", "AddressBook", sWhere)

                sEMail = fnRemoveApastrophe(contactItem.Email1Address)
                ' An address without "@" is stored as empty, so such a contact counts as having no
                ' e-mail for the e-mails-only filter.
                If InStr(sEMail, "@") = 0 Then sEMail = ""

                sEMail2 = fnRemoveApastrophe(contactItem.Email2Address)
                If InStr(sEMail2, "@") = 0 Then sEMail2 = ""

                sEMail3 = fnRemoveApastrophe(contactItem.Email3Address)
                If InStr(sEMail3, "@") = 0 Then sEMail3 = ""

                'If the user only wants to import contacts that has at least one contact and the contact does not have any e-mail addresses ignore the contact
                If frContacts.chkEmailsOnly.Checked = True And sEMail = "" And sEMail2 = "" And sEMail3 = "" Then GoTo 10

                'This is a new contact - need to insert it to the database
                sSQL = "INSERT INTO AddressBook([name],Email,Email2,Email3,fax,telephone,organization,FullAddress,street,city,country,[zip code],[section],OutlookContact) VALUES(@Name,@Email,@Email2,@Email3,@Fax,@Telephone,@Organization,@FullAddress,@Street,@City,@Country,@ZipCode,@Section,@OutlookContact); SELECT ID FROM AddressBook WHERE ID=@@IDENTITY"
                objMyCommand = New SqlClient.SqlCommand(sSQL, objMyConnection)
                With objMyCommand.Parameters
                    .AddWithValue("@Name", "" & fnRemoveApastrophe(contactItem.FullName))
                    .AddWithValue("@Email", sEMail)
                    .AddWithValue("@Email2", sEMail2)
                    .AddWithValue("@Email3", sEMail3)
                    .AddWithValue("@Fax", "" & fnRemoveApastrophe(contactItem.BusinessFaxNumber))
                    .AddWithValue("@Telephone", "" & fnRemoveApastrophe(contactItem.BusinessTelephoneNumber))
                    .AddWithValue("@Organization", "" & fnRemoveApastrophe(contactItem.CompanyName))
                    .AddWithValue("@FullAddress", "" & fnRemoveApastrophe(contactItem.BusinessAddress))
                    .AddWithValue("@Street", "" & fnRemoveApastrophe(contactItem.BusinessAddressStreet))
                    .AddWithValue("@City", "" & fnRemoveApastrophe(contactItem.BusinessAddressCity))
                    .AddWithValue("@Country", "" & fnRemoveApastrophe(contactItem.BusinessAddressCountry))
                    .AddWithValue("@ZipCode", "" & contactItem.BusinessAddressPostalCode)
                    .AddWithValue("@Section", SectionID)
                    .AddWithValue("@OutlookContact", ContactPath)
                End With
                ' The batch returns the new row's ID through @@IDENTITY. That ID keys the Phones
                ' row and the GroupList update below.
                lngID = objMyCommand.ExecuteScalar

                If Len(contactItem.MobileTelephoneNumber) > 0 Then
                    sPhoneType = "Mobile"
                    sSQL = "INSERT INTO Phones (ID,description,PhoneNumber) VALUES(@ID,@Description,@PhoneNumber)"
                    objMyCommand = New SqlClient.SqlCommand(sSQL, objMyConnection)
                    objMyCommand.Parameters.AddWithValue("@ID", lngID)
                    objMyCommand.Parameters.AddWithValue("@Description", sPhoneType)
                    objMyCommand.Parameters.AddWithValue("@PhoneNumber", "" & fnRemoveApastrophe(contactItem.MobileTelephoneNumber))
                    objMyCommand.ExecuteNonQuery()
                End If

                ' Moves GroupList entries from the ID found by the lookup to the new row so group
                ' membership follows the re-imported contact.
                sSQL = "UPDATE GroupList SET  AddressBookID =" & lngID & " WHERE AddressBookID  =" & lngOldID
                objMyCommand = New SqlClient.SqlCommand(sSQL, objMyConnection)
                objMyCommand.ExecuteNonQuery()

                ' Counts only contacts that got through every step; skipped and failed ones are
                ' left out. The same value drives the progress bar, so the bar can stop short of
                ' its maximum.
                Counter += +1

            Catch objError As SqlClient.SqlException
                ' A failing contact is recorded and the loop moves on, so one bad contact does not
                ' stop the import.
                lblErrMsg = lblErrMsg & sConName & vbNewLine & objError.Message & vbNewLine & vbNewLine
            Catch objError As Exception
                lblErrMsg = lblErrMsg & sConName & vbNewLine & objError.Message & vbNewLine & vbNewLine
            End Try
10:         'If the contact is skipped (e.g. doesn't have an email address, and if we choose to only import contacts with an address)
        Next

        'Delete the earlier records of this contact folder from table
        sWhere = "(OutlookContact=@OutlookContact AND ID<=@LastOldID)"
        ' No space is needed after WHERE because the condition starts with "(".
        sSQL = "DELETE FROM AddressBook WHERE" & sWhere
        objMyCommand = New SqlClient.SqlCommand(sSQL, objMyConnection)
        objMyCommand.Parameters.AddWithValue("@OutlookContact", ContactPath)
        objMyCommand.Parameters.AddWithValue("@LastOldID", lngLastOldID)
        ' Runs once, after the inserts and outside the per-contact Try, so the import replaces
        ' every earlier row of this folder path. ContactPath keeps its trailing "\" and must match
        ' the stored value exactly.
        objMyCommand.ExecuteNonQuery()

        'Closes connection
        objMyConnection.Close()

        'Closes progress bar
        frContacts.ProgressBar.Visible = False

        Cursor.Current = Cursors.Default
        'Release MS Outlook
        oOutlook = Nothing

        If lblErrMsg <> String.Empty Then
            ' For example "48 of 50 contacts were imported", followed by each failing name and its
            ' error. The report is shown only when at least one contact failed.
            frContacts.txtErrorMsg.Text = Counter & " of " & NumContacts & " contacts were imported" & vbNewLine & lblErrMsg
            frContacts.txtErrorMsg.Visible = True
        End If

    End Sub


End Module
