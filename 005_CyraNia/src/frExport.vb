' Exports the documents selected in the frFoldersSearch grid into a folder the user picks,
' recreating each document's folder path beneath that export root. The export path is read from
' and saved to the "cyrania14" registry settings. The form's position is restored on load and
' saved on closing. Export runs only after a Yes confirmation and can empty the export folder
' first. Only documents whose export call returns True are counted.
Imports System.Windows.Forms
Imports System.IO

Public Class frExport

    Private Sub btClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub frExport_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        subSavePosition(Me)
    End Sub

    Private Sub frExport_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        subGetLocaleLabel(Me)
        subGetPosition(Me)
        If RTL Then txtExportPath.TextAlign = HorizontalAlignment.Right
        txtExportPath.BackColor = Color.White
        ' Falls back to the user's Documents folder when no ExportPath setting has been saved yet.
        txtExportPath.Text = GetSetting("cyrania14", "defaults", "ExportPath", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
    End Sub

    Private Sub btFolder_Click(sender As Object, e As EventArgs) Handles btFolder.Click
        With FolderBrowserDialog
            ' The dialog opens at the last saved path, not at the text box contents, so an unsaved
            ' edit in the box is not the starting point.
            .SelectedPath = GetSetting("cyrania14", "defaults", "ExportPath", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
            .Description = fnGetMsg(29)
            If .ShowDialog() = DialogResult.OK Then
                txtExportPath.Text = .SelectedPath
            End If
        End With
    End Sub

    Private Sub btExport_Click(sender As Object, e As EventArgs) Handles btExport.Click
        Try

            Dim msg As String
            Dim ProgressBarTitle As String
            Dim CheckOutMemo As String = fnGetMsg(30) & vbCrLf & fnGetMsg(17)

            ProgressBarTitle = "Exporting..."

            Dim strExportPath = txtExportPath.Text

            ' Button2 is the default, so pressing Enter answers No and nothing is exported.
            If fnMessageBox(CheckOutMemo, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ' The progress maximum is the number of selected rows, so the bar reaches its end
                ' only if every export succeeds.
                Dim maxTreatment As Integer = frFoldersSearch.dgView.SelectedRows.Count ' Selected formDocs
                Dim currentValue As Integer = 0
                Dim iIDNum As Integer
                Dim iVersion As Integer
                Dim strDocLib As String
                Dim strFolder As String
                Dim strSubFolder As String
                Dim strPath As String
                ProgressBar.Maximum = maxTreatment
                ProgressBar.Minimum = 0
                ProgressBar.Visible = True
                If chkClearLib.Checked Then
                    ' Deletes the whole export folder with all its contents and recreates it
                    ' empty. If the folder does not exist, the exception goes to the Catch and
                    ' nothing is exported.
                    My.Computer.FileSystem.DeleteDirectory(strExportPath, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                    Directory.CreateDirectory(strExportPath)
                End If
                For Each My_row As DataGridViewRow In frFoldersSearch.dgView.SelectedRows
                    ' Column 0 gives the ID and column 7 the version. Column 3, after
                    ' fnRemoveInvalid, is passed as the last argument of fnExportDoc.
                    iIDNum = CInt(My_row.Cells(0).Value)
                    iVersion = CInt(My_row.Cells(7).Value)
                    strDocLib = fnGetCardDocLib(iIDNum, iVersion)
                    strSubFolder = fnRemoveInvalid(CStr(My_row.Cells(3).Value))
                    ' The card folder comes as a " / " separated path. For example, "A / B"
                    ' becomes "A\B", so Path.Combine nests it under the export root.
                    strFolder = Replace(fnGetCardFolder(iIDNum, iVersion), " / ", "\")
                    strPath = Path.Combine(strExportPath, strFolder)
                    If Not Directory.Exists(strPath) Then Directory.CreateDirectory(strPath)
                    ' Failed exports are not counted, so the final count can be below the number
                    ' of selected rows.
                    If fnExportDoc(iIDNum, iVersion, strDocLib, strPath, strSubFolder) Then
                        currentValue = currentValue + 1
                        ProgressBar.Value = currentValue ' Set Progress Bar Current Value to increment
                        lblProgressBar.Text = ProgressBarTitle & currentValue & " / " & maxTreatment ' Update the Form

                    End If
                Next
                msg = currentValue & "  " & fnGetMsg(31)

                fnMessageBox(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ProgressBar.Visible = False
                lblProgressBar.Text = ""
                ' The path is saved only after a completed export run, not when the user merely
                ' browses.
                SaveSetting("cyrania14", "defaults", "ExportPath", txtExportPath.Text)

            End If

        Catch ex As Exception
            ' Any exception ends the loop at the failing row; files already written stay on disk
            ' and the path is not saved.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        Dim HelpDlg As frHelp : HelpDlg = New frHelp()
        ' The help window is modeless and owned by this form, so it stays above it and closes with
        ' it.
        HelpDlg.Owner = Me
        HelpForm = Me.Name
        HelpDlg.Show()
    End Sub

    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
End Class
