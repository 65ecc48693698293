' Drives the folder search form: the type radio buttons, the grid, the context menu, the folder
' tree and the date pickers all act on one shared objDataView, either through its RowFilter or by
' rebuilding it, and then refresh the keyword combo, the record count label and the buttons. The
' right-click handler stores the clicked cell's column name, quoted value and header text in
' txtSelectedCellName, txtSelectedCellValue and txtSelectedCellHeaderText. The context menu items
' read those fields later, so that handler must run before any menu item. Grid selection picks a
' card form by the type code in column 7 (1 in, 2 out, 4 internal) and fills it by the id in
' column 0. bolFilter records whether a context-menu filter is in force, and each handler passes
' it to fnCreateRecordCountLabel.
Imports Microsoft.Office.Interop

Partial Public Class frFoldersSearch
    Inherits System.Windows.Forms.Form


#Region "Search and open card"

    ''' <summary>
    ''' Handles all four type buttons. Switching from one button to another raises CheckedChanged on
    ''' both, so the body runs twice per switch. Each run clears the addressee and care-of text and
    ''' resets bolFilter, because the type filter replaces any context-menu filter.
    ''' </summary>
    Private Sub rbAll_CheckedChanged(sender As Object, e As EventArgs) Handles rbIn.CheckedChanged, rbAll.CheckedChanged, rbInternal.CheckedChanged, rbOut.CheckedChanged

        Try
            Me.SuspendLayout()
            txtAddressee.Text = ""
            cmbCareOf.Text = ""
            bolFilter = False
            ' The checked button is painted red and the others blue, so the active type stays
            ' visible.
            For Each r In gbDocType.Controls.OfType(Of RadioButton)()
                If r.Checked = True Then
                    r.ForeColor = dpColorRed
                Else
                    r.ForeColor = dpColorBlue
                End If
            Next
            'If tree (or other) is selected

            If Not IsNothing(tvFolders.SelectedNode) Then
                fnButtonStatus()

                ' The codes passed to fnCreateKeywordsCombo match the type codes in grid column 7,
                ' with "%" used when every type is wanted. Only the Out type enables the addressee
                ' box, and only the In type enables care-of.
                If rbAll.Checked Then
                    fnCreateKeywordsCombo("%")
                    txtAddressee.Enabled = False
                    cmbCareOf.Enabled = False
                    lblAddressee.Enabled = False
                    lblCareOf.Enabled = False
                End If

                If rbIn.Checked Then
                    fnCreateKeywordsCombo("1")
                    txtAddressee.Enabled = False
                    cmbCareOf.Enabled = True
                    lblAddressee.Enabled = False
                    lblCareOf.Enabled = True
                End If

                If rbOut.Checked Then
                    fnCreateKeywordsCombo("2")
                    txtAddressee.Enabled = True
                    cmbCareOf.Enabled = False
                    lblAddressee.Enabled = True
                    lblCareOf.Enabled = False
                End If

                If rbInternal.Checked Then
                    fnCreateKeywordsCombo("4")
                    txtAddressee.Enabled = False
                    cmbCareOf.Enabled = False
                    lblAddressee.Enabled = False
                    lblCareOf.Enabled = False

                End If
            Else
                'if tree (or other) not selected


                If rbAll.Checked Then

                    ' With no folder selected, the same enabling rules apply, but the keyword
                    ' combo is not rebuilt.
                    txtAddressee.Enabled = False
                    cmbCareOf.Enabled = False
                    lblAddressee.Enabled = False
                    lblCareOf.Enabled = False
                End If

                If rbIn.Checked Then
                    txtAddressee.Enabled = False
                    cmbCareOf.Enabled = True
                    lblAddressee.Enabled = False
                    lblCareOf.Enabled = True
                End If

                If rbOut.Checked Then
                    txtAddressee.Enabled = True
                    cmbCareOf.Enabled = False
                    lblAddressee.Enabled = True
                    lblCareOf.Enabled = False
                End If

                If rbInternal.Checked Then
                    txtAddressee.Enabled = False
                    cmbCareOf.Enabled = False
                    lblAddressee.Enabled = False
                    lblCareOf.Enabled = False
                End If
            End If
            ' The same criteria string is used as the grid's RowFilter and passed to
            ' subPopulateCareOf, so the care-of list is built from the same criteria string as the
            ' grid's filter.
            Dim str As String = fnSearchCriteria(0)

            objDataView.RowFilter = str

            subPopulateCareOf(str)

            ' bolFilter was reset above, so the count label is drawn as unfiltered by a
            ' context-menu selection.
            fnCreateRecordCountLabel(bolFilter)
            fnButtonStatus()
            fnRowBackColor()
            Me.ResumeLayout()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Runs on the button and on a grid double-click. It opens the card from the row of the first
    ''' selected cell. Selecting that row first makes SelectedRows(0) the same row even when only a
    ''' cell was selected.
    ''' </summary>
    Private Sub btOpenCard_Click(sender As Object, e As EventArgs) Handles dgView.DoubleClick, btOpenCard.Click

        Try
            ' Only an empty grid is guarded. If rows exist but no cell is selected,
            ' SelectedCells(0) throws and the Catch reports it.
            If dgView.Rows.Count = 0 Then Exit Sub
            Dim rowIndex = dgView.SelectedCells(0).RowIndex
            dgView.Rows(rowIndex).Selected = True
            Dim idCard As Integer = dgView.SelectedRows(0).Cells(0).Value
            Dim idCardType As Integer = dgView.SelectedRows(0).Cells(7).Value

            ' An open instance of the target form is closed first so subStartForm starts it fresh.
            ' A type code other than 1, 2 or 4 opens no form but still reaches the three calls
            ' below.
            Select Case idCardType
                Case 1 'letter in
                    With frInLetter
                        If fnIsFormOpen(.Name) Then .Close()
                    End With
                    subStartForm(frInLetter, Me, False)
                    With frInLetter
                        .BringToFront()
                        .txtID.Text = idCard
                    End With
                Case 2 'letter out
                    With frOutletter
                        If fnIsFormOpen(.Name) Then .Close()
                    End With
                    subStartForm(frOutletter, Me, False)
                    With frOutletter
                        .BringToFront()
                        .txtID.Text = idCard
                    End With
                Case 4 'AP
                    With frInternalDoc
                        If fnIsFormOpen(.Name) Then .Close()
                    End With
                    subStartForm(frInternalDoc, Me, False)
                    With frInternalDoc
                        .BringToFront()
                        .txtID.Text = idCard
                    End With
            End Select
            ' Order matters: the card is filled first, then its buttons are set from the integrity
            ' check for this type, then the permission panel is built for the same id.
            fnPopulateCard(idCard, idCardType)
            subButtons(idCardType, fnCheckIntegrity(idCardType))
            subPermissionPanel(idCard, idCardType, "")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Runs on every move to a row. Unlike btOpenCard, it only refreshes card forms that are
    ''' already open and never opens one. With On Error Resume Next, a failing statement is skipped
    ''' and the rest of the handler still runs.
    ''' </summary>
    Private Sub dgView_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgView.RowEnter
        On Error Resume Next
        If dgView.SelectedCells.Count = 0 Then Exit Sub

        Dim rowIndex = e.RowIndex
        dgView.Rows(rowIndex).Selected = True
        frMore.Dispose()

        ' A row with no id hides every open card form, so no stale card stays on screen.
        If IsNothing(dgView.Rows(rowIndex).Cells(0).Value) Then
            If fnIsFormOpen("frInLetter") Then
                frInLetter.Visible = False
            End If

            If fnIsFormOpen("frInternalDoc") Then
                frInternalDoc.Visible = False
            End If

            If fnIsFormOpen("frTALVENOR") Then
                frTALVENOR.Visible = False
            End If

            If fnIsFormOpen("froutletter") Then
                frOutletter.Visible = False
            End If
            Exit Sub
        End If

        Dim idCard As Integer = dgView.Rows(rowIndex).Cells(0).Value
        Dim idCardType As Integer = dgView.Rows(rowIndex).Cells(7).Value

        fnCreateRecordCountLabel(bolFilter)

        frMore.Hide()
        Me.SuspendLayout()
        ' Each case hides the other card forms and, if the matching form is open, refills it with
        ' the same three calls used in btOpenCard.
        Select Case idCardType
            Case 1 'letter in
                frOutletter.Visible = False
                frInternalDoc.Visible = False
                frTALVENOR.Visible = False

                If fnIsFormOpen("frInLetter") Then
                    frInLetter.Visible = True
                    frInLetter.txtID.Text = idCard
                    fnPopulateCard(idCard, idCardType)
                    subButtons(idCardType, fnCheckIntegrity(idCardType))
                    subPermissionPanel(idCard, idCardType, "")
                End If

            Case 2 'letter out
                frInLetter.Visible = False
                frInternalDoc.Visible = False
                frTALVENOR.Visible = False
                If fnIsFormOpen("frOutLetter") Then
                    frOutletter.Visible = True
                    frOutletter.txtID.Text = idCard
                    fnPopulateCard(idCard, idCardType)
                    subButtons(idCardType, fnCheckIntegrity(idCardType))
                    subPermissionPanel(idCard, idCardType, "")
                End If

            Case 4 'AP
                frInLetter.Visible = False
                frOutletter.Visible = False
                If fnIsFormOpen("frInternalDoc") Then
                    frInternalDoc.Visible = True
                    frInternalDoc.txtID.Text = idCard
                    fnPopulateCard(idCard, idCardType)
                    subButtons(idCardType, fnCheckIntegrity(idCardType))
                    subPermissionPanel(idCard, idCardType, "")

                    ' frTALVENOR is not hidden for type 4; if it is open it is shown again next to
                    ' the internal document.
                    If fnIsFormOpen("frTALVENOR") Then frTALVENOR.Visible = True

                End If

        End Select
        Me.ResumeLayout()
        dgView.Focus()

    End Sub

    ''' <summary>
    ''' Builds one Outlook mail for all selected rows and displays it without sending. If anything
    ''' throws, no mail is shown and only the cursor is restored.
    ''' </summary>
    Private Sub btSendTo_Click(sender As Object, e As EventArgs) Handles btSendTo.Click

        Dim idCard As Integer
        Dim idCardType As Integer

        Dim strLetterSubject As String
        Dim originalFile As String
        Dim newFile As String
        Dim tmp As String
        Dim tmpFileName As String

        Try

            Call fnLoadOutlook()
            Dim omail As Outlook.MailItem 'initialize outlook
            omail = oOutlook.CreateItem(Outlook.OlItemType.olMailItem)

            Dim Crlf As String
            Crlf = Chr(13) & Chr(10)

            Dim drCurrent As DataGridViewRow
            Dim fileClass As DocVersion
            Dim tmpStr As String
            Me.Cursor = Cursors.WaitCursor
            For Each drCurrent In dgView.SelectedRows
                idCard = drCurrent.Cells(0).Value
                idCardType = drCurrent.Cells(7).Value
                strLetterSubject = drCurrent.Cells(3).Value

                tmpStr = drCurrent.Cells(6).Value
                ' With one selected row the subject is that row's column 3 text. With several rows
                ' it is the selected folder's text, set again on each pass.
                If dgView.SelectedRows.Count = 1 Then
                    omail.Subject = strLetterSubject
                Else
                    omail.Subject = tvFolders.SelectedNode.Text
                End If



                ' Fills objDocVersionsCollection for this row from the column 6 value, and the
                ' inner loop then attaches every file it holds.
                fnCreateLinkedDocsCollection(tmpStr, idCard, idCardType, strLetterSubject)

                For Each fileClass In objDocVersionsCollection
                    originalFile = objDocVersionsCollection(fileClass.FileName).FullPath
                    tmp = objDocVersionsCollection(fileClass.FileName).Subject
                    ' The attachment name comes from the version's Subject rather than the stored
                    ' file name. For example, if fnCheckNewName returns "Contract" for a .pdf
                    ' original, the attachment becomes Temp\Contract.pdf.
                    tmp = fnCheckNewName(tmp)

                    Dim FileAttachName As String = tmp
                    tmpFileName = My.Computer.FileSystem.SpecialDirectories.Temp
                    newFile = IO.Path.Combine(tmpFileName, FileAttachName & IO.Path.GetExtension(originalFile))
                    ' The copy is made only so the attachment carries that name. Overwrite is on,
                    ' so an earlier temp file with the same name is replaced, and the copy is
                    ' deleted right after it is attached.
                    IO.File.Copy(originalFile, newFile, True)
                    Dim strIn As String = newFile
                    omail.Attachments.Add(strIn, , , )
                    Kill(newFile)

                Next

            Next
            Me.Cursor = Cursors.Default


            omail.Display()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Moving needs at least one grid row. The second argument differs from the card forms, which
    ''' pass False.
    ''' </summary>
    Private Sub btMove_Click(sender As Object, e As EventArgs) Handles btMove.Click
        If dgView.Rows.Count = 0 Then Exit Sub
        subStartForm(frMoveFiles, Me, True)
    End Sub

    ''' <summary>
    ''' Focus entering a grid with no selected row hides the open card forms, since there is no card
    ''' to show.
    ''' </summary>
    Private Sub dgView_Enter(sender As Object, e As EventArgs) Handles dgView.Enter
        If dgView.SelectedRows.Count = 0 Then
            If fnIsFormOpen("frInLetter") Then
                frInLetter.Visible = False
            End If

            If fnIsFormOpen("frInternalDoc") Then
                frInternalDoc.Visible = False
            End If

            If fnIsFormOpen("frOutletter") Then
                frOutletter.Visible = False
            End If

        End If
    End Sub

#End Region

    Private Sub btFavorites_Click(sender As Object, e As EventArgs) Handles btFavorites.Click
        subStartForm(frFavoriteFolders, Me, False)
    End Sub

    ''' <summary>
    ''' Every node click passes the node's FullPath, its ancestors' texts joined by the tree's
    ''' separator (for example "Contracts\Archive"), to subAddToFavorites.
    ''' </summary>
    Private Sub tvFolders_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles tvFolders.NodeMouseClick
        Dim path As String = e.Node.FullPath
        subAddToFavorites(path, "")
    End Sub

    ''' <summary>
    ''' vbCr is the KeyChar for Enter, so pressing Enter in the subject or writer box runs the
    ''' search.
    ''' </summary>
    Private Sub txtWriter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSubject.KeyPress, txtWriter.KeyPress
        If e.KeyChar = vbCr Then
            btSearch.PerformClick()
        End If
    End Sub

    Private Sub cmbCareOf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCareOf.SelectedIndexChanged
        btSearch.PerformClick()
    End Sub

    Private Sub btExport_Click(sender As Object, e As EventArgs) Handles btExport.Click
        subStartForm(frExport, Me, True)
    End Sub

    ''' <summary>
    ''' ActiveCard is set to 7 before the keyword selector opens.
    ''' </summary>
    Private Sub btKeywords_Click(sender As Object, e As EventArgs) Handles btKeywords.Click
        ActiveCard = 7
        subStartForm(frKeywordsSelect, Me, True)

    End Sub

    Private Sub subAutoSizeRows()
        ' GetSetting returns the default 0 when nothing is stored. Only -1, the value VB writes
        ' for True, turns row auto-size on; any other value leaves the current mode as it is.
        If GetSetting("cyrania14", "defaults", "RowAutoSize", 0) = -1 Then
            dgView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
        End If
    End Sub

    Private Sub cmbKeyword_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbKeyword.SelectedIndexChanged

        ' A keyword already in the list is ignored and does not trigger a new search.
        If lbKeywords.Items.Contains(cmbKeyword.Text) Then
        Else
            lbKeywords.Items.Add(cmbKeyword.Text)
            btSearch.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' With one item, the list is cleared whether or not it is selected. If nothing is selected,
    ''' SelectedItem.ToString fails and On Error Resume Next skips it, so the search still runs.
    ''' </summary>
    Private Sub lbKeywords_DoubleClick(sender As Object, e As EventArgs) Handles lbKeywords.DoubleClick
        On Error Resume Next
        If lbKeywords.Items.Count = 1 Then
            lbKeywords.Items.Clear()
        Else
            lbKeywords.Items.Remove(lbKeywords.SelectedItem.ToString)
        End If
        btSearch.PerformClick()

    End Sub

    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        ' Each click creates a new help window, and HelpForm is set before Show so the help form
        ' can tell which screen called it.
        Dim frm As New frHelp
        frm.Owner = Me
        HelpForm = Me.Name
        frm.Show()
    End Sub

    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Cursor = Cursors.Default
    End Sub


    Private Sub btExportToExcel_Click(sender As Object, e As EventArgs) Handles btExportToExcel.Click
        subExportToExcel()
    End Sub

