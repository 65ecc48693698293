' Lets the user pick keywords for a document by moving them between the available list
' (lstKeywords) and the chosen list (lstDocKeywords), with the available list filtered by
' category. The global ActiveCard sets the mode. For cards 1, 2 and 4, each add or remove is
' written to the database at once and both lists are re-queried. For cards 7 and 8, only the lists
' change, and the chosen keyword IDs are kept in the shared array arKeywordID. Card 8 writes those
' keywords to the import form on close, while card 7 applies them to the rows selected in the
' folder search grid through subBulk when Add All or Remove All is pressed.
Imports System.Linq
Imports System.Data.SqlClient

Public Class frKeywordsSelect
    ''' <summary>
    ''' Pseudo-category listed first in the combo. It selects the user's personal keywords, and
    ''' cmbCategories.Text is compared against it to tell that choice apart from a real category.
    ''' </summary>
    Dim myKW As String = "My Keywords"
    ''' <summary>
    ''' Document ID taken from the calling form. Cards 7 and 8 never set it, so it stays 0 for them.
    ''' </summary>
    Dim ID As Integer
    ''' <summary>
    ''' Keywords box of the calling form, filled when the form closes. Card 7 never sets it, so it
    ''' stays Nothing.
    ''' </summary>
    Dim txtBox As TextBox
    Private Sub frKeywordsSelect_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Restores the saved window position; btClose stores it again through subSavePosition.
        subGetPosition(Me)

        Try
            subGetLocaleLabel(Me)
            btAddAll.Visible = False
            btRemoveAll.Visible = False
            ' Cards 1, 2 and 4 read the document ID and keywords box from their matching document
            ' form. Card 8 only needs the import form's box.
            Select Case ActiveCard
                Case 1
                    ' txtID.Text is converted implicitly to Integer. A non-numeric text throws and
                    ' jumps to the Catch, skipping the rest of the set-up.
                    ID = frInLetter.txtID.Text
                    txtBox = frInLetter.txtKeywords
                Case 2
                    ID = frOutletter.txtID.Text
                    txtBox = frOutletter.txtKeywords
                Case 4
                    ID = frInternalDoc.txtID.Text
                    txtBox = frInternalDoc.txtKeywords
                Case 7
                    ' Bulk mode hides personal-keyword removal and shows the Add All / Remove All
                    ' buttons, which are hidden above for every other card.
                    btRemoveFromMykeywords.Visible = False
                    btAddAll.Visible = True
                    btRemoveAll.Visible = True
                Case 8
                    txtBox = frImport.txtKeywords
                    btRemoveFromMykeywords.Visible = False
                    ' This leaves arKeywordID empty until the first add or remove
                    ' rebuilds the array.
                    ReDim arKeywordID(-1)
            End Select
            'Specify Keywords
            cmbCategories.Items.Clear()
            ' The combo order is fixed as My Keywords, ALL, then each category name.
            ' subPopulateKeywords maps the chosen text back to a query.
            cmbCategories.Items.Add(myKW)
            cmbCategories.Items.Add("ALL")
            For Each objCategory As KeywordCategories In objKeywordCategories
                cmbCategories.Items.Add(objCategory.Name)
            Next
            ' Setting Text may raise SelectedIndexChanged, which already fills the list. The
            ' explicit calls below make sure both lists are filled either way.
            cmbCategories.Text = myKW
            subPopulateKeywords()
            ' Chosen keywords are loaded after the available list so that they can be removed from
            ' it.
            subPopulateDocKeywords()
            'Tooltips definitions
            Dim ToolTip As New ToolTip
            ToolTip.SetToolTip(btClearSearch, arCaptions(340))
            ToolTip.SetToolTip(PictureBox2, arCaptions(341))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    'Add keyword document
    Private Sub btAdd_Click(sender As System.Object, e As System.EventArgs) Handles btAdd.Click, lstKeywords.DoubleClick
        ' Cards 7 and 8 copy the selected items across, then rebuild arKeywordID from the whole
        ' chosen list so it mirrors lstDocKeywords in order. With three chosen items, the array
        ' gets indices 0 to 2, each filled by looking up the item's text in objKeywords.
        If ActiveCard = 8 Or ActiveCard = 7 Then
            Dim ct, k As String
            For Each k In lstKeywords.SelectedItems
                lstDocKeywords.Items.Add(k)
            Next
            ct = 0
            ReDim arKeywordID(lstDocKeywords.Items.Count - 1)
            For Each k In lstDocKeywords.Items
                ' Remove ignores a keyword that is no longer in lstKeywords, so items moved by
                ' earlier clicks cause no error.
                lstKeywords.Items.Remove(k)
                arKeywordID(ct) = objKeywords(k).ID
                ct = ct + 1
            Next
        Else
            ' Other cards write the selection to the database first, then re-query both lists so
            ' they show the stored state.
            subUpdateDocKeywordsList(ID, ActiveCard, True)
            subPopulateKeywords()
            subPopulateDocKeywords()
        End If
    End Sub
    'Populate Keywords
    Private Sub subPopulateKeywords()
        Dim strSQL, k As String
        Dim objSelect As KeywordCategories
        lstKeywords.Items.Clear()
        Select Case cmbCategories.Text
            Case myKW
                ' Single quotes in the user name are doubled so it stays one string literal, for
                ' example ab'c becomes ab''c.
                strSQL = "SELECT tbDocKeywordList.Keyword FROM tbDocKeywordList INNER JOIN tbPersonalKeywords ON tbDocKeywordList.DocKeywordID = tbPersonalKeywords.DocKeywordID WHERE (tbPersonalKeywords.UserName = '" & Replace(UserName, "'", "''") & "')"
            Case "ALL"
                strSQL = "SELECT Keyword FROM tbDocKeywordList"
            Case Else
                ' Any other text is taken as a category name and looked up in objKeywordCategories
                ' to get its numeric ID.
                objSelect = objKeywordCategories(cmbCategories.Text)
                strSQL = "SELECT Keyword FROM tbDocKeywordList WHERE KeywordCategory=" & objSelect.ID
        End Select
        subPopulateListBox(lstKeywords, strSQL, connStr, "KeyWord")
        ' Drops keywords that are already chosen, so no keyword appears in both lists.
        For Each k In lstDocKeywords.Items
            lstKeywords.Items.Remove(k)
        Next
    End Sub
    'Populate Doc Keywords
    Private Sub subPopulateDocKeywords()
        Dim strSQL As String
        Dim k As String
        lstDocKeywords.Items.Clear()
        ' Matches on both DocID and DocType, with ActiveCard used as the document type.
        strSQL = "SELECT tbDocKeywordList.Keyword FROM tbDocKeywordList INNER JOIN  tbDocKeywords ON tbDocKeywordList.DocKeywordID = tbDocKeywords.DocKeywordID " & _
                "WHERE tbDocKeywords.DocID =" & ID & " AND tbDocKeywords.DocType =" & ActiveCard
        subPopulateListBox(lstDocKeywords, strSQL, connStr, "KeyWord")
        For Each k In lstDocKeywords.Items
            lstKeywords.Items.Remove(k)
        Next
    End Sub
    Private Sub cmbCategories_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbCategories.SelectedIndexChanged
        subPopulateKeywords()
        ' The removal button is offered only on the personal list and only for cards below 7, as
        ' set up in Load.
        If cmbCategories.Text = myKW Then
            If ActiveCard < 7 Then
                btRemoveFromMykeywords.Visible = True
            End If
        Else
            btRemoveFromMykeywords.Visible = False
        End If
        ' If the box held text, clearing it fires TextChanged, which presses the clear button and
        ' hides it.
        txtSearchKeyword.Text = ""
        txtSearchKeyword.Focus()
    End Sub
    Private Sub btClose_Click(sender As System.Object, e As System.EventArgs) Handles btClose.Click
        Dim strKeywords As String
        Select Case ActiveCard
            ' Card 7 writes nothing back, because subBulk has already applied its changes.
            Case 7
            Case 8
                strKeywords = ""
                ' Builds a comma-terminated list in chosen order, for example two keywords A and B
                ' give "A,B,". An empty array gives an empty string.
                For k = 0 To arKeywordID.Count - 1
                    strKeywords = strKeywords & objKeywords.KeywordID(arKeywordID(k)).Keyword & ","
                Next
                txtBox.Text = strKeywords
            Case Else
                ' Re-parses the stored keywords into text, shows it, and passes it to
                ' subAddParsedKeywords. If the text differs from oldKEYWORDS for this card, the
                ' global bolDirty flag is set.
                If txtBox IsNot Nothing Then
                    strKeywords = fnParseKeywords(ID, ActiveCard)
                    txtBox.Text = strKeywords
                    subAddParsedKeywords(ID, ActiveCard, strKeywords)
                    If txtBox.Text <> oldKEYWORDS(ActiveCard) Then
                        bolDirty = True
                End If
                End If
        End Select
        subSavePosition(Me)
        ' The form is disposed, not hidden, so it cannot be shown again. Closed first: under Mono a
        ' dialog that is only disposed leaves the window it was shown from disabled.
        Me.Close()
        Me.Dispose()
    End Sub
    Private Sub btRemove_Click(sender As System.Object, e As System.EventArgs) Handles btRemove.Click, lstDocKeywords.DoubleClick
        ' Same in-memory handling as btAdd. The selected items go back to lstKeywords, and every
        ' item now in lstKeywords is taken out of lstDocKeywords before arKeywordID is rebuilt.
        If ActiveCard = 8 Or ActiveCard = 7 Then
            Dim ct, k, v As String
            For Each v In lstDocKeywords.SelectedItems
                lstKeywords.Items.Add(v)
            Next
            For Each v In lstKeywords.Items
                lstDocKeywords.Items.Remove(v)
            Next
            ct = 0
            ReDim arKeywordID(lstDocKeywords.Items.Count - 1)
            For Each k In lstDocKeywords.Items
                arKeywordID(ct) = objKeywords(k).ID
                ct = ct + 1
            Next
        Else
            ' The chosen list is re-queried first so that subPopulateKeywords can filter out what
            ' remains chosen.
            subUpdateDocKeywordsList(ID, ActiveCard, False)
            subPopulateDocKeywords()
            subPopulateKeywords()

        End If
    End Sub
    ''' <summary>
    ''' Writes one list's selection to the database one keyword at a time. AddRemove True adds the
    ''' items selected in lstKeywords, and False removes those selected in lstDocKeywords. An error
    ''' stops the loop, and keywords already processed stay written.
    ''' </summary>
    Private Sub subUpdateDocKeywordsList(ID As Integer, DocType As Integer, AddRemove As Boolean)
        Dim objKeyWord As KeyWord
        Dim intKeyWordID As Integer
        Try
            If AddRemove Then
                For Each k In lstKeywords.SelectedItems
                    objKeyWord = objKeywords(k)
                    intKeyWordID = objKeyWord.ID
                    subAddKeywords(ID, DocType, intKeyWordID)
                Next
            Else
                For Each k In lstDocKeywords.SelectedItems
                    objKeyWord = objKeywords(k)
                    intKeyWordID = objKeyWord.ID
                    subRemoveKeywords(ID, DocType, intKeyWordID)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    'Remove keyword from MyKeywords
    Private Sub btRemoveFromMykeywords_Click(sender As System.Object, e As System.EventArgs) Handles btRemoveFromMykeywords.Click
        ' Deletes each selected keyword from the current user's personal list, with the user name
        ' passed as a parameter. The list is reloaded on success and after an error, so it shows
        ' what was actually deleted.
        Dim connection As New SqlConnection(connStr)
        Dim sqlInsert As String
        Dim v
        Try
            connection.Open()
            For Each v In lstKeywords.SelectedItems
                sqlInsert = "DELETE FROM tbPersonalKeywords WHERE UserName=@UserName AND DocKeywordID=" & objKeywords(v).ID
                Dim commandUpdate As SqlCommand = New SqlCommand(sqlInsert, connection)
                commandUpdate.Parameters.AddWithValue("@UserName", UserName)
                commandUpdate.ExecuteNonQuery()
            Next
            connection.Close()
            subPopulateKeywords()
        Catch err As Exception
            connection.Close()
            MessageBox.Show(err.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            subPopulateKeywords()
        End Try
    End Sub
    Private Sub btAddAll_Click(sender As Object, e As EventArgs) Handles btAddAll.Click
        Dim strMsg As String
        ' Deletes the chosen keywords from every selected grid row before inserting them, so a
        ' document that already had a keyword does not get it twice.
        If lstDocKeywords.Items.Count > 0 Then
            strMsg = fnGetMsg(43) & vbCrLf & fnGetMsg(17)
            If fnMessageBox(strMsg, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                subBulk(2)
                subBulk(1)
            End If
        Else
            strMsg = "Select keywords to add"
            fnMessageBox(strMsg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub btRemoveAll_Click(sender As Object, e As EventArgs) Handles btRemoveAll.Click
        Dim strMsg As String
        ' Remove All runs only the delete pass of subBulk, and only after the user confirms.
        If lstDocKeywords.Items.Count > 0 Then
            strMsg = fnGetMsg(44) & vbCrLf & fnGetMsg(17)
            If fnMessageBox(strMsg, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                subBulk(2)
            End If
        Else
            strMsg = fnGetMsg(45)
            fnMessageBox(strMsg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub
    ''' <summary>
    ''' Applies arKeywordID to each row selected in frFoldersSearch.dgView over one connection.
    ''' Action 1 inserts a link row per keyword, and any other value deletes it. Cell 0 gives the
    ''' document ID and cell 7 its type.
    ''' </summary>
    Private Sub subBulk(Action As Integer)
        Dim connection As New SqlConnection(connStr)
        Dim commandUpdate As SqlCommand
        Dim SQL As String
        Dim bi As DataGridViewRow
        Dim intDocID, DocType, keywordID As Integer
        ' A failing statement stops the loop and jumps to the handler below, which resets the
        ' cursor and shows the error.
        On Error GoTo BulkError
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        connection.Open()
        ' Runs one statement per row and keyword, for example two rows and three keywords give six
        ' statements.
        For Each bi In frFoldersSearch.dgView.SelectedRows
            intDocID = bi.Cells(0).Value
            DocType = bi.Cells(7).Value
            If Action = 1 Then
                For Each keywordID In arKeywordID
                    SQL = "INSERT INTO tbDocKeywords(DocID,DocKeywordID,DocType) VALUES(" & intDocID & "," & keywordID & "," & DocType & ")"
                    commandUpdate = New SqlCommand(SQL, connection)
                    commandUpdate.ExecuteNonQuery()
                Next
            Else
                For Each keywordID In arKeywordID
                    SQL = "DELETE FROM tbDocKeywords WHERE(DocID=" & intDocID & " AND DocKeywordID=" & keywordID & " AND DocType=" & DocType & ")"
                    commandUpdate = New SqlCommand(SQL, connection)
                    commandUpdate.ExecuteNonQuery()
                Next
            End If
            ' Re-parses each document after its change so that subAddParsedKeywords receives its
            ' updated keyword text.
            subAddParsedKeywords(intDocID, DocType, fnParseKeywords(intDocID, DocType))
        Next
        connection.Close()
        Me.Cursor = Windows.Forms.Cursors.Default
        Exit Sub
' Rows handled before the failure keep their changes.
BulkError:
        connection.Close()
        Me.Cursor = Windows.Forms.Cursors.Default
        MessageBox.Show(Err.Description, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub txtSearchKeyword_TextChanged(sender As Object, e As EventArgs) Handles txtSearchKeyword.TextChanged
        ' Resets the shared search position so the new text is searched from the start. An empty
        ' box is handled as a press of the clear button.
        intSearchIndex = 0
        If txtSearchKeyword.Text = String.Empty Then
            btClearSearch.PerformClick()
        Else
            ' Shows the clear button only while there is search text.
            subSearchListbox(txtSearchKeyword.Text, lstKeywords, 1, False, Nothing)
            btClearSearch.Visible = True
        End If
    End Sub
    Private Sub subFindKeyword(searchString As String, lb As ListBox)

    End Sub
    'Show help
    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        Dim frHlp As New frHelp
        frHlp.Owner = Me
        ' HelpForm tells the help window which form it was opened from.
        HelpForm = Me.Name
        frHlp.Show()
    End Sub


    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        ' Hand cursor on hover so the help image reads as clickable.
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        ' Clears the selection, then searches again with the same text, passing mode 3 instead of
        ' the 1 used while typing.
        lstKeywords.SelectedItems.Clear()
        subSearchListbox(txtSearchKeyword.Text, lstKeywords, 3, False, Nothing)
    End Sub

    Private Sub btClearSearch_Click(sender As Object, e As EventArgs) Handles btClearSearch.Click
        ' Clearing the text fires TextChanged only when it was not already empty, so the search
        ' does not run again.
        lstKeywords.SelectedItems.Clear()
        txtSearchKeyword.Text = ""
        btClearSearch.Visible = False
    End Sub
End Class
