''' <summary>
''' Drives the card for an internal document. Typing a number into the ID box loads a card, while
''' clicking the writer list or entering the subject with no ID creates one. Edits are written
''' through fnUpdateCard while the shared bolDirty flag is set, and OldValue holds the last accepted
''' ID or library name for reverts. A new card gets a writer from the LastWriter setting (or the
''' first listed writer) and a reference built from the folder and the new ID. The template type and
''' template lists feed the Word, Excel and PowerPoint buttons. The frTALVENOR panel is kept in step
''' with the card: its card ID follows txtID, it moves with the card and closes with it.
''' </summary>
Public Class frInternalDoc
    ''' <summary>
    ''' The document type passed to every shared helper. Internal documents are kept in
    ''' [out letters nail].
    ''' </summary>
    Dim intDocType As Integer = 4

    ''' <summary>
    ''' OldValue records the ID being left for Validating and Leave. Pending edits are saved before
    ''' a new number can be typed, because fnUpdateCard locates the card through the current text of
    ''' txtID.
    ''' </summary>
    Private Sub txtID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtID.Enter
        OldValue = txtID.Text
        If bolDirty = True Then
            fnUpdateCard(fnGetID(txtID.Text), intDocType, intDocType, "NA", "NA")
        End If
    End Sub
    ''' <summary>
    ''' An open cost-data panel follows the card shown here; an empty ID gives 0, which disables it.
    ''' </summary>
    Private Sub txtID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtID.TextChanged
        ' The folder box colour is recomputed for whatever the ID box now holds.
        subMoreFoldersColor(fnGetID(txtID.Text), intDocType, txtFolder)
        If fnIsFormOpen("frTALVENOR") = True Then frTALVENOR.txtCardID.Text = fnGetID(txtID.Text)
    End Sub
    Private Sub txtID_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtID.KeyPress
        ' Moving focus to Panel1 runs Leave and then Validating on txtID, so Enter loads the typed
        ' card.
        If e.KeyChar = ChrW(Keys.Enter) Then Panel1.Focus()
    End Sub

    ''' <summary>
    ''' Leave has already run when this fires. Text such as "12a" shows message 36, cancels the
    ''' focus change, and restores and selects the previous ID.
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

    Private Sub txtID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtID.Leave
        ' An emptied box brings back the previous ID instead of clearing the card.
        If txtID.Text = "" Then
            txtID.Text = OldValue
            Exit Sub
        End If
        If IsNumeric(txtID.Text) Then
            ' A result above zero is taken as a loaded card; zero or less shows message 37 and
            ' restores the previous ID.
            If fnPopulateCard(txtID.Text, intDocType) > 0 Then
                subButtons(intDocType, fnCheckIntegrity(intDocType))
                subPermissionPanel(fnGetID(txtID.Text), intDocType, cmbDocLib.Text)
            Else
                fnMessageBox(fnGetMsg(37), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                txtID.Text = OldValue
                txtID.Focus()
                Exit Sub
            End If
        End If
    End Sub

    Private Sub frInternalDoc_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Focus is parked on the close button whenever the card becomes active.
        btClose.Focus()
    End Sub
    ''' <summary>
    ''' Pending edits are written whenever the card loses activation, including when one of its own
    ''' child forms opens.
    ''' </summary>
    Private Sub frInternalDoc_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        If bolDirty = True Then fnUpdateCard(fnGetID(txtID.Text), intDocType, intDocType, "NA", "NA")
        btClose.Focus()
    End Sub
    Private Sub frInternalDoc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The More panel is disposed first, even when the close is then cancelled.
        frMore.Dispose()
        Dim MessageText As String = fnGetMsg(38)

        ' The position is stored before the required-field check, so it is kept when closing is
        ' refused.
        subSavePosition(Me)

        ' Edits are written before the check, so a refused close keeps them.
        If txtID.Text <> "" And bolDirty = True Then fnUpdateCard(fnGetID(txtID.Text), intDocType, intDocType, "NA", "NA")
        ' A card with missing required fields cannot be closed. The message shown depends on which
        ' control has focus. With an empty ID there is no card, and the form always closes.
        If txtID.Text <> "" AndAlso fnCheckRequiredFields(intDocType) = False Then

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
                ' The keyword picker opens at once so the missing keywords can be supplied.
                btKeywords.PerformClick()
            End If
            e.Cancel = True
            Exit Sub
        End If
        ' The cost-data panel closes with its card, so the next card opens it again (Mono keeps an
        ' owned form open, but unseen, once its owner has closed).
        If fnIsFormOpen("frTALVENOR") = True Then frTALVENOR.Close()
    End Sub
    Private Sub frInternalDoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            subGetLocaleLabel(Me)
            subGetLocalePanelLabel(Panel2)

            ' The ID the form opens with is used for the permission panel and handed to the
            ' frTALVENOR panel below.
            Dim intCardID As Integer = fnGetID(txtID.Text)

            ' Nothing is saved until an input field is entered and its Enter handler sets bolDirty
            ' again.
            bolDirty = False
            ' Short date pattern of the current culture for today.
            txtDate.Text = Format(Now, "d")

            subGetPosition(Me)
            ' cmbWriter_Click and txtSubject_Enter later take Items(0) from this list when no last
            ' writer is stored.
            subWriter(cmbWriter)
            subDocLibraries(cmbDocLib)
            subClassifications(cmbClassification, SectionID, EmployeeID)
            ' With no stored classification the box shows "NA".
            cmbClassification.Text = GetSetting("cyrania14", "defaults", "ClassificationInt", "NA")
            ' Types are filled before templates, since fnTemplate filters by the LibID of the type
            ' shown in cmbTemplateType.
            fnTemplateType(cmbTemplateType)
            fnTemplate(cmbTemplate, objTemplateLibCollection.LibDescription(cmbTemplateType.Text).LibID, intDocType)
            subSections(cmbWorkgroup)
            ' The stored value is converted to Boolean: the default 0 hides the More button.
            btMore.Visible = GetSetting("cyrania14", "Titlebar", "frMore", 0)
            ' subInitializeForm sets the library, template type and template before the next line
            ' reads the library code from cmbDocLib.
            subInitializeForm()
            subPermissionPanel(intCardID, intDocType, objDocLibCollection.LibName(cmbDocLib.Text).Code)

            If txtID.Text = "" Then txtID.Focus()

            subToolTips(intDocType)

            'upper tb opening button
            If RTL = True Then btMore.Image = My.Resources.navigate_right2 Else btMore.Image = My.Resources.navigate_left2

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
                fnMirrorCtrl(.Panel1, .btExcel, RTL)
                fnMirrorCtrl(.Panel1, .btPowerpoint, RTL)
            End With

            ' The cost-data panel opens beside the card only when the titlebar setting allows it.
            subOpenTALVENOR(Me)
            ' When the frTALVENOR panel is open, its card ID box gets the ID the form opened with.
            If fnIsFormOpen("frTALVENOR") = True Then frTALVENOR.txtCardID.Text = intCardID
        Catch ex As Exception
            ' A failure stops the rest of setup and is only reported.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub subInitializeForm()
        ' The stored library key defaults to lib1; when the library under it has an empty name,
        ' lib1's name is used.
        Dim strDocLib As String = GetSetting("cyrania14", "defaults", "DocLibInt", "lib1")
        Dim strLibName As String = objDocLibCollection(strDocLib).Name
        If strLibName = "" Then strLibName = objDocLibCollection("lib1").Name
        cmbDocLib.Text = strLibName


        ' Folder 0 is the default; setting txtFolder fires its TextChanged handler for colour and
        ' description.
        Dim intFolderID As Integer = GetSetting("cyrania14", "defaults", "FolderInt", 0)
        Dim strFullPath As String = objFolderCollection(intFolderID).FolderName
        txtFolder.Text = strFullPath

        ' The stored template defaults to 1, which shows the "-ALL-" type. Otherwise the type is
        ' the description of the template's library: a stored 5 whose TemplateLib is 2 shows
        ' library 2's description.
        Dim intTemplateID As Integer = GetSetting("cyrania14", "defaults", "TemplateInt", 1)
        If intTemplateID = 1 Then
            cmbTemplateType.Text = "-ALL-"
        Else
            Dim strTemplateType As String
            Dim intLibId As Integer = objTemplateCollection(intTemplateID).TemplateLib
            strTemplateType = objTemplateLibCollection(intLibId).LibDescription
            cmbTemplateType.Text = strTemplateType
        End If
        ' Set after the type, whose SelectedIndexChanged resets cmbTemplate to template 1.
        cmbTemplate.Text = objTemplateCollection(intTemplateID).Description

        ' The workgroup shown is the section keyed by SectionID as a string.
        cmbWorkgroup.Text = objSectionCollection(CStr(SectionID)).Name

        ' Yellow marks the keywords as required; otherwise the box is plain white.
        If bolKeywordsRequired Then
            txtKeywords.BackColor = dpColorYellow
        Else
            txtKeywords.BackColor = Color.White
        End If
    End Sub
    Private Sub cmbWriter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWriter.Click
        ' With no card, clicking the writer list fills a writer and creates the card. The stored
        ' LastWriter is used unless it is "NA" or empty, in which case the first listed writer is
        ' taken.
        If txtID.Text = "" Then
            Dim strWriter As String = GetSetting("cyrania14", "defaults", "LastWriter", "NA")
            If strWriter = "NA" Or strWriter = "" Then
                cmbWriter.Text = cmbWriter.Items(0)
            Else
                cmbWriter.Text = strWriter
            End If
            ' The writer is chosen before the card is created and first written. The reference is
            ' built once the ID exists: folder "Finance" and ID "120" give "Finance / 120".
            txtID.Text = fnCreateNewCard(intDocType)
            txtRef.Text = txtFolder.Text & " / " & txtID.Text
            fnUpdateCard(fnGetID(txtID.Text), intDocType, intDocType, "NA", "NA")
            ' The permission panel is refreshed with an empty library argument.
            subPermissionPanel(fnGetID(txtID.Text), intDocType, "")
        End If
    End Sub
    Private Sub cmbWriter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWriter.Enter
        bolDirty = True
    End Sub
    Private Sub cmbWriter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWriter.Leave
        ' With no card the list check is skipped.
        If txtID.Text = "" Then Exit Sub
        subMustBeFromList(cmbWriter)
    End Sub
    Private Sub cmbWriter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWriter.SelectedIndexChanged
        Try
            ' Each writer picked is stored as LastWriter, the default offered to the next new
            ' card.
            SaveSetting("cyrania14", "Defaults", "LastWriter", cmbWriter.Text)
        Catch ex As Exception
            ' A failure to store the setting is only reported.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub cmbWriter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWriter.TextChanged
        subBackColor(cmbWriter)
    End Sub
    Private Sub btFolders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFolders.Click
        ' ActiveCard names this card type just before the folder picker starts.
        ActiveCard = intDocType
        subStartForm(frFoldersSelect, Me, True)
    End Sub
    Private Sub btScan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btScan.Click
        ' With On Error Resume Next any failing line is skipped and the scan form still opens.
        On Error Resume Next
        ' The four shared fields are set before subStartForm so they describe this card when
        ' frScan starts.
        intCurrentID = fnGetID(txtID.Text)
        intCurrentDocType = intDocType
        txtCurrentLib = objDocLibCollection.LibName(cmbDocLib.Text).Code
        txtCurrentSubject = txtSubject.Text
        subStartForm(frScan, Me, True)
    End Sub
    Private Sub btWord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btWord.Click
        Dim intTemplateType As Integer
        ' The application is loaded before the template lookup; the template ID is found from the
        ' description shown in cmbTemplate. When fnCrateWordDoc returns False, the instance in
        ' oWord is quit.
        fnLoadWord()
        intTemplateType = objTemplateCollection.Description(cmbTemplate.Text).ID
        If fnCrateWordDoc(fnGetID(txtID.Text), intDocType, intTemplateType, objDocLibCollection.LibName(cmbDocLib.Text).Code) = False Then
            oWord.Quit()
        End If
        ' The permission panel is refreshed after the attempt, with an empty library argument.
        subPermissionPanel(fnGetID(txtID.Text), intDocType, "")
    End Sub
    ''' <summary>
    ''' As for Word; fnCrateExcelDoc quits Excel itself when creation fails.
    ''' </summary>
    Private Sub btExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExcel.Click
        Dim intTemplateType As Integer
        fnLoadExcel()
        ' The template is found by description, as for Word.
        intTemplateType = objTemplateCollection.Description(cmbTemplate.Text).ID
        fnCrateExcelDoc(fnGetID(txtID.Text), intDocType, intTemplateType, objDocLibCollection.LibName(cmbDocLib.Text).Code)
        subPermissionPanel(fnGetID(txtID.Text), intDocType, "")
    End Sub
    ''' <summary>
    ''' As for Word; fnCratePowerpoint quits PowerPoint itself when creation fails.
    ''' </summary>
    Private Sub btPowerpoint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPowerpoint.Click
        Dim intTemplateType As Integer
        fnLoadPowerpoint()
        intTemplateType = objTemplateCollection.Description(cmbTemplate.Text).ID
        fnCratePowerpoint(fnGetID(txtID.Text), intDocType, intTemplateType, objDocLibCollection.LibName(cmbDocLib.Text).Code)
        subPermissionPanel(fnGetID(txtID.Text), intDocType, "")
    End Sub
    Private Sub cmbTemplateType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTemplateType.Leave
        subMustBeFromList(cmbTemplateType)
    End Sub
    Private Sub btClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub
    Private Sub btNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNew.Click
        ' Pending edits stay with the card being left.
        If txtID.Text <> "" And bolDirty = True Then fnUpdateCard(fnGetID(txtID.Text), intDocType, intDocType, "NA", "NA")
        ' With no ID the button does nothing.
        If txtID.Text <> "" Then
            ' A blank card is offered only when the required-field check passes; otherwise the
            ' message depends on the focused control.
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
                ' DateValue drops the time part.
                txtDate.Value = DateValue(Now)
                txtID.BackColor = Color.Yellow
                txtSubject.BackColor = Color.Yellow
                ' Clearing the ID fires its TextChanged handler, which also sends the empty ID to
                ' the frTALVENOR panel when it is open.
                txtID.Text = ""
                txtSubject.Text = ""
                txtKeywords.Text = ""
                txtRef.Text = ""
                cmbWriter.Text = ""
                cmbClassification.Text = ""
                txtFolder.Text = ""
                txtNote.Text = ""
                ' subInitializeForm puts back the library, folder, template type, template and
                ' workgroup; writer and classification stay empty.
                subInitializeForm()
                subPermissionPanel(fnGetID(txtID.Text), intDocType, objDocLibCollection.LibName(cmbDocLib.Text).Code)
                txtID.Focus()
            End If
        End If
    End Sub
    Private Sub cmbTemplate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTemplate.Leave
        subMustBeFromList(cmbTemplate)
    End Sub
    Private Sub cmbTemplate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTemplate.SelectedIndexChanged
        ' Choosing a template re-runs fnCheckIntegrity and resets the buttons.
        subButtons(intDocType, fnCheckIntegrity(intDocType))
    End Sub
    Private Sub btOpenDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOpenDoc.Click
        ' The ID is passed as text with the library code of the name shown.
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
            ' The card is created after the writer is settled, and the reference is built from the
            ' folder and the new ID before the first save.
            txtID.Text = fnCreateNewCard(intDocType)
            txtRef.Text = txtFolder.Text & " / " & txtID.Text
            fnUpdateCard(fnGetID(txtID.Text), intDocType, intDocType, "NA", "NA")
        End If
        subBackColor(txtSubject)
        ' The permission panel is refreshed for the card now shown.
        subPermissionPanel(fnGetID(txtID.Text), intDocType, cmbDocLib.Text)
        ' Entering the subject marks edits to save.
        bolDirty = True
    End Sub
    Private Sub txtSubject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.Leave
        ' Leaving the subject refreshes the permission panel.
        subPermissionPanel(fnGetID(txtID.Text), intDocType, cmbDocLib.Text)
    End Sub
    Private Sub txtSubject_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.TextChanged
        subBackColor(txtSubject)
        ' Each subject change is passed on to the More panel.
        subSyncSubjectWithMore(intDocType)
    End Sub
    Private Sub txtRef_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRef.DoubleClick
        ' Nothing zooms while the folder is empty.
        If txtFolder.Text = "" Then Exit Sub
        Dim objFolder As String = ""
        fnZoom(txtRef, objFolder)
    End Sub
    Private Sub txtRef_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRef.Enter
        bolDirty = True
    End Sub
    Private Sub txtRef_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRef.TextChanged
        ' The reference is recoloured when typed and when set on card creation.
        subBackColor(txtRef)
    End Sub
    Private Sub txtFolder_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtFolder.MouseDoubleClick
        If txtFolder.Text = "" Then Exit Sub
        ' The folder zoom also lists the card's extra folders.
        Dim objFolder As String = fnGetExtraFolders(txtID.Text, intDocType)
        fnZoom(txtFolder, objFolder)
    End Sub
    Private Sub txtFolder_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFolder.MouseHover, txtFolder.MouseClick
        ' The tooltip shows the main folder, then the extra folders on the next line; it is set on
        ' hover and on click.
        Dim objFolderNames As String = txtFolder.Text & vbCrLf & fnGetExtraFolders(txtID.Text, intDocType)
        ToolTip.SetToolTip(txtFolder, objFolderNames)
    End Sub
    Private Sub txtFolder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFolder.TextChanged
        subMoreFoldersColor(fnGetID(txtID.Text), intDocType, txtFolder)
        ' The description label follows the folder path, including when code sets it.
        lblFolderDescription.Text = objFolderCollection.FullPath(txtFolder.Text).FolderDescription
    End Sub
    Private Sub cmbClassification_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClassification.Enter
        bolDirty = True
    End Sub
    Private Sub txtDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.Enter
        bolDirty = True
    End Sub
    Private Sub cmbDocLib_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocLib.Enter
        ' The library name replaces the ID in the shared OldValue.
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
        ' If the target folder is missing, the choice is rejected and OldValue, saved on Enter, is
        ' put back. A document is moved only when one exists in the old library.
        If fnDirectoryExist(objDocLibCollection.LibName(NewLib).FullPath) = True Then
            Dim strDoc As String = fnDocExist(fnGetID(txtID.Text), intDocType, objOldLibName)
            ' With no document in the old library nothing is moved and the new name stays
            ' selected.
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
        ' The documents are deleted using the library name shown.
        subDeleteDocs(fnGetID(txtID.Text), intDocType, cmbDocLib.Text, True)
    End Sub
    Private Sub btImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImport.Click
        subImportDocs(fnGetID(txtID.Text), intDocType)
    End Sub
    ''' <summary>
    ''' An internal document has no addressees, so the mail opens with no recipient.
    ''' </summary>
    Private Sub btSendMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSendMail.Click
        ' The wait cursor covers the time the mail is prepared.
        Me.Cursor = Cursors.WaitCursor
        subSendMailFromCard("", intDocType)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub txtNote_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNote.DoubleClick
        If txtFolder.Text = "" Then Exit Sub
        Dim objFolder As String = ""
        fnZoom(txtNote, objFolder)
    End Sub
    Private Sub txtNote_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNote.Enter
        bolDirty = True
    End Sub
    Private Sub btAlert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAlert.Click
        ' ActiveCard names this card type for the alerts form.
        ActiveCard = intDocType
        subStartForm(frAlerts, Me, True)
    End Sub
    Private Sub cmbTemplateType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTemplateType.SelectedIndexChanged
        ' Template 1's description is put in first, so a template from the previous type is not
        ' left in the box; fnTemplate then refills the list for the type now shown.
        cmbTemplate.Text = objTemplateCollection(1).Description
        fnTemplate(cmbTemplate, objTemplateLibCollection.LibDescription(cmbTemplateType.Text).LibID, intDocType)
    End Sub
    Private Sub txtKeywords_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeywords.MouseHover
        ' Hover tooltips show the whole text of the box.
        ToolTip.SetToolTip(txtKeywords, txtKeywords.Text)
    End Sub
    Private Sub txtNote_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNote.MouseHover
        ToolTip.SetToolTip(txtNote, txtNote.Text)
    End Sub
    Private Sub txtSubject_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.MouseHover
        ToolTip.SetToolTip(txtSubject, txtSubject.Text)
    End Sub
    Private Sub btRevisions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRevisions.Click
        ' The revisions form is given this card through the four shared fields.
        intCurrentID = fnGetID(txtID.Text)
        intCurrentDocType = intDocType
        txtCurrentLib = objDocLibCollection.LibName(cmbDocLib.Text).Code
        txtCurrentSubject = txtSubject.Text
        subStartForm(frDocVersions, Me, True)
    End Sub
    Private Sub btKeywords_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btKeywords.Click
        ' The keyword picker starts after ActiveCard is set.
        ActiveCard = intDocType
        subStartForm(frKeywordsSelect, Me, True)
    End Sub
    Private Sub txtKeywords_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKeywords.TextChanged
        ' Optional keywords keep the white set by subInitializeForm.
        If bolKeywordsRequired = True Then subBackColor(txtKeywords)
    End Sub
    ''' <summary>
    ''' The More panel and the cost-data panel both stay docked to the card.
    ''' </summary>
    Private Sub frInternalDoc_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        If fnIsFormOpen("frMore") = True Then
            ' An open More panel is repositioned for this card whenever the card moves.
            subManageMoreForm(fnGetID(txtID.Text), intDocType)
        End If
        If fnIsFormOpen("frTALVENOR") = True Then subManageTalvenorForm(Me)
    End Sub
    Private Sub btMore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btMore.Click
        ' An open More panel is disposed before the check. Both an ID and a subject are needed;
        ' otherwise message 40 is shown.
        If fnIsFormOpen("frMore") = True Then frMore.Dispose()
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
        ' HelpForm is set to this form's name before the help form is shown.
        HelpForm = Me.Name
        f.Show()
    End Sub
    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Panel2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.MouseHover
        ' CreatedBy is read from [Out Letters Nail] for the current ID. A numeric value is
        ' replaced by that user's full name; any other value is shown as stored.
        Dim cardCreater As String = fnLookup("CreatedBy", "[Out Letters Nail]", "ID=" & fnGetID(txtID.Text))
        If IsNumeric(cardCreater) Then cardCreater = objUserAccounts.UserID(cardCreater).FullName
        Dim strToolTip As String = "Created By: " & cardCreater
        ToolTip.SetToolTip(Panel2, strToolTip)
    End Sub
End Class
