''' <summary>
''' A Windows Forms dialog that files the open document either as a new card or into an existing
''' card, driven by shared module state such as MailType, arCaptions, objKeywords, objOfficeApp and
''' objDoc. Load sets MailType to 4, decides whether keywords are mandatory, and disables the
''' outgoing panel and task date until their checkboxes turn them on. Keyword handlers move items
''' between lstKeywords and lstDocKeywords, with the first list filtered by category or search text.
''' The new-card, existing-card and close paths each clear objOfficeApp and objDoc before closing
''' the form.
''' </summary>
Public Class frIn
    Private Sub frIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' MailType starts at 4, matching the unticked chkOutDoc; chkOutDoc_CheckedChanged toggles
        ' it between 2 and 4, and btAddToCyraNia_Click passes it to fnCreateNewCard.
        MailType = 4
        'check if keywords are required
        If VER = 2 Or VER = 3 Then
            ' Only VER 2 or 3 reads the KeywordRequired flag from the employees row with ID
            ' '0000'; every other VER leaves keywords optional.
            bolKeywordsRequired = fnLookup("KeywordRequired", "employees", "ID='0000'")
        Else
            bolKeywordsRequired = False
        End If

        ' PanelOut and dtTaskDate start disabled to match their unticked checkboxes; the
        ' CheckedChanged handlers below enable them again.
        PanelOut.Enabled = False
        chkAddToTask.Checked = False
        dtTaskDate.Enabled = False
        subSetupForm()
        SetNewCurrentLanguage()
        ToolTip.SetToolTip(btDeleteSearchKeywords, arCaptions(4))
        ToolTip.SetToolTip(btSearchKeywords, arCaptions(27))
    End Sub
    Private Sub btClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btClose.Click
        ' Both shared Office references are cleared before closing, the same step taken after
        ' creating a card or adding to an existing one.
        objOfficeApp = Nothing
        objDoc = Nothing
        Me.Close()
    End Sub
    Private Sub btFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFolder.Click
        If RTL Then
            frMainFolders.RightToLeft = RightToLeft.Yes
        Else
            frMainFolders.RightToLeft = RightToLeft.No
        End If
        frMainFolders.TopMost = True
        frMainFolders.ShowDialog()
    End Sub
    Private Sub cmbWriter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbWriter.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter and Leave both run fnMustBeFromList, so the value is checked whether the user
            ' confirms or tabs away; the other combos follow this pattern.
            fnMustBeFromList(cmbWriter)
        End If
    End Sub
    Private Sub cmbWriter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWriter.Leave
        fnMustBeFromList(cmbWriter)
    End Sub
    Private Sub cmbDocLib_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbDocLib.KeyDown
        If e.KeyCode = Keys.Enter Then
            fnMustBeFromList(cmbDocLib)
        End If
    End Sub
    Private Sub cmbDocLib_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDocLib.Leave
        fnMustBeFromList(cmbDocLib)
    End Sub
    Private Sub cmbKeyWordCategories_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbKeyWordCategories.KeyDown
        If e.KeyCode = Keys.Enter Then
            fnMustBeFromList(cmbKeyWordCategories)
        End If
    End Sub
    Private Sub cmbKeyWordCategories_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKeyWordCategories.Leave
        fnMustBeFromList(cmbKeyWordCategories)
    End Sub
    Private Sub cmbKeyWordCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKeyWordCategories.SelectedIndexChanged
        'fill the keyword listbox according to selected category
        Dim KeyCat As KeywordCategories = objKeywordCategories(cmbKeyWordCategories.Text)
        ' catID picks the list: above 0 shows only that category, 0 shows all keywords, and -1
        ' shows the user's own words from modExplorer; any other negative value leaves the list as
        ' it was.
        Dim catID As Integer = KeyCat.ID
        Dim objMyKeyWord As KeyWord, objMyKeyWordCollection As Object
        Dim objMyKeyWordsObject As MyKeywords, objMyKeyWordsCollection As Object
        ' The search box is cleared for every category change, even if the list is not refilled.
        txtSearchKeyword.Text = String.Empty
        If catID > 0 Then
            'a real category
            lstKeywords.Items.Clear()
            For Each objMyKeyWordCollection In objKeywords
                objMyKeyWord = objMyKeyWordCollection
                If objMyKeyWord.Category = catID Then
                    lstKeywords.Items.Add(objMyKeyWord.Keyword)
                End If
            Next
        ElseIf catID = 0 Then
            'all words
            lstKeywords.Items.Clear()
            For Each objMyKeyWordCollection In objKeywords
                objMyKeyWord = objMyKeyWordCollection
                lstKeywords.Items.Add(objMyKeyWord.Keyword)
            Next
        ElseIf catID = -1 Then
            'my words
            lstKeywords.Items.Clear()
            For Each objMyKeyWordsCollection In modExplorer.objMyKeywordsCollection
                objMyKeyWordsObject = objMyKeyWordsCollection
                lstKeywords.Items.Add(objMyKeyWordsObject.Keyword)
            Next
        End If

    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' The new-card button is re-enabled on every tab change and disabled only on TabPage3,
        ' where btAddToExistinCard is used instead.
        btAddToCyraNia.Enabled = True
        If TabControl1.SelectedTab.Name = "TabPage2" Then
            cmbKeyWordCategories.Text = arCaptions(2)
        ElseIf TabControl1.SelectedTab.Name = "TabPage3" Then
            btAddToCyraNia.Enabled = False
            txtCardID.Focus()
        ElseIf TabControl1.SelectedTab.Name = "TabPage1" Then
            txtSubject.Focus()
        End If
    End Sub
    Private Sub txtFolder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFolder.TextChanged
        'get folder description
        Dim strSql As String = "Select FileDescription FROM [files] WHERE FileName ='" & Replace(txtFolder.Text, "'", "''") & "'"
        ' Apostrophes in the folder name were doubled before it went into the SQL literal; the
        ' description label is hidden when the lookup yields text equal to the folder name.
        lblFolderDescription.Text = fnFind(strSql, "FileDescription")
        If lblFolderDescription.Text = txtFolder.Text Then
            lblFolderDescription.Visible = False
        Else
            lblFolderDescription.Visible = True
        End If
        subUpdateMirror(txtFolder, lblFolderDescription, RTL)
    End Sub
    Private Sub btRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemove.Click
        Dim j, no As Integer
        Dim strKeyword As String
        ' Removed keywords go back to lstKeywords only if an exact match is not already there, so
        ' no duplicates appear.
        For Each strKeyword In lstDocKeywords.SelectedItems
            no = lstKeywords.FindStringExact(strKeyword)
            If no = -1 Then
                lstKeywords.Items.Add(strKeyword)
            End If
        Next
        ' The count is read once when the loop starts, and each pass removes the current first
        ' selected item; with 3 items selected, 3 passes empty the selection.
        For j = 1 To lstDocKeywords.SelectedItems.Count
            lstDocKeywords.Items.Remove(lstDocKeywords.SelectedItem)
        Next
    End Sub
    Private Sub btAddToCyraNia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddToCyraNia.Click
        Dim intCardId As Integer
        ' A blank subject or full name is stored as "NA" before the card is created.
        If txtSubject.Text = String.Empty Then
            txtSubject.Text = "NA"
        End If

        If txtFullName.Text = String.Empty Then
            txtFullName.Text = "NA"
        End If

        'check if keywords are present - if required
        If fnCheckForKeywords() = False Then
            ' If required keywords are missing, frMain is switched to its TabPage2 and a warning
            ' is shown; no card is created.
            frMain.TabControl1.SelectedTab = frMain.TabPage2
            MessageBox.Show(arCaptions(107), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        'create the card
        intCardId = fnCreateNewCard(MailType, connStr)
        ' This line runs after the card is created; the shared references are then cleared and the
        ' form closes.
        objOfficeApp = Nothing
        objDoc = Nothing
        Me.Close()
    End Sub
    Private Sub btAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAbout.Click

    End Sub
    Private Sub txtCardID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage3.Enter, txtCardID.Enter
        ' The card fields reset only when no positive number is typed; Val("12a") gives 12 and
        ' keeps the state, while Val("abc") gives 0 and resets it.
        If Val(txtCardID.Text) > 0 Then
            Exit Sub
        End If
        lblInFolder.Text = ""
        lblInSubject.Text = ""
        lblOutFolder.Text = ""
        lblOutSubject.Text = ""
        lblInternalFolder.Text = ""
        lblInternalSubject.Text = ""
        opIn.Enabled = True
        opInternal.Enabled = True
        opOut.Enabled = True
        ' Adding stays disabled until a card lookup enables it again.
        btAddToExistinCard.Enabled = False
    End Sub

#Region "add to existing card"
    Private Sub btCardID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCardID.Click
        Try
            ' A lookup failure is shown as an error box; the Leave handler below calls
            ' fnLocateCard without this guard.
            fnLocateCard(txtCardID.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub txtCardID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCardID.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                fnLocateCard(txtCardID.Text)
                btAddToExistinCard.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub opOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opOut.CheckedChanged
        ' Each option passes its own subject and folder labels, so the three handlers share one
        ' routine.
        fnOpStatus(opOut, lblOutSubject, lblOutFolder)
    End Sub
    Private Sub opIn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opIn.CheckedChanged
        fnOpStatus(opIn, lblInSubject, lblInFolder)
    End Sub
    Private Sub opInternal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opInternal.CheckedChanged
        fnOpStatus(opInternal, lblInternalSubject, lblInternalFolder)
    End Sub
    Private Sub btAddToExistinCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddToExistinCard.Click
        ' An empty card number does nothing, not even the wait cursor.
        If txtCardID.Text = String.Empty Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Dim intOP As Integer
        ' The checks run in order, so a later checked option would override an earlier one; if
        ' none is checked, intOP stays 0.
        If opIn.Checked = True Then intOP = 1
        If opInternal.Checked = True Then intOP = 4
        If opOut.Checked = True Then intOP = 2
        'add to existing card
        fnAddToExistingCard(txtCardID.Text, intOP)
        Cursor.Current = Cursors.Default
        objOfficeApp = Nothing
        objDoc = Nothing
        Me.Close()
    End Sub
#End Region
    Private Sub txtSubject_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.MouseHover
        ' The tooltip is reset on each hover so it shows the current full text.
        ToolTip.SetToolTip(txtSubject, txtSubject.Text)
    End Sub
    Private Sub txtFolder_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFolder.MouseHover
        ToolTip.SetToolTip(txtFolder, txtFolder.Text)
    End Sub
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click, lstKeywords.DoubleClick
        Dim j, no As Integer
        Dim strKeyword As String
        Try
            ' This is the reverse of btRemove_Click and also runs on a double-click in
            ' lstKeywords.
            For Each strKeyword In lstKeywords.SelectedItems
                no = lstDocKeywords.FindStringExact(strKeyword)
                If no = -1 Then
                    lstDocKeywords.Items.Add(strKeyword)
                End If
            Next
            For j = 1 To lstKeywords.SelectedItems.Count
                ' A selected item is removed only if it now exists in lstDocKeywords; if it is not
                ' found, the same SelectedItem is tested again on the next pass.
                no = lstDocKeywords.FindStringExact(lstKeywords.SelectedItem)
                If no <> -1 Then
                    lstKeywords.Items.Remove(lstKeywords.SelectedItem)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub chkOutDoc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOutDoc.CheckedChanged
        If chkOutDoc.Checked = True Then
            ' Ticking sets MailType 2, enables PanelOut and uses header caption 30; unticking
            ' restores 4 and caption 32.
            MailType = 2
            PanelOut.Enabled = True
            frMain.lblHeader.Text = arCaptions(30)
        Else
            MailType = 4
            PanelOut.Enabled = False
            frMain.lblHeader.Text = arCaptions(32)
        End If
        ' In both cases frMain's document library is reset to the default for the new MailType.
        frMain.cmbDocLib.Text = fnDefaultDocLib(MailType)
    End Sub
    Private Sub chkAddToTask_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAddToTask.CheckedChanged
        ' The task date follows the checkbox directly.
        dtTaskDate.Enabled = chkAddToTask.Checked
    End Sub
    Private Sub txtSearchKeyword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchKeyword.TextChanged
        ' intSearchIndex restarts at 0 on every edit. Typing searches with mode 1, while the
        ' search button uses mode 3.
        intSearchIndex = 0
        If txtSearchKeyword.Text = String.Empty Then
            ' Clearing the text hands off to the clear button, which also hides the button and
            ' drops the selection.
            btDeleteSearchKeywords.PerformClick()
        Else
            subSearchListbox(txtSearchKeyword.Text, lstKeywords, 1, False, Nothing)
            btDeleteSearchKeywords.Visible = True
        End If
    End Sub
    Private Sub txtCardID_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCardID.Leave
        fnLocateCard(txtCardID.Text)
        btAddToExistinCard.Focus()
    End Sub
    Private Sub btDeleteSearchKeywords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteSearchKeywords.Click
        ' If the text was not empty, this assignment fires TextChanged, which clicks this button
        ' once more; there the text is already empty, so no further event fires.
        txtSearchKeyword.Text = ""
        btDeleteSearchKeywords.Visible = False
        lstKeywords.SelectedItems.Clear()
    End Sub
    Private Sub btSearchKeywords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchKeywords.Click
        ' The old selection is dropped first, so only the new search's matches are selected.
        lstKeywords.SelectedItems.Clear()
        subSearchListbox(txtSearchKeyword.Text, lstKeywords, 3, False, Nothing)
    End Sub
End Class
