''' <summary>
''' A Windows form for maintaining the classification table. A grid lists the names, in-grid edits
''' become inserts or updates, and a button deletes the selected record. RowEnter and CellBeginEdit
''' turn the current row's name into its database ID in the shared ID field, with 0 meaning the new
''' row. CellEndEdit, delete and the section combo then act on that ID, so they depend on those
''' events having run for the same row. When VER is 3, a workgroup combo filters the grid by
''' SectionID and a section combo moves the selected classification to another section.
''' </summary>
Public Class frClassifications
    ''' <summary>
    ''' Name being committed by CellEndEdit; fnUpdateClassification compares this field, not its own
    ''' parameter, against strOldValue.
    ''' </summary>
    Private strNewSClassification As String
    ''' <summary>
    ''' Database ID of the row being entered or edited, looked up by name; 0 stands for the grid's
    ''' new row and makes CellEndEdit insert.
    ''' </summary>
    Private ID As Integer
    ''' <summary>
    ''' Name the row had when it was entered, used to restore a rejected or emptied edit and to
    ''' recognise case-only renames.
    ''' </summary>
    Private strOldValue As String

    ''' <summary>
    ''' Rebinds the grid to a fresh DataTable on every call; returns False only for SQL errors,
    ''' which are shown to the user.
    ''' </summary>
    Public Function fnGetData(ByVal strSql As String) As Boolean
        'subroutine populates DataGrid
        Try
            Dim adapter As SqlClient.SqlDataAdapter
            Dim source As BindingSource
            Dim table As DataTable
            Dim connection As SqlClient.SqlConnection
            Dim strConnString As String = connStr

            connection = New SqlClient.SqlConnection(connStr)

            ' An empty query loads every classification; any other query must also return
            ' SectionID as its second column, because column 1 is hidden below.
            If strSql = "" Then strSql = "SELECT classification, SectionID FROM classification ORDER BY classification"
            adapter = New SqlClient.SqlDataAdapter(strSql, strConnString)

            source = New BindingSource()
            table = New DataTable("table")

            adapter.Fill(table)
            source.DataSource = table
            subLetGoNewRow(dgClassifications)
            dgClassifications.DataSource = source
            ' SectionID is fetched only for filtering and stays out of view; a query with fewer
            ' than two columns would make this index fail outside the SqlException handler.
            dgClassifications.Columns(1).Visible = False

            Return True
        Catch oExcept As SqlClient.SqlException
            MessageBox.Show(oExcept.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub frClassifications_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        subSavePosition(Me)
    End Sub

    Private Sub frClassifications_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'subroutine populates grid when form is loaded
        Try
            Dim strSQL As String

            'Populate DataGrid
            Call fnGetData("")

            ' The grid is filled before position and locale labels are applied, so the header
            ' caption set later lands on existing columns.
            subGetPosition(Me)

            'Set form language
            subGetLocaleLabel(Me)

            'Set workgroup combobox
            cmbWorkgroups.Sorted = True
            strSQL = "SELECT SectionDescription FROM section WHERE SectionID<>0"
            subPopulateCombo(cmbWorkgroups, strSQL, connStr, "SectionDescription")
            ' The "all" and "None" captions are added after the sections, and Sorted puts them in
            ' alphabetical order among the section names.
            cmbWorkgroups.Items.Add(arCaptions(188)) 'all
            cmbWorkgroups.Items.Add(arCaptions(336)) 'None
            ' Selecting the None item through Text can raise SelectedIndexChanged, which under VER
            ' 3 reloads the grid with only unsectioned classifications.
            cmbWorkgroups.Text = arCaptions(336)

            'Populae Section Combo box
            cmbSection.Sorted = True
            strSQL = "SELECT SectionDescription FROM section WHERE SectionID<>0"
            subPopulateCombo(cmbSection, strSQL, connStr, "SectionDescription")
            cmbSection.Items.Add(arCaptions(336))

            'Izgled forme
            dgClassifications.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            dgClassifications.Columns(0).HeaderText = arCaptions(58)

            dgClassifications.Select()

            ' Outside VER 3 the workgroup and section controls are hidden and the grid keeps the
            ' full list loaded above.
            If VER <> 3 Then
                cmbWorkgroups.Visible = False
                cmbSection.Visible = False
                lblWG.Visible = False
            End If

        Catch oExcept As Exception
            MessageBox.Show(oExcept.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDelete.Click
        Call fnDeleteClassification()
    End Sub

    Private Sub btClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub


    'Edit Classifications
    Private Sub dgClassifications_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgClassifications.CellBeginEdit

        ' An empty cell (DBNull, or Nothing under Mono) means the user is on the new row, so ID 0
        ' makes CellEndEdit insert instead of update.
        If Convert.ToString(dgClassifications.Rows(e.RowIndex).Cells(0).Value) = "" Then
            ID = 0
        Else
            strNewSClassification = dgClassifications.Rows(e.RowIndex).Cells(0).Value
            ' Apostrophes are doubled for this lookup, while insert and update strip them, so a
            ' name typed with an apostrophe is stored without it.
            ID = fnFind("SELECT ID FROM classification WHERE classification='" & Replace(strNewSClassification, "'", "''") & "'", "ID")
        End If

    End Sub

    Private Sub dgClassifications_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgClassifications.CellEndEdit

        'subroutine
        ' Under Mono the new row's cell reads Nothing while the typed name is in its table row.
        Dim objValue As Object = fnRowValue(dgClassifications.Rows(e.RowIndex))
        ' An emptied name is never written; an existing row gets its old name back, and the new
        ' row is discarded.
        If Convert.ToString(objValue) = "" Then
            'NO VALUE! Entry should be deleted!

            dgClassifications.EndEdit()
            If ID = 0 Then
                'CANCEL INSERT and DELETE EMPTY ITEM
                subEndNewRow(dgClassifications, Sub() cmbWorkgroups_SelectedIndexChanged(cmbWorkgroups, EventArgs.Empty))
            Else
                'CANCEL CHANGES and ENTER OLD VALUE
                dgClassifications.Rows(e.RowIndex).Cells(0).Value = strOldValue
            End If


            Exit Sub
        Else
            'VALUE EXISTS
            strNewSClassification = objValue

            ' On failure the row is let go (the list read again) or its old name restored, so the
            ' grid keeps matching the table.
            If ID = 0 Then
                'NEW ENTRY
                fnNewClassification(strNewSClassification)
                ' The grid is reloaded whether or not the insert succeeded, so a rejected
                ' duplicate disappears from the grid instead of lingering unsaved.
                subEndNewRow(dgClassifications, Sub() cmbWorkgroups_SelectedIndexChanged(cmbWorkgroups, EventArgs.Empty))
            Else
                'UPDATE ENTRY 
                If fnUpdateClassification(strNewSClassification) = False Then dgClassifications.Rows(e.RowIndex).Cells(0).Value = strOldValue
            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns False for duplicates and errors; the duplicate check and the insert both use the
    ''' name after quote removal.
    ''' </summary>
    Public Function fnNewClassification(ByVal strNew As String) As Boolean
        'Function inserts into database new classification
        Try

            Dim strSQL As String
            ' Quotes are removed rather than escaped, so "O'Neil" is checked and stored as
            ' "ONeil".
            strNew = Replace(strNew, "'", "")

            'Provjeri da li vec postoji taj dokumenttype
            strSQL = " classification='" & strNew & "'"
            If fnCountRecords_2("classification", strSQL) > 0 Then
                fnMessageBox(fnGetMsg(20), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End If


            'Upisivanje u bazu
            Dim connection As New SqlClient.SqlConnection(connStr)
            Dim cmd As New SqlClient.SqlCommand
            ' The new record's workgroup is whatever the workgroup combo shows at commit time.
            Dim intWorkgroupID As Integer = CInt(objSectionCollection.SectionName(cmbWorkgroups.Text).ID)

            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "spNewClassification14"
            cmd.Connection = connection
            cmd.CommandTimeout = intTimeOut 'COMMAND EXPIRE

            cmd.Parameters.AddWithValue("@strNew", strNew)
            cmd.Parameters.AddWithValue("@intWorkgroupID", intWorkgroupID)
            connection.Open()

            cmd.ExecuteNonQuery()

            connection.Close()

            Return True
        Catch oExcept As Exception
            MessageBox.Show(oExcept.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function


    Public Function fnUpdateClassification(ByVal strNew As String) As Boolean
        'funkcija updata u bazi
        Try

            Dim mstrSql As String

            strNew = Replace(strNew, "'", "")

            'provjerava ako postoji vec entry sa istim imenom i ako postoji > ERROR
            mstrSql = " classification='" & strNew & "'"

            ' A case-only rename such as "memo" to "Memo" would match its own record under a
            ' case-insensitive comparison, so a match is allowed when old and new names are equal
            ' ignoring case.
            If fnCountRecords_2("classification", mstrSql) > 0 And (strNewSClassification.ToLower <> strOldValue.ToLower) Then
                fnMessageBox(fnGetMsg(20), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End If

            'updata u bazi
            Dim connection As New SqlClient.SqlConnection(connStr)
            Dim cmd As SqlClient.SqlCommand
            connection.Open()

            ' ID comes from CellBeginEdit for the edited row, so only that record is renamed.
            mstrSql = "UPDATE [classification] SET [classification] =" & "'" & strNew & "'" & " WHERE ID = " & ID.ToString
            cmd = New SqlClient.SqlCommand(mstrSql, connection)
            cmd.ExecuteNonQuery()

            connection.Close()

            Return True
        Catch oExcept As Exception
            MessageBox.Show(oExcept.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the record whose ID the last RowEnter set; returns True also when the user answers
    ''' No, which is the default button.
    ''' </summary>
    Public Function fnDeleteClassification() As Boolean
        'function deletes record in classification table
        Try
            Dim mstrSql As String

            If fnMessageBox(fnGetMsg(17), "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                Dim connection As New SqlClient.SqlConnection(connStr)
                Dim cmd As SqlClient.SqlCommand

                dgClassifications.SuspendLayout()

                connection.Open()
                ' With ID 0 (the new row entered last), the statement matches no classification
                ' with a positive ID.
                mstrSql = "DELETE FROM [classification]" & " WHERE ID = " & ID.ToString
                cmd = New SqlClient.SqlCommand(mstrSql, connection)
                cmd.ExecuteNonQuery()

                connection.Close()

                ' Reloads the unfiltered list, so any workgroup filter is dropped until the combo
                ' is changed again.
                fnGetData("")

                dgClassifications.ResumeLayout()
            End If

            Return True
        Catch oExcept As Exception
            MessageBox.Show(oExcept.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub dgClassifications_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgClassifications.RowEnter
        'Set ID of clicked record
        Dim strClassification As String = Convert.ToString(dgClassifications.Rows(e.RowIndex).Cells(0).Value)
        Dim intSectionID As Integer

        If strClassification <> "" Then
            strOldValue = strClassification
            ' Names are kept unique by the duplicate checks in insert and update, so the name
            ' identifies one ID.
            ID = fnFind("SELECT ID FROM classification WHERE classification='" & Replace(strClassification, "'", "''") & "'", "ID")
            If VER = 3 Then
                'Set Section combo
                intSectionID = fnLookup("SectionID", "Classification", "ID=" & ID)
                If intSectionID = 0 Then
                    cmbSection.Text = arCaptions(336)
                Else
                    ' Assigning the combo's text can raise its SelectedIndexChanged, which writes
                    ' this section back to the same ID.
                    cmbSection.Text = objSectionCollection(CStr(intSectionID)).Name
                End If
            End If

            btDelete.Enabled = True
            cmbSection.Enabled = True
        Else
            ' The new row has no record yet, so deleting and assigning a section are disabled
            ' until a saved row is entered.
            ID = 0
            btDelete.Enabled = False
            cmbSection.Enabled = False
        End If
    End Sub

    'Help picture box
    Private Sub imgHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        'display import help form
        Dim frHelp As New frHelp
        ' Setting Owner keeps the non-modal help window above this form, and HelpForm records
        ' which form asked for help.
        frHelp.Owner = Me
        HelpForm = Me.Name
        frHelp.Show()

    End Sub

    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover

        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only VER 3 filters; other versions keep the list loaded at start-up.
    ''' </summary>
    Private Sub cmbWorkgroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWorkgroups.SelectedIndexChanged

        If VER = 3 Then
            cmbSection.Visible = False

            Dim strSQL As String
            ' "All" blocks adding rows and shows the section combo, and a specific workgroup
            ' allows adding; None leaves the add setting as it was.
            If cmbWorkgroups.Text = arCaptions(188) Then
                'VALUE ALL
                dgClassifications.AllowUserToAddRows = False
                ' An empty query makes fnGetData load every classification.
                strSQL = ""

                cmbSection.Visible = True
            ElseIf cmbWorkgroups.Text = arCaptions(336) Then
                'VALUE NONE
                strSQL = "SELECT classification, SectionID FROM classification WHERE SectionID=" & 0

            Else
                'Specific workgroup
                dgClassifications.AllowUserToAddRows = True
                ' The SectionID filter uses the ID that the section collection maps to the chosen
                ' name.
                strSQL = "SELECT classification, SectionID FROM classification WHERE SectionID=" & objSectionCollection.SectionName(cmbWorkgroups.Text).ID
            End If
            'Repopulate grid
            fnGetData(strSQL)
            dgClassifications.Focus()
        End If

    End Sub

    Private Sub cmbSection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSection.SelectedIndexChanged
        If VER = 3 Then
            'Update section field whenever section combo is changed
            Dim mstrSql As String
            Dim connection As New SqlClient.SqlConnection(connStr)
            Dim cmd As SqlClient.SqlCommand
            Dim intSectionID As Integer

            ' The section name shown in the combo is mapped back to its ID before the update.
            intSectionID = objSectionCollection.SectionName(cmbSection.Text).ID

            Try
                connection.Open()

                ' Moves the record entered last, identified by the shared ID, into the chosen
                ' section.
                mstrSql = "UPDATE [classification] SET [SectionID] =" & intSectionID & " WHERE ID = " & ID.ToString
                cmd = New SqlClient.SqlCommand(mstrSql, connection)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' The connection is closed whether or not the update threw.
                connection.Close()
            End Try

            dgClassifications.Focus()

        End If

    End Sub
End Class