#Region "CONTEXT MENUES"


    ''' <summary>
    ''' Acts on a right-click over a data cell. Left clicks, header clicks (index -1) and an empty
    ''' grid exit early, while other mouse buttons pass through. The search boxes are cleared and
    ''' rbAll is checked; if rbAll was not already checked, its handler reapplies the criteria
    ''' filter.
    ''' </summary>
    Private Sub dgView_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgView.CellMouseClick
        ' If the mouse button is the right mouse button
        Try
            If dgView.Rows.Count = 0 Or e.Button = MouseButtons.Left Or e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
            txtAddressee.Text = String.Empty
            txtSubject.Text = String.Empty
            txtWriter.Text = String.Empty
            cmbCareOf.Text = String.Empty
            rbAll.Checked = True
            txtSelectedCellName = dgView.Rows(e.RowIndex).Cells(e.ColumnIndex).OwningColumn.Name


            ' A date cell cannot be searched by text, and an id cell cannot be filtered by
            ' selection, so those menu items are disabled for those columns.
            If txtSelectedCellName = "[letter date]" Then
                tsFind.Enabled = False
            Else
                tsFind.Enabled = True
            End If
            If txtSelectedCellName = "id" Then
                tsExcludingSelection.Enabled = False
                tsBySelection.Enabled = False
            Else
                tsExcludingSelection.Enabled = True
                tsBySelection.Enabled = True
            End If


            ' The subfolder option is disabled when the root node is selected.
            If tvFolders.SelectedNode Is tvFolders.Nodes(0) Then
                chkShowSubfolders.Enabled = False
            Else
                chkShowSubfolders.Enabled = True
            End If
            ' The menu is attached only while it is shown; CMS_Closed detaches it again.
            dgView.ContextMenuStrip = CMS

            dgView.ClearSelection()
            dgView.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = True
            dgView.ContextMenuStrip.Show(Cursor.Position.X, Cursor.Position.Y)

            ' ContextMenuStrip.Show does not block, so these fields are set before any menu item
            ' can run. Single quotes are doubled so the value can sit inside a quoted RowFilter
            ' literal: O'Brien becomes O''Brien. An empty cell makes Value.ToString throw, and the
            ' Catch reports it.
            txtSelectedCellValue = Replace(dgView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString(), "'", "''")
            txtSelectedCellHeaderText = dgView.Rows(e.RowIndex).Cells(e.ColumnIndex).OwningColumn.HeaderText

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub


    Private Sub CMS_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs) Handles CMS.Closed
        dgView.ContextMenuStrip = Nothing

    End Sub

    ''' <summary>
    ''' Clears the filter completely, including the one applied by the type buttons.
    ''' </summary>
    Private Sub tsRemove_Click(sender As Object, e As EventArgs) Handles tsRemove.Click
        objDataView.RowFilter = String.Empty
        bolFilter = False
        fnCreateRecordCountLabel(bolFilter)
    End Sub

    ''' <summary>
    ''' The column name is used as written in the filter. "[letter date]" already carries the
    ''' brackets its space requires. Dates use the #yyyy-MM-dd# literal form.
    ''' </summary>
    Private Sub tsBySelection_Click(sender As Object, e As EventArgs) Handles tsBySelection.Click

        Dim rowFilter As String
        Try


            Select Case txtSelectedCellName
                Case "[letter date]"
                    rowFilter = txtSelectedCellName & "= #" & Format(DateValue(txtSelectedCellValue), "yyyy-MM-dd") & "#"
                Case Else
                    ' LIKE without added wildcards matches the whole value. For example, subject
                    ' "Offer" gives "subject LIKE 'Offer'", though any % or * inside the value
                    ' still acts as a wildcard.
                    rowFilter = txtSelectedCellName & " LIKE '" & txtSelectedCellValue & "'"
            End Select
            objDataView.RowFilter = rowFilter

            bolFilter = True
            fnCreateRecordCountLabel(bolFilter)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Mirror of tsBySelection: the same expression built with &lt;&gt; for dates and NOT LIKE for
    ''' the others.
    ''' </summary>
    Private Sub tsExcludingSelection_Click(sender As Object, e As EventArgs) Handles tsExcludingSelection.Click

        Dim rowFilter As String

        Try

            Select Case txtSelectedCellName
                Case "[letter date]"
                    rowFilter = txtSelectedCellName & "<> #" & Format(DateValue(txtSelectedCellValue), "yyyy-MM-dd") & "#"
                Case Else
                    rowFilter = txtSelectedCellName & " NOT LIKE '" & txtSelectedCellValue & "'"
            End Select
            objDataView.RowFilter = rowFilter
            bolFilter = True
            fnCreateRecordCountLabel(bolFilter)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub


    Private Sub tsFind_Click(sender As Object, e As EventArgs) Handles tsFind.Click

        Dim str As String

        Dim txtSearch As String

        Dim rowFilter As String = String.Empty
        txtSearch = txtSelectedCellName

        Try
            ' Switches rbPart on before any search is built.
            rbPart.Checked = True

            Select Case txtSearch
                Case "[letter date]"
                    MessageBox.Show("Use the Calendar for this search", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' rowFilter stays empty here and is still assigned below, so choosing Find on
                    ' a date column removes any current filter.
                    bolFilter = False
                Case "id"
                    Dim input = InputBox("Search in " & txtSelectedCellHeaderText, "CyraNia")
                    ' Cancelling the InputBox returns an empty string, so both cancel and
                    ' non-numeric input leave the filter unchanged. For example, "42" gives "id =
                    ' 42".
                    If input = String.Empty Or Not IsNumeric(input) Then Exit Sub
                    rowFilter = txtSearch & " = " & input
                    bolFilter = True
                Case Else

                    Dim input = InputBox("Search in " & txtSelectedCellHeaderText, "CyraNia")
                    input = Replace(input, "'", "''")
                    ' Spaces around % and | are trimmed first, so "tax % bill" behaves like
                    ' "tax%bill".
                    input = Replace(input, " %", "%")
                    input = Replace(input, "% ", "%")
                    input = Replace(input, " |", "|")
                    input = Replace(input, "| ", "|")
                    ' % is turned into AND and | into OR, each term wrapped in %…%. For example,
                    ' "tax%bill|rent" on column subject becomes: subject LIKE '%tax%' AND subject
                    ' LIKE '%bill%' OR subject LIKE '%rent%'.
                    str = "%' AND " & txtSearch & " LIKE '%"
                    input = Replace(input, "%", str)

                    str = "%' OR " & txtSearch & " LIKE '%"
                    input = Replace(input, "|", str)

                    rowFilter = txtSearch & " LIKE '%" & input & "%'"
                    bolFilter = True
            End Select

            objDataView.RowFilter = rowFilter

            fnCreateRecordCountLabel(bolFilter)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the tree with the now empty search text after clearing the grid, so the full folder
    ''' tree returns.
    ''' </summary>
    Private Sub btClearSearch_Click(sender As Object, e As EventArgs) Handles btClearSearch.Click

        txtSearchFolder.Text = String.Empty
        txtSearchFolder.Select()
        fnClearGridView()
        fnCreateTree(tvFolders, cmbCabinets.Text, chkLocks.Checked, True, 2, txtSearchFolder.Text)

    End Sub


    Private Sub subSearchFolder()
        tvFolders.SuspendLayout()
        ' Old highlights are cleared before FindByText marks the matches, and the search text is
        ' lowercased before it is passed.
        ClearBackColor(tvFolders.Nodes)
        If txtSearchFolder.Text <> String.Empty Then
            FindByText(txtSearchFolder.Text.ToLower, tvFolders.Nodes)
            btClearSearch.Visible = True
        Else
            btClearSearch.Visible = True
        End If
        tvFolders.ResumeLayout()
    End Sub

    Private Sub txtSearchFolder_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSearchFolder.KeyPress
        If e.KeyChar = vbCr Then
            btSearchFolder.PerformClick()
        End If
    End Sub

    Private Sub btCreateExcelReport_Click(sender As Object, e As EventArgs) Handles btCreateExcelReport.Click
        subExportSearchFolders()
    End Sub

    ''' <summary>
    ''' Pressing Enter in either date picker, or leaving it, rebuilds the data view unfiltered and
    ''' resets the keyword combo to all types.
    ''' </summary>
    Private Sub DateTimeFrom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimeFrom.KeyPress
        If e.KeyChar = vbCr Then
            bolFilter = False
            fnCreateDataView(False, False)
            fnCreateKeywordsCombo("%")
            fnButtonStatus()
        End If
    End Sub

    Private Sub DateTimeFrom_Leave(sender As Object, e As EventArgs) Handles DateTimeFrom.Leave

        bolFilter = False
        fnCreateDataView(False, False)
        fnCreateKeywordsCombo("%")
        fnButtonStatus()

    End Sub

    Private Sub DateTimeTo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimeTo.KeyPress
        If e.KeyChar = vbCr Then
            bolFilter = False
            fnCreateDataView(False, False)
            fnCreateKeywordsCombo("%")
            fnButtonStatus()
        End If
    End Sub

    Private Sub DateTimeTo_Leave(sender As Object, e As EventArgs) Handles DateTimeTo.Leave
        bolFilter = False
        fnCreateDataView(False, False)
        fnCreateKeywordsCombo("%")
        fnButtonStatus()

    End Sub

    Private Sub chkShowSubfolders_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowSubfolders.CheckedChanged

        Try
            ' Checking rbAll first resets the type filter; if rbAll was not already checked, its
            ' own handler runs too. If no folder is selected, objNode is Nothing and the Catch
            ' reports the error.
            rbAll.Checked = True
            ClearBackColor(tvFolders.Nodes)

            If chkShowSubfolders.Checked = True Then

                Dim objNode = tvFolders.SelectedNode
                tvFolders.SuspendLayout()
                ' The second argument is True only when subfolders are shown. The selected node is
                ' then expanded and its children highlighted so the included folders can be seen.
                fnCreateDataView(False, True)
                fnCreateKeywordsCombo("%")
                objNode.ExpandAll()
                ColorBackColor(objNode.Nodes)

                dgView.ResumeLayout()
                tvFolders.ResumeLayout()
                objNode.EnsureVisible()

            Else
                fnCreateDataView(False, False)
                fnCreateKeywordsCombo("%")
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub btSearchFolder_Click(sender As Object, e As EventArgs) Handles btSearchFolder.Click


        tvFolders.SuspendLayout()
        Cursor = Cursors.WaitCursor
        fnClearGridView()
        ' The tree is rebuilt with the search text before the matching and hiding steps.
        ' fnHideNodes starts from the root node.
        fnCreateTree(tvFolders, cmbCabinets.Text, chkLocks.Checked, True, 2, txtSearchFolder.Text)

        If txtSearchFolder.Text <> "" Then
            subSearchFolder()
            fnHideNodes(tvFolders.Nodes(0))


            ClearBackColor(tvFolders.Nodes)
        End If
        Cursor = Cursors.Default
        tvFolders.ResumeLayout()
    End Sub


    ''' <summary>
    ''' Saves the widths of columns 0, 1, 2, 4 and 5 under their index in the "ColumnWidth" section,
    ''' skipping column 3. This handler has no Try, so the grid needs at least six columns.
    ''' </summary>
    Private Sub dgView_Leave(sender As Object, e As EventArgs) Handles dgView.Leave
        Dim I As Integer

        For I = 0 To 5
            If I <> 3 Then
                SaveSetting("cyrania14", "ColumnWidth", I, dgView.Columns(I).Width)
            End If
        Next I
    End Sub
End Class
