' Lets the user list, add, rename and delete template categories held in the TemplateLib table,
' shown in a one-column grid bound through a BindingSource to a DataTable that subGetData reloads.
' Entering a row stores its text and looks up its LibID in objTemplateLibCollection, and the
' delete button is enabled only when no templates refer to it. CellBeginEdit sets LibID to 0 for
' the empty new row, so CellEndEdit inserts; otherwise it updates that LibID. Successful writes
' rebuild objTemplateLibCollection. On closing, the category combo of frDocTemplates is refilled
' from that collection.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Globalization

Public Class frDocTemplateCategories
    ''' <summary>
    ''' Shared by the grid and subGetData: each reload swaps only its DataSource, so the grid stays
    ''' bound without being rebound.
    ''' </summary>
    Dim bindingSource As New BindingSource
    ''' <summary>
    ''' Id of the row entered or being edited, set in RowEnter and CellBeginEdit and used by delete
    ''' and update; 0 marks an insert.
    ''' </summary>
    Private LibID As Integer
    Private strNewLib As String
    ''' <summary>
    ''' Text of the row when it was entered; restored into the cell when a rename is emptied or
    ''' refused, and compared in fnUpdateLib to allow case-only renames.
    ''' </summary>
    Private strOldValue As String
    ''' <summary>
    ''' True while fnDeleteLib runs, so row events fired by the reload skip their database lookups.
    ''' </summary>
    Private FlagDelete As Boolean

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The combo is rebuilt with "-ALL-" first, then each description in collection order, so
    ''' frDocTemplates sees categories added, renamed or deleted here.
    ''' </summary>
    Private Sub frDocTemplateCategories_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim objTemplateLib As TemplateLib

        frDocTemplates.cmbCategory.Items.Clear()
        frDocTemplates.cmbCategory.Items.Add("-ALL-")

        'filling ComboBox Category with data
        For Each objTemplateLib In objTemplateLibCollection

            With objTemplateLib
                frDocTemplates.cmbCategory.Items.Add(.LibDescription)

            End With

        Next
        subSavePosition(Me)

    End Sub

    ''' <summary>
    ''' Captions are read before the data; binding happens after subGetData has filled the source.
    ''' Any exception, including selecting row 0, is shown instead of stopping the form.
    ''' </summary>
    Private Sub frDocTemplateCategories_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            subGetLocaleLabel(Me)
            subGetData()
            dgLibraries.DataSource = bindingSource 'set datasource
            subGetPosition(Me)
            dgLibraries.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            dgLibraries.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' The query returns only libDescription, so column 0 is the category name.
            dgLibraries.Columns(0).HeaderText = arCaptions(71) 'Categories

            dgLibraries.Select()
            dgLibraries.Rows(0).Selected = True

        Catch ex As Exception

            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' A fresh DataTable is built on every call. Only SqlException is caught here; other errors
    ''' reach the caller.
    ''' </summary>
    Public Sub subGetData()
        Try
            Dim strConnString As String = connStr
            Dim conn As New SqlConnection(connStr)
            Dim strSQL As String = "SELECT libDescription FROM TemplateLib ORDER BY libDescription"

            Dim da As New SqlDataAdapter(strSQL, strConnString)
            Dim table As New DataTable("table")
            ' The table's culture governs how its string comparisons and sorting behave.
            table.Locale = CultureInfo.CurrentUICulture
            da.Fill(table)
            subLetGoNewRow(dgLibraries)
            bindingSource.DataSource = table 'connect recordset to databinding source
        Catch SqlExc As SqlException

            MessageBox.Show(SqlExc.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Example: entering a row whose category has LibID 5 calls fnCountRecords("Templates",
    ''' "TemplateLib", "5"). Any count above 0 disables delete.
    ''' </summary>
    Private Sub dgLibraries_RowEnter(sender As Object, e As DataGridViewCellEventArgs) _
                Handles dgLibraries.RowEnter
        'Check Is there any records that  are connected with that category
        Dim strCategory As String
        ' During deletion the grid is reloaded, which fires RowEnter on rows that may no longer
        ' exist in the collection.
        If FlagDelete = True Then Exit Sub
        Try 'Get library name
            strCategory = Convert.ToString(dgLibraries.Rows.Item(e.RowIndex).Cells(0).Value)
            strOldValue = strCategory
            ' The empty new row has no value (DBNull once Mono adds it) and Convert.ToString turns it into "", so delete stays off there.
            If strCategory = "" Then
                btDelete.Enabled = False
                Exit Sub
            End If
            'GetLibID
            LibID = objTemplateLibCollection.LibDescription(strCategory).LibID

            If fnCountRecords("Templates", "TemplateLib", CStr(LibID)) > 0 Then
                'There are templates for this library
                btDelete.Enabled = False
            Else

                btDelete.Enabled = True

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default. Returns True when the user declines as well as
    ''' after deleting; False only when an error occurred.
    ''' </summary>
    Private Function fnDeleteLib() As Boolean
        ' Set before the dialog so no RowEnter lookup runs until the delete and the reload are
        ' done.
        FlagDelete = True
        Try
            If fnMessageBox(fnGetMsg(17), "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim cmd As SqlCommand
                Using conn As SqlConnection = New SqlConnection(connStr)
                    'declare command
                    conn.Open()
                    Dim strSQL As String = "DELETE FROM [TemplateLib] WHERE LibID = " & LibID.ToString

                    cmd = New SqlCommand(strSQL, conn)

                    cmd.ExecuteNonQuery()
                    conn.Close()
                End Using
                ' The collection is rebuilt before the grid reloads, so later description-to-LibID
                ' lookups match the remaining rows.
                fnCreateTemplateLibCollection("")
                subGetData()
            End If
            FlagDelete = False
            Return True
        Catch ex As Exception

            ' Cleared on the error path too, otherwise RowEnter would stay disabled for the rest
            ' of the form's life.
            FlagDelete = False
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        fnDeleteLib()

    End Sub

    Private Sub dgLibraries_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles _
            dgLibraries.CellBeginEdit
        ' An empty cell (DBNull, or Nothing before Mono adds the row) means the new row, and LibID
        ' = 0 marks the edit as an insert.
        If Convert.ToString(dgLibraries.Rows.Item(e.RowIndex).Cells(0).Value) = "" Then
            LibID = 0
        Else
            ' The name before editing identifies the row; its LibID tells CellEndEdit which record
            ' to update.
            strNewLib = dgLibraries.Rows.Item(e.RowIndex).Cells(0).Value

            LibID = objTemplateLibCollection.LibDescription(strNewLib).LibID
        End If

    End Sub

    Private Sub dgLibraries_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles _
        dgLibraries.CellEndEdit
        'update DB
        ' An empty cell is DBNull, or Nothing in Mono's new row, whose typed name is in its table row.
        Dim objValue As Object = fnRowValue(dgLibraries.Rows.Item(e.RowIndex))
        ' An edit that leaves the cell empty writes nothing: a new row is discarded, and an
        ' existing row gets its entered text back.
        If Convert.ToString(objValue) = "" Then
            dgLibraries.EndEdit()
            If LibID = 0 Then
                subEndNewRow(dgLibraries, AddressOf subGetData)
            Else
                dgLibraries.Rows.Item(e.RowIndex).Cells(0).Value = strOldValue
            End If
        Else
            strNewLib = objValue

            If LibID = 0 Then 'add new updateDB
                ' Stored or refused, the typed row is let go and the categories read again.
                fnNewLib(strNewLib)
                subEndNewRow(dgLibraries, AddressOf subGetData)

            Else 'update DB
                ' A refused or failed rename puts the previous name back, so the grid matches the
                ' database.
                If fnUpdateLib(strNewLib) = False Then
                    dgLibraries.Rows.Item(e.RowIndex).Cells(0).Value = strOldValue
                End If
            End If
        End If
    End Sub

    Public Function fnNewLib(ByVal strNew As String) As Boolean
        Try
            ' Example: if "Letters" already exists, typing "Letters" again shows message 20 and
            ' returns False without inserting.
            If fnCountRecords("TemplateLib", "libDescription", strNew) > 0 Then 'The same category already exists
                fnMessageBox(fnGetMsg(20), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End If
            'declare command
            Dim cmd As SqlCommand
            Using conn As SqlConnection = New SqlConnection(connStr)
                conn.Open()
                ' LibID is not supplied, so the database is left to assign it.
                Dim strSQL As String = "INSERT INTO TemplateLib(libDescription) VALUES (@libDescription)"

                cmd = New SqlCommand(strSQL, conn)
                cmd.Parameters.AddWithValue("@libDescription", strNew)

                cmd.ExecuteNonQuery()
                conn.Close()
            End Using
            fnCreateTemplateLibCollection("")
            Return True
        Catch ex As Exception

            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        End Try

    End Function

    Public Function fnUpdateLib(ByVal strNew As String) As Boolean
        Try
            ' The duplicate check is skipped when the new name differs from the old only in case.
            ' For example, "letters" to "Letters" passes even though a match is counted.
            If fnCountRecords("TemplateLib", "libDescription", strNew) > 0 And strNewLib.ToLower <> strOldValue.ToLower Then ' The same category already exists
                fnMessageBox(fnGetMsg(20), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End If
            'declare command
            Dim cmd As SqlCommand
            Using conn As SqlConnection = New SqlConnection(connStr)
                conn.Open()
                Dim strSQL As String = "UPDATE [TemplateLib] SET [libDescription] = @libDescription WHERE LibID = " & LibID.ToString

                cmd = New SqlCommand(strSQL, conn)
                cmd.Parameters.AddWithValue("@libDescription", strNew)

                cmd.ExecuteNonQuery()
                conn.Close()
            End Using
            fnCreateTemplateLibCollection("")
            ' Reloads frDocTemplates so it shows the new category name.
            frDocTemplates.subGetData()
            Return True
        Catch ex As Exception

            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        End Try
    End Function

    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        Dim frmHelp As frHelp
        frmHelp = New frHelp

        frmHelp.Owner = Me

        ' Records this form's name in HelpForm before the help window, owned by this form, is
        ' shown.
        HelpForm = Me.Name
        frmHelp.Show()
    End Sub

    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        ' The hand cursor marks the help image as clickable while the mouse is over it.
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
End Class
