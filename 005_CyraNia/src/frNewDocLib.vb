Imports System.Data.SqlClient

''' <summary>
''' Dialog that adds a row to the DocLib table and then refreshes the library list. OK validates
''' first: the description must be non-empty and unused in objDocLibCollection, and the path must be
''' an existing folder. It then picks the lowest unused "Lib&lt;n&gt;" code and inserts the row with
''' parameters. Next it reloads objDocLibCollection and has frDocLib reload and select the new row.
''' OK and Cancel both save the window position and dispose the form. Load applies the locale labels
''' and the saved position.
''' </summary>
Public Class frNewDocLib
    ''' <summary>
    ''' Adds a library under the next free code ("Lib2", "Lib3", ...). Libraries are found by their
    ''' description elsewhere, so it must be new, and the path must exist, as frDocLib requires when
    ''' a path is edited. The library list of frDocLib is refreshed and the new row selected.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim strDescription As String = Trim(txtDescription.Text)
        Dim strPath As String = Trim(txtPath.Text)

        ' The description is checked in two ways. An empty description is rejected. So is one for
        ' which LibName returns a record with a non-empty Code, which is how an existing library
        ' shows up in this lookup.
        If strDescription = "" Or objDocLibCollection.LibName(strDescription).Code <> "" Then
            fnMessageBox("Enter a description that no other library has.", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            txtDescription.Focus()
            Exit Sub
        End If
        If Not System.IO.Directory.Exists(strPath) Then
            fnMessageBox("Directory is not found. Check Path spelling or permissions.", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            txtPath.Focus()
            Exit Sub
        End If

        Dim intLib As Integer = 1
        ' Probes Lib1, Lib2, ... and stops at the first code whose lookup returns an empty Code.
        ' With Lib1, Lib2 and Lib4 present, the new library gets Lib3, so a gap is filled before
        ' any higher number is used.
        Do While objDocLibCollection("Lib" & intLib).Code <> ""
            intLib += 1
        Loop

        Dim sqlConnection As New SqlConnection(connStr)
        Try
            Cursor = Cursors.WaitCursor
            Dim sqlCmd As New SqlCommand("INSERT INTO DocLib(LibCode,LibDescription,DocumentPath) VALUES(@LibCode,@LibDescription,@DocumentPath)", sqlConnection)
            sqlCmd.Parameters.AddWithValue("@LibCode", "Lib" & intLib)
            sqlCmd.Parameters.AddWithValue("@LibDescription", strDescription)
            sqlCmd.Parameters.AddWithValue("@DocumentPath", strPath)
            sqlConnection.Open()
            sqlCmd.ExecuteNonQuery()
            sqlConnection.Close()

            ' The shared collection is reloaded before frDocLib is refreshed, so later uniqueness
            ' checks and code probes see the new library.
            fnCreateDocLibCollection("0000")
            frDocLib.fnGetData()
            frDocLib.subSelectRow(strDescription, 0)
            Cursor = Cursors.Default
            ' Disposed rather than hidden, so the next New starts with empty boxes.
            subSavePosition(Me)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Dispose()
        Catch ex As Exception
            Cursor = Cursors.Default
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            sqlConnection.Close()
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        subSavePosition(Me)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub btBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowse.Click
        With FolderBrowserDialog
            .SelectedPath = txtPath.Text
            .Description = fnGetMsg(25)
            If .ShowDialog() = DialogResult.OK Then txtPath.Text = .SelectedPath
        End With
    End Sub

    Private Sub frNewDocLib_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the position when the window is closed by a route other than the two buttons.
        subSavePosition(Me)
    End Sub

    Private Sub frNewDocLib_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        subGetLocaleLabel(Me)
        subGetPosition(Me)
    End Sub

    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        Dim dialog As New frHelp()
        dialog.Owner = Me
        HelpForm = Me.Name
        dialog.Show()
    End Sub

    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Cursor = Cursors.Default
    End Sub
End Class
