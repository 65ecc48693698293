''' <summary>
''' Dialog that creates a cabinet, a folder or a shared area depending on the global mode value
''' intNewFolder (1, 2 or 3), which is read when the form loads to set captions and again when OK is
''' pressed to pick the creation path. Each path checks the name, calls the matching database helper
''' with SectionID (and connStr for cabinets and folders), then adds a violet node to a tree on
''' frCabinetsAndFolders. Cabinets and folders keep the dialog open with cleared fields for the next
''' entry, while a shared area closes it. The checkbox is mirrored both ways with the one on
''' frCabinetsAndFolders, and the window position is saved on cancel and on close.
''' </summary>
Public Class frNewFolder
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' The cleaned values are written back into the text boxes, so the empty-name checks below
        ' and the database calls all see the trimmed text.
        txtNewNode.Text = Trim(fnCheckNewName(txtNewNode.Text))
        txtDescription.Text = Trim(fnCheckNewName(txtDescription.Text))

        Cursor = Cursors.WaitCursor
        ' Finally restores the cursor on every Exit Sub below as well, not only at the end.
        Try

            ' check if it is a cabinet, folder or shared folder
            Select Case intNewFolder

                ' cabinet
                Case 1

                    If txtNewNode.Text <> "" Then

                        If fnAddNewCabinet(txtNewNode.Text, txtDescription.Text, connStr) Then

                            ' After the cabinet row exists, a folder row is added for it, with the
                            ' cabinet name as first argument and a path such as "Name / " plus
                            ' caption 225 as second.
                            fnAddNewFolder(txtNewNode.Text, txtNewNode.Text & _
                                           " / " & arCaptions(225), _
                                           ".", SectionID,
                                           -1,
                                           connStr)

                            Dim drNode As TreeNode

                            drNode = frCabinetsAndFolders.tvCabinets.Nodes.Add(txtNewNode.Text)

                            drNode.ForeColor = Color.DarkViolet

                            ' Sorting before selecting leaves the selection on the new node at its
                            ' final sorted position.
                            frCabinetsAndFolders.tvCabinets.Sort()

                            ' Fields are cleared and focused so another cabinet can be typed
                            ' without reopening the dialog.
                            txtNewNode.Text = ""
                            txtDescription.Text = ""
                            txtNewNode.Focus()

                            frCabinetsAndFolders.tvCabinets.SelectedNode = drNode

                        End If

                    Else

                        fnMessageBox(arCaptions(250), _
                                   "CyraNia", _
                                   MessageBoxButtons.OK, _
                                   MessageBoxIcon.Error, _
                                   MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If

                    ' folder
                Case 2

                    If txtNewNode.Text <> "" Then
                        ' Both trees need a selected node here: the folder tree gives the parent,
                        ' the cabinet tree gives the owning cabinet path.
                        Dim baseNode As TreeNode = frCabinetsAndFolders.tvFolders.SelectedNode
                        ' For a selected node "Archive / Letters" and the name "Invoices", this
                        ' yields "Archive / Letters / Invoices".
                        Dim newFullPath As String = frCabinetsAndFolders.tvFolders.SelectedNode.FullPath & " / " & txtNewNode.Text
                        If fnAddNewFolder(frCabinetsAndFolders.tvCabinets.SelectedNode.FullPath,
                                          newFullPath,
                                          txtDescription.Text,
                                          SectionID,
                                          -1,
                                          connStr) Then

                            Dim drNode As TreeNode
                            ' The node goes under the selected parent, which is expanded so the
                            ' new child is visible.
                            drNode = baseNode.Nodes.Add(txtNewNode.Text)
                            drNode.ForeColor = Color.DarkViolet
                            baseNode.Expand()

                            txtNewNode.Text = ""
                            txtDescription.Text = ""
                            txtNewNode.Focus()

                            ' Whether the new node becomes the selection depends on the stored
                            ' "NewFolder" setting under "defaults", with "-1" supplied when
                            ' nothing is stored.
                            If Not GetSetting("cyrania14", "defaults", "NewFolder", "-1") Then _
                                      frCabinetsAndFolders.tvFolders.SelectedNode = drNode

                        Else
                            ' On failure the typed values stay in place so they can be corrected
                            ' and submitted again.
                            txtNewNode.Focus()
                            Exit Sub
                        End If
                    Else

                        fnMessageBox(arCaptions(251), _
                                   "CyraNia", _
                                   MessageBoxButtons.OK, _
                                   MessageBoxIcon.Error, _
                                   MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If

                    ' shared area
                Case 3

                    If txtNewNode.Text <> "" Then

                        ' A False result stops here, before any shared collection or tree node is
                        ' created.
                        If Not fnDuplicateCabinet(
                            frCabinetsAndFolders.tvCabinets.SelectedNode.FullPath,
                            txtNewNode.Text,
                            txtDescription.Text) Then Exit Sub

                        ' create shared folder collection
                        fnCreateSharedFolderCollection(SectionID)

                        Dim drNode As TreeNode
                        drNode = frCabinetsAndFolders.tvCabinets.Nodes.Add(txtNewNode.Text)
                        drNode.ForeColor = Color.DarkViolet
                        frCabinetsAndFolders.tvCabinets.Sort()

                        txtNewNode.Text = ""
                        txtDescription.Text = ""
                        txtNewNode.Focus()

                        frCabinetsAndFolders.tvCabinets.SelectedNode = drNode

                        ' Unlike cabinets and folders, the dialog closes after one shared area. The
                        ' result ends ShowDialog: under Mono, Dispose alone leaves the caller's modal
                        ' loop running.
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        Me.Dispose()

                    Else

                        fnMessageBox(arCaptions(250), _
                                   "CyraNia", _
                                   MessageBoxButtons.OK, _
                                   MessageBoxIcon.Error, _
                                   MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If

            End Select

        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' The position is stored before Dispose so the next opening of the dialog can restore it
        ' in Load.
        subSavePosition(Me)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub frNewFolder_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        subSavePosition(Me)
    End Sub

    Private Sub frNewFolder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        subGetLocaleLabel(Me)
        ' Captions are localized first, then each mode overrides the title and both labels.
        subGetPosition(Me)

        ' check if it is a cabinet, folder or shared folder
        Select Case intNewFolder

            ' cabinet
            Case 1
                Me.Text = arCaptions(243)
                lblNewNode.Text = arCaptions(241)
                lblDescription.Text = arCaptions(242)
                chkNewFolder.Visible = False

                ' folder
            Case 2
                Me.Text = arCaptions(244)
                lblNewNode.Text = arCaptions(245)
                lblDescription.Text = arCaptions(246)
                ' The checkbox is shown only for folders, the only mode whose OK path consults the
                ' folder-selection setting.
                chkNewFolder.Visible = True

                ' shared area
            Case 3
                Me.Text = arCaptions(247)
                lblNewNode.Text = arCaptions(248)
                lblDescription.Text = arCaptions(249)
                chkNewFolder.Visible = False
        End Select

        ' Setting Checked can raise CheckedChanged, which writes the same value back to the main
        ' form; since the values already match, this does not loop.
        chkNewFolder.Checked = frCabinetsAndFolders.chkNewFolder.Checked

    End Sub

    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        Dim dialog As New frHelp()
        dialog.Owner = Me
        ' HelpForm is set before Show so it already holds this form's name when the help window
        ' opens.
        HelpForm = Me.Name
        dialog.Show()
    End Sub

    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Cursor = Cursors.Default
    End Sub

    Private Sub chkNewFolder_CheckedChanged(sender As Object, e As EventArgs) Handles chkNewFolder.CheckedChanged
        ' Keeps the main form's checkbox in step with this one, so the choice carries over after
        ' the dialog closes.
        frCabinetsAndFolders.chkNewFolder.Checked = Me.chkNewFolder.Checked
    End Sub
End Class
