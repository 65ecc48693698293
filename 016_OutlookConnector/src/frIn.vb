' Files the selected Outlook mail or post items as document cards, or adds them to an existing
' card, and also manages keyword choice, attachment selection and the save format. Most of the
' state it uses is shared outside the form: MailType, SendStatus, strEmail, strSUBJECT,
' strDocType, objSafeMailItem and objSafePostItem, plus controls on frMain and frMainTasks. Its
' handlers therefore often read and write frMain's check boxes and attachment list rather than
' this form's own. On one path, keywords are picked on one tab and btAddToCyraNia creates a card
' per selected item through fnCreateNewCard, then saves or sends the item, sends an alert if
' recipients are set, and hides the form. On the other path, the third tab finds a card through
' fnLocateCard and btAddToExistinCard appends to it through fnAddToExistingCard. Hiding the form
' resets frMain's attachment check boxes.
Imports Redemption
Imports Microsoft.Office.Interop.Outlook
Imports System.Data.OleDb
Imports System.IO.Compression

Public Class frIn

    Dim frAboutBox As New frAboutBox
    
    ''' <summary>
    ''' Reassigned from objOutlook.ActiveExplorer each time btAddToCyraNia runs, and supplies the
    ''' current selection and folder.
    ''' </summary>
    Dim objExplorer As Microsoft.Office.Interop.Outlook.Explorer

    ''' <summary>
    ''' The language is applied first so that arCaptions holds the current captions before the
    ''' tooltips read entries 4 and 27. Keywords are required only when VER is 2 or 3, and then the
    ''' flag comes from the employees row whose ID is '0000'. For every other VER they are never
    ''' required.
    ''' </summary>
    Private Sub frIN_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Call SetNewCurrentLanguage()

        If VER = 2 Or VER = 3 Then
            bolKeywordsRequired = fnLookup("KeywordRequired", "employees", "ID='0000'")
        Else
            bolKeywordsRequired = False
        End If

        ToolTip.SetToolTip(btDeleteSearchKeywords, arCaptions(4))
        ToolTip.SetToolTip(btSearchKeywords, arCaptions(27))

    End Sub

    Private Sub btClose_Click(sender As System.Object, e As System.EventArgs) Handles btClose.Click
        ' Hiding instead of closing keeps the form instance alive, so the chosen keywords, card ID
        ' and options are still there when it is shown again.
        Me.Hide()
    End Sub

    Private Sub btFolder_Click(sender As System.Object, e As System.EventArgs) Handles btFolder.Click

        ' The folder dialog follows the global RTL flag and is shown modally above other windows,
        ' so this handler waits until it closes.
        If RTL = True Then
            frMainFolders.RightToLeft = Windows.Forms.RightToLeft.Yes
        Else
            frMainFolders.RightToLeft = Windows.Forms.RightToLeft.No
        End If

        frMainFolders.TopMost = True

        frMainFolders.ShowDialog()

    End Sub

    ''' <summary>
    ''' fnMustBeFromList runs both on Enter and on Leave, so text that was typed and then left
    ''' without pressing Enter is checked as well. The same pattern is used for the other two combo
    ''' boxes.
    ''' </summary>
    Private Sub cmbWriter_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbWriter.KeyDown

        If e.KeyCode = Keys.Enter Then
            Call fnMustBeFromList(cmbWriter)
        End If

    End Sub

    Private Sub cmbWriter_Leave(sender As Object, e As System.EventArgs) Handles cmbWriter.Leave
        Call fnMustBeFromList(cmbWriter)
    End Sub

    Private Sub cmbDocLib_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbDocLib.KeyDown

        If e.KeyCode = Keys.Enter Then
            Call fnMustBeFromList(cmbDocLib)
        End If

    End Sub

    Private Sub cmbDocLib_Leave(sender As Object, e As System.EventArgs) Handles cmbDocLib.Leave
        '------------------------------------
        'ENSURES DROP DOWN ENTRY IS FROM LIST
        '------------------------------------
        Call fnMustBeFromList(cmbDocLib)
    End Sub

    Private Sub cmbKeyWordCategories_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbKeyWordCategories.KeyDown

        If e.KeyCode = Keys.Enter Then
            Call fnMustBeFromList(cmbKeyWordCategories)
        End If

    End Sub

    Private Sub cmbKeyWordCategories_Leave(sender As Object, e As System.EventArgs) Handles cmbKeyWordCategories.Leave
        Call fnMustBeFromList(cmbKeyWordCategories)
    End Sub

    Private Sub cmbKeyWordCategories_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbKeyWordCategories.SelectedIndexChanged
        '------------------------------------------------------------------
        'WHEN KEYWORD CATEGORY SELECTED IN SEARCH ROUTINE THEN POPULATE
        'KEYWORDS LIST WITH THOSE KEYWORDS IN THE SELECTED CATEGORY
        '------------------------------------------------------------------
        Dim i As Integer
        ' The category is looked up by its displayed text, and its ID picks the list content. A
        ' positive ID keeps only keywords whose Category matches, 0 shows every keyword, and -1
        ' shows the user's own keywords from objMyKeywordsCollection. Any other negative ID leaves
        ' the list as it was. For example, a category with ID 5 lists only keywords with Category
        ' 5.
        Dim objKeyWordCategory As KeywordCategories = objKeywordCategories(cmbKeyWordCategories.Text)
        i = objKeyWordCategory.ID
        ' If the search box held text, clearing it fires txtSearchKeyword_TextChanged, which
        ' clicks btDeleteSearchKeywords and so clears the keyword selection before the list is
        ' rebuilt.
        txtSearchKeyword.Text = String.Empty

        If i > 0 Then '==========================> KEYWORDS OF THE SELECTED CATEGORY
            lstKeywords.Items.Clear()
            For Each objKeyword As KeyWord In objKeywords
                If objKeyword.Category = i Then
                    lstKeywords.Items.Add(objKeyword.Keyword)
                End If
            Next
        ElseIf i = 0 Then ' =========================> NO CATEGORY i.e. ALL
            lstKeywords.Items.Clear()
            For Each objKeyword As KeyWord In objKeywords
                lstKeywords.Items.Add(objKeyword.Keyword)
            Next
        ElseIf i = -1 Then
            lstKeywords.Items.Clear()
            For Each myKeyword As MyKeywords In objMyKeywordsCollection
                lstKeywords.Items.Add(myKeyword.Keyword)
            Next
        End If

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        '---------------------------------------------------------------------------------------------
        'SET FORM CAPTIONS FOR ACTIVE TAB(TAB Tag is the language script ID for that TAB's captions)
        '---------------------------------------------------------------------------------------------
        btAddToCyraNia.Enabled = True
        Call subSetHeader()

        If TabControl1.SelectedTab.Name = "TabPage2" Then
            cmbKeyWordCategories.Text = arCaptions(2)
        ElseIf TabControl1.SelectedTab.Name = "TabPage3" Then
            frMain.Text = arCaptions(18) & " - " & objUserAccounts.UserID(UserID).FullName 'Locate Document"
            btAddToCyraNia.Enabled = False
            txtCardID.Focus()
        End If

    End Sub

    Private Sub txtFolder_TextChanged(sender As Object, e As System.EventArgs) Handles txtFolder.TextChanged
        '================================================================================================================
        'Displays folder description if a description exists in the [files] table otherwise its not visible 
        '================================================================================================================
        Dim strSQL As String


        ' Single quotes are doubled so that a folder name containing an apostrophe stays a valid
        ' SQL string literal.
        strSQL = "Select FileDescription FROM [files] WHERE FileName ='" & Replace(txtFolder.Text, "'", "''") & "'"

        lblFolderDescription.Text = fnFind(strSQL, "FileDescription")

        ' When the returned text equals the folder name, showing it would only repeat the folder,
        ' so the label is hidden. Any other result, including an empty one, leaves the label
        ' visible.
        If lblFolderDescription.Text = txtFolder.Text Then
            lblFolderDescription.Visible = False
        Else
            lblFolderDescription.Visible = True
        End If

        ' Called only after the label's text and visibility are set, so subUpdateMirror receives
        ' the final state.
        subUpdateMirror(txtFolder, Me.lblFolderDescription, RTL)

    End Sub

    Private Sub btRemove_Click(sender As System.Object, e As System.EventArgs) Handles btRemove.Click
        '==================================================
        'MOVES SELECTED KEYWORD FROM DOC KEYWORDS TO LIST OF KEYWORDS
        '==================================================
        Dim i As Integer
        Dim intTemp As Integer
        Dim strkey As String

        'ADD SELECTED KEYWORDS BACK TO KEYWORDS LIST =========================================================
        For Each value As String In lstDocKeywords.SelectedItems
            strkey = value
            intTemp = lstKeywords.FindStringExact(strkey) 'CheckForDuplicateKeywords
            If intTemp = -1 Then 'item not already entered
                lstKeywords.Items.Add(strkey)
            End If
        Next


        'REMOVE SELECTED KEYWORDS FROM DOC KEYWORDS ================================================================
        For i = 1 To lstDocKeywords.SelectedItems.Count
            lstDocKeywords.Items.Remove(lstDocKeywords.SelectedItem)
        Next

    End Sub

    Private Sub btAddToCyraNia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddToCyraNia.Click

        Dim objChild As Object
        Dim nCardID As Integer

        '==============================================================================================================
        'OUTLOOK VERSION
        'Designed to work directly to outlook and not Via the main cyrania(main cyrania not working in Outlook 2013)
        '==============================================================================================================
        If fnCheckForKeywords() = False Then
            frMain.TabControl1.SelectedTab = frMain.TabPage2
            MessageBox.Show(arCaptions(107), "CyraNia14", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        objExplorer = objOutlook.ActiveExplorer
        Dim intCount = objExplorer.Selection.Count

        ' While SendStatus is set, the item being sent is filed on its own, whatever the explorer
        ' selection holds.
        If SendStatus = True Then
            intCount = 1
        End If

        If intCount > 1 Then '========== more than 1 email is selected 
            'PROCESS EACH SELECTED ITEM #########################################
            Dim objFolder As Microsoft.Office.Interop.Outlook.Folder = objExplorer.CurrentFolder
            Dim strFromFolder As String = objFolder.FolderPath
            ' objOutlook is replaced by a new Outlook.Application reference, and its MAPI
            ' namespace is stored in objNameSpace for the lookups that follow.
            objOutlook = CreateObject("Outlook.Application")
            objNameSpace = objOutlook.GetNamespace("MAPI")
            Dim strDefaultFolder As String = objNameSpace.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox).Name ' default folder name 
            Dim strSentItems As String = objNameSpace.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderSentMail).Name ' default folder name 
            Dim strPublicFolder As String = objNameSpace.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olPublicFoldersAllPublicFolders).Name ' default folder name 

            ' Both of frMain's attachment option boxes are unchecked before the batch starts.
            frMain.chkAttachments.Checked = False
            frMain.chkEmail.Checked = False

            Dim i As Integer
            Dim obj As Object '--------------------------------------------------Mail or post or meeting

            ' Outlook's Selection collection is 1-based, so items run from 1 to intCount.
            For i = 1 To intCount
                obj = objExplorer.Selection.Item(i)

                ' The mail item is wrapped by assigning it to objSafeMailItem.Item, and later
                ' reads and the save go through that wrapper. dtMailDate is set only for the
                ' second and later items; the first keeps whatever value it already had.
                If TypeOf obj Is Microsoft.Office.Interop.Outlook.MailItem Then '================================================== Email
                    objMailItem = objExplorer.Selection.Item(i)
                    objSafeMailItem.Item = objMailItem

                    If i = 1 Then
                        strSUBJECT = Replace(frMain.txtSubject.Text, "'", "''")
                        strSENDER = Replace(frMain.txtSender.Text, "'", "''")
                    Else
                        strSUBJECT = Replace(objSafeMailItem.Subject, "'", "''")
                        strSENDER = Replace(objSafeMailItem.SenderName, "'", "''")
                        dtMailDate = DateValue(objSafeMailItem.SentOn)
                    End If
 
                ElseIf TypeOf obj Is Microsoft.Office.Interop.Outlook.PostItem Then '=========================================== POSTING
                    ' Post items are wrapped in objSafePostItem the same way, and posts have no
                    ' sent date taken here.
                    objChild = objExplorer.Selection.Item(i)
                    objSafePostItem.Item = objChild

                    If i = 1 Then
                        strSUBJECT = Replace(frMain.txtSubject.Text, "'", "''")
                        strSENDER = Replace(frMain.txtSender.Text, "'", "''")
                    Else
                        strSUBJECT = Replace(objSafePostItem.Subject, "'", "''")
                        strSENDER = Replace(objSafePostItem.SenderName, "'", "''")
                    End If

                End If


                ' MailType is one shared value, not checked per item. nCardID is overwritten on
                ' each pass, so after the loop it holds the last card's ID, which is what the
                ' alert subject uses.
                If MailType > 0 Then
                    nCardID = fnCreateNewCard(MailType, connStr)
                End If

                ' MailType 3 means the post wrapper is saved; any other value saves the mail
                ' wrapper.
                If MailType = 3 Then
                    objSafePostItem.save()
                Else
                    objSafeMailItem.save()
                End If

            Next

        Else  'ONLY ONE MAIL ITEM ################################
            ' Single-item path. Subject and sender always come from frMain's text boxes, with
            ' apostrophes doubled.
            If MailType > 0 Then
                strSUBJECT = Replace(frMain.txtSubject.Text, "'", "''")
                strSENDER = Replace(frMain.txtSender.Text, "'", "''")

                nCardID = fnCreateNewCard(MailType, connStr)

                ' When sending, the item is marked for remote deletion and its subject gets the
                ' card tag appended before Send. For example, with strDocType "OUT" and card 57,
                ' "Quote" becomes "Quote (OUT_57)".
                If SendStatus = True Then

                    If MailType = 3 Then

                        objSafePostItem.RemoteStatus = Microsoft.Office.Interop.Outlook.OlRemoteStatus.olMarkedForDelete
                        objSafePostItem.Subject = objSafePostItem.Subject & Space(1) & "(" & strDocType & "_" & nCardID & ")"

                        objSafePostItem.Send()

                    Else

                        objSafeMailItem.RemoteStatus = Microsoft.Office.Interop.Outlook.OlRemoteStatus.olMarkedForDelete
                        objSafeMailItem.Subject = objSafeMailItem.Subject & Space(1) & "(" & strDocType & "_" & nCardID & ")"
                        objSafeMailItem.Send()

                    End If


                End If

            End If

            ' The item is saved even when MailType is 0 and no card was created.
            If MailType = 3 Then
                objSafePostItem.save()
            Else
                objSafeMailItem.save()
            End If

        End If

        ' An alert goes out only when strEmail holds recipients, and its subject always carries
        ' the fixed IN_ prefix with the card ID. Afterwards the message and recipients are reset,
        ' strCareOf is refreshed from frMain, and frMainTasks' user lists are emptied, so the next
        ' filing starts with no recipients.
        If Not String.IsNullOrEmpty(strEmail) Then
            subSendAlert(strEmail, strSUBJECT & " (IN_" & nCardID & ")", strMessage, strTargetFullPath)
            strMessage = String.Empty
            strCareOf = frMain.cmbCareOf.Text
            strEmail = String.Empty
            frMainTasks.lbUsers.Items.Clear()
            frMainTasks.lbAddresse.Items.Clear()
        End If

        Me.Hide()


    End Sub

    Private Sub btAbout_Click(sender As System.Object, e As System.EventArgs) Handles btAbout.Click

    End Sub

    Private Sub txtCardID_Enter(sender As Object, e As EventArgs) Handles txtCardID.Enter
        ' Entering the card ID box clears all three type options, so a choice made for an earlier
        ' card is not reused.
        opOut.Checked = False
        opIn.Checked = False
        opInternal.Checked = False
    End Sub

    Private Sub TabPage3_Enter(sender As Object, e As EventArgs) Handles TabPage3.Enter
        '=====================================================================
        'IF NO CARD ID IS ENTERED THEN CLEAR THE CARD DETAILS
        '=====================================================================
        If txtCardID.Text = String.Empty Then
            lblInFolder.Text = ""
            lblInSubject.Text = ""
            lblInternalFolder.Text = ""
            lblInternalSubject.Text = ""
            lblOutSubject.Text = ""
            lblOutFolder.Text = ""
            opIn.Enabled = True
            opInternal.Enabled = True
            opOut.Enabled = True
            btAddToExistinCard.Enabled = False

            If ThreadCardID > 0 Then
                txtCardID.Text = ThreadCardID
            End If

        End If

    End Sub

    Private Sub btCardID_Click(sender As System.Object, e As System.EventArgs) Handles btCardID.Click
        '============================================================================================
        'SEARCHES FOR AND LOADS UP RELEVANT INFORMATION FROM THE [documents] AND RELATED ATTACHMENTS
        'TABLE USING THE MAIl CONVERSATION ID AS THE SEARCH CRITERIA. IF CONVERSATION ID NOT FOUND 
        'THEN SEARCH IS PERFORMED USING THE CARD SERIAL NUMBER
        '=============================================================================================
        fnLocateCard(txtCardID.Text)

        ' Val turns non-numeric text into 0, so the automatic choice applies only when the typed
        ' ID equals ThreadCardID. ThreadCardType 1 selects Out, 2 selects In and 4 selects
        ' Internal, each only if fnLocateCard filled that part's subject label. For example, type
        ' 2 with a filled lblInSubject checks opIn. Any other type value checks nothing.
        If ThreadCardType > 0 And Val(txtCardID.Text) = ThreadCardID Then
            Select Case ThreadCardType
                Case 1
                    If lblOutSubject.Text <> String.Empty Then
                        opOut.Checked = True
                    End If

                Case 2
                    If lblInSubject.Text <> String.Empty Then
                        opIn.Checked = True
                    End If

                Case 4
                    If lblInternalSubject.Text <> String.Empty Then
                        opInternal.Checked = True
                    End If
            End Select
        End If


    End Sub

    Private Sub txtCardID_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCardID.KeyDown
        '===================================================================================================================================================================================
        'SEARCH FOR AND LOADS UP RELEVANT INFORMATION FROM THE [documents] AND RELATED ATTACHMENTS TABLE USING THE MAIl CONVERSATION ID AS THE SEARCH CRITERIA. 
        'IF CONVERSATION ID NOT FOUND THEN SEARCH IS PERFORMED USING THE [cardcyrania] CARD SERIAL NUMBER
        '===================================================================================================================================================================================
        '===========================================================================================  
        'PROCEDURE SAME AS BUTTON CLICK EXCEPT I ALSO SET FOCUS ON ADD TO SELECTED CARD BUTTON
        If e.KeyCode = Keys.Enter Then
            fnLocateCard(txtCardID.Text)
            btAddToExistinCard.Focus()
        End If

    End Sub

    Private Sub opOut_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opOut.CheckedChanged
        ' Each option passes its own subject and folder labels to fnOpStatus, so one helper serves
        ' all three card parts.
        Call fnOpStatus(opOut, lblOutSubject, lblOutFolder)
    End Sub

    Private Sub opIn_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opIn.CheckedChanged
        Call fnOpStatus(opIn, lblInSubject, lblInFolder)
    End Sub

    Private Sub opInternal_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opInternal.CheckedChanged
        Call fnOpStatus(opInternal, lblInternalSubject, lblInternalFolder)
    End Sub

    Private Sub btAddToExistinCard_Click(sender As System.Object, e As System.EventArgs) Handles btAddToExistinCard.Click
        '=================================================================================================================================================
        'CALLS ADD TO EXISTING DOCUMENT FUNCTION WHICH UPDATES THE DOCUMENT THEN EMAILS RELEVANT PEOPLE APPROPRIATELY AND HIDES THIS FORM POSSIBLY
        'UPDATES [document] TABLE TO IDENTIFY ANY OUTLOOK ATTACHMENTS ONLY IF CARD DATA ADDED TO THE CARD.
        '==================================================================================================================================================
        '--------------------------------------------------------------------------------------- IF NO CARD ID EXISTS RETURN
        If txtCardID.Text = String.Empty Then GoTo line0
        '------------------------------------------------------------------------------------- CONVERT CardID TO NUMERIC 
        If Not IsNumeric(txtCardID.Text) Then GoTo line0
        Dim strCardID As Integer = CInt(txtCardID.Text)
        '-------------------------------------------- WAIT CURSOR
        Cursor.Current = Cursors.WaitCursor
        ' The checks run in order In, Internal, Out, and a later checked option overrides an
        ' earlier one. In maps to 1, Internal to 4 and Out to 2. With none checked, nType stays 0.
        ' The early exits above jump to line0 before the wait cursor is set.
        Dim nType As Integer
        If opIn.Checked = True Then
            nType = 1
        End If

        If opInternal.Checked Then
            nType = 4
        End If

        If opOut.Checked Then
            nType = 2
        End If

        ' fnAddToExistingCard returns the document type prefix, which is stored in the shared
        ' strDocType and used for both the subject tag and the alert.
        strDocType = fnAddToExistingCard(strCardID, nType)

        If SendStatus = True Then
            'bug #69
            objSafeMailItem.RemoteStatus = Microsoft.Office.Interop.Outlook.OlRemoteStatus.olMarkedForDelete

            ' InStr returns 0 only when the tag is absent, so re-sending a message whose subject
            ' already contains, say, "OUT_57" for card 57 does not add a second tag.
            If InStr(objSafeMailItem.Subject, strDocType & "_" & strCardID.ToString) = 0 Then
                'bug #69
                objSafeMailItem.Subject = objSafeMailItem.Subject & Space(1) & "(" & strDocType & "_" & strCardID.ToString & ")"
            End If

            objSafeMailItem.Send()
        End If

        '-------------------------------------------- SEND EMAIL ALERTS
        If Not String.IsNullOrEmpty(strEmail) Then
            ' Unlike the new-card path, the alert subject here uses strDocType instead of a fixed
            ' IN prefix.
            strSUBJECT = Replace(frMain.txtSubject.Text, "'", "''")
            'Subject, Rubric, Body, LinkText

            subSendAlert(strEmail, strSUBJECT & " (" & strDocType & "_" & strCardID & ")", strMessage, strTargetFullPath)
            strMessage = String.Empty
            strCareOf = frMain.cmbCareOf.Text
            strEmail = String.Empty
            frMainTasks.lbUsers.Items.Clear()
            frMainTasks.lbAddresse.Items.Clear()
        End If

        '-------------------------------------------END SEND EMAIL ALERTS


        Cursor.Current = Cursors.Default

        Me.Hide()

line0:

    End Sub

    Private Sub txtSubject_MouseHover(sender As System.Object, e As System.EventArgs) Handles txtSubject.MouseHover
        ' The tooltip shows the full text, so values too long for the box can still be read.
        ToolTip.SetToolTip(txtSubject, txtSubject.Text)
    End Sub

    Private Sub txtFolder_MouseHover(sender As System.Object, e As System.EventArgs) Handles txtFolder.MouseHover
        ToolTip.SetToolTip(txtFolder, txtFolder.Text)
    End Sub

    ''' <summary>
    ''' Handles both the button and a double-click on the list. Selected keywords are added to the
    ''' document list unless an exact, case-insensitive match is already there.
    ''' </summary>
    Private Sub btAdd_Click(sender As System.Object, e As System.EventArgs) Handles btAdd.Click, lstKeywords.DoubleClick
        '==============================================
        'Double click or btADD selects keywords for use
        '==============================================
        Dim i As Integer
        Dim intTemp As Integer
        'CHECK FOR DUPLICATE KEYWORD ======================
        Dim strkey As String
        For Each value As String In lstKeywords.SelectedItems
            strkey = value
            intTemp = lstDocKeywords.FindStringExact(strkey) 'CheckForDuplicateKeywords
            If intTemp = -1 Then 'item not already entered
                lstDocKeywords.Items.Add(strkey)
            End If
        Next
        
        '==========================================================================================================
        'REMOVES SELECTED KEYWORD FROM KEYWORDS WHEN ADDED TO DOC KEYWORD LIST ===============
        For i = 1 To lstKeywords.SelectedItems.Count
            intTemp = lstDocKeywords.FindStringExact(lstKeywords.SelectedItem) 'CheckForDuplicateKeywords
            If intTemp <> -1 Then
                lstKeywords.Items.Remove(lstKeywords.SelectedItem)
            End If
        Next

    End Sub


    ''' <summary>
    ''' FindString matches by case-insensitive prefix, and only the first match is selected, with
    ''' any earlier selection cleared. An empty search string or no match leaves the selection as it
    ''' was.
    ''' </summary>
    Private Sub subFindKeyword(ByVal searchString As String, ByVal lb As ListBox)
        '==================================================================================================================================
        'SEARCHES LISTBOX FOR SELECTED KEYWORD 
        Dim iItem As Integer
        '==================================================================================================================================
        If searchString <> String.Empty Then
            iItem = lb.FindString(searchString)
            If iItem <> -1 Then
                lb.SelectedItems.Clear()
                lb.SetSelected(iItem, True)

            End If
        End If

    End Sub

    Private Sub txtSearchKeyword_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtSearchKeyword.TextChanged
        ' The shared intSearchIndex is reset on every edit. Empty text is handled by
        ' btDeleteSearchKeywords, which also hides that button; otherwise a mode 1 search runs and
        ' the clear button is shown.
        intSearchIndex = 0
        If txtSearchKeyword.Text = String.Empty Then
            btDeleteSearchKeywords.PerformClick()
            Exit Sub
        End If
        subSearchListbox(txtSearchKeyword.Text, lstKeywords, 1, False, Nothing)
        btDeleteSearchKeywords.Visible = True
    End Sub

    Private Sub txtCardID_Leave(sender As System.Object, e As System.EventArgs) Handles txtCardID.Leave
        ' Leaving the box always locates the card and moves focus to the add button, so a typed ID
        ' is looked up even without pressing Enter.
        fnLocateCard(txtCardID.Text)
        btAddToExistinCard.Focus()
    End Sub

    Private Sub rbHTML_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbHTML.CheckedChanged
        '================================================
        'SET THE SAVE FORMAT (registry) AND ENABLE OR 
        'DISABLE EMAIL AND ATTACHMENT
        '================================================
        If rbHTML.Checked = True Then
            SaveSetting("cyrania14", "defaults", "olFormat", "html")
            chkAttachments.Enabled = True
            chkEmail.Enabled = True
            lstAttachments.Enabled = True
        End If


    End Sub

    Private Sub rbTXT_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbTXT.CheckedChanged
        '================================================
        'SET THE SAVE FORMAT (registry) AND ENABLE OR 
        'DISABLE EMAIL AND ATTACHMENT
        '================================================
        If rbTXT.Checked = True Then
            SaveSetting("cyrania14", "defaults", "olFormat", "txt")
            chkAttachments.Enabled = True
            chkEmail.Enabled = True
            lstAttachments.Enabled = True
        End If


    End Sub

    Private Sub rbMSG_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbMSG.CheckedChanged
        '================================================
        'SET THE SAVE FORMAT (registry) AND ENABLE OR 
        'DISABLE EMAIL AND ATTACHMENT
        '================================================
        Dim i As Integer

        ' MSG disables this form's attachment controls and narrows frMain's attachment selection
        ' to entry 0 alone. With three entries, only entry 0 stays selected. This expects
        ' frMain.lstAttachments to hold at least one entry.
        If rbMSG.Checked = True Then
            SaveSetting("cyrania14", "defaults", "olFormat", "msg")

            chkAttachments.Enabled = False
            chkEmail.Enabled = False
            lstAttachments.Enabled = False
            frMain.chkEmail.ForeColor = Color.Blue

            For i = 0 To frMain.lstAttachments.Items.Count - 1
                frMain.lstAttachments.SetSelected(i, False)
            Next

            frMain.lstAttachments.SetSelected(0, True)

        End If


    End Sub

    Private Sub btTasks_Click(sender As System.Object, e As System.EventArgs) Handles btTasks.Click


        ' Same modal pattern as btFolder_Click, applied to the tasks dialog where alert recipients
        ' are chosen.
        If RTL = True Then
            frMainTasks.RightToLeft = Windows.Forms.RightToLeft.Yes
        Else
            frMainTasks.RightToLeft = Windows.Forms.RightToLeft.No
        End If

        frMainTasks.TopMost = True

        frMainTasks.ShowDialog()


    End Sub


    Private Sub cmbCareOf_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbCareOf.SelectedValueChanged
        ' Any error while reading frMain's combo is ignored; otherwise strCareOf stays in step
        ' with the care-of choice.
        On Error Resume Next
        strCareOf = frMain.cmbCareOf.Text
    End Sub

    Private Sub chkAttachments_Click(sender As System.Object, e As System.EventArgs) Handles chkAttachments.Click
        Dim i As Integer

        ' The email-only option is reset first, so only one of the two options can be active at a
        ' time.
        frMain.chkEmail.Checked = False
        frMain.chkEmail.ForeColor = Color.Blue

        ' The handler sets frMain.chkAttachments itself. If the box is checked, it is cleared,
        ' turned blue and every entry is selected. Otherwise it is checked, turned red and every
        ' entry except entry 0 is selected. With four entries, that second case selects entries 1
        ' to 3.
        If frMain.chkAttachments.Checked = True Then

            frMain.chkAttachments.Checked = False
            frMain.chkAttachments.ForeColor = Color.Blue

            For i = 0 To frMain.lstAttachments.Items.Count - 1
                frMain.lstAttachments.SetSelected(i, True)
            Next


        Else

            frMain.chkAttachments.Checked = True
            frMain.chkAttachments.ForeColor = Color.Red

            For i = 0 To frMain.lstAttachments.Items.Count - 1
                frMain.lstAttachments.SetSelected(i, True)
            Next

            frMain.lstAttachments.SetSelected(0, False)


        End If

        ' A list with one entry cannot be limited to attachments, so the option is forced back to
        ' unchecked and blue.
        If frMain.lstAttachments.Items.Count = 1 Then
            frMain.chkAttachments.Checked = False
            frMain.chkAttachments.ForeColor = Color.Blue
        End If


    End Sub


    Private Sub lstAttachments_Click(sender As Object, e As EventArgs) Handles lstAttachments.Click

        ' For MailType 2, entry 0 is selected again after every click.
        If MailType = 2 Then
            frMain.lstAttachments.SetSelected(0, True)
        End If


    End Sub

    Private Sub lstAttachments_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAttachments.SelectedIndexChanged
        ' An empty selection is refilled with entry 0, so at least one entry always stays
        ' selected.
        If frMain.lstAttachments.SelectedItems.Count = 0 Then
            frMain.lstAttachments.SetSelected(0, True)
        End If

    End Sub

    Private Sub btDeleteSearchKeywords_Click(sender As Object, e As EventArgs) Handles btDeleteSearchKeywords.Click
        ' Clearing the text also fires txtSearchKeyword_TextChanged, which calls this handler
        ' again through PerformClick; the second run only repeats these resets.
        txtSearchKeyword.Text = ""
        btDeleteSearchKeywords.Visible = False
        lstKeywords.SelectedItems.Clear()
    End Sub

    Private Sub btSearchKeywords_Click(sender As Object, e As EventArgs) Handles btSearchKeywords.Click
        ' An explicit search clears the selection and then calls subSearchListbox with mode 3,
        ' unlike mode 1 used while typing.
        lstKeywords.SelectedItems.Clear()
        subSearchListbox(txtSearchKeyword.Text, lstKeywords, 3, False, Nothing)
    End Sub

    Private Sub chkEmail_Click(sender As Object, e As EventArgs) Handles chkEmail.Click
        Dim i As Integer

      
        ' Mirrors chkAttachments_Click with the roles swapped. If frMain.chkEmail is checked, it
        ' is cleared, turned blue and every entry is selected. Otherwise it is checked, turned red
        ' and only entry 0 is selected.
        frMain.chkAttachments.Checked = False
        frMain.chkAttachments.ForeColor = Color.Blue

        If frMain.chkEmail.Checked = True Then 'show all attachments
            frMain.chkEmail.Checked = False
            frMain.chkEmail.ForeColor = Color.Blue

            For i = 0 To frMain.lstAttachments.Items.Count - 1
                frMain.lstAttachments.SetSelected(i, True)
            Next


        Else ' hide attachments

            frMain.chkEmail.Checked = True
            frMain.chkEmail.ForeColor = Color.Red

            For i = 0 To frMain.lstAttachments.Items.Count - 1
                frMain.lstAttachments.SetSelected(i, False)
            Next

            frMain.lstAttachments.SetSelected(0, True)

        End If


    End Sub

    Private Sub frIn_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        '=================================================================================================
        'ENSURES THE CHECKED EMAIL STATUS IS SET TO BLUE FOR ANY ATTACHMENT MODIFICATION
        'ACROSS ALL FORMS IN CYRANIA
        '=================================================================================================
        If Me.Visible = False Then
            frMain.chkAttachments.Checked = False
            frMain.chkAttachments.ForeColor = Color.Blue
            frMain.chkEmail.Checked = False
            frMain.chkEmail.ForeColor = Color.Blue
        End If

    End Sub

    Private Sub chkZip_CheckedChanged(sender As Object, e As EventArgs) Handles chkZip.CheckedChanged
        ' Checking the box turns it red and clears and disables the card ID box and its lookup
        ' button. With the ID empty, btAddToExistinCard_Click returns at once. Unchecking turns it
        ' blue and re-enables both controls.
        If chkZip.Checked = True Then
            chkZip.ForeColor = Color.Red
            txtCardID.Text = ""
            txtCardID.Enabled = False
            btCardID.Enabled = False
        Else
            chkZip.ForeColor = Color.Blue
            txtCardID.Enabled = True
            txtCardID.Enabled = True
            btCardID.Enabled = True
        End If
    End Sub

End Class
