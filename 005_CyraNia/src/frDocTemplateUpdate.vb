' Dialog that creates, edits, duplicates or imports a document template, choosing its behaviour
' from the shared mode intNewUpdate (0 new, 1 edit, 2 duplicate, 3 import). It reads the source
' template's category, name, date style, file name and ID from cells 0 to 4 of the selected row in
' frDocTemplates.dgDocTemplates. Template files sit in the templates folder under the FullPath of
' document library "lib1" and are named after the template ID, which in modes 0, 2 and 3 is
' MAX(id)+1 from the Templates table. Load prepares the controls and, in mode 3, copies the chosen
' file in. btOpen_Click creates, copies or opens the file, and btClose_Click writes the row
' through subUpdate and refreshes the list. strFileName carries the file between these steps,
' holding a full path in mode 3 and a file name in the other modes.
Imports System.Data.SqlClient
Imports System.IO

Public Class frDocTemplateUpdate
    ''' <summary>
    ''' ID the saved row will get; in modes 0, 2 and 3 it is not yet in the table when it is set.
    ''' </summary>
    Private inTemplateID As Integer
    ''' <summary>
    ''' Empty until a file exists; subUpdate inserts in mode 0 only once it is set, and in mode 2
    ''' copies the source file while it is still empty.
    ''' </summary>
    Private strFileName As String = ""
    ''' <summary>
    ''' Name box text on entry, compared on Leave so that an unchanged name is not checked against
    ''' the table again.
    ''' </summary>
    Private strTemp As String = ""

    Private Sub frDocTemplateUpdate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        subSavePosition(Me)
    End Sub

    Private Sub frDocTemplateUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        subGetLocaleLabel(Me)
        subGetPosition(Me)

        ' Fill the cmbCategory
        cmbCategory.Items.Clear()
        For Each element As TemplateLib In objTemplateLibCollection
            cmbCategory.Items.Add(element.LibDescription)
        Next
        ' Sorting is switched on after filling, so the list shows the descriptions alphabetically
        ' whatever the collection order.
        cmbCategory.Sorted = True

        Select Case intNewUpdate
            Case 0
                ' Next free ID: with a highest ID of 41 the new template gets 42. If fnNewID fails
                ' it returns 0 and the ID becomes 1.
                inTemplateID = fnNewID() + 1
                Me.Text = arCaptions(83)
                cmbTemplateType.Visible = True
                cmbTemplateType.Text = "Word"
                cmbDateStyle.Text = "Short"
                ' Starts on the description of the collection's entry 1; subUpdate later turns
                ' this text back into a library ID.
                cmbCategory.Text = objTemplateLibCollection(1).LibDescription
                txtTemplateName.Focus()
                btOpen.Visible = True
                btOpen.Text = arCaptions(82)
                btCreateBookmarks.Visible = False
                ' OK stays hidden in this mode; the row is written by btOpen_Click once the file
                ' has been created.
                btClose.Visible = False
                txtTemplateName.Select()
            Case 1
                ' Edit keeps the existing ID from cell 4, so the UPDATE in subUpdate targets the
                ' selected row.
                inTemplateID = frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(4).Value
                Me.Text = arCaptions(84)
                cmbTemplateType.Visible = False
                txtTemplateName.Text = frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(1).Value
                cmbCategory.Text = frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(0).Value
                cmbDateStyle.Text = frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(2).Value
                ' A DBNull file name means the template has no file, so there is nothing to open
                ' or bookmark.
                If IsDBNull(frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(3).Value) Then
                    btOpen.Visible = False
                    btCreateBookmarks.Visible = False
                Else
                    btOpen.Visible = True
                    btOpen.Text = arCaptions(81)
                    ' Bookmarks are offered only for a .dot file: "12.dot" shows the button,
                    ' "12.xlt" hides it.
                    If Path.GetExtension(frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(3).Value) = ".dot" Then
                        btCreateBookmarks.Visible = True
                    Else
                        btCreateBookmarks.Visible = False
                    End If
                End If
            Case 2
                inTemplateID = fnNewID() + 1
                Me.Text = arCaptions(85)
                cmbTemplateType.Visible = False
                ' The copy's default name is the source name plus the new ID, e.g. "Letter" with
                ' ID 42 gives "Letter-42". No file is copied yet; btOpen_Click or subUpdate does
                ' that.
                txtTemplateName.Text = frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(1).Value + "-" + inTemplateID.ToString
                cmbCategory.Text = frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(0).Value
                cmbDateStyle.Text = frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(2).Value
                If IsDBNull(frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(3).Value) Then
                    btOpen.Visible = False
                Else
                    btOpen.Visible = True
                    btOpen.Text = arCaptions(81)
                    If Path.GetExtension(frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(3).Value) = ".dot" Then
                        btCreateBookmarks.Visible = True
                    Else
                        btCreateBookmarks.Visible = False
                    End If
                End If
            Case 3
                inTemplateID = fnNewID() + 1
                Me.Text = arCaptions(86)
                cmbTemplateType.Visible = False
                cmbDateStyle.Text = "Short"
                cmbCategory.Text = objTemplateLibCollection(1).LibDescription
                btOpen.Visible = True
                btOpen.Text = arCaptions(81)

                OpenFileDialog.Filter = "Word(*.dot; *.dotx; *.doc; *.docx)|*.dot; *.dotx; *.doc; *.docx; |Excel (*.xlt; *.xltx;*.xls; *.xlsx)|*.xlt; *.xltx; *.xls; *.xlsx; |PowerPoint (*.pot; *.potx;  *.ppt; *.pptx)|*.pot; *.potx; *.ppt; *.pptx;"
                OpenFileDialog.ShowReadOnly = True
                OpenFileDialog.FileName = ""
                ' Cancelling the file dialog closes the form before anything is copied or saved.
                If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim objDocLib As DocLib = objDocLibCollection("lib1")
                    Dim strDocLibPath As String = objDocLib.FullPath
                    Dim strPath As String = OpenFileDialog.FileName
                    txtTemplateName.Text = Path.GetFileNameWithoutExtension(strPath)

                    Dim strDestFile As String = ""

                    ' The lowercased source extension picks the family, and the copy takes that
                    ' family's template extension, e.g. report.docx with ID 42 becomes
                    ' templates\42.dot. File.Copy copies bytes only, so the content keeps its
                    ' original format.
                    Select Case Path.GetExtension(strPath).ToLower()
                        Case ".doc", ".docx", ".dot", ".dotx"
                            strDestFile = strDocLibPath & "\templates\" & inTemplateID & ".dot"
                        Case ".xls", ".xlsx", ".xlt", ".xltx"
                            strDestFile = strDocLibPath & "\templates\" & inTemplateID & ".xlt"
                        Case ".ppt", ".pptx", ".pot", ".potx"
                            strDestFile = strDocLibPath & "\templates\" & inTemplateID & ".pot"
                    End Select
                    ' Overwrite is true, so an existing file with the same ID is replaced.
                    File.Copy(strPath, strDestFile, True)
                    ' Kept as the full destination path; btOpen_Click and btCreateBookmarks_Click
                    ' use it as it is, and subUpdate stores only its file name.
                    strFileName = strDestFile
                    If Path.GetExtension(strFileName) = ".dot" Then
                        btCreateBookmarks.Visible = True
                    Else
                        btCreateBookmarks.Visible = False
                    End If

                Else
                    Me.Close()
                End If
        End Select

        ' The type label follows the type combo, which only mode 0 shows.
        lblTemplateType.Visible = cmbTemplateType.Visible
        lblHeader.Text = Me.Text
    End Sub

    ' Duplicate Template
    Private Sub subDuplicateTemplate()
        Me.Cursor = Cursors.WaitCursor
        Dim objDocLib As DocLib = objDocLibCollection("lib1")
        Dim strDocLibPath As String = objDocLib.FullPath
        ' The copy keeps the source's extension but is named by the new ID: source 12.dot with ID
        ' 42 gives templates\42.dot.
        Dim strDestFile As String = strDocLibPath & "\templates\" & inTemplateID & Path.GetExtension(frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(3).Value)
        Dim strPutFile As String = strDocLibPath + "\templates\" + frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(3).Value
        Try
            File.Copy(strPutFile, strDestFile, True)
            ' Only the file name is kept, matching the bare names read from the grid. On an
            ' IOException the message is shown and strFileName keeps its previous value.
            strFileName = Path.GetFileName(strDestFile)
            Me.Cursor = Cursors.Default
        Catch errApp As IOException
            MessageBox.Show(errApp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    ' OK command button
    Private Sub btClose_Click(sender As Object, e As EventArgs) Handles btClose.Click
        Try
            ' subUpdate shows its own errors and does not rethrow, so the list is refreshed and
            ' the form closed even after a failed save.
            subUpdate()
            frDocTemplates.subGetData()
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    ' Update All
    Private Sub subUpdate()
        Try
            Dim objSQLConnection As New SqlConnection(connStr)
            Dim inIDLib As Integer
            Dim strSQL As String
            Dim strDestination As String = ""
            ' The category is looked up by its description text, so the combo must hold a
            ' description present in the collection.
            Dim objTemplateLib As TemplateLib = objTemplateLibCollection.LibDescription(cmbCategory.Text)
            inIDLib = objTemplateLib.LibID

            ' Deduplicated description; only modes 0 and 3 store it, while modes 1 and 2 store the
            ' trimmed box text.
            Dim strDescription As String = Trim(fnCheckForDuplicateDescription(txtTemplateName.Text))
            Dim objSQLCommand As SqlCommand

            ' Mode 0 inserts only when strFileName is set, which btOpen_Click does; an OK without
            ' a file writes nothing.
            If intNewUpdate = 0 And strFileName <> "" Then
                ' Check if template name is blank
                If txtTemplateName.Text = "" Then
                    txtTemplateName.Text = inTemplateID
                End If
                strSQL = "INSERT INTO Templates (ID, TemplateLib, strDateFormat, Description, TemplateDot) VALUES(@ID, @TemplateLib, @DateFormat, @Description, @TemplateDot)"
                objSQLConnection.Open()
                objSQLCommand = New System.Data.SqlClient.SqlCommand(strSQL, objSQLConnection)
                objSQLCommand.Parameters.AddWithValue("@ID", inTemplateID)
                objSQLCommand.Parameters.AddWithValue("@TemplateLib", inIDLib)
                objSQLCommand.Parameters.AddWithValue("@DateFormat", cmbDateStyle.Text)
                objSQLCommand.Parameters.AddWithValue("@Description", strDescription)
                objSQLCommand.Parameters.AddWithValue("@TemplateDot", strFileName)
                objSQLCommand.ExecuteNonQuery()
                objSQLConnection.Close()
                fnCreateTemplateCollection("")

            ElseIf intNewUpdate = 1 Then
                ' The file name column is left out, so an edit never links the row to a different
                ' file.
                strSQL = "UPDATE Templates SET " + _
                "TemplateLib=@TemplateLib" + _
                ",strDateFormat=@DateFormat" + _
                ",Description=@Description" + _
                " WHERE ID = @ID"

                objSQLConnection.Open()
                objSQLCommand = New System.Data.SqlClient.SqlCommand(strSQL, objSQLConnection)
                objSQLCommand.Parameters.AddWithValue("@TemplateLib", inIDLib)
                objSQLCommand.Parameters.AddWithValue("@DateFormat", cmbDateStyle.Text)
                objSQLCommand.Parameters.AddWithValue("@Description", Trim(txtTemplateName.Text))
                objSQLCommand.Parameters.AddWithValue("@ID", inTemplateID)
                objSQLCommand.ExecuteNonQuery()
                objSQLConnection.Close()
                fnCreateTemplateCollection("")

            ElseIf intNewUpdate = 2 Then
                ' Check if template name is blank
                If txtTemplateName.Text = "" Then
                    txtTemplateName.Text = inTemplateID
                End If
                ' Without a click on Open the source's file is copied here.
                If strFileName = "" AndAlso Not IsDBNull(frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(3).Value) Then subDuplicateTemplate()
                ' Inserted with strFileName, which is the bare name of the copy once
                ' subDuplicateTemplate has run.
                strSQL = "INSERT INTO Templates (ID, TemplateLib, strDateFormat, Description, TemplateDot) VALUES(@ID, @TemplateLib, @DateFormat, @Description, @TemplateDot)"
                objSQLConnection.Open()
                objSQLCommand = New System.Data.SqlClient.SqlCommand(strSQL, objSQLConnection)
                objSQLCommand.Parameters.AddWithValue("@ID", inTemplateID)
                objSQLCommand.Parameters.AddWithValue("@TemplateLib", inIDLib)
                objSQLCommand.Parameters.AddWithValue("@DateFormat", cmbDateStyle.Text)
                objSQLCommand.Parameters.AddWithValue("@Description", Trim(txtTemplateName.Text))
                objSQLCommand.Parameters.AddWithValue("@TemplateDot", strFileName)
                objSQLCommand.ExecuteNonQuery()
                objSQLConnection.Close()
                fnCreateTemplateCollection("")
            ElseIf intNewUpdate = 3 Then
                ' Check if template name is blank
                If txtTemplateName.Text = "" Then
                    txtTemplateName.Text = inTemplateID
                End If
                strSQL = "INSERT INTO Templates (ID, TemplateLib, strDateFormat, Description, TemplateDot) VALUES(@ID, @TemplateLib, @DateFormat, @Description, @TemplateDot)"
                objSQLConnection.Open()
                objSQLCommand = New System.Data.SqlClient.SqlCommand(strSQL, objSQLConnection)
                objSQLCommand.Parameters.AddWithValue("@ID", inTemplateID)
                objSQLCommand.Parameters.AddWithValue("@TemplateLib", inIDLib)
                objSQLCommand.Parameters.AddWithValue("@DateFormat", cmbDateStyle.Text)
                objSQLCommand.Parameters.AddWithValue("@Description", strDescription)
                ' strFileName holds the full path set in Load, so only its file name is stored.
                objSQLCommand.Parameters.AddWithValue("@TemplateDot", Path.GetFileName(strFileName))
                objSQLCommand.ExecuteNonQuery()
                objSQLConnection.Close()
                fnCreateTemplateCollection("")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    ' Create exlusive description
    Private Function fnCheckForDuplicateDescription(ByVal strDescription As String) As String
        ' Appends _1, _2 and so on to the given text until a name is free: with Letter and
        ' Letter_1 taken, Letter_2 is returned. A lookup returning ID 0 counts as free.
        Dim inCounter As Integer = 1
        Dim strNewDescription As String = strDescription
        Dim objDescription = objTemplateCollection.Description(strNewDescription)
        Dim intID As Integer = objDescription.ID
        While intID <> 0
            ' The suffix goes on the original text each time, not on the previous try, so a name
            ' never grows to Letter_1_2.
            strNewDescription = strDescription & "_" & inCounter
            inCounter = inCounter + 1
            objDescription = objTemplateCollection.Description(strNewDescription)
            intID = objDescription.ID
        End While
        Return strNewDescription
    End Function

    ' Open template
    Private Sub btOpen_Click(sender As Object, e As EventArgs) Handles btOpen.Click
        Try
            Dim objDocLib As DocLib
            objDocLib = objDocLibCollection("lib1")
            Dim strDocLibPath As String = objDocLib.FullPath
            Dim strPath As String = ""

            Me.Cursor = Cursors.WaitCursor
            ' Create a new template
            If intNewUpdate = 0 Then
                btCancel.Text = arCaptions(29)
                ' The ID becomes the base name; fnCreateTemplate adds the extension for the chosen
                ' type and returns the path it used.
                strFileName = inTemplateID
                strPath = strDocLibPath + "\templates\" + strFileName
                ' Create new template
                strPath = fnCreateTemplate(strPath, fnTemplateExt())

                ' Update strFileName
                strFileName = Path.GetFileName(strPath)

                ' Add bookmarks
                If fnTemplateExt() = ".dot" Then
                    btCreateBookmarks.Visible = False
                    btCreateBookmarks.Enabled = True
                Else
                    btCreateBookmarks.Visible = False
                End If
                btClose.Enabled = True
                ' Update database
                subUpdate()
                ' Update Form
                frDocTemplates.subGetData()
                ' The saved row now holds the old ID, so a new one is drawn; a second Open creates
                ' a further template instead of overwriting this one.
                inTemplateID = fnNewID() + 1
                ' Update current
            ElseIf intNewUpdate = 1 Then
                strFileName = frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(3).Value
                strPath = strDocLibPath + "\templates\" + strFileName
                fnOpenTemplate(strPath)
                ' Duplicate Template
            ElseIf intNewUpdate = 2 Then
                ' Copies the source file again on each click, overwriting the earlier copy, then
                ' opens it.
                subDuplicateTemplate()
                strPath = strDocLibPath + "\templates\" + strFileName
                fnOpenTemplate(strPath)
                ' Add Template
            ElseIf intNewUpdate = 3 Then
                ' In mode 3 strFileName is already the full path of the copy made in Load.
                fnOpenTemplate(strFileName)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ' Create New Identifier
    Private Function fnNewID() As Integer
        Try
            Dim objSQLConnection As New SqlConnection(connStr)
            Dim objSQLCommand As SqlCommand
            Dim intMaxID As Integer
            ' Highest existing ID; callers add 1 to it.
            Dim strSQL As String = "SELECT MAX(id) FROM  templates"
            objSQLConnection.Open()
            objSQLCommand = New System.Data.SqlClient.SqlCommand(strSQL, objSQLConnection)
            intMaxID = objSQLCommand.ExecuteScalar()
            objSQLConnection.Close()
            fnNewID = intMaxID
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            ' On any failure the message is shown and 0 is returned, so callers start from ID 1.
            fnNewID = 0
        End Try
    End Function

    ' Template Extension
    Private Function fnTemplateExt() As String
        ' Maps the type combo to a file extension; any other text leaves the result Nothing.
        Select Case cmbTemplateType.Text
            Case "Word"
                fnTemplateExt = ".dot"
            Case "Excel"
                fnTemplateExt = ".xlt"
            Case "PowerPoint"
                fnTemplateExt = ".pot"
        End Select
        Return fnTemplateExt
    End Function

    ' Create bookmarks
    Private Sub btCreateBookmarks_Click(sender As Object, e As EventArgs) Handles btCreateBookmarks.Click
        Try

            ' Create path
            Dim objDocLib As DocLib
            objDocLib = objDocLibCollection("lib1")
            Dim strDocLibPath As String = objDocLib.FullPath
            ' Mode 0 rebuilds the name from the ID. Mode 3 keeps the full path of the file copied
            ' in Load. Every other mode takes the file name from the selected grid row.
            If intNewUpdate = 0 Then
                ' Example: ID 42 gives 42.dot in the templates folder.
                strFileName = inTemplateID.ToString + ".dot"
            ElseIf intNewUpdate <> 3 Then
                strFileName = frDocTemplates.dgDocTemplates.SelectedRows(0).Cells(3).Value
            End If
            Dim strPath As String = If(intNewUpdate = 3, strFileName, strDocLibPath + "\templates\" + strFileName)
            Me.Cursor = Cursors.WaitCursor
            ' oWord must be set by fnLoadWord before its version is checked below.
            fnLoadWord()
            ' Access only if Office can handle it
            If oWord.Version = "14.0" Or oWord.Version = "15.0" Or oWord.Version = "16.0" Then
                ' Open template
                oWord.Documents.Open(strPath)

                ' Create Bookmarks
                subCreateBookMarks()

                ' Save bookmarks       
                oWord.ActiveDocument.Save()
                fnMessageBox(fnGetMsg(76), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Supported only by Word 2010/2013/2016", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Me.Cursor = Cursors.Default
            ' Word is quit on both version paths, after the wait cursor is reset.
            oWord.Quit()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            oWord.Quit()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub txtTemplateName_Enter(sender As Object, e As EventArgs) Handles txtTemplateName.Enter
        strTemp = txtTemplateName.Text
    End Sub

    Private Sub txtTemplateName_Leave(sender As Object, e As EventArgs) Handles txtTemplateName.Leave
        Dim inRes As Integer

        ' Check if template exists
        If txtTemplateName.Text <> strTemp Then
            ' Runs only when the text changed since entry, so leaving an unchanged existing name
            ' gives no warning.
            inRes = fnCountRecords("Templates", "Description", Trim(txtTemplateName.Text))
            If inRes > 0 Then
                fnMessageBox(fnGetMsg(27), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                ' A taken name gets two spaces and the ID appended: "Letter" with ID 42 becomes
                ' "Letter  42".
                txtTemplateName.Text = txtTemplateName.Text + "  " + inTemplateID.ToString
            End If
        End If
        ' Field can not be empty
        If txtTemplateName.Text = String.Empty Then
            ' An empty box becomes two spaces plus the ID, e.g. "  42", and focus goes back to it;
            ' subUpdate trims the spaces when saving.
            txtTemplateName.Text = txtTemplateName.Text + "  " + inTemplateID.ToString
            txtTemplateName.Select()
        End If
    End Sub

    Private Sub cmbTemplateType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTemplateType.SelectedIndexChanged
        If cmbTemplateType.Text = "Word" Then
            ' Bookmarks are offered for Word only outside mode 0, where no file exists until Open
            ' is pressed.
            If intNewUpdate <> 0 Then
                btCreateBookmarks.Visible = True
            End If
        Else
            btCreateBookmarks.Visible = False
        End If
    End Sub

    ' Cancel action
    Private Sub btCancel_Click(sender As Object, e As EventArgs) Handles btCancel.Click
        ' Nothing is undone here: a file copied during an import in Load, or a row inserted by
        ' btOpen_Click in mode 0, stays in place. Closed before it is disposed: that ends ShowDialog
        ' and enables the owner again, which Mono leaves disabled after a Dispose alone.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        Dim newfrHelp As New frHelp
        newfrHelp.Owner = Me
        ' Set before Show, so frHelp can read which form asked for help when it loads.
        HelpForm = Me.Name
        newfrHelp.Show()
    End Sub

    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
End Class
