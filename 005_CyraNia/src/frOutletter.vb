''' <summary>
''' Edits a single card of document type 2. txtID selects an existing card or receives a new one,
''' the field handlers set bolDirty, and fnUpdateCard writes the card when focus returns to txtID,
''' when the form deactivates, when btNew runs or when the form closes. A new card is created on the
''' first click of cmbWriter or the first entry into txtSubject while txtID is empty; the library,
''' folder, template and writer defaults come from settings read with GetSetting. Addressees are
''' rows of the addressee table keyed by LetterID, which the contact, group and free-text handlers
''' insert, update or delete over SqlClient before rebuilding objAddresseeCollection and
''' lbAddressees. OldValue holds the value to restore for both txtID and cmbDocLib, so entering
''' cmbDocLib overwrites the ID saved by txtID_Enter.
''' </summary>
Public Class frOutletter
    ''' <summary>
    ''' Document type passed to every card, template, permission and folder helper in this form; no
    ''' handler here assigns it, and it is copied into ActiveCard or intCurrentDocType before child
    ''' forms open.
    ''' </summary>
    Dim intDocType As Integer = 2

    ''' <summary>
    ''' Keeps the current ID in OldValue so that Validating and Leave can put it back after bad
    ''' input. If any field was entered since the last save, the card that is still shown is written
    ''' before the user can type a different ID.
    ''' </summary>
    Private Sub txtID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtID.Enter
        OldValue = txtID.Text
        If bolDirty = True Then
            fnUpdateCard(fnGetID(txtID.Text), intDocType, intDocType, "NA", "NA")
        End If
    End Sub
    ''' <summary>
    ''' Runs on every keystroke and also on code that sets txtID.Text, such as the restore to
    ''' OldValue or the clear in btNew, so the folder colour is always recomputed for whatever ID
    ''' the box holds.
    ''' </summary>
    Private Sub txtID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtID.TextChanged
        subMoreFoldersColor(fnGetID(txtID.Text), intDocType, txtFolder)
    End Sub
    Private Sub txtID_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtID.KeyPress
        ' Moving focus to Panel1 makes txtID lose focus, which raises its Leave and Validating
        ' handlers, so pressing Enter loads the typed ID without tabbing.
        If e.KeyChar = ChrW(Keys.Enter) Then Panel1.Focus()
    End Sub

    ''' <summary>
    ''' Empty text passes here and is restored by txtID_Leave. Non-numeric text such as "12a" shows
    ''' an error, cancels the focus change, puts back OldValue and selects it so the next keystroke
    ''' replaces it.
    ''' </summary>
    Private Sub txtID_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtID.Validating
        If txtID.Text = "" Then Exit Sub
        If Not IsNumeric(txtID.Text) Then
            fnMessageBox(fnGetMsg(36), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            e.Cancel = True
            txtID.Text = OldValue
            txtID.Select(0, txtID.Text.Length)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' An emptied box gets OldValue back, so clearing the ID never unloads the card shown.
    ''' Non-numeric text falls through both branches and is left to txtID_Validating.
    ''' </summary>
    Private Sub txtID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtID.Leave
        If txtID.Text = "" Then
            txtID.Text = OldValue
            Exit Sub
        End If
        If IsNumeric(txtID.Text) Then
            ' A result above zero counts as a card found; the buttons are then recomputed from
            ' fnCheckIntegrity and the permission panel is refreshed using the library name in
            ' cmbDocLib.Text.
            If fnPopulateCard(txtID.Text, intDocType) > 0 Then
                subButtons(intDocType, fnCheckIntegrity(intDocType))
                subPermissionPanel(fnGetID(txtID.Text), intDocType, cmbDocLib.Text)
            Else
                ' For zero or less, e.g. an ID that has no card, the old ID is restored and focus
                ' is returned to txtID so the user can retype it.
                fnMessageBox(fnGetMsg(37), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                txtID.Text = OldValue
                txtID.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Focus is placed on btClose each time the form becomes active, so no input field is focused
    ''' at that moment.
    ''' </summary>
    Private Sub frOutletter_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        btClose.Focus()
    End Sub
    ''' <summary>
    ''' Runs whenever another window takes focus, including the forms opened from this form's
    ''' buttons, so the addressee rows are made consistent and a dirty card is written before that
    ''' other form is used.
    ''' </summary>
    Private Sub frOutletter_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        subAddresseeIntegrity()
        If bolDirty = True Then fnUpdateCard(fnGetID(txtID.Text), intDocType, intDocType, "NA", "NA")
        btClose.Focus()
    End Sub
    ''' <summary>
    ''' frMore is disposed and the window position saved before any check, so both happen even when
    ''' the close is then cancelled.
    ''' </summary>
    Private Sub frOutletter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        frMore.Dispose()
        Dim MessageText As String = fnGetMsg(38)

        subSavePosition(Me)

        ' The dirty card is saved before the required-field check, so what was typed is written
        ' even if the form then stays open.
        If txtID.Text <> "" And bolDirty = True Then fnUpdateCard(fnGetID(txtID.Text), intDocType, intDocType, "NA", "NA")
        ' AndAlso keeps fnCheckRequiredFields from running when txtID is empty, so a form with no
        ' card always closes.
        If txtID.Text <> "" AndAlso fnCheckRequiredFields(intDocType) = False Then

            ' Only the control that holds focus picks the message: txtSubject, cmbWriter, or
            ' btKeywords when keywords are required. With focus anywhere else no message appears,
            ' but the close is still cancelled below.
            If txtSubject.Focused = True Then
                MessageText = fnGetMsg(40)
                fnMessageBox(MessageText, "CyraNia", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
            If cmbWriter.Focused = True Then
                MessageText = fnGetMsg(96)
                fnMessageBox(MessageText, "CyraNia", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
            If btKeywords.Focused = True And bolKeywordsRequired = True Then
                MessageText = fnGetMsg(97)
                fnMessageBox(MessageText, "CyraNia", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                ' After the message the keyword picker is opened through the button's own Click
                ' handler.
                btKeywords.PerformClick()
            End If
            ' The form stays open whenever required fields fail, whether or not a message was
            ' shown.
            e.Cancel = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Localises labels, fills the combos, applies stored defaults, builds the contact and group
    ''' lists, sets the single-addressee layout and mirrors controls for right-to-left. Any
    ''' exception shows its message and skips every later step of the load.
    ''' </summary>
    Private Sub frOutletter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim objGroup As ContactGroup

            subGetLocaleLabel(Me)
            subGetLocaleTabControlLabel(TabControl)
            subGetLocaleTabPageLabel(TabPage1)
            subGetLocaleTabPageLabel(TabPage3)
            subGetLocaleTabPageLabel(TabPage4)
            subGetLocalePanelLabel(Panel2)
            subGetLocalePanelLabel(Panel3)
            subGetLocalePanelLabel(Panel4)

            ' Read before anything fills txtID, so this is the ID the form was opened with, if
            ' any.
            Dim intCardID As Integer = fnGetID(txtID.Text)

            bolDirty = False
            txtDate.Text = Format(Now, "d")

            subGetPosition(Me)
            subWriter(cmbWriter)
            subDocLibraries(cmbDocLib)
            subClassifications(cmbClassification, SectionID, EmployeeID)
            ' "NA" is the value used when no classification default has been saved.
            cmbClassification.Text = GetSetting("cyrania14", "defaults", "ClassificationOut", "NA")
            fnTemplateType(cmbTemplateType)
            ' Needs cmbTemplateType.Text as set by fnTemplateType on the line above, since the
            ' template list is filtered by that type's library ID.
            fnTemplate(cmbTemplate, objTemplateLibCollection.LibDescription(cmbTemplateType.Text).LibID, intDocType)
            subSections(cmbWorkgroup)
            ' The stored setting is converted to Boolean by Visual Basic, so 0 (also the default)
            ' hides btMore and -1 shows it.
            btMore.Visible = GetSetting("cyrania14", "Titlebar", "frMore", 0)
            subInitializeForm()
            ' Follows subInitializeForm because the library code is looked up from the name that
            ' subInitializeForm puts in cmbDocLib.
            subPermissionPanel(intCardID, intDocType, objDocLibCollection.LibName(cmbDocLib.Text).Code)

            If txtID.Text = "" Then txtID.Focus()

            ' chkContacts_CheckedChanged stores -1 or 0, which convert to True or False; True is
            ' used when nothing is stored.
            chkContacts.Checked = GetSetting("cyrania14", "defaults", "ContactsSearch", True)
            subPopulateContacts(chkContacts.Checked)

            ' Each list item pairs a group name with its GroupID, which btAddGroupToAddress_Click
            ' reads back as ItemData.
            fnCreateContactGroupCollection("")
            lbGroups.Items.Clear()
            For Each objGroup In objContactGroupCollection
                lbGroups.Items.Add(New MyList(objGroup.Name, objGroup.GroupID))
            Next

            ' Sets the same single-addressee layout as the unchecked branch of
            ' chkAddresseeList_CheckedChanged; it is set here directly because assigning False to
            ' an unchecked box raises no CheckedChanged.
            Panel3.Visible = False
            Panel4.Visible = True
            Panel4.Location = New Point(6, 12)
            Panel4.Width = 281
            chkAddresseeList.Checked = False

            subToolTips(intDocType)

            'upper tb opening button
            If RTL = True Then btMore.Image = My.Resources.navigate_right2 Else btMore.Image = My.Resources.navigate_left2

            ' Each listed control is mirrored within its container when RTL is set; controls not
            ' listed keep their designer positions.
            With Me
                fnMirrorCtrl(.Panel2, .lblHeader, RTL)
                fnMirrorCtrl(.Panel2, .txtID, RTL)
                fnMirrorCtrl(.Panel2, .lblSN, RTL)
                fnMirrorCtrl(.Panel2, .imgHelp, RTL)

                fnMirrorCtrl(.Panel1, .btAlert, RTL)
                fnMirrorCtrl(.Panel1, .btClose, RTL)
                fnMirrorCtrl(.Panel1, .btDelete, RTL)
                fnMirrorCtrl(.Panel1, .btImport, RTL)
                fnMirrorCtrl(.Panel1, .btNew, RTL)
                fnMirrorCtrl(.Panel1, .btOpenDoc, RTL)
                fnMirrorCtrl(.Panel1, .btRevisions, RTL)
                fnMirrorCtrl(.Panel1, .btScan, RTL)
                fnMirrorCtrl(.Panel1, .btSendMail, RTL)
                fnMirrorCtrl(.Panel1, .btWord, RTL)

                fnMirrorCtrl(.Panel4, .lblAddress, RTL)
                fnMirrorCtrl(.Panel4, .lblAddresse, RTL)
                fnMirrorCtrl(.Panel4, .lblEmail, RTL)

                fnMirrorCtrl(.TabPage3, .btAddToAddressee, RTL)
                fnMirrorCtrl(.TabPage3, .chkContacts, RTL)
                fnMirrorCtrl(.TabPage3, .txtSearchContact, RTL)
                fnMirrorCtrl(.TabPage3, .pbSearch, RTL)
                fnMirrorCtrl(.TabPage3, .btClearSearchContacts, RTL)

                fnMirrorCtrl(.TabPage4, .btAddGroupToAddress, RTL)
                fnMirrorCtrl(.TabPage4, .txtSearchContactGroup, RTL)
                fnMirrorCtrl(.TabPage4, .lblSearchGroups, RTL)
                fnMirrorCtrl(.TabPage4, .pbSearchGroup, RTL)
                fnMirrorCtrl(.TabPage4, .btClearSearchGroup, RTL)
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the stored defaults for library, folder, template, workgroup and keyword colour into
    ''' the form; called at load and by btNew after the fields are cleared.
    ''' </summary>
    Private Sub subInitializeForm()
        Dim strDocLib As String = GetSetting("cyrania14", "defaults", "DocLibOut", "lib1")
        Dim strLibName As String = objDocLibCollection(strDocLib).Name
        ' If the stored library key gives an empty name, the name of "lib1" is used instead.
        If strLibName = "" Then strLibName = objDocLibCollection("lib1").Name
        cmbDocLib.Text = strLibName


        ' FolderOut holds a folder ID, 0 when none is stored, and the folder's name is what
        ' appears in txtFolder.
        Dim intFolderID As Integer = GetSetting("cyrania14", "defaults", "FolderOut", 0)
        Dim strFullPath As String = objFolderCollection(intFolderID).FolderName
        txtFolder.Text = strFullPath

        Dim intTemplateID As Integer = GetSetting("cyrania14", "defaults", "TemplateOut", 1)
        ' Template ID 1 shows every template type. Any other ID, e.g. 5, is traced through
        ' objTemplateCollection(5).TemplateLib to that library's description, which becomes the
        ' selected type.
        If intTemplateID = 1 Then
            cmbTemplateType.Text = "-ALL-"
        Else
            Dim strTemplateType As String
            Dim intLibId As Integer = objTemplateCollection(intTemplateID).TemplateLib
            strTemplateType = objTemplateLibCollection(intLibId).LibDescription
            cmbTemplateType.Text = strTemplateType
        End If
        ' Set after the type because a new type can raise cmbTemplateType_SelectedIndexChanged,
        ' which resets cmbTemplate to template 1.
        cmbTemplate.Text = objTemplateCollection(intTemplateID).Description

        ' SectionID is turned into a string because the section collection is looked up by a
        ' string key here.
        cmbWorkgroup.Text = objSectionCollection(CStr(SectionID)).Name

        ' Yellow marks keywords as required; the same flag gates the keyword checks in
        ' FormClosing, btNew and txtKeywords_TextChanged.
        If bolKeywordsRequired Then
            txtKeywords.BackColor = dpColorYellow
        Else
            txtKeywords.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' A click on cmbWriter with no card loaded creates a new card. The writer is preset from
    ''' LastWriter, or from the first list entry when that setting is "NA" or empty, which needs at
    ''' least one writer in the list.
    ''' </summary>
    Private Sub cmbWriter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWriter.Click
        If txtID.Text = "" Then
            Dim strWriter As String = GetSetting("cyrania14", "defaults", "LastWriter", "NA")
            If strWriter = "NA" Or strWriter = "" Then
                cmbWriter.Text = cmbWriter.Items(0)
            Else
                cmbWriter.Text = strWriter
            End If
            txtID.Text = fnCreateNewCard(intDocType)
            ' The reference is the folder text, " / " and the new ID, e.g. folder "Finance" and ID
            ' 120 give "Finance / 120".
            txtRef.Text = txtFolder.Text & " / " & txtID.Text
            ' The new card is written at once so that it exists before any field is typed into.
            fnUpdateCard(fnGetID(txtID.Text), intDocType, intDocType, "NA", "NA")
            subPermissionPanel(fnGetID(txtID.Text), intDocType, "")
        End If
    End Sub
    Private Sub cmbWriter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWriter.Enter
        bolDirty = True
    End Sub
    Private Sub cmbWriter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWriter.Leave
        ' With no card loaded, the writer text is not checked against the list.
        If txtID.Text = "" Then Exit Sub
        subMustBeFromList(cmbWriter)
    End Sub
    Private Sub cmbWriter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWriter.SelectedIndexChanged
        Try
            ' Remembered as the default writer for the next new card, which cmbWriter_Click and
            ' txtSubject_Enter read back.
            SaveSetting("cyrania14", "Defaults", "LastWriter", cmbWriter.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub cmbWriter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWriter.TextChanged
        subBackColor(cmbWriter)
    End Sub
    ''' <summary>
    ''' The folder picker is opened with this form's document type in ActiveCard, as btAlert and
    ''' btKeywords also do.
    ''' </summary>
    Private Sub btFolders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFolders.Click
        ActiveCard = intDocType
        subStartForm(frFoldersSelect, Me, True)
    End Sub
    Private Sub btScan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btScan.Click
        ' Any error below is skipped and execution goes on, e.g. an unknown library name in
        ' LibName, so the scan form opens with whatever values were set.
        On Error Resume Next
        ' These four shared values carry the card's ID, type, library code and subject to frScan;
        ' btRevisions_Click sets the same four for frDocVersions.
        intCurrentID = fnGetID(txtID.Text)
        intCurrentDocType = intDocType
        txtCurrentLib = objDocLibCollection.LibName(cmbDocLib.Text).Code
        txtCurrentSubject = txtSubject.Text
        subStartForm(frScan, Me, True)
    End Sub
    Private Sub btWord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btWord.Click
        Dim intTemplateType As Integer
        fnLoadWord()
        ' The template chosen by description is turned into its ID for fnCrateWordDoc.
        intTemplateType = objTemplateCollection.Description(cmbTemplate.Text).ID
        ' When fnCrateWordDoc returns False, the Word instance loaded by fnLoadWord is quit.
        If fnCrateWordDoc(fnGetID(txtID.Text), intDocType, intTemplateType, objDocLibCollection.LibName(cmbDocLib.Text).Code) = False Then
            oWord.Quit()
        End If
        subPermissionPanel(fnGetID(txtID.Text), intDocType, "")
    End Sub
    Private Sub cmbTemplateType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTemplateType.Leave
        subMustBeFromList(cmbTemplateType)
    End Sub
    Private Sub btClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' With a card loaded, it saves the card and runs the same required-field check as FormClosing.
    ''' Only when the check passes is the form cleared for a new card; with no card loaded nothing
    ''' happens.
    ''' </summary>
    Private Sub btNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNew.Click
        subAddresseeIntegrity()
        If txtID.Text <> "" And bolDirty = True Then fnUpdateCard(fnGetID(txtID.Text), intDocType, intDocType, "NA", "NA")
        If txtID.Text <> "" Then
            If fnCheckRequiredFields(intDocType) = False Then
                Dim MessageText As String
                If txtSubject.Focused = True Then
                    MessageText = fnGetMsg(40)
                    fnMessageBox(MessageText, "CyraNia", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
                If cmbWriter.Focused = True Then
                    MessageText = fnGetMsg(96)
                    fnMessageBox(MessageText, "CyraNia", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
                If btKeywords.Focused = True And bolKeywordsRequired = True Then
                    MessageText = fnGetMsg(97)
                    fnMessageBox(MessageText, "CyraNia", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    btKeywords.PerformClick()
                End If
            Else
                ' Required fields are shown yellow again for the next card.
                txtDate.Value = DateValue(Now)
                txtID.BackColor = Color.Yellow
                txtSubject.BackColor = Color.Yellow
                lbAddressees.Items.Clear()
                ' Clearing txtID means the next click on cmbWriter or entry into txtSubject
                ' creates a new card.
                txtID.Text = ""
                txtSubject.Text = ""
                txtKeywords.Text = ""
                txtRef.Text = ""
                cmbWriter.Text = ""
                cmbClassification.Text = ""
                txtFolder.Text = ""
                txtNote.Text = ""
                txtAddresseeID.Text = ""
                txtEmail.Text = ""
                txtAddress.Text = ""
                txtAddressee.Text = ""
                ' Runs after the clearing so the stored defaults fill txtFolder, cmbDocLib and the
                ' template combos again.
                subInitializeForm()
                ' The permission panel is refreshed for the now empty ID.
                subPermissionPanel(fnGetID(txtID.Text), intDocType, objDocLibCollection.LibName(cmbDocLib.Text).Code)
                txtID.Focus()
            End If
        End If
    End Sub
    Private Sub cmbTemplate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTemplate.Leave
        subMustBeFromList(cmbTemplate)
    End Sub
    Private Sub cmbTemplate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTemplate.SelectedIndexChanged
        ' Another template can change which buttons are enabled, so they are recomputed.
        subButtons(intDocType, fnCheckIntegrity(intDocType))
    End Sub
    Private Sub btOpenDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOpenDoc.Click
        ' Holds the card ID as text, in the form subOpenDoc receives it.
        Dim intCardID As String = fnGetID(txtID.Text).ToString
        subOpenDoc(Me, intCardID, objDocLibCollection.LibName(cmbDocLib.Text).Code, intDocType, txtSubject.Text)
    End Sub
    ''' <summary>
    ''' Entering the subject creates a card when the ID is empty, as cmbWriter_Click does. The last
    ''' writer is filled in only when no writer was chosen.
    ''' </summary>
    Private Sub txtSubject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.Enter
        If txtID.Text = "" Then
            ' A writer already chosen (by the keyboard too) is kept.
            If cmbWriter.Text = "" Then
                Dim strWriter As String = GetSetting("cyrania14", "defaults", "LastWriter", "NA")
                If strWriter = "NA" Or strWriter = "" Then
                    cmbWriter.Text = cmbWriter.Items(0)
                Else
                    cmbWriter.Text = strWriter
                End If
            End If
            txtID.Text = fnCreateNewCard(intDocType)
            txtRef.Text = txtFolder.Text & " / " & txtID.Text
            fnUpdateCard(fnGetID(txtID.Text), intDocType, intDocType, "NA", "NA")
        End If
        subBackColor(txtSubject)
        subPermissionPanel(fnGetID(txtID.Text), intDocType, cmbDocLib.Text)
        ' Marks the card for saving at the next txtID Enter, Deactivate, btNew or close.
        bolDirty = True
    End Sub
    Private Sub txtSubject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.Leave
        subPermissionPanel(fnGetID(txtID.Text), intDocType, cmbDocLib.Text)
    End Sub
    Private Sub txtSubject_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.TextChanged
        subBackColor(txtSubject)
        ' Every change of the subject is passed on with the document type.
        subSyncSubjectWithMore(intDocType)
    End Sub
    Private Sub txtRef_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRef.DoubleClick
        ' Zoom runs only once a folder is set; an empty extra-folders string is passed for the
        ' reference field.
        If txtFolder.Text = "" Then Exit Sub
        Dim objFolder As String = ""
        fnZoom(txtRef, objFolder)
    End Sub
    Private Sub txtRef_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRef.Enter
        bolDirty = True
    End Sub
    Private Sub txtRef_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRef.Leave
    End Sub

    Private Sub txtRef_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRef.TextChanged
        subBackColor(txtRef)
    End Sub
    Private Sub txtFolder_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtFolder.MouseDoubleClick
        If txtFolder.Text = "" Then Exit Sub
        ' Zoom shows the folder together with the card's extra folders from fnGetExtraFolders.
        Dim objFolder As String = fnGetExtraFolders(txtID.Text, intDocType)
        fnZoom(txtFolder, objFolder)
    End Sub
    Private Sub txtFolder_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFolder.MouseHover, txtFolder.MouseClick
        ' Tooltip lists the main folder on the first line and the extra folders after a line
        ' break; it is rebuilt on every hover and click.
        Dim objFolderNames As String = txtFolder.Text & vbCrLf & fnGetExtraFolders(txtID.Text, intDocType)
        ToolTip.SetToolTip(txtFolder, objFolderNames)
    End Sub
    Private Sub txtFolder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFolder.TextChanged
        subMoreFoldersColor(fnGetID(txtID.Text), intDocType, txtFolder)
        ' Folder description is looked up by the full path shown in txtFolder.
        lblFolderDescription.Text = objFolderCollection.FullPath(txtFolder.Text).FolderDescription
    End Sub
    Private Sub cmbClassification_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClassification.Enter
        bolDirty = True
    End Sub
    Private Sub cmbClassification_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClassification.Leave
    End Sub

    Private Sub txtDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.Enter
        bolDirty = True
    End Sub
    Private Sub txtDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.Leave
    End Sub
    Private Sub cmbDocLib_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocLib.Enter
        ' OldValue now holds the library name; cmbDocLib_SelectionChangeCommitted reads it as the
        ' library being left.
        OldValue = cmbDocLib.Text
        bolDirty = True
    End Sub
    Private Sub cmbDocLib_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocLib.Leave
        subMustBeFromList(cmbDocLib)
    End Sub
    ''' <summary>
    ''' The library being left is the one saved in OldValue on Enter: whether Text still holds it
    ''' here differs between platforms (Mono has already set it to the chosen one). SelectedItem
    ''' holds the library chosen.
    ''' </summary>
    Private Sub cmbDocLib_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocLib.SelectionChangeCommitted
        Dim NewLib As String
        Dim objOldLibName As String = OldValue
        NewLib = cmbDocLib.SelectedItem
        ' A document is moved only when the chosen library's folder exists; otherwise an error is
        ' shown and the previous library name is put back.
        If fnDirectoryExist(objDocLibCollection.LibName(NewLib).FullPath) = True Then
            Dim strDoc As String = fnDocExist(fnGetID(txtID.Text), intDocType, objOldLibName)
            ' An empty result means the card has no document in the old library, so nothing is
            ' moved and the permission panel is not refreshed.
            If strDoc <> "" Then
                fnMoveToDocLib(fnGetID(txtID.Text), intDocType, objOldLibName, NewLib)
                subPermissionPanel(fnGetID(txtID.Text), intDocType, NewLib)
            End If
        Else
            Dim MessageText As String = fnGetMsg(39)
            fnMessageBox(MessageText, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            cmbDocLib.Text = OldValue
        End If
    End Sub
    Private Sub btDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDelete.Click
        ' Documents are deleted using the library name in cmbDocLib.Text.
        subDeleteDocs(fnGetID(txtID.Text), intDocType, cmbDocLib.Text, True)
    End Sub
    Private Sub btImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImport.Click
        subImportDocs(fnGetID(txtID.Text), intDocType)
    End Sub
    ''' <summary>
    ''' Collects the e-mail of every current addressee, joined with semicolons, and hands the list
    ''' to subSendMailFromCard.
    ''' </summary>
    Private Sub btSendMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSendMail.Click
        Me.Cursor = Cursors.WaitCursor
        Dim objAddressee As Addressee
        Dim strEmail As String = ""
        For Each objAddressee In objAddresseeCollection
            ' Addressees with an empty e-mail are skipped; with none left the string stays empty.
            If objAddressee.Email <> "" Then strEmail = strEmail & objAddressee.Email & ";"
        Next
        ' Drops the trailing semicolon, e.g. two addressees with e-mails A and B give "A;B;" and
        ' then "A;B".
        If Len(strEmail) > 0 Then strEmail = Mid(strEmail, 1, Len(strEmail) - 1)
        subSendMailFromCard(strEmail, intDocType)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub txtNote_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNote.DoubleClick
        ' The note is zoomed only once a folder is set, with an empty extra-folders string.
        If txtFolder.Text = "" Then Exit Sub
        Dim objFolder As String = ""
        fnZoom(txtNote, objFolder)
    End Sub
    Private Sub btAlert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAlert.Click
        ActiveCard = intDocType
        subStartForm(frAlerts, Me, True)
    End Sub
    Private Sub cmbTemplateType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTemplateType.SelectedIndexChanged
        ' Template 1 is shown first, then the template list is refilled for the library of the
        ' chosen type.
        cmbTemplate.Text = objTemplateCollection(1).Description
        fnTemplate(cmbTemplate, objTemplateLibCollection.LibDescription(cmbTemplateType.Text).LibID, intDocType)
    End Sub
    Private Sub cmbTemplateType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTemplateType.SelectionChangeCommitted
    End Sub
    Private Sub txtKeywords_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeywords.MouseHover
        ' The tooltip shows the full text, which may be wider than the box; txtNote and txtSubject
        ' below do the same.
        ToolTip.SetToolTip(txtKeywords, txtKeywords.Text)
    End Sub
    Private Sub txtNote_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNote.MouseHover
        ToolTip.SetToolTip(txtNote, txtNote.Text)
    End Sub
    Private Sub txtSubject_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.MouseHover
        ToolTip.SetToolTip(txtSubject, txtSubject.Text)
    End Sub
    Private Sub txtSearchContact_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchContact.TextChanged
        ' The shared search position is reset to 0 before every new search, so each search starts
        ' again.
        intSearchIndex = 0
        subFindContact(txtSearchContact.Text, lbContacts, 1)
    End Sub
    Private Sub subFindContact(ByVal searchString As String, ByVal lb As System.Windows.Forms.ListBox, ByVal type As Integer)
        ' An empty search clears the selection through btClearSearchContacts; its text is already
        ' empty, so no further TextChanged is raised.
        If searchString = String.Empty Then
            btClearSearchContacts.PerformClick()
            Exit Sub
        End If
        ' Matches are searched in lbContacts against objContactCollection; the clear button is
        ' shown only while search text is present.
        subSearchListbox(searchString, lb, type, True, objContactCollection)
        btClearSearchContacts.Visible = True
        Exit Sub
    End Sub
    ''' <summary>
    ''' Checked switches to the multi-addressee layout (Panel3, multi-select contacts); unchecked
    ''' goes back to the single-addressee layout (Panel4, one contact at a time). Both put the panel
    ''' at the same place and width.
    ''' </summary>
    Private Sub chkAddresseeList_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAddresseeList.CheckedChanged
        If chkAddresseeList.Checked = True Then
            Panel3.Visible = True
            Panel4.Visible = False
            Panel3.Location = New Point(6, 12)
            Panel3.Width = 281
            TabPage1.Text = arCaptions(161)
            lbContacts.SelectionMode = SelectionMode.MultiExtended
        Else
            Panel3.Visible = False
            Panel4.Visible = True
            Panel4.Location = New Point(6, 12)
            Panel4.Width = 281
            TabPage1.Text = arCaptions(160)
            lbContacts.SelectionMode = SelectionMode.One
        End If
    End Sub
    ''' <summary>
    ''' Also runs on a double-click in lbContacts. Unchecked (single mode), every addressee row of
    ''' the letter is deleted first so the selection replaces them; checked (list mode), the
    ''' selected contacts are added to the rows already there.
    ''' </summary>
    Private Sub btAddToAddressee_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbContacts.DoubleClick, btAddToAddressee.Click
        Dim Item As MyList
        Dim cnn As New SqlClient.SqlConnection(connStr)
        Dim strAddressee As String
        Dim strSQL As String
        Dim cmd As SqlClient.SqlCommand
        Dim FullAddress As String
        Try
            cnn.Open()
            If chkAddresseeList.Checked = False Then
                lbAddressees.Items.Clear()
                strSQL = "DELETE FROM addressee WHERE LetterID=@LetterID"
                cmd = New SqlClient.SqlCommand(strSQL, cnn)
                cmd.Parameters.AddWithValue("@LetterID", txtID.Text)
                cmd.ExecuteNonQuery()
            End If
            For Each Item In lbContacts.SelectedItems
                ' The single-addressee boxes are overwritten on each pass, so they end up showing
                ' the last selected contact.
                txtAddressee.Text = Item.Name
                txtAddress.Text = objContactCollection(Item.ItemData).FullAddress
                txtEmail.Text = objContactCollection(Item.ItemData).Email
                strAddressee = txtAddressee.Text
                FullAddress = txtAddress.Text
                ' The SELECT after the INSERT returns the ID of the new row through @@IDENTITY,
                ' read back by ExecuteScalar.
                strSQL = "INSERT INTO addressee(LetterID,addressee,email,FullAddress) VALUES(@LetterID,@addressee,@email,@FullAddress); SELECT ID FROM addressee WHERE ID=@@IDENTITY"
                cmd = New SqlClient.SqlCommand(strSQL, cnn)
                cmd.Parameters.AddWithValue("@LetterID", txtID.Text)
                cmd.Parameters.AddWithValue("@addressee", strAddressee)
                cmd.Parameters.AddWithValue("@email", txtEmail.Text)
                cmd.Parameters.AddWithValue("@FullAddress", FullAddress)
                txtAddresseeID.Text = cmd.ExecuteScalar
                ' The list item carries the addressee row's ID, which the remove button deletes.
                lbAddressees.Items.Add(New MyList(Item.Name, CInt(txtAddresseeID.Text)))
            Next
            cnn.Close()
            ' The addressee tab is shown after a button click or in single mode; a double-click in
            ' list mode stays on the contacts tab so more contacts can be added.
            If sender.Equals(btAddToAddressee) = True Or chkAddresseeList.Checked = False Then TabControl.SelectedTab = TabPage1
            lbContacts.SelectedItems.Clear()
            ' The shared addressee collection is rebuilt from the database so that later readers
            ' such as btSendMail_Click see the new rows.
            fnCreateAddresseeCollection(txtID.Text)
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cnn.Close()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every selected addressee row, rebuilds the collection, then chooses the layout from
    ''' how many addressees remain.
    ''' </summary>
    Private Sub btRemoveAddressee_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRemoveAddressee.Click
        Dim cnn As New SqlClient.SqlConnection(connStr)
        Dim strSQL As String
        Dim cmd As SqlClient.SqlCommand
        Dim intIndex As Integer
        Dim Item As MyList
        Try
            cnn.Open()
            ' The count is taken once. Each pass removes the item at SelectedIndex, the lowest
            ' selected index, which also drops it from the selection; e.g. with indices 1 and 3
            ' selected, pass one removes 1 and the former 3, now at 2, is taken next.
            For intIndex = 0 To lbAddressees.SelectedItems.Count - 1
                Item = lbAddressees.Items(lbAddressees.SelectedIndex)
                lbAddressees.Items.Remove(Item)
                ' ItemData holds the addressee row ID set when the item was added.
                strSQL = "DELETE FROM addressee WHERE ID=" & Item.ItemData
                cmd = New SqlClient.SqlCommand(strSQL, cnn)
                cmd.ExecuteNonQuery()
            Next
            cnn.Close()
            fnCreateAddresseeCollection(txtID.Text)

            ' Zero left clears the single fields; one left is loaded into them from the rebuilt
            ' collection; more than one switches to list mode. Setting Checked raises
            ' chkAddresseeList_CheckedChanged, which swaps the panels.
            Select Case lbAddressees.Items.Count
                Case 0
                    chkAddresseeList.Checked = False
                    txtAddress.Text = ""
                    txtAddressee.Text = ""
                    txtEmail.Text = ""
                    txtAddresseeID.Text = ""
                Case 1
                    chkAddresseeList.Checked = False
                    txtAddresseeID.Text = objAddresseeCollection(0).ID
                    txtAddress.Text = objAddresseeCollection(0).FullAddress
                    txtAddressee.Text = objAddresseeCollection(0).Name
                    txtEmail.Text = objAddresseeCollection(0).Email
                Case Else
                    chkAddresseeList.Checked = True
            End Select
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cnn.Close()
            Exit Sub
        End Try
    End Sub
    Private Sub btAddNewAddresse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAddNewAddresse.Click
        subStartForm(frAddAddresse, Me, True)
    End Sub
    ''' <summary>
    ''' Keeps at least one addressee row per letter. With none, a placeholder row named "NA" is
    ''' inserted and its ID kept; with more than one, placeholder rows named "NA" are deleted;
    ''' exactly one row is left alone.
    ''' </summary>
    Private Sub subAddresseeIntegrity()
        Dim cnn As New SqlClient.SqlConnection(connStr)
        Dim strSQL As String
        Dim cmd As SqlClient.SqlCommand
        Dim RecordCount As Integer
        ' Without a card ID nothing is checked.
        If txtID.Text = String.Empty Then Exit Sub
        RecordCount = fnCountRecords_2("addressee", "LetterID=" & fnGetID(txtID.Text))
        If RecordCount = 0 Then
            txtAddressee.Text = "NA"
            strSQL = "INSERT INTO addressee(LetterID,addressee) VALUES(@LetterID,@addressee); SELECT ID FROM addressee WHERE ID=@@IDENTITY"
            cnn.Open()
            cmd = New SqlClient.SqlCommand(strSQL, cnn)
            cmd.Parameters.AddWithValue("@LetterID", txtID.Text)
            cmd.Parameters.AddWithValue("@addressee", txtAddressee.Text)
            txtAddresseeID.Text = cmd.ExecuteScalar
            cnn.Close()
        ElseIf RecordCount > 1 Then
            strSQL = "DELETE FROM addressee WHERE LetterID=@LetterID AND addressee='NA'"
            cnn.Open()
            cmd = New SqlClient.SqlCommand(strSQL, cnn)
            cmd.Parameters.AddWithValue("@LetterID", txtID.Text)
            cmd.ExecuteScalar()
            cnn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Called with "en" when the e-mail box is entered; txtAddressee_Leave, which also handles
    ''' txtEmail.Leave, calls SetNewCurrentLanguage at its end.
    ''' </summary>
    Private Sub txtEmail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Enter
        SetCurrentLanguage("en")
    End Sub
    ''' <summary>
    ''' Handles leaving the name, address and e-mail boxes of the single-addressee layout and writes
    ''' the change to that addressee row. The list is then rebuilt from the database, including
    ''' after an error.
    ''' </summary>
    Private Sub txtAddressee_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddressee.Leave, txtAddress.Leave, txtEmail.Leave
        Dim cnn As New SqlClient.SqlConnection(connStr)
        Dim strSQL As String
        Dim cmd As SqlClient.SqlCommand
        Dim strAddressee, strFullAddress As String
        Dim objAddressee As Addressee
        Try
            If sender.Equals(txtAddressee) Then
                ' No row ID yet means a new row is inserted from the three boxes and its ID kept
                ' for later updates.
                If txtAddresseeID.Text = "" Then
                    strAddressee = txtAddressee.Text
                    strFullAddress = txtAddress.Text
                    strSQL = "INSERT INTO addressee(LetterID,addressee,email,FullAddress) VALUES(@LetterID,@addressee,@email,@FullAddress); SELECT ID FROM addressee WHERE ID=@@IDENTITY"
                    cnn.Open()
                    cmd = New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddWithValue("@LetterID", txtID.Text)
                    cmd.Parameters.AddWithValue("@addressee", strAddressee)
                    cmd.Parameters.AddWithValue("@email", txtEmail.Text)
                    cmd.Parameters.AddWithValue("@FullAddress", strFullAddress)
                    txtAddresseeID.Text = cmd.ExecuteScalar
                    cnn.Close()
                ElseIf txtAddressee.Text = "" Then
                    'Delete record from database
                    strSQL = "DELETE FROM addressee WHERE ID=@ID"
                    ' The ID parameter is added before txtAddresseeID is cleared below, so the
                    ' command still deletes the right row.
                    cmd = New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddWithValue("@ID", txtAddresseeID.Text)
                    txtAddress.Text = ""
                    txtEmail.Text = ""
                    txtAddresseeID.Text = ""
                    cnn.Open()
                    cmd.ExecuteNonQuery()
                    cnn.Close()
                Else
                    'update addressee
                    Dim strUpdateName As String = txtAddressee.Text
                    Dim strUpdateFullAddress As String = txtAddress.Text
                    strSQL = "UPDATE  addressee SET addressee=@addressee,FullAddress=@FullAddress, email=@email WHERE ID=@ID"
                    cnn.Open()
                    cmd = New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.Parameters.AddWithValue("@addressee", strUpdateName)
                    cmd.Parameters.AddWithValue("@FullAddress", strUpdateFullAddress)
                    cmd.Parameters.AddWithValue("@email", txtEmail.Text)
                    cmd.Parameters.AddWithValue("@ID", txtAddresseeID.Text)
                    cmd.ExecuteNonQuery()
                    cnn.Close()
                End If
            Else
                ' Leaving the address or e-mail with no row yet changes nothing. Exit Sub runs the
                ' Finally block and then returns, so the list rebuild and SetNewCurrentLanguage
                ' below are skipped.
                If txtAddresseeID.Text = "" Then Exit Sub
                'update addressee
                Dim strUpdateName As String = txtAddressee.Text
                Dim strUpdateFullAddress As String = txtAddress.Text
                strSQL = "UPDATE  addressee SET addressee=@addressee,FullAddress=@FullAddress, email=@email WHERE ID=@ID"
                cnn.Open()
                cmd = New SqlClient.SqlCommand(strSQL, cnn)
                cmd.Parameters.AddWithValue("@addressee", strUpdateName)
                cmd.Parameters.AddWithValue("@FullAddress", strUpdateFullAddress)
                cmd.Parameters.AddWithValue("@email", txtEmail.Text)
                cmd.Parameters.AddWithValue("@ID", txtAddresseeID.Text)
                cmd.ExecuteNonQuery()
                cnn.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnn.Close()
        End Try
        lbAddressees.Items.Clear()
        fnCreateAddresseeCollection(txtID.Text)
        For Each objAddressee In objAddresseeCollection
            lbAddressees.Items.Add(New MyList(objAddressee.Name, objAddressee.ID))
        Next
        SetNewCurrentLanguage()
    End Sub
    Private Sub chkAddresseeList_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAddresseeList.Enter
        ' With more than one addressee, a message is shown and focus is moved to btClose.
        If lbAddressees.Items.Count > 1 Then
            Dim MessageText As String = fnGetMsg(68)
            fnMessageBox(MessageText, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            btClose.Focus()
        End If
    End Sub
    Private Sub btRevisions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRevisions.Click
        intCurrentID = fnGetID(txtID.Text)
        intCurrentDocType = intDocType
        txtCurrentLib = objDocLibCollection.LibName(cmbDocLib.Text).Code
        txtCurrentSubject = txtSubject.Text
        subStartForm(frDocVersions, Me, True)
    End Sub
    Private Sub btKeywords_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btKeywords.Click
        ActiveCard = intDocType
        subStartForm(frKeywordsSelect, Me, True)
    End Sub
    Private Sub txtNote_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNote.Leave
    End Sub
    Private Sub txtNote_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNote.Enter
        bolDirty = True
    End Sub
    ''' <summary>
    ''' Any error is skipped without a message and execution goes on, e.g. when no group is selected
    ''' and SelectedIndex is -1.
    ''' </summary>
    Private Sub btAddGroupToAddress_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAddGroupToAddress.Click, lbGroups.DoubleClick
        On Error Resume Next
        ' 1 converts to True, which raises chkAddresseeList_CheckedChanged and switches to list
        ' mode before the rows are added.
        chkAddresseeList.Checked = 1
        Dim cnn As New SqlClient.SqlConnection(connStr)
        Dim SQLstr As String
        Dim Mycmd As SqlClient.SqlCommand
        Dim objMyListItem As MyList = lbGroups.Items(lbGroups.SelectedIndex)
        Dim intGroupId As Integer = objMyListItem.ItemData
        Dim objContact As Contact
        ' The group ID from the selected item is joined into the query that
        ' fnCreateGroupMembersCollection runs to fill objContactGroupMembersCollection.
        Dim strSqlQuery As String = "SELECT * FROM AddressBook INNER JOIN  GroupList ON AddressBook.id = GroupList.AddressBookID " & " WHERE GroupList.GroupID =" & intGroupId
        Dim strAddressee, strEmail, strFullAddress As String
        fnCreateGroupMembersCollection(strSqlQuery)
        cnn.Open()
        ' One addressee row is inserted per group member; the list is not rebuilt here but in
        ' btAddGroupToAddress_Leave.
        For Each objContact In objContactGroupMembersCollection
            strAddressee = objContact.Name
            strFullAddress = objContact.FullAddress
            strEmail = objContact.Email
            SQLstr = "INSERT INTO addressee(LetterID,addressee,email,FullAddress) VALUES(@LetterID,@addressee,@email,@FullAddress); SELECT ID FROM addressee WHERE ID=@@IDENTITY"
            Mycmd = New SqlClient.SqlCommand(SQLstr, cnn)
            Mycmd.Parameters.AddWithValue("@LetterID", txtID.Text)
            Mycmd.Parameters.AddWithValue("@addressee", strAddressee)
            Mycmd.Parameters.AddWithValue("@email", strEmail)
            Mycmd.Parameters.AddWithValue("@FullAddress", strFullAddress)
            txtAddresseeID.Text = Mycmd.ExecuteScalar
        Next
        cnn.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds lbAddressees from the database when lbGroups or the group button loses focus,
    ''' showing rows added by btAddGroupToAddress_Click.
    ''' </summary>
    Private Sub btAddGroupToAddress_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbGroups.Leave, btAddGroupToAddress.Leave
        Dim objAddressee As Addressee
        lbAddressees.Items.Clear()
        fnCreateAddresseeCollection(txtID.Text)
        For Each objAddressee In objAddresseeCollection
            lbAddressees.Items.Add(New MyList(objAddressee.Name, objAddressee.ID))
        Next
    End Sub
    Private Sub frOutletter_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        ' When frMore is open it is updated with this card's ID and type each time the form moves.
        If fnIsFormOpen("frMore") = True Then
            subManageMoreForm(fnGetID(txtID.Text), intDocType)
        End If
    End Sub
    Private Sub btMore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btMore.Click
        ' Any open frMore is disposed first, so a click always starts a new one.
        If fnIsFormOpen("frMore") = True Then frMore.Dispose()
        ' Both an ID and a subject are required, with the same message as a missing subject at
        ' close.
        If txtID.Text = "" Or txtSubject.Text = "" Then
            Dim MessageText As String = fnGetMsg(40)
            fnMessageBox(MessageText, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        Else
            ActiveCard = intDocType
            subStartMoreForm(Me)
        End If
    End Sub
    Private Sub btMore_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btMore.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub btMore_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btMore.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub imgHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        Dim f As New frHelp
        f.Owner = Me
        ' The form's name is stored in HelpForm before the help window is shown.
        HelpForm = Me.Name
        f.Show()
    End Sub
    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Runs on both Click and SelectedIndexChanged, so keyboard selection also updates the tooltip.
    ''' </summary>
    Private Sub lbContacts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbContacts.Click, lbContacts.SelectedIndexChanged
        subShowContactDetails()
        Exit Sub
    End Sub
    Private Sub subShowContactDetails()
        ' Any error is skipped, e.g. an item whose ItemData is not in objContactCollection.
        On Error Resume Next
        Dim strToolTip As String = ""
        Dim objItem As MyList
        ' Each pass overwrites the text, so with several selected the tooltip shows only the last
        ' one's address and, on the next line, its e-mail.
        For Each objItem In lbContacts.SelectedItems
            strToolTip = objContactCollection(objItem.ItemData).FullAddress & vbCrLf _
            & objContactCollection(objItem.ItemData).Email
        Next
        ' With nothing selected the previous tooltip is left in place.
        If strToolTip <> String.Empty Then
            ToolTip.SetToolTip(lbContacts, strToolTip)
        End If
    End Sub
    ''' <summary>
    ''' Builds the same tooltip as subShowContactDetails but places it on the search box.
    ''' </summary>
    Private Sub subShowSearchContactDetails()
        On Error Resume Next
        Dim strToolTip As String = ""
        Dim objItem As MyList
        For Each objItem In lbContacts.SelectedItems
            strToolTip = objContactCollection(objItem.ItemData).FullAddress & vbCrLf _
            & objContactCollection(objItem.ItemData).Email
        Next
        If strToolTip <> String.Empty Then
            ToolTip.SetToolTip(txtSearchContact, strToolTip)
        End If
    End Sub
    Private Sub chkContacts_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkContacts.CheckedChanged
        subPopulateContacts(chkContacts.Checked)
        If chkContacts.Checked = True Then
            ' Stored as -1 or 0, which frOutletter_Load converts back to True or False.
            SaveSetting("cyrania14", "defaults", "ContactsSearch", -1)
        Else
            SaveSetting("cyrania14", "defaults", "ContactsSearch", 0)
        End If
    End Sub
    ''' <summary>
    ''' Clears lbContacts and refills it from objContactCollection, after fnCreateContactCollection
    ''' rebuilds that collection with the section ID; each item holds the contact ID that
    ''' btAddToAddressee_Click looks up.
    ''' </summary>
    Private Sub subPopulateContacts(ByVal bolStatus As Boolean)
        Dim objContact As Contact
        lbContacts.Items.Clear()
        If bolStatus = True Then
            fnCreateContactCollection(bolStatus, SectionID)
        Else
            fnCreateContactCollection(0, SectionID)
        End If
        For Each objContact In objContactCollection
            lbContacts.Items.Add(New MyList(objContact.Name, objContact.ID))
        Next
    End Sub
    Private Sub btClearSearchContacts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btClearSearchContacts.Click
        lbContacts.SelectedItems.Clear()
        ' Clearing the text raises txtSearchContact_TextChanged, which resets the search position;
        ' once the text is empty, setting it again raises nothing.
        txtSearchContact.Text = ""
        btClearSearchContacts.Visible = False
    End Sub
    Private Sub txtSearchContactGroup_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchContactGroup.TextChanged
        intSearchIndex = 0
        subFindContactGroups(txtSearchContactGroup.Text, lbGroups, 1)
    End Sub
    ''' <summary>
    ''' Same flow as subFindContact, for lbGroups and objContactGroupCollection.
    ''' </summary>
    Private Sub subFindContactGroups(ByVal searchString As String, ByVal lb As System.Windows.Forms.ListBox, ByVal type As Integer)
        If searchString = String.Empty Then
            btClearSearchGroup.PerformClick()
            Exit Sub
        End If
        subSearchListbox(searchString, lb, type, True, objContactGroupCollection)
        btClearSearchGroup.Visible = True
        Exit Sub
    End Sub
    Private Sub btClearSearchGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btClearSearchGroup.Click
        txtSearchContactGroup.Text = String.Empty
        ' Focus goes back to the search box after clearing, ready for new text.
        txtSearchContactGroup.Select()
        btClearSearchGroup.Visible = False
    End Sub
    Private Sub txtKeywords_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeywords.TextChanged
        ' Colour is updated only while keywords are required; otherwise the white set by
        ' subInitializeForm stays.
        If bolKeywordsRequired = True Then subBackColor(txtKeywords)
    End Sub
    Private Sub pbSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbSearch.Click
        lbContacts.SelectedItems.Clear()
        ' Search mode 3 is passed in list mode, where lbContacts allows several selections, and
        ' mode 2 in single mode.
        If chkAddresseeList.Checked Then
            subSearchListbox(txtSearchContact.Text, lbContacts, 3, True, objContactCollection)
        Else
            subSearchListbox(txtSearchContact.Text, lbContacts, 2, True, objContactCollection)
        End If
    End Sub
    Private Sub pbSearchGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbSearchGroup.Click
        lbGroups.SelectedItems.Clear()
        ' Earlier group selections are cleared before searching, and mode 2 is passed.
        subSearchListbox(txtSearchContactGroup.Text, lbGroups, 2, True, objContactGroupCollection)
        Exit Sub

    End Sub
    Private Sub Panel2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.MouseHover
        ' The creator is read from [Out Letters] for the current card ID. A numeric value is taken
        ' as a user ID and replaced by that user's full name; any other value is shown as stored.
        Dim cardCreater As String = fnLookup("CreatedBy", "[Out Letters]", "ID=" & fnGetID(txtID.Text))
        If IsNumeric(cardCreater) Then cardCreater = objUserAccounts.UserID(cardCreater).FullName
        Dim strToolTip As String = "Created By: " & cardCreater
        ToolTip.SetToolTip(Panel2, strToolTip)
    End Sub
End Class
