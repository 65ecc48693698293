' Manages document cabinets and their folder trees. tvCabinets lists the cabinets, and tvFolders
' shows the folder hierarchy of the selected cabinet. Buttons create, rename, lock, delete, copy,
' move and paste items through helper functions and SQL updates. Selecting a folder fills the
' path, ID, section and description boxes, and fnButtonStatus then decides which buttons are
' enabled from UserName, VER and the folder's section. Copy and Move only record the source in
' shared variables (bolCopy, bolMove, intNewFolder, strOldParent, strNodePath, strOldCabinet), and
' Paste reads them later, so one of them must come first. After most changes the trees are rebuilt
' and the earlier selection is found again by node Name.
Imports System.Data.SqlClient

Public Class frCabinetsAndFolders

    Dim LastSelectedNode As TreeNode

    ''' <summary>
    ''' Sets up both trees, the reading direction, the section combo, the cabinet and section trees
    ''' and the button tooltips. It runs on load and again after Duplicate, so each step here is
    ''' repeated then.
    ''' </summary>
    Private Sub InitializeTreeView()
        ' Bind the folder tree control to the image list
        tvFolders.StateImageList = ImageList16
        tvFolders.ShowRootLines = False
        tvFolders.LabelEdit = False
        ' FullPath values are joined with " / ", so a folder Invoices under cabinet Tax reads "Tax
        ' / Invoices". The copy, paste, lock and document-count code builds and matches paths with
        ' this same separator.
        tvFolders.PathSeparator = " / "
        tvCabinets.ImageList = ImageList16
        tvCabinets.StateImageList = ImageList16
        tvCabinets.LabelEdit = False
        ' Assigning these raises their CheckedChanged handlers only if the value actually changes.
        ' Those handlers run under On Error Resume Next, so a missing cabinet selection at this
        ' point does not stop initialisation.
        chkShowLockedFolders.Checked = False
        chkExpandTree.Checked = False
        subGetLocaleLabel(Me)
        Me.RightToLeftLayout = True
        If RTL Then
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes
            tvFolders.RightToLeft = Windows.Forms.RightToLeft.Yes
            tvCabinets.RightToLeft = Windows.Forms.RightToLeft.Yes
            tvSections.RightToLeft = Windows.Forms.RightToLeft.Yes
        Else
            Me.RightToLeft = Windows.Forms.RightToLeft.No
            tvFolders.RightToLeft = Windows.Forms.RightToLeft.No
            tvCabinets.RightToLeft = Windows.Forms.RightToLeft.No
            tvSections.RightToLeft = Windows.Forms.RightToLeft.No
        End If

        Dim strSQL As String
        ' Section 0 is left out of the combo. In fnButtonStatus the shared-section rights are only
        ' granted for section IDs above 0.
        strSQL = "SELECT SectionDescription FROM section WHERE SectionID<>0"

        subPopulateCombo(cmbSection, strSQL, connStr, "SectionDescription")

        ' The trees are built after the combo is filled, so cmbSection already has its entries
        ' when a folder selection sets cmbSection.Text.
        fnCreateCabinetTree()
        subCreateSectionsTreeView(connStr)

        ' Bind the tooltip to each button
        With ToolTip1

            .SetToolTip(btMove, arCaptions(291))
            .SetToolTip(btCopy, arCaptions(292))
            .SetToolTip(btDuplicate, arCaptions(293))
            .SetToolTip(btDeleteCabinet, arCaptions(294))
            .SetToolTip(btDeleteFolder, arCaptions(295))
            .SetToolTip(btNewCabinet, arCaptions(296))
            .SetToolTip(btNewFolder, arCaptions(297))
            .SetToolTip(btRename, arCaptions(298))
            .SetToolTip(btRenameCabinet, arCaptions(299))
            .SetToolTip(btLockCabinet, arCaptions(300))
            .SetToolTip(btLock, arCaptions(301))
            .SetToolTip(btPaste, arCaptions(302))
            .SetToolTip(chkNewFolder, arCaptions(374))

        End With

    End Sub


    Private Sub frFolders_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        subSavePosition(Me)
    End Sub

    ''' <summary>
    ''' Restores the window position and loads the shared folder collection for SectionID, except
    ''' for the admin account in VER 3. It shows Permissions only in VER 3, then initialises the
    ''' trees; any exception is shown in a message box and the form stays open.
    ''' </summary>
    Private Sub frFolders_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            subGetPosition(Me)

            Select Case VER

                Case 1, 9

                    fnCreateSharedFolderCollection(SectionID)

                    btPermissions.Visible = False

                Case 2

                    fnCreateSharedFolderCollection(SectionID)

                    btPermissions.Visible = False

                Case 3

                    ' In VER 3 the admin account skips loading the shared folder collection; every
                    ' other user gets it for their SectionID.
                    If UserName = "admin" Then

                    Else

                        fnCreateSharedFolderCollection(SectionID)

                    End If

                    btPermissions.Visible = True

            End Select

            InitializeTreeView()

            ' GetSetting returns a string and defaults to "-1". Assigning it to Checked converts
            ' "-1" to True and "0" to False, matching what chkNewFolder_CheckedChanged saves. If
            ' the value changes, that handler runs and writes it straight back.
            chkNewFolder.Checked = GetSetting("cyrania14", "defaults", "NewFolder", CStr(-1))

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click


        If VER = 3 And EmployeeID = "0000" Then
            'This means that we are closing the module from the Manage section.
            subResetPermissions()
        End If

        ' Clear collectionVariable before closing the forms
        fnClearOrphenCabinets()
        subSavePosition(Me)

        ' bolCopy is shared state outside this class; clearing it keeps a pending copy from
        ' carrying over into the next opening of the form.
        bolCopy = False

        Me.Dispose()
    End Sub

    Private Sub btLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLock.Click

        ' fnLockFolder works on the current selection before the node Name is read. The Name is
        ' then used to find the same folder in the rebuilt tree, falling back to the root when it
        ' is gone.
        fnLockFolder()
        Dim results As TreeNode()
        Dim strNodeName As String
        strNodeName = tvFolders.SelectedNode.Name

        ' fnCreateTree receives the folder tree, the cabinet path and the two checkbox states,
        ' plus 1 and "" as passed on every call in this form.
        fnCreateTree(tvFolders, tvCabinets.SelectedNode.FullPath, chkShowLockedFolders.Checked, chkExpandTree.Checked, 1, "")
        tvFolders.Focus()
        ' Nodes.Find matches the node Name key, not the label text, and with True it searches all
        ' descendants.
        results = tvFolders.Nodes.Find(strNodeName, True)  ' True = include all children
        If results.Length = 0 Then
            tvFolders.SelectedNode = tvFolders.Nodes(0)
        Else
            tvFolders.SelectedNode = results(0)
        End If

    End Sub

    Private Sub chkExpandTree_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExpandTree.CheckedChanged
        ' On Error Resume Next skips each failing statement, for example Nodes(0) when the folder
        ' tree is empty, and carries on with the next one.
        On Error Resume Next
        ' BeginUpdate and EndUpdate hold back redrawing, so expanding or collapsing the whole tree
        ' paints only once.
        tvFolders.BeginUpdate()
        If chkExpandTree.Checked = True Then
            tvFolders.ExpandAll()
        Else
            tvFolders.CollapseAll()
        End If
        ' After a collapse only the root shows; selecting and expanding it keeps the first folder
        ' level visible in both cases.
        tvFolders.SelectedNode = tvFolders.Nodes(0)
        tvFolders.Nodes(0).Expand()
        tvFolders.Focus()
        tvFolders.EndUpdate()

    End Sub

    Private Sub tvCabinets_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvCabinets.AfterSelect


        ' With no selected cabinet or an empty folder tree, failing statements are skipped and the
        ' cursor is still reset at the end.
        On Error Resume Next

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' This runs before the rebuild, so it sees the previous folder selection. Selecting the
        ' new root below raises tvFolders_AfterSelect, which calls it again with the new cabinet's
        ' data.
        fnButtonStatus()
        Call fnCreateTree(tvFolders, tvCabinets.SelectedNode.FullPath, chkShowLockedFolders.Checked, chkExpandTree.Checked, 1, "")
        tvFolders.Nodes(0).Expand()
        tvFolders.SelectedNode = tvFolders.Nodes(0)
        If chkExpandTree.Checked = True Then
            tvFolders.ExpandAll()
        End If
        ' Re-applies an active folder search to the new cabinet by clicking the search button,
        ' whose handler rebuilds and filters the tree.
        If txtSearchFolder.Text <> String.Empty Then
            btSearchFolder.PerformClick()
        End If
        Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub chkShowLockedFolders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowLockedFolders.CheckedChanged

        On Error Resume Next
        ' The rebuild replaces the nodes. The root is then fully expanded, whatever chkExpandTree
        ' says, and selected.
        fnCreateTree(tvFolders, tvCabinets.SelectedNode.FullPath, chkShowLockedFolders.Checked, chkExpandTree.Checked, 1, "")
        tvFolders.Nodes(0).ExpandAll()
        tvFolders.SelectedNode = tvFolders.Nodes(0)

    End Sub

    Private Sub tvFolders_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolders.AfterSelect
        ' Errors are skipped line by line, so a path missing from objFolderCollection leaves the
        ' boxes filled so far and continues.
        On Error Resume Next

        txtFullPath.Text = tvFolders.SelectedNode.FullPath

        ' objFolderCollection is looked up by the node's FullPath. Setting txtFolderID raises
        ' txtFolderID_TextChanged, which shows or hides the section controls in VER 3.
        txtFolderID.Text = objFolderCollection.FullPath(tvFolders.SelectedNode.FullPath).FolderID

        Dim intSectionID As Integer
        intSectionID = objFolderCollection.FullPath(tvFolders.SelectedNode.FullPath).SectionID
        ' objSectionCollection is keyed by the section ID as a string, so section 4 is found under
        ' "4".
        cmbSection.Text = objSectionCollection(CStr(intSectionID)).Name

        fnFindSharedFolders()

        ' The node named "root" stands for the cabinet itself, so its description is read from the
        ' cabinet record in the database instead of the folder collection.
        If tvFolders.SelectedNode.Name = "root" Then
            txtDescription.Text = fnFindCabinetDescription(tvFolders.SelectedNode.FullPath, connStr)
        Else
            txtDescription.Text = objFolderCollection.FullPath(tvFolders.SelectedNode.FullPath).FolderDescription
        End If

        fnButtonStatus()
    End Sub

    Private Sub btNewCabinet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewCabinet.Click
        frNewFolder.RightToLeftLayout = True
        If RTL Then
            frNewFolder.RightToLeft = Windows.Forms.RightToLeft.Yes
        Else
            frNewFolder.RightToLeft = Windows.Forms.RightToLeft.No
        End If
        ' intNewFolder sets the mode before the dialog opens: 1 here for a new cabinet, 2 in
        ' btNewFolder_Click and 3 in btDuplicate_Click. Copy and Move reuse the same variable with
        ' 0 and 1, so it only holds the most recent action's value.
        intNewFolder = 1
        frNewFolder.ShowDialog()

    End Sub

    Private Sub btNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewFolder.Click
        intNewFolder = 2
        ' Unlike the new-cabinet path, this opens the dialog through subStartForm with this form
        ' passed along, without setting the dialog's direction here.
        Call subStartForm(frNewFolder, Me, False)
    End Sub

    Private Sub btDeleteCabinet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteCabinet.Click
        Dim msg As String
        ' The prompt shows the cabinet path followed by two localized lines from fnGetMsg. No is
        ' the default button, so pressing Enter does not delete.
        msg = tvCabinets.SelectedNode.FullPath + ControlChars.NewLine + fnGetMsg(16) + ControlChars.NewLine + fnGetMsg(17)

        If fnMessageBox(msg, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            fnDeleteCabinet(tvCabinets.SelectedNode.FullPath, connStr)
            ' The cabinet tree is rebuilt and the folder tree cleared, since the folders shown
            ' belonged to the deleted cabinet.
            fnCreateCabinetTree()
            tvFolders.Nodes.Clear()
            tvCabinets.Focus()

        End If

    End Sub

    Private Sub btDeleteFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteFolder.Click

        Dim results As TreeNode()
        Dim objNode As TreeNode
        Dim strFatherNodeName As String
        Dim msg As String

        ' The root has no parent, so this handler exits for it and never deletes the cabinet node.
        ' The parent's Name is kept to reselect it after the rebuild.
        objNode = tvFolders.SelectedNode.Parent

        If IsNothing(objNode) Then Exit Sub
        strFatherNodeName = objNode.Name

        msg = tvFolders.SelectedNode.FullPath + ControlChars.NewLine + fnGetMsg(18) + ControlChars.NewLine + fnGetMsg(17)

        If fnMessageBox(msg, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            fnDeleteFolder(tvFolders.SelectedNode.FullPath, connStr)
            ' The folder tree is rebuilt for the same cabinet. The parent is then found by Name
            ' and expanded, so the remaining sibling folders stay visible.
            fnCreateTree(tvFolders, tvCabinets.SelectedNode.FullPath, chkShowLockedFolders.Checked, chkExpandTree.Checked, 1, "")
            tvFolders.Focus()
            results = tvFolders.Nodes.Find(strFatherNodeName, True)  ' True = include all children
            If results.Length = 0 Then
                tvFolders.SelectedNode = tvFolders.Nodes(0)
            Else
                tvFolders.SelectedNode = results(0)
                results(0).Expand()
            End If

        End If

    End Sub


    Private Sub btLockCabinet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLockCabinet.Click
        Dim results As TreeNode()
        Dim strNodeName As String
        ' The Name is captured before fnLockCabinet, because that function rebuilds tvCabinets and
        ' replaces its nodes.
        strNodeName = tvCabinets.SelectedNode.Name
        fnLockCabinet(connStr)
        tvCabinets.Focus()
        results = tvCabinets.Nodes.Find(strNodeName, True)  ' True = include all children
        If results.Length = 0 Then
            tvCabinets.SelectedNode = tvCabinets.Nodes(0)
        Else
            tvCabinets.SelectedNode = results(0)
        End If
    End Sub

    Private Sub btRenameCabinet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRenameCabinet.Click
        ' Label editing is switched on only for this one edit; tvCabinets_AfterLabelEdit switches
        ' it off again.
        tvCabinets.LabelEdit = True
        tvCabinets.Focus()
        tvCabinets.SelectedNode.BeginEdit()
    End Sub

    ''' <summary>
    ''' During AfterLabelEdit the node still carries its old text, so SelectedNode.FullPath is the
    ''' old cabinet name while e.Label holds the new one.
    ''' </summary>
    Private Sub tvCabinets_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvCabinets.AfterLabelEdit
        Try

            ' The Escape key has been pressed to cancel the editing.
            If e.Label Is Nothing OrElse e.Label.Length = 0 Then

                ' Stop editing without canceling the label change.
                e.CancelEdit = True

            Else

                ' fnCheckNewName adjusts the typed label before fnRenameCabinet stores it. A False
                ' result cancels the edit, so the node keeps its old name.
                If fnRenameCabinet(tvCabinets.SelectedNode.FullPath, fnCheckNewName(e.Label), connStr) Then

                    ' refresh the tree
                    fnCreateTree(tvFolders, e.Label, chkShowLockedFolders.Checked, chkExpandTree.Checked, 1, "")

                Else

                    ' Stop editing without canceling the label change.
                    e.CancelEdit = True

                End If

            End If

            ' LabelEdit is reset after success, after failure and in the Catch, so labels can only
            ' be edited through the rename buttons.
            tvCabinets.LabelEdit = False
        Catch ex As Exception
            e.CancelEdit = True
            tvCabinets.LabelEdit = False
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRename.Click
        With tvFolders
            .LabelEdit = True
            .Focus()
            .SelectedNode.BeginEdit()
        End With
    End Sub

    ' Store the new name in the database
    Private Sub tvFolders_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvFolders.AfterLabelEdit

        Try

            With tvFolders

                ' The Escape key has been pressed to cancel the editing.
                If e.Label Is Nothing OrElse e.Label.Length = 0 Then

                    ' Stop editing without canceling the label change.
                    e.CancelEdit = True

                Else

                    ' fnRenameFolder receives the parent path, the old full path (the new label is
                    ' not yet applied), the checked new name and the root path; a False result
                    ' cancels the edit.
                    If Not fnRenameFolder(.SelectedNode.Parent.FullPath,
                                          .SelectedNode.FullPath,
                                          fnCheckNewName(e.Label),
                                          .Nodes(0).FullPath,
                                          connStr) Then

                        ' Stop editing without canceling the label change.
                        e.CancelEdit = True

                    End If

                End If

                .LabelEdit = False
            End With
        Catch ex As Exception
            e.CancelEdit = True
            tvFolders.LabelEdit = False
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRefresh.Click
        ' Errors are skipped, so a missing cabinet selection still reaches the ResumeLayout calls
        ' at the end.
        On Error Resume Next

        Dim results As TreeNode()
        Dim strNodeName As String

        tvFolders.SuspendLayout()
        tvCabinets.SuspendLayout()

        ' Syncs folder IDs and clears orphan cabinets before the folder collection is reloaded and
        ' the cabinet tree rebuilt from it.
        fnSyncFolderID()

        fnClearOrphenCabinets()

        fnCreateFolderCollection("")

        With tvCabinets

            ' Remember the selected cabinet
            strNodeName = .SelectedNode.Name

            ' Create the cabinet tree
            fnCreateCabinetTree()

            ' Selecting the remembered cabinet raises tvCabinets_AfterSelect when the selection
            ' changes, and that handler rebuilds the folder tree and the buttons. If the cabinet
            ' is gone, the first one is taken.
            results = .Nodes.Find(strNodeName, True) ' True = include all children
            If results.Length = 0 Then

                .SelectedNode = .Nodes(0)

            Else

                .SelectedNode = results(0)

            End If

        End With
        tvCabinets.ResumeLayout()
        tvFolders.ResumeLayout()

    End Sub

    Private Sub btDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDuplicate.Click

        frNewFolder.RightToLeftLayout = True
        If RTL Then
            frNewFolder.RightToLeft = Windows.Forms.RightToLeft.Yes
        Else
            frNewFolder.RightToLeft = Windows.Forms.RightToLeft.No
        End If

        intNewFolder = 3

        frNewFolder.ShowDialog()
        ' After the modal dialog returns, the folder collection is reloaded and InitializeTreeView
        ' rebuilds the combo, both trees and the tooltips.
        fnCreateFolderCollection("")
        InitializeTreeView()
    End Sub

    Private Sub btCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopy.Click
        Try

            ' Copy only records the source here; nothing is written until btPaste_Click runs.
            bolCopy = True
            bolMove = False

            ' For the root node, strNodePath gets a trailing " /", so "Tax" becomes "Tax /", and
            ' intNewFolder 1 tells Paste to nest the copy under the target. For "Tax / Invoices"
            ' the parent "Tax" is stored and intNewFolder is 0.
            If IsNothing(tvFolders.SelectedNode.Parent) Then

                intNewFolder = 1
                strOldParent = tvFolders.SelectedNode.FullPath
                strNodePath = tvFolders.SelectedNode.FullPath + " /"

            Else

                intNewFolder = 0
                strOldParent = tvFolders.SelectedNode.Parent.FullPath
                strNodePath = tvFolders.SelectedNode.FullPath

            End If
            strOldCabinet = tvCabinets.SelectedNode.FullPath

            btPaste.Enabled = True

            btCopy.ForeColor = dpColorRed
            btPaste.ForeColor = dpColorRed
            btMove.ForeColor = Color.Black

            ' Selection moves to the parent. For the root, whose Parent is Nothing, this clears
            ' the selection.
            tvFolders.SelectedNode = tvFolders.SelectedNode.Parent
            tvFolders.Select()
            Dim msg As String
            msg = fnGetMsg(126)
            MessageBox.Show(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPaste.Click

        Dim results As TreeNode()
        Dim strNodeName As String
        Dim strNewParentPath As String
        Dim strNewCabinetPath As String

        ' This sub may be called if we're pasting a moved or copied folder
        ' In both instances, we're creating the folder at the same level as the previous folder

        ' Before we do anything we need the name of the current node
        With tvFolders
            ' The Name of the paste target is kept so it can be reselected after the tree is
            ' rebuilt.
            strNodeName = .SelectedNode.Name
            Me.Cursor = Cursors.WaitCursor

            ' When the source was a cabinet root, its name is appended to the target path: source
            ' "Tax" pasted on "Legal" gives "Legal / Tax". Otherwise the target folder itself
            ' becomes the new parent.
            If intNewFolder = 1 Then
                'We are copying a folder in the Cabinet
                strNewParentPath = tvFolders.SelectedNode.FullPath + " / " + strOldParent
            Else
                strNewParentPath = tvFolders.SelectedNode.FullPath
            End If

            ' Capture the new cabinet path
            strNewCabinetPath = tvCabinets.SelectedNode.FullPath

            ' If fnCopyFolder returns False, the handler returns with bolCopy still set and Paste
            ' still enabled.
            If bolCopy Then
                'Call the copy function
                If Not fnCopyFolder(strNodePath, strOldParent, strNewParentPath, strOldCabinet, strNewCabinetPath) Then
                    Me.Cursor = Cursors.Default
                    Exit Sub

                Else

                    ' Update and reload the shared folder collection
                    fnRefreshSharedFolders()

                End If

            End If


            If bolMove Then
                ' Call the move function
                If strOldParent = strNewParentPath OrElse (intNewFolder = 1 AndAlso strOldParent = strNewCabinetPath) Then
                    fnMessageBox(fnGetMsg(19), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Else
                    fnMoveDocs(strNodePath, strOldParent, strNewParentPath, strNewCabinetPath)
                End If
            End If

            fnCreateTree(tvFolders, tvCabinets.SelectedNode.FullPath, chkShowLockedFolders.Checked, chkExpandTree.Checked, 1, "")
            tvFolders.Focus()
            results = tvFolders.Nodes.Find(strNodeName, True)  ' True = include all children
            If results.Length = 0 Then

                tvFolders.SelectedNode = tvFolders.Nodes(0)

            Else

                tvFolders.SelectedNode = results(0)
                tvFolders.Nodes(0).Expand()

                Dim arPathParts() As String
                Dim i As Integer

                ' Split on "/" keeps the separator's spaces. "Tax / Invoices" gives "Tax " and "
                ' Invoices", and "Tax /" gives "Tax " and an empty last part. The loop takes the
                ' last non-empty part, trimmed and lowercased ("invoices" or "tax"), and passes it
                ' once to FindByText.
                arPathParts = Split(strNodePath, "/", -1, CompareMethod.Text)
                i = arPathParts.Count

                tvFolders.SuspendLayout()

                For i = arPathParts.Count - 1 To 0 Step -1
                    If arPathParts(i) <> "" Then
                        FindByText(Trim(arPathParts(i)).ToLower, tvFolders.Nodes)     ' Here we invoking the recursive function to make it expand the tree until the selected
                        Exit For
                    End If
                Next

                tvFolders.ResumeLayout()

            End If

            btPaste.Enabled = False

            btCopy.ForeColor = Color.Black
            btPaste.ForeColor = Color.Black
            btMove.ForeColor = Color.Black

            ' Flags and colors are reset, so the next Paste needs a new Copy or Move.
            bolCopy = False
            bolMove = False
            Me.Cursor = Cursors.Default

        End With

        ' Update the collection to avoid running into errors with non-existing collection member
        fnCreateFolderCollection("")


    End Sub

    Private Sub btMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMove.Click
        Try

            ' Move does the same bookkeeping as Copy, but it keeps the current selection and shows
            ' no message; the move itself happens in btPaste_Click through fnMoveDocs.
            bolMove = True
            bolCopy = False

            If IsNothing(tvFolders.SelectedNode.Parent) Then

                intNewFolder = 1
                strOldParent = tvFolders.SelectedNode.FullPath
                strNodePath = tvFolders.SelectedNode.FullPath + " /"

            Else

                intNewFolder = 0
                strOldParent = tvFolders.SelectedNode.Parent.FullPath
                strNodePath = tvFolders.SelectedNode.FullPath

            End If
            strOldCabinet = tvCabinets.SelectedNode.FullPath

            btPaste.Enabled = True

            btMove.ForeColor = dpColorRed
            btPaste.ForeColor = dpColorRed
            btCopy.ForeColor = Color.Black

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub txtFolderID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFolderID.TextChanged

        ' Only VER 3 shows per-folder section controls. The ID text is compared as a number, so
        ' "0" hides them and any positive ID shows them.
        If VER = 3 Then

            If txtFolderID.Text > 0 Then

                ' It's a folder type section

                cmbSection.Show()
                tvSections.Show()
                ' On top: Mono leaves them under PanelSharedFolders, where a click can't reach them.
                cmbSection.BringToFront()
                tvSections.BringToFront()
                lblSharedFolders.Show()
                lblWorkgroup.Show()

            Else

                ' It's a copy 

                cmbSection.Hide()
                tvSections.Hide()
                lblSharedFolders.Hide()
                lblWorkgroup.Hide()

            End If

        End If

    End Sub


    Private Sub cmbSection_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSection.SelectedValueChanged
        ' In VER 2 a combo change never writes a section.
        If VER = 2 Then Exit Sub
        Dim newSectionID As Integer
        Try

            Dim conSection As SqlConnection
            Dim cmdSection As SqlCommand

            conSection = New System.Data.SqlClient.SqlConnection(connStr)

            ' The section name shown in the combo is mapped back to its ID. The update then sets
            ' SectionID on the files row whose FileID is the displayed folder ID.
            newSectionID = objSectionCollection.SectionName(cmbSection.Text).ID

            conSection.Open()

            Try
                Dim strSQL As String
                strSQL = "UPDATE [files] SET SEctionID=" & newSectionID & " WHERE FileID=@FileID"
                cmdSection = New SqlCommand(strSQL, conSection)
                cmdSection.Parameters.AddWithValue("@FileID", txtFolderID.Text)
                cmdSection.ExecuteScalar()
            Finally
                ' The connection is closed in Finally even when the update throws; the outer Catch
                ' then reports the error.
                conSection.Close()
            End Try

            ' update folder collection
            fnCreateFolderCollection("")

            Dim intSecID As Integer
            ' The ID is read again after the folder collection reload. It is passed to both
            ' shared-folder calls, first with False and then with True, before fnFindSharedFolders
            ' refreshes the selection shown.
            intSecID = objSectionCollection.SectionName(cmbSection.Text).ID

            ' update the shared folder table with the new folder section the users are:
            ' - checked on
            ' - leave them unchecked
            fnAddToSharedFolders(intSecID, txtFolderID.Text, False)   'Lines all users up, but the file owner
            fnAddToSharedFolders(intSecID, txtFolderID.Text, True)    'Checks all users

            fnFindSharedFolders()           ' Find the selection

        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    Private Sub tvSections_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSections.Leave

        ' Leaving the section tree reloads the shared folder collection, so changes made there
        ' take effect in the rest of the form.
        fnRefreshSharedFolders()

    End Sub

    Private Sub txtDescription_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescription.KeyDown

        ' Enter saves the description and moves focus to tvFolders. That focus change raises
        ' txtDescription_Leave, which saves again and, for the root, also reloads the cabinet
        ' collection.
        If e.KeyCode = Keys.Enter Then

            ' The root node's description belongs to the cabinet, so True is passed for it and
            ' False for a folder.
            If tvFolders.SelectedNode.Name = "root" Then
                fnUpdateDescription(tvFolders.SelectedNode.FullPath, txtDescription.Text, True, connStr)
            Else
                fnUpdateDescription(tvFolders.SelectedNode.FullPath, txtDescription.Text, False, connStr)

            End If
            tvFolders.Focus()
        End If
    End Sub


    Private Sub txtDescription_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.Leave

        If tvFolders.SelectedNode.Name = "root" Then
            fnUpdateDescription(tvFolders.SelectedNode.FullPath, txtDescription.Text, True, connStr)
            fnCreateCabinetCollection("")
        Else
            fnUpdateDescription(tvFolders.SelectedNode.FullPath, txtDescription.Text, False, connStr)

        End If
    End Sub

    ''' <summary>
    ''' Writes one Active value to the selected cabinet and to every folder row whose path starts
    ''' with its name: -1 when the cabinet node's Tag is "locked", 0 otherwise. Both updates share
    ''' one connection, cabinet first. The collections and both trees are then rebuilt. Returns
    ''' True, or False after showing the error.
    ''' </summary>
    Function fnLockCabinet(ByVal strConnectionString As String) As Boolean

        Try

            Dim cmdSqlCommand1, cmdSqlCommand2 As SqlCommand

            'Create a new instance of a connection object.
            Dim connSqlConnection As New SqlConnection(strConnectionString)

            'Initialise the command object
            cmdSqlCommand1 = New SqlCommand
            cmdSqlCommand2 = New SqlCommand

            ' Build SQL Update statements

            Dim strCabinetName As String
            Dim strActive As Integer

            ' The cabinet's FullPath is its name. It serves both as the cabinet key and as the
            ' prefix for the folder paths.
            strCabinetName = tvCabinets.SelectedNode.FullPath

            ' Check if the cabinet was already loocked
            If tvCabinets.SelectedNode.Tag = "locked" Then
                strActive = -1  ' Archived documents
            Else
                strActive = 0   ' New documents
            End If

            ' table filesCategory = locked cabinet
            Dim strSQL1 As String
            strSQL1 = " UPDATE [filesCategory] SET [xActive] =" & strActive.ToString _
                & " WHERE FileCategoryID LIKE @CabinetName"

            ' table files = locked folders within the locked cabinet
            Dim strSQL2 As String
            strSQL2 = " UPDATE [files] SET [Active] =" & strActive.ToString _
                & " WHERE FileName LIKE @CabinetPattern"


            'Open the database
            connSqlConnection.Open()

            Try
                cmdSqlCommand1 = New SqlCommand(strSQL1, connSqlConnection)
                cmdSqlCommand1.Parameters.AddWithValue("@CabinetName", strCabinetName)
                cmdSqlCommand1.ExecuteNonQuery()

                cmdSqlCommand2 = New SqlCommand(strSQL2, connSqlConnection)
                ' Prefix match on FileName, so every folder row whose path starts with the cabinet
                ' name and the separator gets the same Active value as the cabinet. Cabinet "Tax"
                ' gives "Tax /%", covering "Tax / Invoices".
                cmdSqlCommand2.Parameters.AddWithValue("@CabinetPattern", strCabinetName & " /%")
                cmdSqlCommand2.ExecuteNonQuery()
            Finally
                connSqlConnection.Close()
            End Try

            ' Refresh collections
            fnCreateFolderCollection("")
            ' The folder collection is reloaded before the trees, so both trees are built from the
            ' updated Active values.
            fnCreateTree(tvFolders, strCabinetName, chkShowLockedFolders.Checked, chkExpandTree.Checked, 1, "")
            fnCreateCabinetTree()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Resets the buttons to a baseline, then opens them up by role: first admin, then non-admin
    ''' users by VER. Root-node rules applied last override both. It needs a selected cabinet, a
    ''' selected folder and a filled txtFolderID, as tvFolders_AfterSelect leaves them, and it
    ''' always returns True.
    ''' </summary>
    Function fnButtonStatus() As Boolean

        Me.SuspendLayout()
        '---------------------------
        ' Disable all buttons Except btLockCabinet
        btRenameCabinet.Enabled = True
        btDuplicate.Enabled = True
        btLockCabinet.Enabled = True
        ' The cabinet lock caption follows the node Tag: a "locked" cabinet shows caption 51, any
        ' other shows caption 50.
        If tvCabinets.SelectedNode.Tag = "locked" Then
            btLockCabinet.Text = arCaptions(51)
        Else
            btLockCabinet.Text = arCaptions(50)
        End If

        ' fnCheckForDocs gets the cabinet path and the suffix " /%"; only a count of 0 enables
        ' cabinet deletion.
        If fnCheckForDocs(tvCabinets.SelectedNode.FullPath, " /%", connStr) = 0 Then
            btDeleteCabinet.Enabled = True
        Else
            btDeleteCabinet.Enabled = False
        End If

        btNewFolder.Enabled = False
        btPaste.Enabled = False
        btCopy.Enabled = False
        btMove.Enabled = False
        btRename.Enabled = False
        btLock.Enabled = False
        cmbSection.Enabled = False
        tvSections.Enabled = False
        txtDescription.Enabled = False
        btDeleteFolder.Enabled = False


        Dim intSectionID As Integer

        ' The folder's section comes from objFolderCollection keyed by the ID text, for example
        ' "12". It decides the shared-section rights for non-admin users below.
        intSectionID = objFolderCollection(txtFolderID.Text).SectionID

        '---------------------------
        ' Administrator's rights
        '
        If UserName = "admin" Then

            If IsNothing(tvFolders.SelectedNode.Parent) Then

                ' For the root, you can only add/rename stuff
                btNewFolder.Enabled = True
                btCopy.Enabled = True
                btMove.Enabled = True
                txtDescription.Enabled = True

                If bolCopy Then
                    btPaste.Enabled = True
                End If

            Else


                ' The Lock text is looked up in tbCaptions for the current Locale: ID 51 for a
                ' locked folder, 50 otherwise.
                If tvFolders.SelectedNode.Tag = "locked" Then
                    ' Folders locked in general section
                    ' A locked folder can be renamed, locked, deleted (if no docs) or unlocked
                    btLock.Text = fnLookup(Locale.ToLower, "tbCaptions", "ID=" & 51)
                    btLock.Enabled = True
                    btDeleteFolder.Enabled = True

                    ' An already locked folder can't nested to other folders
                    '
                    If tvFolders.SelectedNode.Parent.Tag = "locked" Then
                        btLock.Enabled = False
                    End If

                Else

                    btLock.Text = fnLookup(Locale.ToLower, "tbCaptions", "ID=" & 50)
                    btLock.Enabled = True
                    btNewFolder.Enabled = True
                    btRename.Enabled = True
                    btCopy.Enabled = True
                    btMove.Enabled = True
                    btDeleteFolder.Enabled = True
                    tvSections.Enabled = True
                    txtDescription.Enabled = True

                    cmbSection.Enabled = True
                    If bolCopy Then
                        btPaste.Enabled = True

                    End If

                    ' Check to see if nested folders contain any files, if so, don't allow folder deletion
                End If

                ' Override possible delete button if records are found
                '
                If fnCheckForDocsInFolder() = 0 Then
                    ' For admins, the document check overrides the earlier Delete settings in both
                    ' the locked and unlocked branches.
                    btDeleteFolder.Enabled = True
                Else
                    btDeleteFolder.Enabled = False
                End If


            End If


            '---------------------------
            ' General User's permissions
            '
        Else

            ' Non-admin users lose the cabinet and section controls first; only VER 2 gives the
            ' cabinet buttons back below.
            btNewCabinet.Enabled = False
            btLockCabinet.Enabled = False
            btRenameCabinet.Enabled = False
            btDuplicate.Enabled = False
            tvSections.Enabled = False
            cmbSection.Enabled = False

            ' Override possible delete button if records are found
            '
            If fnCheckForDocsInFolder() = 0 Then
                btDeleteFolder.Enabled = True
            Else
                btDeleteFolder.Enabled = False
            End If

            If VER = 2 Then

                btNewCabinet.Enabled = True
                btLockCabinet.Enabled = True
                btRenameCabinet.Enabled = True
                btDuplicate.Enabled = True

                If IsNothing(tvFolders.SelectedNode.Parent) Then

                    ' For the root, you can only add/rename stuff
                    btNewFolder.Enabled = True
                    btCopy.Enabled = True
                    btMove.Enabled = True
                    txtDescription.Enabled = True
                Else

                    ' Shared cabinet/share folder
                    If intSectionID > 0 AndAlso intSectionID = SectionID Then
                        If tvFolders.SelectedNode.Tag <> "locked" Then
                            btNewFolder.Enabled = True
                            btCopy.Enabled = True
                            btRename.Enabled = True
                            txtDescription.Enabled = True
                            btRename.Enabled = True
                            If bolCopy Then
                                btPaste.Enabled = True
                            End If
                        End If
                    End If
                End If

                'Update version 3 with new features
            ElseIf VER = 3 Then

                ' For the root, you can only add/rename stuff
                btNewFolder.Enabled = True
                txtDescription.Enabled = True
                btCopy.Enabled = True
                btMove.Enabled = True
                If intSectionID = 0 Then

                ElseIf intSectionID > 0 Then
                    If intSectionID = SectionID Then
                        If tvFolders.SelectedNode.Tag <> "locked" Then
                            btNewFolder.Enabled = True
                            btCopy.Enabled = True
                            btRename.Enabled = True
                            txtDescription.Enabled = True
                            btRename.Enabled = True
                            If bolCopy Then
                                btPaste.Enabled = True
                            End If
                        End If
                    Else
                        btDeleteFolder.Enabled = False
                    End If
                End If

            End If


        End If


        '---------------------------
        ' Always
        '
        If IsNothing(tvFolders.SelectedNode.Parent) Then
            ' These root rules run last for every user and version: the root can be neither
            ' deleted nor copied, and Paste is offered whenever a copy is pending.
            btDeleteFolder.Enabled = False
            btCopy.Enabled = False

            If bolCopy Then
                btPaste.Enabled = True
            End If

        End If


        Me.ResumeLayout()
        Return True

    End Function

    ''' <summary>
    ''' Returns the first count if it is above 0; only when it is 0 is the count with " /%"
    ''' returned. For example, 0 documents directly in the folder and 3 in a subfolder returns 3.
    ''' </summary>
    Function fnCheckForDocsInFolder() As Integer

        Dim strStatus As String = ""
        Dim intReturn As Integer
        Dim nodDocs As TreeNode

        nodDocs = tvFolders.SelectedNode

        ' First check if docs exist with strstatus =blank
        ' this will leave out all child folders

        intReturn = fnCheckForDocs(nodDocs.FullPath, strStatus, connStr)
        If intReturn > 0 Then
            Return intReturn
        End If

        ' Then check if docs exist with strstatus = " /%"
        ' this will check all child folders as well

        strStatus = " /%"
        intReturn = fnCheckForDocs(nodDocs.FullPath, strStatus, connStr)
        Return intReturn
    End Function

    Private Sub imgHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.Click

        ' HelpForm is set to this form's Name before the help window opens. The help window is
        ' owned by this form, so it stays in front of it.
        Dim MyForm As New frHelp
        MyForm.Owner = Me
        HelpForm = Me.Name
        MyForm.Show()

    End Sub

    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Handles the search button click, despite its name. It rebuilds the tree for the cabinet,
    ''' then, when text is given, runs subSearchFolder, hides nodes through fnHideNodes from the
    ''' root and clears the highlight colors.
    ''' </summary>
    Private Sub txtSearchFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchFolder.Click
        tvFolders.SuspendLayout()
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        fnCreateTree(tvFolders, tvCabinets.SelectedNode.FullPath, chkShowLockedFolders.Checked, chkExpandTree.Checked, 1, "")
        If txtSearchFolder.Text <> "" Then
            subSearchFolder()
            fnHideNodes(tvFolders.Nodes(0))
            ClearBackColor(tvFolders.Nodes)
        End If
        Cursor = System.Windows.Forms.Cursors.Default
        tvFolders.ResumeLayout()
        tvFolders.Nodes(0).Expand()
    End Sub


    ''' <summary>
    ''' Earlier highlight colors are cleared first. The search text is lowercased before it is
    ''' passed to FindByText with the folder nodes.
    ''' </summary>
    Private Sub subSearchFolder()
        tvFolders.SuspendLayout()
        ClearBackColor(tvFolders.Nodes)
        If txtSearchFolder.Text <> String.Empty Then
            FindByText(txtSearchFolder.Text.ToLower, tvFolders.Nodes)
            btClearSearch.Visible = True
        Else
            btClearSearch.Visible = True
        End If
        tvFolders.ResumeLayout()
    End Sub

    Private Sub btClearSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClearSearch.Click
        ' The tree is rebuilt with the expand argument True, regardless of chkExpandTree, and the
        ' search box is then emptied.
        fnCreateTree(tvFolders, tvCabinets.SelectedNode.FullPath, chkShowLockedFolders.Checked, True, 1, "")
        txtSearchFolder.Text = String.Empty
    End Sub


    ''' <summary>
    ''' Handles the cabinet search button, despite its name. The Clear button is shown only while
    ''' search text is entered.
    ''' </summary>
    Private Sub txtSearchCabinets_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchCabinets.Click
        tvCabinets.SuspendLayout()
        ClearCabinets(tvCabinets.Nodes)
        If txtSearchCabinets.Text <> String.Empty Then
            FindCabinetByText(txtSearchCabinets.Text.ToLower, tvCabinets.Nodes)
            btClearCabinetSearch.Visible = True
        Else
            btClearCabinetSearch.Visible = False
        End If
        tvCabinets.ResumeLayout()

    End Sub

    Private Sub btClearCabinetSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClearCabinetSearch.Click
        txtSearchCabinets.Text = String.Empty
        ClearCabinets(tvCabinets.Nodes)
    End Sub

    Private Sub chkNewFolder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNewFolder.CheckedChanged
        If chkNewFolder.Checked Then
            ' The choice is stored as "-1" or "0", the format frFolders_Load reads back, and is
            ' copied to the check box of the same name on frNewFolder.
            SaveSetting("cyrania14", "defaults", "NewFolder", CStr(-1))
        Else
            SaveSetting("cyrania14", "defaults", "NewFolder", CStr(0))
        End If
        frNewFolder.chkNewFolder.Checked = chkNewFolder.Checked

    End Sub

    Private Sub btPermissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPermissions.Click
        subStartForm(frUserPermissions, Me, True)
    End Sub

    Private Sub txtSearchCabinets_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchCabinets.KeyPress
        ' Chr(13) is the Enter key. The search runs through the button, so both ways share one
        ' handler.
        If e.KeyChar = Chr(13) Then

            btSearchCabinets.PerformClick()

        End If
    End Sub

    Private Sub txtSearchFolder_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchFolder.KeyPress
        ' Enter repeats the search button's steps inline: rebuild, filter when text is given, then
        ' expand the root.
        If e.KeyChar = Chr(13) Then

            tvFolders.SuspendLayout()
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            fnCreateTree(tvFolders, tvCabinets.SelectedNode.FullPath, chkShowLockedFolders.Checked, chkExpandTree.Checked, 1, "")
            If txtSearchFolder.Text <> "" Then
                subSearchFolder()
                fnHideNodes(tvFolders.Nodes(0))
                ClearBackColor(tvFolders.Nodes)
            End If
            Cursor = System.Windows.Forms.Cursors.Default
            tvFolders.ResumeLayout()
            tvFolders.Nodes(0).Expand()
        End If
    End Sub

    Private Sub txtSearchFolder_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchFolder.TextChanged

    End Sub

    Private Sub txtDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged

    End Sub
End Class
