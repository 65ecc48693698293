Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' One CyraNia, started by the administrator on a database of its own, for the administration
''' jobs of the main window's Tools menu. An audit row older than the audit period is there before
''' the start, for the start's pruning, three workgroups beside the general one, and a user of Sales.
''' </summary>
Public Class AdminFixture
    Implements IDisposable

    Public ReadOnly strDb As String
    Public ReadOnly frMain As Form
    Private ReadOnly t As Thread

    Public Sub New()
        strDb = fnLinkNewDatabase()
        subExec(strDb, "UPDATE employees SET ActivateAudit=-1, AuditPeriod=3 WHERE ID='0000'")
        subExec(strDb, "INSERT INTO tbTraceLog(intActionID, varDate, txtMsg) VALUES (30, @p0, 'old')", Now.AddMonths(-4))
        subExec(strDb, "INSERT INTO section(SectionID, SectionDescription) VALUES (2, 'Sales')")
        subExec(strDb, "INSERT INTO section(SectionID, SectionDescription) VALUES (3, 'Legal')")
        subExec(strDb, "INSERT INTO section(SectionID, SectionDescription) VALUES (4, 'Archive')")
        subExec(strDb, "INSERT INTO employees(ID, Fname, Lname, section, position, UserName, SecurityLevel) VALUES ('7', 'Ann', 'Lee', 1, -1, 'alee', 3)")
        subExec(strDb, "INSERT INTO tbDocLibPermissions(LibCode, UserID) VALUES ('Lib2', '7')")
        subExec(strDb, "INSERT INTO employees(ID, Fname, Lname, section, position, UserName, SecurityLevel) VALUES ('8', 'Bob', 'Stone', 2, -1, 'bstone', 3)")
        subExec(strDb, "INSERT INTO DocLib(LibCode, LibDescription, DocumentPath) VALUES ('Lib2', 'Library 2', @p0)", IO.Path.Combine(IO.Path.GetTempPath(), "Lib2"))
        frMain = fnStartCyraNia(strDb, t)
        ctlTestInvoke = fnPostToProgram(frMain)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        subClose(frMain, t)
        subPostToTest(ctlTestInvoke)
    End Sub

    Private ctlTestInvoke As Object
End Class

''' <summary>What the administration tests share: menus, dialogs and tree nodes.</summary>
Public Module AdminDriver

    ''' <summary>Clicks the main window's menu item and returns the form it opens.</summary>
    Public Function fnOpen(Of T As Form)(ByVal frMain As Form, ByVal strMenuItem As String) As T
        subClick(frMain, strMenuItem)
        Return fnWaitForForm(Of T)()
    End Function

    ''' <summary>Selects the node of this path (its labels, by " / ") in the tree, as a click does.</summary>
    Public Sub subSelectNode(ByVal f As Form, ByVal tv As TreeView, ByVal strPath As String)
        subOnForm(f, Sub()
                         Dim nodes As TreeNodeCollection = tv.Nodes
                         Dim node As TreeNode = Nothing
                         For Each strPart As String In Split(strPath, " / ")
                             node = nodes.Cast(Of TreeNode).First(Function(n) n.Text = strPart)
                             nodes = node.Nodes
                         Next
                         tv.Focus()
                         tv.SelectedNode = node
                     End Sub)
    End Sub

    ''' <summary>Types a new label into the tree's label editor that a Rename button opened, then Enter.</summary>
    Public Sub subEditLabel(ByVal f As Form, ByVal tv As TreeView, ByVal strLabel As String)
        f.BeginInvoke(New MethodInvoker(Sub()
                                            Dim txt As TextBox = DirectCast(fnField(tv, "edit_text_box"), TextBox)
                                            txt.Text = strLabel
                                            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(txt, {New KeyEventArgs(Keys.Enter)})
                                        End Sub))
    End Sub

    ''' <summary>Waits until the query's count is n (what a click started may still be writing), then asserts it.</summary>
    Public Sub subWaitRows(ByVal strDb As String, ByVal n As Integer, ByVal strSql As String, ByVal ParamArray values() As Object)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until fnCount(strDb, strSql, values) = n OrElse sw.Elapsed.TotalSeconds > 20
            Thread.Sleep(200)
        Loop
        Assert.Equal(n, fnCount(strDb, strSql, values))
    End Sub

    ''' <summary>Types into the control as the user does: enters it, sets its text and leaves it with Tab.</summary>
    Public Sub subType(ByVal f As Form, ByVal ctl As Control, ByVal strText As String)
        subOnForm(f, Sub()
                         ctl.Focus()
                         ctl.Text = strText
                     End Sub)
        subOnForm(f, Sub() f.SelectNextControl(ctl, True, True, True, True))
    End Sub

    ''' <summary>
    ''' Types the text into the grid's new row (in its first column, or the one given) and ends the
    ''' edit, as the user's Return does; what the grid throws then (it ends the program) is kept in
    ''' strOtherMessages.
    ''' </summary>
    Public Sub subNewRow(ByVal dg As DataGridView, ByVal strText As String, Optional ByVal intCol As Integer = 0)
        Dim f As Form = dg.FindForm
        subOnForm(f, Sub()
                         dg.Focus()
                         dg.CurrentCell = dg.Rows(dg.NewRowIndex).Cells(intCol)
                         dg.BeginEdit(True)
                         dg.EditingControl.Text = strText
                         dg.NotifyCurrentCellDirty(True)
                     End Sub)
        f.BeginInvoke(New MethodInvoker(Sub()
                                            Try
                                                dg.EndEdit()
                                            Catch ex As Exception
                                                strOtherMessages.Add(ex.ToString)
                                            End Try
                                        End Sub))
    End Sub

    ''' <summary>Selects the grid's row whose cell of that column holds the text, as a click does.</summary>
    Public Sub subSelectRow(ByVal dg As DataGridView, ByVal strText As String, Optional ByVal intCol As Integer = 0)
        subOnForm(dg.FindForm, Sub()
                                   Dim row As DataGridViewRow = dg.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells(intCol).Value) = strText)
                                   dg.Focus()
                                   dg.CurrentCell = row.Cells(intCol)
                                   row.Selected = True
                               End Sub)
    End Sub

    ''' <summary>Clicks the grid's cell with the mouse, as the user does: a cell of the current row enters no row.</summary>
    Public Sub subClickCell(ByVal dg As DataGridView, ByVal intRow As Integer, ByVal intCol As Integer)
        subOnForm(dg.FindForm, Sub()
                                   Dim rc As Drawing.Rectangle = dg.GetCellDisplayRectangle(intCol, intRow, False)
                                   Dim e As New MouseEventArgs(MouseButtons.Left, 1, rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2, 0)
                                   For Each strMethod As String In {"OnMouseDown", "OnMouseUp"}
                                       GetType(DataGridView).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dg, {e})
                                   Next
                               End Sub)
    End Sub

    ''' <summary>Answers the input box the program shows next with this text.</summary>
    Public Sub subAnswerInputBox(ByVal strAnswer As String)
        Dim f As Form = fnWaitFor(Function(x) x.GetType Is GetType(Form) AndAlso x.AcceptButton IsNot Nothing, "An input box")
        f.BeginInvoke(New MethodInvoker(Sub()
                                            f.Controls.OfType(Of TextBox).First().Text = strAnswer
                                            DirectCast(f.AcceptButton, Button).PerformClick()
                                        End Sub))
        subWaitClosed(f)
    End Sub

    Public Function fnCount(ByVal strDb As String, ByVal strSql As String, ByVal ParamArray values() As Object) As Integer
        Return CInt(fnScalar(strDb, strSql, values))
    End Function

End Module

Public Class AdminTests
    Implements IClassFixture(Of AdminFixture)

    Private ReadOnly strDb As String
    Private ReadOnly frMain As Form

    Public Sub New(ByVal fixture As AdminFixture)
        strDb = fixture.strDb
        frMain = fixture.frMain
        ' What a failed test left open is closed first.
        For Each f As Form In fnOpenForms().Where(Function(x) x IsNot frMain)
            f.BeginInvoke(New MethodInvoker(AddressOf f.Dispose))
            subWaitClosed(f)
        Next
        strOtherMessages.Clear()
    End Sub

    ''' <summary>New cabinet (with its first folder), a folder in it, its description and its lock.</summary>
    <Fact>
    Public Sub CabinetsAndFolders_CreateDescribeLock()
        Dim fr As CyraNia.frCabinetsAndFolders = fnOpen(Of CyraNia.frCabinetsAndFolders)(frMain, "tsCabinetsAndFolders")
        subClick(fr, "btNewCabinet")
        Dim frNew As CyraNia.frNewFolder = fnWaitForForm(Of CyraNia.frNewFolder)()
        subOnForm(frNew, Sub()
                             frNew.txtNewNode.Text = "Projects"
                             frNew.txtDescription.Text = "Running projects"
                         End Sub)
        subClick(frNew, "OK_Button")
        subClick(frNew, "Cancel_Button")
        subWaitClosed(frNew)
        Assert.Equal("Running projects", fnScalar(strDb, "SELECT FileCategory FROM FilesCategory WHERE FileCategoryID='Projects'"))
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM files WHERE FileCategoryID='Projects'"))

        subSelectNode(fr, fr.tvCabinets, "Projects")
        subSelectNode(fr, fr.tvFolders, "Projects")
        subClick(fr, "btNewFolder")
        frNew = fnWaitForForm(Of CyraNia.frNewFolder)()
        subOnForm(frNew, Sub() frNew.txtNewNode.Text = "Letters")
        subClick(frNew, "OK_Button")
        subClick(frNew, "Cancel_Button")
        subWaitClosed(frNew)
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM files WHERE FileName='Projects / Letters' AND Active=-1 AND SectionID=1"))

        subSelectNode(fr, fr.tvFolders, "Projects / Letters")
        subOnForm(fr, Sub()
                          fr.txtDescription.Focus()
                          fr.txtDescription.Text = "Letters of the projects"
                          fr.tvFolders.Focus()
                      End Sub)
        Assert.Equal("Letters of the projects", fnScalar(strDb, "SELECT FileDescription FROM files WHERE FileName='Projects / Letters'"))

        subClick(fr, "btLock")
        subWaitRows(strDb, 0, "SELECT Active FROM files WHERE FileName='Projects / Letters'")

        ' The cabinet's lock leaves the folders of a cabinet whose name begins with its name.
        subExec(strDb, "INSERT INTO FilesCategory(FileCategoryID, FileCategory) VALUES ('Projects Old', '')")
        subExec(strDb, "INSERT INTO files(FileName, FileCategoryID, SectionID, Active) VALUES ('Projects Old / Plans', 'Projects Old', 1, -1)")
        subSelectNode(fr, fr.tvCabinets, "Projects")
        subClick(fr, "btLockCabinet")
        subWaitRows(strDb, 0, "SELECT COUNT(*) FROM files WHERE FileCategoryID='Projects' AND Active=-1")
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM files WHERE FileName='Projects Old / Plans' AND Active=-1"))
        subCloseWithSecurityUpdate(fr)
        Assert.Empty(strOtherMessages)
    End Sub

    ''' <summary>A cabinet made in the window, with its first folder and these folders under it.</summary>
    Private Function fnNewCabinet(ByVal strCabinet As String, ByVal ParamArray strFolders() As String) As CyraNia.frCabinetsAndFolders
        Dim fr As CyraNia.frCabinetsAndFolders = fnOpen(Of CyraNia.frCabinetsAndFolders)(frMain, "tsCabinetsAndFolders")
        subClick(fr, "btNewCabinet")
        Dim frNew As CyraNia.frNewFolder = fnWaitForForm(Of CyraNia.frNewFolder)()
        subOnForm(frNew, Sub() frNew.txtNewNode.Text = strCabinet)
        subClick(frNew, "OK_Button")
        subClick(frNew, "Cancel_Button")
        subWaitClosed(frNew)
        For Each strFolder As String In strFolders
            subSelectNode(fr, fr.tvCabinets, strCabinet)
            Dim i As Integer = strFolder.LastIndexOf(" / ")
            subSelectNode(fr, fr.tvFolders, strCabinet & If(i < 0, "", " / " & strFolder.Substring(0, i)))
            subClick(fr, "btNewFolder")
            frNew = fnWaitForForm(Of CyraNia.frNewFolder)()
            subOnForm(frNew, Sub() frNew.txtNewNode.Text = strFolder.Substring(i + 1).Trim("/"c, " "c))
            subClick(frNew, "OK_Button")
            subClick(frNew, "Cancel_Button")
            subWaitClosed(frNew)
        Next
        subSelectNode(fr, fr.tvCabinets, strCabinet)
        Return fr
    End Function

    Private Sub subCloseWithSecurityUpdate(ByVal fr As Form)
        subClick(fr, "btClose")
        subWaitClosed(fr)
        ' The administrator's close of these screens runs the security update of Corporate.
        Assert.Equal("Security update completed successfully", fnAnswerMessageBox())
    End Sub

    <Fact>
    Public Sub CabinetsAndFolders_Rename()
        Dim fr As CyraNia.frCabinetsAndFolders = fnNewCabinet("Clients", "Smith", "Smith / Orders")
        subExec(strDb, "INSERT INTO [in letters](subject, [file], CodeType) VALUES ('order', 'Clients / Smith / Orders', 1)")

        subClick(fr, "btRenameCabinet")
        subEditLabel(fr, fr.tvCabinets, "Customers")
        fnAnswerMessageBox()
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM FilesCategory WHERE FileCategoryID='Customers'"))
        Assert.Equal(0, fnCount(strDb, "SELECT COUNT(*) FROM files WHERE FileCategoryID='Clients'"))

        subSelectNode(fr, fr.tvCabinets, "Customers")
        subSelectNode(fr, fr.tvFolders, "Customers / Smith")
        subClick(fr, "btRename")
        subEditLabel(fr, fr.tvFolders, "Smith and Sons")
        fnAnswerMessageBox()
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM files WHERE FileName='Customers / Smith and Sons / Orders'"))
        Assert.Equal("Customers / Smith and Sons / Orders", fnScalar(strDb, "SELECT [file] FROM [in letters] WHERE subject='order'"))
        subCloseWithSecurityUpdate(fr)
    End Sub

    <Fact>
    Public Sub CabinetsAndFolders_DuplicateCabinet()
        Dim fr As CyraNia.frCabinetsAndFolders = fnNewCabinet("Budget 2023", "Offers", "Offers / Won")
        subClick(fr, "btDuplicate")
        Dim frNew As CyraNia.frNewFolder = fnWaitForForm(Of CyraNia.frNewFolder)()
        subOnForm(frNew, Sub() frNew.txtNewNode.Text = "Budget 2024")
        subClick(frNew, "OK_Button")
        subWaitClosed(frNew)
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM FilesCategory WHERE FileCategoryID='Budget 2024'"))
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM files WHERE FileName='Budget 2024 / Offers / Won' AND FileCategoryID='Budget 2024'"))
        Assert.Equal(3, fnCount(strDb, "SELECT COUNT(*) FROM files WHERE FileCategoryID='Budget 2023'"))
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>A folder with its sub folders copied into another cabinet.</summary>
    <Fact>
    Public Sub CabinetsAndFolders_Copy()
        fnNewCabinet("Archive", "2020", "2020 / Q1", "20201")
        Dim fr As CyraNia.frCabinetsAndFolders = fnNewCabinet("Current")
        subSelectNode(fr, fr.tvCabinets, "Archive")
        subSelectNode(fr, fr.tvFolders, "Archive / 2020")
        subClick(fr, "btCopy")
        fnAnswerMessageBox()
        subSelectNode(fr, fr.tvCabinets, "Current")
        subSelectNode(fr, fr.tvFolders, "Current")
        subClick(fr, "btPaste")
        subWaitRows(strDb, 1, "SELECT COUNT(*) FROM files WHERE FileName='Current / 2020 / Q1' AND FileCategoryID='Current'")
        subOnForm(fr, Sub() fr.Refresh())
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM files WHERE FileName='Archive / 2020 / Q1'"))
        ' The folder beside it whose name begins with its name is not copied.
        Assert.Equal(0, fnCount(strDb, "SELECT COUNT(*) FROM files WHERE FileName='Current / 20201'"))
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>A folder given to another workgroup and shared with a third (Corporate).</summary>
    <Fact>
    Public Sub CabinetsAndFolders_ShareWithWorkgroups()
        Dim fr As CyraNia.frCabinetsAndFolders = fnNewCabinet("Contracts", "Leases")
        subSelectNode(fr, fr.tvFolders, "Contracts / Leases")
        ' Shown over the panel behind them, where a click reaches them.
        For Each ctl As Control In New Control() {fr.cmbSection, fr.tvSections}
            subWaitUntil(Function() fnClickReaches(fr, ctl), ctl.Name & " reached by a click")
        Next
        Dim intID As Integer = fnCount(strDb, "SELECT FileID FROM files WHERE FileName='Contracts / Leases'")
        subOnForm(fr, Sub() fr.cmbSection.Text = "Sales")
        Assert.Equal(2, fnCount(strDb, "SELECT SectionID FROM files WHERE FileID=@p0", intID))
        subOnForm(fr, Sub()
                          fr.tvSections.Focus()
                          fr.tvSections.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Legal").Checked = True
                          fr.tvFolders.Focus()
                      End Sub)
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM tbSharedFolders WHERE FileID=@p0 AND SectionID=3", intID))
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM tbSharedFolders WHERE FileID=@p0 AND SectionID=2", intID))
        subCloseWithSecurityUpdate(fr)
    End Sub

    <DllImport("libX11")>
    Private Shared Function XOpenDisplay(ByVal strName As IntPtr) As IntPtr
    End Function

    <DllImport("libX11")>
    Private Shared Function XTranslateCoordinates(ByVal display As IntPtr, ByVal src As IntPtr, ByVal dest As IntPtr, ByVal x As Integer, ByVal y As Integer, ByRef destX As Integer, ByRef destY As Integer, ByRef child As IntPtr) As Integer
    End Function

    <DllImport("libX11")>
    Private Shared Function XCloseDisplay(ByVal display As IntPtr) As Integer
    End Function

    <DllImport("libX11")>
    Private Shared Function XQueryTree(ByVal display As IntPtr, ByVal w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef n As Integer) As Integer
    End Function

    ''' <summary>Whether a click at the middle of the control reaches it: its window is the X server's topmost there.</summary>
    Private Function fnClickReaches(ByVal f As Form, ByVal ctl As Control) As Boolean
        Dim hForm, hCtl, hWhole, root, children, hTop As IntPtr, n, x, y As Integer
        subOnForm(f, Sub()
                         hForm = f.Handle
                         hCtl = ctl.Handle
                     End Sub)
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        ' Mono's control window sits in a window of its own, a child of the form's.
        XQueryTree(display, hCtl, root, hWhole, children, n)
        XTranslateCoordinates(display, hForm, hForm, ctl.Left + ctl.Width \ 2, ctl.Top + ctl.Height \ 2, x, y, hTop)
        XCloseDisplay(display)
        Return hTop = hWhole
    End Function

    <Fact>
    Public Sub CabinetsAndFolders_Delete()
        Dim fr As CyraNia.frCabinetsAndFolders = fnNewCabinet("Old", "Misc", "Misc / Notes", "A_B", "AxB")
        subSelectNode(fr, fr.tvFolders, "Old / Misc")
        subClick(fr, "btDeleteFolder")
        fnAnswerMessageBox("Yes")
        Assert.Equal(0, fnCount(strDb, "SELECT COUNT(*) FROM files WHERE FileName LIKE 'Old / Misc%'"))
        ' The "_" of a name is no wildcard: "A_B" goes, "AxB" stays.
        For Each strFolder As String In {"A_B", "AxB"}
            subSelectNode(fr, fr.tvFolders, "Old / " & strFolder)
            subClick(fr, "btDeleteFolder")
            fnAnswerMessageBox("Yes")
            subWaitRows(strDb, 0, "SELECT COUNT(*) FROM files WHERE FileName=@p0", "Old / " & strFolder)
            Assert.Equal(If(strFolder = "A_B", 1, 0), fnCount(strDb, "SELECT COUNT(*) FROM files WHERE FileName='Old / AxB'"))
        Next
        subSelectNode(fr, fr.tvCabinets, "Old")
        subClick(fr, "btDeleteCabinet")
        fnAnswerMessageBox("Yes")
        Assert.Equal(0, fnCount(strDb, "SELECT COUNT(*) FROM FilesCategory WHERE FileCategoryID='Old'"))
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>Refresh sets the cards' folder IDs from their paths.</summary>
    <Fact>
    Public Sub CabinetsAndFolders_Refresh()
        subExec(strDb, "INSERT INTO [in letters](subject, [file], FolderID, CodeType) VALUES ('refresh', 'General / General', 0, 1)")
        Dim fr As CyraNia.frCabinetsAndFolders = fnOpen(Of CyraNia.frCabinetsAndFolders)(frMain, "tsCabinetsAndFolders")
        subSelectNode(fr, fr.tvCabinets, "General")
        subClick(fr, "btRefresh")
        subWaitRows(strDb, 1, "SELECT COUNT(*) FROM [in letters] INNER JOIN files ON files.FileID=[in letters].FolderID WHERE subject='refresh' AND FileName='General / General'")
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>The users window on the general workgroup, with a new user of these names.</summary>
    Private Function fnNewUser(ByVal strFname As String, ByVal strLname As String) As CyraNia.frUsers
        Dim fr As CyraNia.frUsers = fnOpen(Of CyraNia.frUsers)(frMain, "tsUserAccounts")
        subOnForm(fr, Sub() fr.cmbWorkgroup.Text = "General")
        subClick(fr, "btNew")
        subType(fr, fr.txtFname, strFname)
        subType(fr, fr.txtLname, strLname)
        Return fr
    End Function

    ''' <summary>Users: a new user named, with a password and a security level; the user's own workgroup rights.</summary>
    <Fact>
    Public Sub Users_NewUserWithPassword()
        Dim fr As CyraNia.frUsers = fnNewUser("John", "Smith")
        subType(fr, fr.txtUserName, "jsmith")
        subType(fr, fr.cmbSecurityLevel, "Normal User")
        Dim strID As String = fr.txtID.Text
        subOnForm(fr, Sub()
                          fr.txtPW.Focus()
                          fr.txtPW.Text = "pw-2024"
                      End Sub)
        subClick(fr, "btApplyPW")
        Assert.Equal("New password was applied successefully", fnAnswerMessageBox())
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM employees WHERE ID=@p0 AND Fname='John' AND Lname='Smith' AND UserName='jsmith' AND section=1 AND SecurityLevel=3 AND PW=@p1",
                                strID, CyraNia.modSecurity.Hash("pw-2024")))
        ' The stored password that the user's row shows in the box is not applied again.
        subOnForm(fr, Sub() fr.subSelectRow("alee"))
        subOnForm(fr, Sub() fr.subSelectRow("jsmith"))
        subClick(fr, "btApplyPW")
        subOnForm(fr, Sub() fr.Refresh())
        Assert.Equal(CyraNia.modSecurity.Hash("pw-2024"), fnScalar(strDb, "SELECT PW FROM employees WHERE ID=@p0", strID))
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM tbDocLibPermissions WHERE LibCode='Lib1' AND UserID=@p0", strID))

        ' The user's rights on another workgroup's cards (Corporate).
        subClick(fr, "btPermissions")
        Dim frPerm As CyraNia.frWorkgroupPermissions = fnWaitForForm(Of CyraNia.frWorkgroupPermissions)()
        subOnForm(frPerm, Sub()
                              frPerm.lstWrgrp.Focus()
                              frPerm.lstWrgrp.SelectedItem = "Legal"
                          End Sub)
        subClick(frPerm, "btAdd")
        subWaitRows(strDb, 1, "SELECT COUNT(*) FROM tbUsersPermissions WHERE EmployeeID=@p0 AND SectionID=3 AND PermissionType=0", strID)
        ' Listed by name, made read-write (a click into the check box), then removed.
        subWaitUntil(Function() CStr(frPerm.dgWrgrp.Rows(0).Cells(0).Value) = "Legal", "Legal among the user's workgroups")
        subOnForm(frPerm, Sub() frPerm.dgWrgrp.CurrentCell = frPerm.dgWrgrp.Rows(0).Cells(1))
        subWaitRows(strDb, 1, "SELECT COUNT(*) FROM tbUsersPermissions WHERE EmployeeID=@p0 AND SectionID=3 AND PermissionType=-1", strID)
        subOnForm(frPerm, Sub() frPerm.dgWrgrp.Rows(0).Selected = True)
        subClick(frPerm, "btRemove")
        subWaitRows(strDb, 0, "SELECT COUNT(*) FROM tbUsersPermissions WHERE EmployeeID=@p0", strID)
        subClick(frPerm, "btClose")
        subWaitClosed(frPerm)
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>A user name that another user has is refused.</summary>
    <Fact>
    Public Sub Users_DuplicateUserNameIsRefused()
        Dim fr As CyraNia.frUsers = fnNewUser("Jane", "Doe")
        Dim strID As String = fr.txtID.Text
        subOnForm(fr, Sub()
                          fr.txtUserName.Focus()
                          fr.txtUserName.Text = "alee"
                      End Sub)
        fr.BeginInvoke(New MethodInvoker(AddressOf fr.txtFname.Focus))
        Assert.Equal("User Name already exists", fnAnswerMessageBox())
        Assert.Equal(1, fnCount(strDb, "SELECT COUNT(*) FROM employees WHERE UserName='alee'"))
        Assert.Equal(strID & "X", fnScalar(strDb, "SELECT UserName FROM employees WHERE ID=@p0", strID))
        subClick(fr, "btClose")
        subWaitClosed(fr)
        fnAnswerMessageBox()
    End Sub

    ''' <summary>Users: a new user made inactive, then deleted; the next new user gets its ID, without its rights.</summary>
    <Fact>
    Public Sub Users_InactiveThenDeleted()
        Dim fr As CyraNia.frUsers = fnNewUser("Tom", "Gray")
        Dim strID As String = fr.txtID.Text
        subClick(fr, "chkActive")
        subWaitRows(strDb, 1, "SELECT COUNT(*) FROM employees WHERE ID=@p0 AND position=0", strID)
        ' The list is read again and its first user shown: the user is chosen again.
        subOnForm(fr, Sub() fr.subSelectRow(strID & "X"))
        subClick(fr, "btDelete")
        fnAnswerMessageBox("Yes")
        subWaitRows(strDb, 0, "SELECT COUNT(*) FROM employees WHERE ID=@p0", strID)
        subExec(strDb, "INSERT INTO tbUsersPermissions(EmployeeID, SectionID, PermissionType) VALUES (@p0, 2, -1)", strID)
        subClick(fr, "btNew")
        subWaitUntil(Function() fr.txtID.Text = strID, "The new user")
        Assert.Equal(0, fnCount(strDb, "SELECT COUNT(*) FROM tbUsersPermissions WHERE EmployeeID=@p0", strID))
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>Users: a new user's ID follows the highest ID by number, not by text.</summary>
    <Fact>
    Public Sub Users_NewIDAfterTheHighest()
        subExec(strDb, "INSERT INTO employees(ID, Fname, Lname, section, position, UserName, SecurityLevel) VALUES ('100', 'Max', 'Hundred', 1, -1, 'mhundred', 3)")
        Dim fr As CyraNia.frUsers = fnNewUser("Eve", "Long")
        Assert.Equal("101", fr.txtID.Text)
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>Users: the administrator's password, typed twice; a second entry that differs is refused.</summary>
    <Fact>
    Public Sub Users_AdminPassword()
        Dim fr As CyraNia.frUsers = fnOpen(Of CyraNia.frUsers)(frMain, "tsUserAccounts")
        subClick(fr, "btAdminPW")
        Dim frPW As CyraNia.frPW = fnWaitForForm(Of CyraNia.frPW)()
        For Each strSecond As String In {"Admin-15", "Admin-16"}
            subOnForm(frPW, Sub()
                                frPW.txtPW1.Text = "Admin-16"
                                frPW.txtPW2.Text = strSecond
                            End Sub)
            subClick(frPW, "btOK")
            Assert.Equal(If(strSecond = "Admin-16", "New password has been applied", "Verification failed. Try again"), fnAnswerMessageBox())
        Next
        subWaitClosed(frPW)
        Assert.Equal(CyraNia.modSecurity.Hash("Admin-16"), fnScalar(strDb, "SELECT PW FROM employees WHERE UserName='admin'"))
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>Users: a user's preferences, set by the administrator from the users screen.</summary>
    <Fact>
    Public Sub Users_PreferencesOfAUser()
        subExec(strDb, "UPDATE employees SET ShowSubFolders=-1, PageSize=50 WHERE ID='7'")
        subExec(strDb, "UPDATE employees SET ShowSubFolders=0 WHERE ID='0000'")
        Dim fr As CyraNia.frUsers = fnOpen(Of CyraNia.frUsers)(frMain, "tsUserAccounts")
        subOnForm(fr, Sub() fr.subSelectRow("alee"))
        subClick(fr, "btPreferences")
        Dim frPref As CyraNia.frPreferences = fnWaitForForm(Of CyraNia.frPreferences)()
        subOnForm(frPref, Sub() frPref.txtPeriod.Text = "9")
        subClick(frPref, "btClose")
        subWaitClosed(frPref)
        Assert.Equal("9", fnScalar(strDb, "SELECT Period FROM employees WHERE ID='7'").ToString)
        Assert.NotEqual("9", fnScalar(strDb, "SELECT Period FROM employees WHERE ID='0000'").ToString)
        ' The user's own subfolder setting stays, and the page size, which the screen does not show.
        Assert.Equal("-1 50", fnScalar(strDb, "SELECT CAST(ShowSubFolders AS nvarchar) + ' ' + CAST(PageSize AS nvarchar) FROM employees WHERE ID='7'").ToString)
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>A user's read-write right (-1) on a workgroup shows ticked, a read-only one (0) unticked; an active user's box too.</summary>
    <Fact>
    Public Sub Users_RightsShownTicked()
        subExec(strDb, "DELETE FROM tbUsersPermissions WHERE EmployeeID='7'")
        subExec(strDb, "INSERT INTO tbUsersPermissions(EmployeeID, SectionID, PermissionType) VALUES ('7', 2, -1), ('7', 3, 0)")
        Dim fr As CyraNia.frUsers = fnOpen(Of CyraNia.frUsers)(frMain, "tsUserAccounts")
        subOnForm(fr, Sub() fr.subSelectRow("alee"))
        subOnForm(fr, Sub() Assert.Equal(CObj(True), fr.dgUsers.CurrentRow.Cells(0).Value))
        subClick(fr, "btPermissions")
        Dim frPerm As CyraNia.frWorkgroupPermissions = fnWaitForForm(Of CyraNia.frWorkgroupPermissions)()
        subWaitUntil(Function() frPerm.dgWrgrp.Rows.Count = 2, "The user's two workgroups")
        subOnForm(frPerm, Sub()
                              For Each row As DataGridViewRow In frPerm.dgWrgrp.Rows
                                  Assert.Equal(CObj(CStr(row.Cells(0).Value) = "Sales"), row.Cells(1).Value)
                              Next
                          End Sub)
        subClick(frPerm, "btClose")
        subWaitClosed(frPerm)
        subExec(strDb, "DELETE FROM tbUsersPermissions WHERE EmployeeID='7'")
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>The workgroup the screen opens on: a user of another workgroup with a right on it is listed once, ticked read-write.</summary>
    <Fact>
    Public Sub Workgroups_FirstListedOnce()
        Dim intFirst As Integer = fnCount(strDb, "SELECT TOP 1 SectionID FROM section WHERE SectionID>0 ORDER BY SectionDescription")
        subExec(strDb, "INSERT INTO tbUsersPermissions(EmployeeID, SectionID, PermissionType) VALUES ('8', @p0, -1)", intFirst)
        Dim fr As CyraNia.frWorkgroups = fnOpen(Of CyraNia.frWorkgroups)(frMain, "tsWorkgroups")
        subWaitUntil(Function() fr.dgUsers.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells(0).Value) = "Bob Stone"), "The first workgroup's user with a right")
        subOnForm(fr, Sub()
                          Dim row As DataGridViewRow = fr.dgUsers.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "Bob Stone")
                          Assert.Equal(CObj(True), row.Cells(1).Value)
                          Assert.DoesNotContain("Bob Stone", fr.lstUsers.Items.Cast(Of String))
                      End Sub)
        subExec(strDb, "DELETE FROM tbUsersPermissions WHERE EmployeeID='8'")
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>Workgroups: a user given rights on another workgroup, then read-write, then none.</summary>
    <Fact>
    Public Sub Workgroups_UserRights()
        Dim fr As CyraNia.frWorkgroups = fnOpen(Of CyraNia.frWorkgroups)(frMain, "tsWorkgroups")
        subSelectRow(fr.dgWorkgroups, "Sales")
        subOnForm(fr, Sub() fr.lstUsers.SelectedItem = "Ann Lee")
        subClick(fr, "btAdd")
        subWaitRows(strDb, 1, "SELECT COUNT(*) FROM tbUsersPermissions WHERE EmployeeID='7' AND SectionID=2 AND PermissionType=0")
        subOnForm(fr, Sub() fr.dgUsers.CurrentCell = fr.dgUsers.Rows(0).Cells(1))
        subWaitRows(strDb, 1, "SELECT COUNT(*) FROM tbUsersPermissions WHERE EmployeeID='7' AND SectionID=2 AND PermissionType=-1")
        subOnForm(fr, Sub() fr.dgUsers.Rows(0).Selected = True)
        subClick(fr, "btRemove")
        subWaitRows(strDb, 0, "SELECT COUNT(*) FROM tbUsersPermissions WHERE EmployeeID='7' AND SectionID=2")
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>Workgroups: a user's only right on a workgroup, whose row is already the current one, is removed after a click on it.</summary>
    <Fact>
    Public Sub Workgroups_OnlyRightRemovedByAClick()
        subExec(strDb, "DELETE FROM tbUsersPermissions WHERE SectionID=2")
        Dim fr As CyraNia.frWorkgroups = fnOpen(Of CyraNia.frWorkgroups)(frMain, "tsWorkgroups")
        subWaitUntil(Function() fr.dgWorkgroups.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells(0).Value) = "Sales"), "Sales listed")
        subSelectRow(fr.dgWorkgroups, "Sales")
        subOnForm(fr, Sub() fr.lstUsers.SelectedItem = "Ann Lee")
        subClick(fr, "btAdd")
        subWaitRows(strDb, 1, "SELECT COUNT(*) FROM tbUsersPermissions WHERE EmployeeID='7' AND SectionID=2")
        subWaitUntil(Function() fr.dgUsers.Rows.Count = 1, "The user's right listed")
        Assert.False(fr.btRemove.Enabled)
        subClickCell(fr.dgUsers, 0, 0)
        subWaitUntil(Function() fr.btRemove.Enabled, "Remove on after the click")
        ' The click on Remove takes the focus from the grid, which ends the edit the click began.
        subOnForm(fr, Sub() fr.btRemove.Focus())
        subClick(fr, "btRemove")
        subWaitRows(strDb, 0, "SELECT COUNT(*) FROM tbUsersPermissions WHERE SectionID=2")
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>A workgroup typed into the grid's new row gets the next section ID.</summary>
    <Fact>
    Public Sub Workgroups_New()
        Dim intID As Integer = fnCount(strDb, "SELECT MAX(SectionID) FROM section") + 1
        Dim fr As CyraNia.frWorkgroups = fnOpen(Of CyraNia.frWorkgroups)(frMain, "tsWorkgroups")
        subNewRow(fr.dgWorkgroups, "Support")
        subWaitRows(strDb, 1, "SELECT COUNT(*) FROM section WHERE SectionID=@p0 AND SectionDescription='Support'", intID)
        Assert.Empty(strOtherMessages)
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>Workgroups: one renamed in its grid cell; the name another workgroup has is refused.</summary>
    <Fact>
    Public Sub Workgroups_Rename()
        Dim fr As CyraNia.frWorkgroups = fnOpen(Of CyraNia.frWorkgroups)(frMain, "tsWorkgroups")
        For Each strNames As String() In {New String() {"Legal", "Law"}, New String() {"Law", "Sales"}, New String() {"Law", "Legal"}}
            subSelectRow(fr.dgWorkgroups, strNames(0))
            subOnForm(fr, Sub()
                              fr.dgWorkgroups.BeginEdit(True)
                              fr.dgWorkgroups.EditingControl.Text = strNames(1)
                              fr.dgWorkgroups.NotifyCurrentCellDirty(True)
                          End Sub)
            fr.BeginInvoke(New MethodInvoker(Sub() fr.dgWorkgroups.CurrentCell = fr.dgWorkgroups.Rows(0).Cells(0)))
            If strNames(1) = "Sales" Then
                Assert.Equal("No Message Found - ID=20", fnAnswerMessageBox())
                subWaitUntil(Function() fr.dgWorkgroups.Rows.Cast(Of DataGridViewRow).Count(Function(r) CStr(r.Cells(0).Value) = "Sales") = 1, "The refused name undone")
            End If
            subWaitRows(strDb, 1, "SELECT COUNT(*) FROM section WHERE SectionID=3 AND SectionDescription=@p0", If(strNames(1) = "Sales", "Law", strNames(1)))
        Next
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>Workgroups: one with a user's rights is kept; without them it is deleted.</summary>
    <Fact>
    Public Sub Workgroups_Delete()
        subExec(strDb, "INSERT INTO tbUsersPermissions(EmployeeID, SectionID, PermissionType) VALUES ('7', 4, 0)")
        Dim fr As CyraNia.frWorkgroups = fnOpen(Of CyraNia.frWorkgroups)(frMain, "tsWorkgroups")
        subSelectRow(fr.dgWorkgroups, "Archive")
        subClick(fr, "btDelete")
        Assert.Equal("Remove users with permissions", fnAnswerMessageBox())
        ' The user's row clicked: entered (Remove is on once a row is entered) and selected.
        subOnForm(fr, Sub()
                          fr.dgUsers.CurrentCell = Nothing
                          fr.dgUsers.CurrentCell = fr.dgUsers.Rows(0).Cells(0)
                          fr.dgUsers.Rows(0).Selected = True
                      End Sub)
        subClick(fr, "btRemove")
        subWaitRows(strDb, 0, "SELECT COUNT(*) FROM tbUsersPermissions WHERE SectionID=4")
        subClick(fr, "btDelete")
        fnAnswerMessageBox("Yes")
        subWaitRows(strDb, 0, "SELECT COUNT(*) FROM section WHERE SectionDescription='Archive'")
        subWaitUntil(Function() Not fr.dgWorkgroups.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells(0).Value) = "Archive"), "Archive gone from the list")
        subCloseWithSecurityUpdate(fr)
    End Sub

    ''' <summary>A user's rights as the permissions report lists them (from the cabinets window).</summary>
    <Fact>
    Public Sub UserPermissions_Report()
        subExec(strDb, "INSERT INTO tbUsersPermissions(EmployeeID, SectionID, PermissionType) VALUES ('7', 3, -1)")
        Dim fr As CyraNia.frCabinetsAndFolders = fnOpen(Of CyraNia.frCabinetsAndFolders)(frMain, "tsCabinetsAndFolders")
        subClick(fr, "btPermissions")
        Dim frReport As CyraNia.frUserPermissions = fnWaitForForm(Of CyraNia.frUserPermissions)()
        subOnForm(frReport, Sub() frReport.cmbUser.SelectedItem = "Ann Lee")
        Assert.Contains("Legal     RW", frReport.lbWGPermissions.Items.Cast(Of String))
        Assert.Contains("Library 2", frReport.lbDocLib.Items.Cast(Of String))
        subClick(frReport, "btClose")
        subWaitClosed(frReport)
        subCloseWithSecurityUpdate(fr)
    End Sub

End Class

''' <summary>A user's own start of CyraNia, apart from the administrator's of the tests above.</summary>
Public Class UserLogInTests

    ''' <summary>A user whose workgroup has no folder yet logs in: the main window's title names the user and the workgroup.</summary>
    <Fact>
    Public Sub UserOfAWorkgroupWithoutFolders()
        Dim strDb As String = fnLinkNewDatabase()
        subExec(strDb, "INSERT INTO section(SectionID, SectionDescription) VALUES (2, 'Sales')")
        subExec(strDb, "INSERT INTO employees(ID, Fname, Lname, section, position, UserName, SecurityLevel, PW) VALUES ('0001', 'Dana', 'Writer', 2, -1, 'dana', 3, @p0)", CyraNia.modSecurity.Hash("Dana-14"))
        Dim t As Thread = fnStartProgram(GetType(CyraNia.frCyraNiaMain).Assembly)
        subActivateLater()
        subLogIn("Dana-14", strDb, "0001")
        Dim frMain As Form = fnWaitFor(Function(f) TypeOf f Is CyraNia.frCyraNiaMain AndAlso f.Text.Contains("Dana") AndAlso f.Text.EndsWith("Sales"), "The main window with the user's name")
        Assert.Empty(strOtherMessages)
        subClose(frMain, t)
    End Sub

End Class
