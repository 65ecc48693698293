Option Explicit On
Option Strict On

Imports System.IO


Imports System.Data.SqlClient

Public Class frDocTemplates
    'generic declarations
    Dim dataAdapter As New SqlDataAdapter
    Dim bindingSource As New BindingSource
    Dim tbTemplates As DataTable

    Sub subGetData()

        Try
#Disable Warning BC42016 ' Conversion from string to integer is not allowed. Use the 'Val' function.
            Dim connection As SqlConnection = New SqlConnection(connStr)
#Enable Warning BC42016 ' Conversion from string to integer is not allowed. Use the 'Val' function.

            Dim strSQLStatement As String
            Dim strstrFilter As String

            strSQLStatement = "SELECT  TemplateLib.LibDescription,Templates.Description,Templates.strDateFormat, Templates.TemplateDot ,Templates.id FROM  TemplateLib INNER JOIN Templates ON TemplateLib.LibID = Templates.TemplateLib "
            ' The text "-ALL-" must match the item added in Load; if either is changed alone, the
            ' unfiltered branch can never be chosen.
            If cmbCategory.Text = "-ALL-" Then
                ' Rows with an id of 1 or less are never listed, whatever the category.
                strstrFilter = " WHERE Templates.id>1  ORDER BY LibDescription, Description"

            Else
                ' The category name is used as a LIKE pattern, so a % or _ in it acts as a
                ' wildcard.
                strstrFilter = " WHERE Templates.id>1 AND TemplateLib.LibDescription LIKE @LibDescription ORDER BY  Description"

            End If

            strSQLStatement = strSQLStatement & strstrFilter

            dataAdapter = New SqlDataAdapter(strSQLStatement, connStr)
            If cmbCategory.Text <> "-ALL-" Then
                dataAdapter.SelectCommand.Parameters.AddWithValue("@LibDescription", cmbCategory.Text)
            End If
            ' Each call builds a new table and adapter and points the binding source at them, so
            ' the grid always shows only the latest query.
            tbTemplates = New DataTable("Table")
            tbTemplates.Locale = System.Globalization.CultureInfo.CurrentUICulture
            dataAdapter.Fill(tbTemplates)
            bindingSource.DataSource = tbTemplates
        Catch ex1 As SqlException
            MessageBox.Show(ex1.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try

    End Sub

    Private Sub frDocTemplates_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The position saved here is restored by subGetPosition in Load.
        subSavePosition(Me)
    End Sub

    Private Sub frDocTemplates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            subGetLocaleLabel(Me)

            Dim dgView As New DataGridView
            dgView = dgDocTemplates

            Call Me.SuspendLayout()
            Me.RightToLeftLayout = True
            ' RightToLeftLayout only takes effect once RightToLeft is Yes.
            If RTL = True Then Me.RightToLeft = Windows.Forms.RightToLeft.Yes

            With dgView
                'Set format
                .Columns.Clear()
                .AllowUserToResizeColumns = False
                .AllowUserToAddRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .AutoGenerateColumns = False


                'SET UP COLUMNS
                .ColumnHeadersVisible = True
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .BorderStyle = BorderStyle.FixedSingle

                'Column 1
                Dim t_colhdr0 As New DataGridViewTextBoxColumn()
                .Columns.Insert(0, t_colhdr0)

                'Column 2
                Dim t_colhdr1 As New DataGridViewTextBoxColumn()
                .Columns.Insert(1, t_colhdr1)

                'Column 3
                Dim t_colhdr2 As New DataGridViewTextBoxColumn()
                .Columns.Insert(2, t_colhdr2)

                'Column 4
                Dim t_colhdr3 As New DataGridViewTextBoxColumn()
                .Columns.Insert(3, t_colhdr3)

                'Column 5
                Dim t_colhdr4 As New DataGridViewTextBoxColumn()
                .Columns.Insert(4, t_colhdr4)

                ' With AutoGenerateColumns off, only these five columns exist. Other handlers read
                ' the file name from Cells(3) and the id from Cells(4), so the column order must
                ' stay as it is. The grid is bound once the first query has filled bindingSource
                ' (cmbCategory below): Mono binds a grid bound to an empty source to no field.
                .Columns(0).DataPropertyName = "LibDescription"
                .Columns(1).DataPropertyName = "description"
                .Columns(2).DataPropertyName = "strDateFormat"
                .Columns(3).DataPropertyName = "TemplateDot"
                .Columns(4).DataPropertyName = "id"

                .Columns(0).HeaderText = arCaptions(71)
                .Columns(1).HeaderText = arCaptions(38)
                .Columns(2).HeaderText = arCaptions(77)
                .Columns(3).HeaderText = arCaptions(78)

                .Columns(0).Width = 100
                .Columns(1).Width = 320
                .Columns(2).Width = 90
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' The id column is hidden but still bound, because Delete reads the record id from
                ' it.
                .Columns(4).Visible = False

            End With

            subGetPosition(Me)
            Dim docLibrary As TemplateLib

            cmbCategory.Items.Clear()
            cmbCategory.Items.Add("-ALL-")
            For Each docLibrary In objTemplateLibCollection
                cmbCategory.Items.Add(docLibrary.LibDescription)
            Next
            ' Setting Text to an existing item selects it. That fires SelectedIndexChanged, which
            ' runs the first query, so the row check below sees loaded data.
            cmbCategory.Sorted = True
            cmbCategory.Text = "-ALL-"

            Me.ResumeLayout()

            If dgDocTemplates.Rows.Count > 0 Then
                dgDocTemplates.Focus()
                dgDocTemplates.SelectedRows(0).Selected = True
            End If

            subCheckForDirectory()


        Catch ex As SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub
    Private Sub subCheckForDirectory()
        Dim strLibPath As String = objDocLibCollection("lib1").FullPath
        If Directory.Exists(strLibPath) Then
            ' Open and Delete build paths under "\templates" in the lib1 folder, so it is created
            ' here if it is missing.
            If Directory.Exists(strLibPath & "\templates") = False Then
                Directory.CreateDirectory(strLibPath & "\templates")
            End If
        Else 'libary doesnot exist
            fnMessageBox(fnGetMsg(26), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If
    End Sub
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub dgDocTemplates_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDocTemplates.CellEnter

        On Error Resume Next
        ' A row without a TemplateDot file name cannot be opened, deleted, duplicated or updated,
        ' so all four buttons are disabled for it.
        If IsDBNull(dgDocTemplates.Rows(e.RowIndex).Cells(3).Value) = True Then 'TemplateDot is null
            'disable open button
            btOpen.Enabled = False
            btDelete.Enabled = False
            btDuplicate.Enabled = False
            btUpdate.Enabled = False
            Exit Sub
        End If

        btOpen.Enabled = True
        btDelete.Enabled = True
        btDuplicate.Enabled = True
        btUpdate.Enabled = True
    End Sub

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        Try
            Dim strMessage As String = fnGetMsg(17) 'Are you sure you want to delete the selected item?

            Dim strTemplate As String
            Dim strTemplateID As String
            Dim strLibName As String
            Dim strLibPath As String
            Dim strSource As String
#Disable Warning BC42016 ' Conversion from string to integer is not allowed. Use the 'Val' function.
            Dim intRow As Integer
#Disable Warning BC42016 ' Conversion from string to integer is not allowed. Use the 'Val' function.
#Disable Warning BC42016 ' Conversion from string to integer is not allowed. Use the 'Val' function.
            Dim intDBRow As Integer
#Disable Warning BC42016 ' Conversion from string to integer is not allowed. Use the 'Val' function.
#Disable Warning BC42016 ' Conversion from string to integer is not allowed. Use the 'Val' function.
            Dim connection As SqlConnection
#Disable Warning BC42016 ' Conversion from string to integer is not allowed. Use the 'Val' function.
            Dim command As SqlCommand
#Disable Warning BC42016 ' Conversion from string to integer is not allowed. Use the 'Val' function.
            Dim strSQL As String




            If fnMessageBox(strMessage, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The database record is deleted first and the file last. If File.Delete fails,
                ' the record is already gone and only the message is shown.
                intRow = dgDocTemplates.SelectedRows(0).Index 'get selected row#
                intDBRow = CInt(dgDocTemplates.Rows(intRow).Cells(4).Value) 'get template id from dgtools
                connection = New SqlConnection(connStr)
                ' The id passes through CInt, so only an integer reaches the SQL text.
                strSQL = "DELETE FROM [Templates] WHERE ID =" & CStr(intDBRow)
                Try
                    connection.Open()
                    command = New SqlCommand(strSQL, connection)

                    Using command
                        command.ExecuteNonQuery()
                    End Using
                Finally
                    connection.Close()
                End Try
                'recreate collection
                Call fnCreateTemplateCollection("")

                ' The file name must be read before the row is removed from the grid below.
                strTemplate = CStr(dgDocTemplates.SelectedRows(0).Cells(3).Value)

                If IsNothing(strTemplate) Then Exit Sub
                strLibName = objDocLibCollection("lib1").FullPath
                strSource = strLibName & "\templates\" & strTemplate
                dgDocTemplates.Rows.Remove(dgDocTemplates.SelectedRows(0))
                File.Delete(strSource) 'delete file from lib


            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNew.Click

        ' The mode codes are 0 new, 1 update, 2 duplicate and 3 import. Each is set before the
        ' form starts.
        intNewUpdate = 0 'new
        Call subStartForm(frDocTemplateUpdate, Me, True)
    End Sub

    Private Sub cmbCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCategory.SelectedIndexChanged
        'Get records
        subGetData()
        ' Unbound first: bound again to the same source (the screen opened again), Mono keeps its
        ' rows empty.
        dgDocTemplates.DataSource = Nothing
        dgDocTemplates.DataSource = bindingSource

        ' With no rows, CellEnter never fires, so the buttons are disabled here instead.
        If dgDocTemplates.Rows.Count = 0 Then
            btOpen.Enabled = False
            btDelete.Enabled = False
            btDuplicate.Enabled = False
            btUpdate.Enabled = False
        Else
            'set focus
            dgDocTemplates.Focus()
        End If
    End Sub

    Private Sub btUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        'set update
        intNewUpdate = 1 'Update

        Call subStartForm(frDocTemplateUpdate, Me, True)
    End Sub

    ''' <summary>
    ''' This also handles a double-click on cell content, so it acts on whichever row is selected.
    ''' </summary>
    Private Sub btOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpen.Click, dgDocTemplates.CellContentDoubleClick

        Try
            Dim strTemplate As String = CStr(dgDocTemplates.SelectedRows(0).Cells(3).Value)
            Dim strLibName As String = objDocLibCollection("lib1").FullPath
            Dim strtemplatePath As String = strLibName & "\templates\" & strTemplate
            Me.Cursor = Cursors.WaitCursor
            fnOpenTemplate(strtemplatePath)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' The cursor is reset on the error path as well, so a failed open does not leave the
            ' wait cursor showing.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btCategories_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCategories.Click
        Call subStartForm(frDocTemplateCategories, Me, True)
    End Sub

  
    Private Sub btDuplicate_Click(sender As Object, e As EventArgs) Handles btDuplicate.Click
        Me.Cursor = Cursors.WaitCursor
        intNewUpdate = 2 'set to duplicate
        Call subStartForm(frDocTemplateUpdate, Me, True)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btImport_Click(sender As Object, e As EventArgs) Handles btImport.Click
        intNewUpdate = 3 'set to Import
        Call subStartForm(frDocTemplateUpdate, Me, True)
    End Sub

    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        ' Create a new instance of the form to be displayed.
        Dim newForm As New frHelp ' Create a new instance of the form to be displayed.
        newForm.Owner = Me ' Set the Owner property so that the calling form is the owner of the new form.

        HelpForm = Me.Name
        newForm.Show() ' Display the new form.
    End Sub
    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Cursor = Cursors.Default
    End Sub
End Class
