' Drives a folder search form. Picking a node in the folder tree labels it, rebuilds the shared
' data view and refreshes the buttons. The search button turns the subject, writer, care-of,
' addressee, document-type and keyword inputs into a DataView row filter. fnSearchCriteria builds
' that filter; when an addressee is given it calls fnFilterAddressees, which queries the database
' and returns an id list to append to the filter. Other handlers read grid cells by position and
' sort by column name, so the column order, DataPropertyName values and sort strings must change
' together. Paging, resize and closing handlers keep the page number, layout and registry defaults
' in step.
Imports System.Data.SqlClient
Partial Public Class frFoldersSearch
    Inherits System.Windows.Forms.Form


    Public Function fnInitializeDataGrid()
        ' Any failing step is skipped and the rest still runs, so a bad caption index or registry
        ' value leaves that one property at its default.
        On Error Resume Next
        ' Both rows and columns are cleared first, so calling this again rebuilds the grid from
        ' scratch rather than adding duplicate columns.
        dgView.Rows.Clear()
        dgView.Columns.Clear()
        Dim ColumnComments As DataGridViewTextBoxColumn
        Dim ColumnCodeType As DataGridViewTextBoxColumn
        Dim ColumnLibCode As DataGridViewTextBoxColumn
        Dim ColumnDocClassification As DataGridViewTextBoxColumn
        Dim ColumnReference As DataGridViewTextBoxColumn
        Dim ColumnWriter As DataGridViewTextBoxColumn
        Dim ColumnSubject As DataGridViewTextBoxColumn
        Dim ColumnLetterDate As DataGridViewTextBoxColumn
        Dim ColumnID As DataGridViewTextBoxColumn

        With Me.dgView
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoGenerateColumns = False
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.BackColor = Color.LightBlue

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToResizeColumns = True
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .RowHeadersVisible = False
            subAutoSizeRows()
            ColumnID = New DataGridViewTextBoxColumn
            ' Columns are inserted at fixed positions 0 to 8. btOpenDoc reads cells 0, 3, 6 and 7
            ' by index, so this order is part of the contract.
            .Columns.Insert(0, ColumnID)

            ' Programmatic sort mode stops header clicks from sorting by themselves.
            ' dgView_ColumnHeaderMouseClick does that sorting through objDataView.Sort.
            .Columns.Item(0).SortMode = DataGridViewColumnSortMode.Programmatic
            ColumnLetterDate = New DataGridViewTextBoxColumn
            .Columns.Insert(1, ColumnLetterDate)

            .Columns.Item(1).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns.Item(1).DefaultCellStyle.Format = "d"
            ColumnWriter = New DataGridViewTextBoxColumn
            .Columns.Insert(2, ColumnWriter)

            .Columns.Item(2).SortMode = DataGridViewColumnSortMode.Programmatic
            ColumnSubject = New DataGridViewTextBoxColumn
            .Columns.Insert(3, ColumnSubject)

            .Columns.Item(3).SortMode = DataGridViewColumnSortMode.Programmatic
            ColumnReference = New DataGridViewTextBoxColumn
            .Columns.Insert(4, ColumnReference)

            .Columns.Item(4).SortMode = DataGridViewColumnSortMode.Programmatic
            ColumnDocClassification = New DataGridViewTextBoxColumn
            .Columns.Insert(5, ColumnDocClassification)

            .Columns.Item(5).SortMode = DataGridViewColumnSortMode.Programmatic
            ColumnLibCode = New DataGridViewTextBoxColumn
            .Columns.Insert(6, ColumnLibCode)

            ColumnCodeType = New DataGridViewTextBoxColumn
            .Columns.Insert(7, ColumnCodeType)

            ColumnComments = New DataGridViewTextBoxColumn
            .Columns.Insert(8, ColumnComments)

            ' DataPropertyName binds each column to a field of the bound data. The spaced name
            ' "letter date" must match that field exactly.
            .Columns.Item(0).DataPropertyName = "id"
            .Columns.Item(1).DataPropertyName = "letter date"
            .Columns.Item(2).DataPropertyName = "writer"
            .Columns.Item(3).DataPropertyName = "subject"
            .Columns.Item(4).DataPropertyName = "reference"
            .Columns.Item(5).DataPropertyName = "Classification"
            .Columns.Item(6).DataPropertyName = "LibCode"
            .Columns.Item(7).DataPropertyName = "CodeType"
            .Columns.Item(8).DataPropertyName = "CareOf"

            .Columns.Item(0).HeaderText = arCaptions(198)
            .Columns.Item(0).Name = "id"
            .Columns.Item(0).MinimumWidth = 50

            .Columns.Item(1).HeaderText = arCaptions(149)
            ' The brackets are kept in the Name because the sort handler joins SortedColumn.Name
            ' straight into a DataView sort string, where a name with a space needs brackets.
            .Columns.Item(1).Name = "[letter date]"
            .Columns.Item(1).MinimumWidth = 70
            .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns.Item(2).HeaderText = arCaptions(139)
            .Columns.Item(2).Name = "Writer"
            .Columns.Item(2).MinimumWidth = 90

            .Columns.Item(3).HeaderText = arCaptions(148)
            .Columns.Item(3).Name = "Subject"
            .Columns.Item(3).MinimumWidth = 300

            .Columns.Item(4).HeaderText = arCaptions(141)
            .Columns.Item(4).Name = "Reference"
            .Columns.Item(4).MinimumWidth = 150

            .Columns.Item(5).HeaderText = arCaptions(63)
            .Columns.Item(5).Name = "Classification"
            .Columns.Item(5).MinimumWidth = 80

            ' Columns 6 to 8 are hidden but still hold their bound values, which btOpenDoc passes
            ' on when a document is opened.
            .Columns.Item(6).HeaderText = "LibCode"
            .Columns.Item(6).Visible = False
            .Columns.Item(6).Width = 10

            .Columns.Item(7).Visible = False
            .Columns.Item(7).Name = "CodeType"

            .Columns.Item(8).Visible = False
            .Columns.Item(8).Name = "CareOf"

            ' Widths are read from the registry, keyed by column index, with a fallback default.
            ' Column 3 has no saved width, so under Fill mode it takes the remaining space,
            ' bounded below by its 300 minimum.
            .Columns.Item(0).Width = GetSetting("cyrania14", "ColumnWidth", 0, 60)
            .Columns.Item(1).Width = GetSetting("cyrania14", "ColumnWidth", 1, 65)
            .Columns.Item(2).Width = GetSetting("cyrania14", "ColumnWidth", 2, 120)
            .Columns.Item(4).Width = GetSetting("cyrania14", "ColumnWidth", 4, 200)
            .Columns.Item(5).Width = GetSetting("cyrania14", "ColumnWidth", 5, 120)

            Dim Col7, Col8 As DataGridViewColumn
            Col7 = .Columns.Item(7)
            Col8 = .Columns.Item(8)

            Col7.Width = 0
            Col8.Width = 0
        End With
        fnButtonStatus()

    End Function

    Private Sub tvFolders_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolders.AfterSelect
        Dim intChildNumber As Integer
        Dim strFolderFullPath As String
        Dim strFolderDescription As String
        Dim strCabinetDescription As String

        Try

            ' FullPath joins the node texts from the root with the tree's path separator. That
            ' path is the key into both the folder and cabinet collections.
            strFolderFullPath = tvFolders.SelectedNode.FullPath
            strFolderDescription = objFolderCollection.FullPath(strFolderFullPath).FolderDescription
            dgView.SuspendLayout()
            lblFolderFullPath.Text = ""
            ' A node with no parent is a cabinet, so its cabinet description is shown. For
            ' folders, the description is appended only when it is non-empty and differs from the
            ' path. For example, path "A\B" with description "Invoices" gives "A\B  -  Invoices".
            If IsNothing(tvFolders.SelectedNode.Parent) Then
                strCabinetDescription = objCabinetCollection(strFolderFullPath).CabinetDescription
                lblFolderFullPath.Text = strFolderFullPath & "  -  " & strCabinetDescription
            ElseIf strFolderFullPath = strFolderDescription Or strFolderDescription = "" Then
                lblFolderFullPath.Text = strFolderFullPath
            ElseIf strFolderFullPath <> strFolderDescription Then
                lblFolderFullPath.Text = strFolderFullPath & "  -  " & strFolderDescription
            End If
            dgView.ResumeLayout()
            ' The addressee and care-of inputs are cleared before the view is rebuilt, so a later
            ' search does not carry them over from the previous folder.
            txtAddressee.Text = ""
            cmbCareOf.Text = ""
            fnCreateDataView(False, False)
            fnCreateKeywordsCombo("%")
            fnButtonStatus()
            ' GetNodeCount(True) counts all descendants, not only direct children. Zero therefore
            ' means a leaf folder, for which the subfolder option is disabled.
            intChildNumber = tvFolders.SelectedNode.GetNodeCount(True)
            chkShowSubfolders.Checked = False
            ' The checkbox is unchecked first and re-checked only when the folder has children and
            ' ShowSubFoldersFlag is set. This applies the stored preference on each selection.
            If tvFolders.SelectedNode Is tvFolders.Nodes(0) Or intChildNumber = 0 Then
                chkShowSubfolders.Enabled = False
            ElseIf intChildNumber > 0 Then
                chkShowSubfolders.Enabled = True
                If ShowSubFoldersFlag = True Then
                    chkShowSubfolders.Checked = True
                End If
            End If
            tvFolders.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub btOpenDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpenDoc.Click
        Dim strLetterID As String
        Dim intCodeType As Integer
        Dim strSubject As String
        Dim intRow As Integer

        Me.TopMost = False
        ' An empty grid has no selected cell, so the method returns before SelectedCells(0) is
        ' read.
        If dgView.Rows.Count = 0 Then Exit Sub
        intRow = dgView.SelectedCells(0).RowIndex
        ' Selecting the row that holds the current cell makes SelectedRows(0) that same row for
        ' the reads below.
        dgView.Rows(intRow).Selected = True
        strLetterID = dgView.SelectedRows.Item(0).Cells(0).Value
        Dim strLibCode As String = dgView.SelectedRows.Item(0).Cells(6).Value
        intCodeType = dgView.SelectedRows.Item(0).Cells(7).Value
        strSubject = dgView.SelectedRows.Item(0).Cells(3).Value
        subOpenDoc(Me, strLetterID, strLibCode, intCodeType, strSubject)

    End Sub

    ''' <summary>
    ''' Returns a DataView RowFilter expression. Type 0 adds the care-of, addressee and
    ''' document-type parts. Type 1 stops after subject and writer, which keeps fnFilterAddressees,
    ''' which itself calls this with 1, from recursing.
    ''' </summary>
    Private Function fnSearchCriteria(ByVal Type As Integer) As String
        Dim Criteria As String = ""
        Dim Criteria1, Criteria2, Criteria3 As String
        Dim objSimilarWord As SimilarWord
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Doubling single quotes escapes them inside the quoted literals of the filter. The
            ' same text is also inserted into the SQL in fnFilterAddressees, where the same
            ' escaping applies.
            Criteria1 = Replace(txtSubject.Text, "'", "''")

            If Criteria1 = "" Then
                ' An empty subject gives LIKE '%', which matches every non-null subject, so the
                ' writer and other parts still have a clause to join to.
                Criteria2 = " subject LIKE" & "  " & "'" & "%" & "' "
            ElseIf rbPart.Checked Then
                Criteria1 = "%" & Criteria1 & "%"
                Criteria2 = " subject LIKE '" & Criteria1 & "'"
            ElseIf rbWhole.Checked Then
                ' Whole-word matching uses four patterns: the word between spaces, at the start,
                ' at the end, or the entire subject. For "tax" they are '% tax %', 'tax %', '%
                ' tax' and 'tax'.
                Criteria2 = " subject LIKE '% " & Criteria1 & " %' " & "OR subject LIKE '" & Criteria1 & " %' " & "OR subject LIKE '% " & Criteria1 & "' " & "OR subject LIKE '" & Criteria1 & "'"
            ElseIf rbSimilar.Checked Then
                ' fnCreateSimilarWordsCollection fills objSimilarWordsCollection for this word.
                ' Each entry's c value then adds the same four whole-word patterns, all joined by
                ' OR.
                fnCreateSimilarWordsCollection(Criteria1)
                Criteria2 = " subject LIKE '% " & Criteria1 & " %' " & "OR subject LIKE '" & Criteria1 & " %' " & "OR subject LIKE '% " & Criteria1 & "' " & "OR subject LIKE '" & Criteria1 & "'"

                For Each objSimilarWord In objSimilarWordsCollection
                    Criteria3 = Replace(objSimilarWord.c, "'", "''")
                    Criteria2 = Criteria2 & " OR subject LIKE '% " & Criteria3 & " %' " & "OR subject LIKE '" & Criteria3 & " %' " & "OR subject LIKE '% " & Criteria3 & "' " & "OR subject LIKE '" & Criteria3 & "'"
                Next
            End If
            Criteria3 = Replace(txtWriter.Text, "'", "''")
            If txtWriter.Text <> "" Then
                ' The OR chain is parenthesised before AND is added, so the writer condition
                ' applies to every subject alternative.
                Criteria2 = "(" & Criteria2 & ") AND [writer] LIKE '%" & Criteria3 & "%' "
            End If
            If Type = 0 Then
                Dim strCareOf As String = Replace(cmbCareOf.Text, "'", "''")

                ' When the care-of text is not strAll it is compared with LIKE and no added
                ' wildcards. It therefore matches an exact value unless the user typed % or _
                ' themselves.
                If strCareOf <> strAll Then
                    Criteria2 = Criteria2 & " AND [CareOf] LIKE '" & strCareOf & "' "

                End If
                'Addressee in Out letters
                If txtAddressee.Text <> "" Then
                    ' fnFilterAddressees returns " AND (id=... OR id=...)" or " AND ID=0", which
                    ' is appended after the parenthesised criteria.
                    Criteria2 = "(" & Criteria2 & ")" & fnFilterAddressees()
                End If

                ' The document-type buttons map to CodeType 1, 2 and 4, the same codes saved on
                ' closing. rbAll adds no condition.
                If rbIn.Checked Then
                    Criteria2 = "(" & Criteria2 & ")" & " AND CodeType=1"
                End If
                If rbOut.Checked Then
                    Criteria2 = "(" & Criteria2 & ")" & " AND CodeType=2"
                End If
                If rbInternal.Checked Then
                    Criteria2 = "(" & Criteria2 & ")" & " AND CodeType=4"
                End If
            End If
            Criteria = Criteria2
            Return (Criteria)

        Catch e As Exception
            ' On failure an empty string is returned and the wait cursor is reset. The caller
            ' assigns it as RowFilter, which removes filtering.
            MessageBox.Show(e.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Cursors.Default
            Return ("")
        End Try
    End Function

    Private Function fnFilterAddressees() As String
        Dim strCriteria As String
        Dim strCriteria1, strSQL, strID As String
        Dim objConnection As New SqlConnection(connStr)
        Dim objCommand As SqlCommand
        Dim objDataReader As SqlDataReader
        Dim NumberOfRecords As Integer

        ' Type 1 gives only the subject and writer conditions. They are placed inside the SQL
        ' WHERE clause, so their syntax must be valid both as a DataView filter and as T-SQL.
        strCriteria = fnSearchCriteria(1)
        strCriteria1 = txtAddressee.Text
        ' Rows are limited to CodeType 2 in tbFileContentTemp for the current UserName. The
        ' addressee text and user name are passed as parameters rather than joined into the
        ' string.
        strSQL = "SELECT  addressee.LetterID  FROM addressee INNER JOIN " & _
        " tbFileContentTemp ON addressee.LetterID = tbFileContentTemp.id " & _
         " WHERE(tbFileContentTemp.CodeType = 2 AND addressee.addressee LIKE @Addressee" & _
            " AND  UserID=@UserID AND " & strCriteria & ")"

        strID = ""

        NumberOfRecords = 0
        objCommand = New SqlCommand(strSQL, objConnection)
        ' The addressee is wrapped in % so any row whose addressee contains the typed text
        ' matches.
        objCommand.Parameters.AddWithValue("@Addressee", "%" & strCriteria1 & "%")
        objCommand.Parameters.AddWithValue("@UserID", UserName)
        objConnection.Open()
        ' CloseConnection makes closing the reader also close the connection. The explicit Close
        ' below therefore releases both.
        objDataReader = objCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ' The first id opens with AND and each later one with OR. For letters 5 and 7 this builds
        ' " AND (id=5 OR id=7)", which the caller appends after its parenthesised criteria.
        While objDataReader.Read()
            If NumberOfRecords = 0 Then
                strID = strID & " AND (id=" & objDataReader.Item("letterid").ToString
            Else
                strID = strID & " OR id=" & objDataReader.Item("letterid").ToString
            End If
            NumberOfRecords = NumberOfRecords + 1
        End While
        objDataReader.Close()
        If NumberOfRecords > 0 Then strID = strID & ")"
        If NumberOfRecords = 0 Then
            ' With no matching letters the filter gets " AND ID=0", so only a row whose id is 0
            ' could match.
            strID = " AND ID=0"
        End If
        Return (strID)

    End Function

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        Dim strCriteria As String
        Try
            bolFilter = False
            ' The keyword criteria are stored in strKeyWordCriteria before fnCreateDataView runs,
            ' and the row filter is applied only after the view is rebuilt. This order makes the
            ' filter act on the new view.
            subCreateKeywordSearchCriteria()
            fnCreateDataView(True, False)
            strCriteria = fnSearchCriteria(0)
            objDataView.RowFilter = strCriteria
            fnCreateRecordCountLabel(bolFilter)
            fnButtonStatus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub dgView_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgView.CellClick

    End Sub

    Public Function fnCreateRecordCountLabel(ByVal bolFilter As Boolean) As Integer
        On Error GoTo L1
        Dim intRow As Integer
        ' With an empty grid there is no current cell to read. Only the caption is shown, with the
        ' "( Filtered )" suffix when bolFilter is set, and 0 is returned.
        If dgView.Rows.Count = 0 Then
            If bolFilter Then
                lblRecordCount.Text = arCaptions(200) & "    ( Filtered )"
            Else
                lblRecordCount.Text = arCaptions(200)
            End If
            fnCreateRecordCountLabel = 0
            Exit Function
        End If
        ' RowIndex is zero-based, so the first row shows as 1. Both numbers use thousands
        ' grouping, so row 0 of 1234 shows as 1 over 1,234.
        intRow = dgView.SelectedCells(0).RowIndex + 1

        If bolFilter Then
            lblRecordCount.Text =
                arCaptions(199) & " " &
                Format(intRow, "#,0.") & " / " &
                Format(objDataView.Count, "#,0.") & "    ( Filtered )"
        Else
            lblRecordCount.Text =
                arCaptions(199) & " " &
                Format(intRow, "#,0.") & " / " &
                Format(objDataView.Count, "#,0.")
        End If
        fnCreateRecordCountLabel = NumberOfRecords
L0:
        Exit Function
L1:
        ' Run-time error 5 is skipped and execution continues with the next statement. Any other
        ' error is shown, and the function exits through L0.
        If Err.Number = 5 Then Resume Next
        MsgBox(Err.Description & Err.Number)
        Resume L0
    End Function


    Public Sub subCreateKeywordSearchCriteria()
        Dim strCriteria As String
        Dim strKeyWord As String
        Dim NumberOfKeywords As Integer
        cmbKeyword.Text = ""
        strKeyWordCriteria = ""
        strCriteria = ""
        NumberOfKeywords = 1
        ' Each listed keyword is looked up in objKeywords and turned into an OR chain. Keywords
        ' with IDs 3 and 8 give "DocKeywordID = 3 OR DocKeywordID = 8". An empty list leaves
        ' strKeyWordCriteria empty.
        For Each strKeyWord In lbKeywords.Items
            If NumberOfKeywords = 1 Then
                strCriteria = "DocKeywordID = " & objKeywords.Keyword(strKeyWord).ID.ToString
            Else
                strCriteria = strCriteria & " OR DocKeywordID = " & objKeywords.Keyword(strKeyWord).ID.ToString
            End If
            NumberOfKeywords = NumberOfKeywords + 1
        Next
        strKeyWordCriteria = strCriteria
    End Sub


    Private Sub frFoldersSearch_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' subClearTempTable runs once the form has closed, after the closing handler has saved its
        ' settings.
        subClearTempTable()
    End Sub


    Private Sub frCabinetsAndFolders_FormClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosing
        Dim intDocType As Integer
        subSavePosition(Me)
        ' The checked document-type button is stored as 0, 1, 2 or 4, the same codes
        ' fnSearchCriteria uses for CodeType.
        For Each RadioBtn As RadioButton In gbDocType.Controls.OfType(Of RadioButton)()
            If RadioBtn.Checked Then
                With RadioBtn
                    Select Case .Name
                        Case "rbAll"
                            intDocType = 0
                        Case "rbIn"
                            intDocType = 1
                        Case "rbOut"
                            intDocType = 2
                        Case "rbInternal"
                            intDocType = 4
                    End Select
                    SaveSetting("cyrania14", "defaults", "DocType", intDocType)
                End With
            End If
        Next
        SaveSetting("cyrania14", "defaults", "LastCabinet", cmbCabinets.Text)
        ' The last folder is saved only when a node is selected, since FullPath needs one.
        If Not IsNothing(tvFolders.SelectedNode) Then
            SaveSetting("cyrania14", "defaults", "LastFolder", tvFolders.SelectedNode.FullPath)
        End If
    End Sub


    Private Sub btReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReset.Click
        Dim intDifference As Integer
        intDifference = GetSetting("cyrania14", "defaults", "Period", 12) * (-1)
        bolFilter = False
        txtAddressee.Text = ""
        cmbCareOf.Text = ""
        txtWriter.Text = ""
        txtSubject.Text = ""
        lbKeywords.Items.Clear()
        cmbKeyword.Text = ""
        rbAll.Checked = True
        ' The subfolder checkbox is set from ShowSubFoldersFlag, and the view is rebuilt with True
        ' as its first argument only when that flag is set.
        If ShowSubFoldersFlag = True Then
            chkShowSubfolders.Checked = True
            fnCreateDataView(True, False)
        Else
            chkShowSubfolders.Checked = False
            fnCreateDataView(False, False)
        End If
        fnCreateKeywordsCombo("%")
        fnButtonStatus()
    End Sub


    Private Sub txtSubject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.Enter
        ' A start past the end of the text places the caret at the end of any subject shorter than
        ' 100 characters.
        txtSubject.SelectionStart = 100
    End Sub


    Public Function fnButtonStatus() As Boolean
        Try
            If IsNothing(tvFolders.SelectedNode) Then
                btSearch.Enabled = False
                btReset.Enabled = False
            Else
                btSearch.Enabled = True
                btReset.Enabled = True
            End If
            ' Move, export and keyword buttons are enabled only for EmployeeID "0000". Even then,
            ' VER = 0 disables them again, because that check runs second.
            If EmployeeID = "0000" Then
                btMove.Enabled = True
                btExport.Enabled = True
                btKeywords.Enabled = True
            Else
                btMove.Enabled = False
                btExport.Enabled = False
                btKeywords.Enabled = False
            End If
            If VER = 0 Then
                btMove.Enabled = False
                btExport.Enabled = False
                btKeywords.Enabled = False
            End If
            btExportToExcel.Visible = False
            ' The Excel export button is shown only when this registry flag is true, the internal
            ' type is selected, and intSecurityLevel is 3 or 0. Otherwise it stays hidden.
            If GetSetting("cyrania14", "titlebar", "talvenor", 0) = True Then
                If rbInternal.Checked And (intSecurityLevel = 3 Or intSecurityLevel = 0) Then
                    btExportToExcel.Visible = True
                Else
                    btExportToExcel.Visible = False
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub dgView_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgView.Sorted
        ' Resets the wait cursor that the header-click handler sets before sorting.
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNext.Click
        Dim strOldPage As Integer = txtPageNo.Text
        ' The page number lives in txtPageNo, and each paging handler edits it and then rebuilds
        ' the view.
        txtPageNo.Text = (Val(txtPageNo.Text) + 1).ToString
        btPrevious.Enabled = True
        fnCreateDataView(True, False)
    End Sub

    Private Sub btPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrevious.Click
        Dim strOldPage As Integer = txtPageNo.Text
        txtPageNo.Text = (Val(txtPageNo.Text) - 1).ToString
        ' Previous is disabled on reaching page 1, so the page cannot be stepped below 1 with this
        ' button.
        If txtPageNo.Text = 1 Then
            btPrevious.Enabled = False
        Else
            btPrevious.Enabled = True
        End If
        fnCreateDataView(True, False)
    End Sub

    Private Sub btGotoFirstPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btGotoFirstPage.Click
        txtPageNo.Text = 1
        fnCreateDataView(True, False)
        btPrevious.Enabled = False
    End Sub

    Private Sub btGotoLastPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btGotoLastPage.Click
        ' TotalPages is the last page number, so Next is disabled once it is shown.
        txtPageNo.Text = TotalPages
        fnCreateDataView(True, False)
        btNext.Enabled = False
    End Sub

    Private Sub txtPageNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPageNo.KeyPress
        If e.KeyChar = vbCr Then
            ' Moving focus away and back forces txtPageNo_Validating to clamp the typed page
            ' before the view is rebuilt.
            btGotoFirstPage.Focus()
            txtPageNo.Focus()
            txtPageNo.SelectAll()
            fnCreateDataView(True, False)
        End If
    End Sub

    Private Sub txtPageNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPageNo.Validating
        ' Non-numeric text becomes 1, and numbers are clamped to 1..TotalPages. With 40 pages,
        ' typing 0 gives 1 and typing 999 gives 40.
        If IsNumeric(txtPageNo.Text) Then
            If (Val(txtPageNo.Text) < 1) Then
                txtPageNo.Text = 1
            End If
            If (Val(txtPageNo.Text) > TotalPages) Then
                txtPageNo.Text = TotalPages
            End If
        Else
            txtPageNo.Text = 1
        End If
    End Sub

    Private Sub frFoldersSearch_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        ' Layout is suspended here and resumed in ResizeEnd, so the two handlers must stay paired.
        Me.SuspendLayout()

    End Sub

    Private Sub frFoldersSearch_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        subSavePosition(Me)
        subSetSize()
        Me.ResumeLayout()
    End Sub

    Private Sub pbDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbDefaults.Click
        subStartForm(frFoldersSearchDefaults, Me, True)
    End Sub

    Private Sub dgView_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgView.ColumnHeaderMouseClick
        Try
            If IsNothing(tvFolders.SelectedNode) Then
                Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor
            ' Clicking the current sort column flips its direction, while a new column starts
            ' descending. Column 1 sorts the view by date then id directly. Other columns call
            ' dgView.Sort to set SortedColumn, then sort by that column's Name with date and id as
            ' tie-breakers. A first click on Writer gives "Writer DESC,[letter date] DESC,id
            ' DESC".
            If e.ColumnIndex = dgView.SortedColumn.Index Then
                If dgView.SortOrder = SortOrder.Descending Then
                    If e.ColumnIndex = 1 Then
                        objDataView.Sort = "[letter date] ASC,id ASC"
                    Else
                        dgView.Sort(dgView.Columns(e.ColumnIndex), System.ComponentModel.ListSortDirection.Ascending)
                        Dim strSortColumnName As String = dgView.SortedColumn.Name
                        objDataView.Sort = strSortColumnName & " ASC,[letter date] ASC,id ASC"

                    End If

                Else
                    If e.ColumnIndex = 1 Then
                        objDataView.Sort = "[letter date] DESC,id DESC"
                    Else
                        dgView.Sort(dgView.Columns(e.ColumnIndex), System.ComponentModel.ListSortDirection.Descending)
                        Dim strSortColumnName As String = dgView.SortedColumn.Name
                        objDataView.Sort = strSortColumnName & " DESC,[letter date] DESC,id DESC"

                    End If

                End If

            Else
                If e.ColumnIndex = 1 Then
                    objDataView.Sort = "[letter date] DESC,id DESC"
                Else
                    dgView.Sort(dgView.Columns(e.ColumnIndex), System.ComponentModel.ListSortDirection.Descending)
                    Dim strSortColumnName As String = dgView.SortedColumn.Name
                    objDataView.Sort = strSortColumnName & " DESC,[letter date] DESC,id DESC"
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
