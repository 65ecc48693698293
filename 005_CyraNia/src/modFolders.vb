' Keeps the cabinet and folder hierarchy stored in the SQL Server tables files and filesCategory,
' and presents it in WinForms tree views and grids. Folder paths are stored as text such as "Cab /
' A / B". fnGetFolders reads one cabinet into the shared array arFolderTree through
' fnPopulateFolderTreeArray, and fnCreateTree then turns the array's columns into nested nodes, so
' the array must be filled before the tree reads it. Rename, copy, move and delete routines match
' or rewrite those path prefixes in the folder table and the three letter tables, and most of them
' then rebuild the in-memory collections. Other routines edit tbSharedFolders shares, keep
' favorites grids, and highlight or prune nodes during tree searches.
Imports System.Data.SqlClient

Module modFolders

#Region "Folders"
    'Reads folders to display in the treeview

    Public Function fnGetFolders(ByVal strCabinet As String, ByVal strConnectionString As String, Optional ByVal strSearchFolder As String = "") As Integer

        ' Runs the stored procedure spGetFolders14 for one cabinet and fills one arFolderTree
        ' column per returned row. It returns N, the number of columns stored. If an error occurs
        ' part way through the read, the message is shown and the columns already stored still
        ' count, and fnCreateTree reads only columns 0 to N-1.
        Dim cnFolders As New SqlConnection(strConnectionString)
        Dim intNoOfRecords As Integer = 0
        Dim sdgr As SqlDataReader
        Dim cmd As New SqlCommand
        Dim N As Integer

        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "spGetFolders14"
        cmd.Connection = cnFolders

        Try

            ' The pseudo cabinet "-ALL-" skips the query entirely. arFolderTree keeps the size the
            ' caller gave it and the function returns its default of 0, so fnCreateTree shows only
            ' the root node.
            If strCabinet = "-ALL-" Then GoTo L1

            cmd.Parameters.AddWithValue("@strCabinet", strCabinet)

            N = 0
            ' ReDim without Preserve wipes the array that fnCreateTree sized, leaving rows 1 to 6
            ' and intMaxNoOfFolders + 1 columns. A cabinet returning more rows than that raises an
            ' index error, which the Catch reports before returning the count stored so far.
            ReDim arFolderTree(6, intMaxNoOfFolders)

            cnFolders.Open()
            sdgr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            intNoOfRecords = sdgr.RecordsAffected

            Do While sdgr.Read()
                ' FileName holds the cabinet-prefixed path. Only the first "Cab / " is removed,
                ' case-insensitively, so "Cab / A / B" becomes "A / B" and a later segment that
                ' repeats the cabinet name is kept.
                Dim strFileName As String = Trim(Replace(sdgr.Item("FileName").ToString, strCabinet & " / ", "", 1, 1, CompareMethod.Text))

                ' fnPopulateFolderTreeArray writes rows 1 to 4 of column N from the path, and rows
                ' 5 and 6 are filled here from the same record. N advances only after all six rows
                ' are set.
                fnPopulateFolderTreeArray(strFileName, N, "")
                arFolderTree(5, N) = sdgr.Item("Active")
                arFolderTree(6, N) = sdgr.Item("FileID")
                N = N + 1
            Loop
            cnFolders.Close()

            fnGetFolders = N

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cnFolders.Close()
            fnGetFolders = N
        End Try
L1:
        Exit Function


    End Function


#End Region

#Region "Treeview Helping Functions"
    ''' <summary>
    ''' Rebuilds TV for one cabinet: a root node named "root" with the cabinet as its text, then one
    ''' node per arFolderTree column. Locked and section-restricted folders are styled or removed
    ''' according to ShowLocked, VER and UserName. Returns False, after showing the error, when any
    ''' step throws.
    ''' </summary>
    Public Function fnCreateTree(ByVal TV As TreeView _
                                 , ByVal strCabinet As String _
                                 , ByVal ShowLocked As Boolean _
                                 , ByVal expandTree As Boolean _
                                 , ByVal intCallingForm As Integer _
                                 , Optional ByVal strSearchFolder As String = "") As Boolean

        '=============================================================
        ' This function will fill a treeview (TV) with the different
        ' directories that exist in the bank. The function also
        ' allows for the choice of expanding or collapsing the treeview.
        '=============================================================
        Dim objNode As New TreeNode
        Dim Child As New TreeNode
        Dim intRecords As Integer

        TV.Nodes.Clear()
        TV.BeginUpdate()
        ' Sizes the shared array from the folder collection. fnGetFolders replaces this with its
        ' own ReDim, except for the "-ALL-" cabinet.
        ReDim arFolderTree(6, objFolderCollection.Count)

        Try
            ' fnGetFolders must complete before the loop, which reads columns 0 to intRecords-1 of
            ' the array it filled.
            intRecords = fnGetFolders(strCabinet, connStr, strSearchFolder)
            Child = TV.Nodes.Add(strCabinet)
            Child.ForeColor = dpColorBlue
            Child.Name = "root"
            Child.Tag = "active"
            Child.Checked = True
            Child.StateImageKey = "folder.png"

            Dim Parent As String
            Dim ParentPath As String
            Dim FileName As String
            Dim FilePath As String
            Dim Active As Integer

            ' Parent gets the parent's key (row 3), ParentPath the folder's own key (row 4, used
            ' as the node Name), FilePath the displayed name (row 2), and FileName the parent's
            ' name (row 1). Active comes from row 5, and row 6 holds the FileID used below.
            For i = 0 To intRecords - 1
                Parent = arFolderTree(3, i)
                ParentPath = arFolderTree(4, i)
                FileName = arFolderTree(1, i)
                FilePath = arFolderTree(2, i)
                Active = CInt(arFolderTree(5, i))

                ' Find searches the whole tree by node Name, so a folder whose parent node is
                ' already present nests under it. When nothing is found, as for top-level folders
                ' whose parent key is "/", the node goes under the root. Nesting therefore depends
                ' on parent rows being read before their children.
                Dim found() As TreeNode = TV.Nodes.Find(Parent, True)
                If found.Length = 0 Then
                    objNode = Child.Nodes.Add(ParentPath, FilePath)
                Else
                    objNode = found(0).Nodes.Add(ParentPath, FilePath)
                End If

                ' Only an Active value of -1 counts as unlocked. Any other value, including 0,
                ' styles the folder as locked and tags it "locked", the tag that fnLockFolder and
                ' the ancestor walks below test. With ShowLocked False, the node and any children
                ' already under it are removed.
                If Active <> -1 Then
                    objNode.ForeColor = dpColorRed
                    objNode.Tag = "locked"
                    objNode.Checked = True
                    objNode.StateImageKey = "lock"
                    If ShowLocked = False Then objNode.Remove()

                Else
                    objNode.Tag = "active"
                End If

                ' Section filtering applies only when VER is above 1. For non-admin users under
                ' VER 2 or 3, a folder whose objSharedFoldersCollection entry (looked up by the
                ' FileID in row 6) has another SectionID gets the forbidden image and white text.
                ' White is the marker that fnRemoveNodes later prunes on.
                If VER > 1 Then

                    If UserName <> "admin" Then
                        If VER = 2 Then 'Assume The V is the V level
                            If objSharedFoldersCollection(CInt(arFolderTree(6, i))).SectionID <> SectionID Then
                                objNode.StateImageKey = "data_forbidden.png"
                                objNode.ForeColor = Color.White
                            Else
                                ' A visible folder recolours itself and every ancestor below the
                                ' root: black, or red when tagged "locked". This undoes the white
                                ' marker on ancestors belonging to other sections, so
                                ' fnRemoveNodes keeps the whole path to a folder the user may see.
                                ' Example: if "/ A /" was whitened and "/ A / B /" is allowed, the
                                ' walk turns A black again.
                                objNode.ForeColor = Color.Black
                                Dim tNode As TreeNode = objNode
                                While Not IsNothing(tNode.Parent)
                                    If tNode.Tag = "locked" Then
                                        tNode.ForeColor = dpColorRed
                                    Else
                                        tNode.ForeColor = Color.Black
                                    End If
                                    tNode = tNode.Parent
                                End While
                            End If
                        ElseIf VER = 3 Then 'Assume The V is the V level
                            If objSharedFoldersCollection(CInt(arFolderTree(6, i))).SectionID <> SectionID Then
                                objNode.StateImageKey = "data_forbidden.png"
                                objNode.ForeColor = Color.White
                            Else
                                ' Same rule as the VER 2 branch, with the same ancestor
                                ' recolouring.
                                objNode.ForeColor = Color.Black
                                Dim tNode As TreeNode = objNode
                                While Not IsNothing(tNode.Parent)
                                    If tNode.Tag = "locked" Then
                                        tNode.ForeColor = dpColorRed
                                    Else
                                        tNode.ForeColor = Color.Black
                                    End If
                                    tNode = tNode.Parent
                                End While
                            End If
                            '==============================================

                            Dim tNode2 As TreeNode = objNode
                            While Not IsNothing(tNode2.Parent)
                                If tNode2.ForeColor = Color.White Then
                                    tNode2.ForeColor = Color.White
                                End If
                                tNode2 = tNode2.Parent
                            End While

                            '==============================================
                        End If
                    Else 'Admin User=============================================================================================
                        ' Admins see no filtering. While the frImport form is open, a folder gets
                        ' the green open-folder image when the SectionID that fnLookup reads from
                        ' tbSharedFolders, for this FileID and the workgroup chosen in
                        ' frImport.cmbWorkgroup, equals that workgroup's ID.
                        If fnIsFormOpen("frImport") Then
                            Dim FolderSectionID As Integer _
                                    = CInt(fnLookup("SectionID", "tbSharedFolders", "FileID=" & arFolderTree(6, i) & " AND SectionID=" _
                                        & objSectionCollection.SectionName(frImport.cmbWorkgroup.Text).ID))
                            Dim ImportSectionID As Integer = objSectionCollection.SectionName(frImport.cmbWorkgroup.Text).ID


                            If FolderSectionID = ImportSectionID Then
                                objNode.StateImageKey = "folder_green_open.png"
                            End If


                        End If

                    End If
                End If
            Next i

            ' Pruning runs once, after every folder has been added and every ancestor recoloured.
            ' Removing a white node earlier would take it out before a later allowed child could
            ' turn it back to black. This applies only to non-admin users with VER other than 1.
            If VER <> 1 AndAlso UserName <> "admin" Then
                fnRemoveNodes(Child)
            End If

            ' Expand opens only the root node and leaves deeper levels collapsed.
            If expandTree = True Then
                TV.Nodes.Item(0).Expand()
            Else
                TV.CollapseAll()
            End If
            TV.EndUpdate()
            fnCreateTree = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' EndUpdate is called on this path too, so a failure does not leave the tree with
            ' painting suspended.
            TV.EndUpdate()
            fnCreateTree = False
        End Try

    End Function

    ''' <summary>
    ''' Removes every child whose ForeColor is white, together with its whole subtree, and recurses
    ''' into the children it keeps. Removing a node shifts its later siblings down one index, so
    ''' nodeCounter advances only for kept nodes while the loop still runs the original child count.
    ''' Example: children [W, K, W] remove index 0, keep K at index 0, then remove the W that is now
    ''' at index 1.
    ''' </summary>
    Public Function fnRemoveNodes(ByVal tn As TreeNode) As Boolean
        Try
            Dim nodeCounter As Integer = 0
            For j As Integer = 0 To tn.Nodes.Count - 1
                Dim node As TreeNode = tn.Nodes(nodeCounter)
                If node.ForeColor = Color.White Then
                    node.Remove()
                Else
                    fnRemoveNodes(node)
                    nodeCounter = nodeCounter + 1
                End If
            Next
            fnRemoveNodes = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnRemoveNodes = False
        End Try
    End Function

    ''' <summary>
    ''' Splits a cabinet-relative path on " / " and writes column N of arFolderTree: row 2 the
    ''' folder's own name, row 4 its key, row 1 its parent's name and row 3 the parent's key. Keys
    ''' join the segments with " / " and are trimmed, so "A / B / C" gives row 2 "C", row 4 "/ A / B
    ''' / C /", row 1 "B" and row 3 "/ A / B /". fnCreateTree finds parents by these keys, so both
    ''' key forms must stay identical.
    ''' </summary>
    Private Function fnPopulateFolderTreeArray(ByVal strFileName As String, ByVal N As Integer, Optional ByVal strSearchFolder As String = "") As String

        '===========================================================================
        ' Parsing the FileName to separate the different directories names (if any)
        '===========================================================================

        Dim strParent As String
        Dim ii As Integer
        Dim strToken() As String
        Dim intCount As Integer
        Dim sCounter As String

        Try
            intCount = -1
            ' Empty pieces produced by the split are skipped by the checks below.
            strToken = Split((strFileName), " / ")
            sCounter = ""
            'Populating the Parent directory names in the directory array
            For ii = 0 To strToken.Length - 1
                If strToken(ii) <> "" Then
                    intCount = intCount + 1
                    strToken(intCount) = strToken(ii)
                    arFolderTree(2, N) = strToken(ii)
                    sCounter = sCounter & " / " & strToken(ii)
                    ' Row 4 ends as the folder's full key because each pass overwrites it with one
                    ' more segment. A single-segment path "A" gives "/ A /".
                    arFolderTree(4, N) = Trim(sCounter & " / ")

                End If
            Next

            'Populating the child directories in the directory array
            strParent = ""
            ' These are the defaults for a top-level folder: no parent name and the key "/". No
            ' node carries that key, so fnCreateTree attaches such a folder directly under the
            ' root node.
            arFolderTree(1, N) = ""
            arFolderTree(3, N) = "/"
            ' Starting at segment 1 keeps the last segment out of the parent key. After the loop,
            ' row 1 holds the second-to-last segment and row 3 the key of everything before the
            ' last segment.
            For ii = 1 To strToken.Length - 1
                If strToken(ii) <> "" Then
                    intCount = intCount + 1
                    arFolderTree(1, N) = Trim(strToken(ii - 1))
                    strParent = strParent & " / " & strToken(ii - 1)
                    arFolderTree(3, N) = Trim(strParent & " / ")
                End If
            Next ii

            ' fnGetFolders discards this returned string; only the array writes matter to it.
            fnPopulateFolderTreeArray = strSearchFolder

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnPopulateFolderTreeArray = False
        End Try

    End Function

    Public Function fnColorNodes(ByVal nodx As TreeNode, ByVal i As Integer)
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "CabinetTreeview Helping Functions"
    ''' <summary>
    ''' Executes cmdString as given and appends one root-level node per row to tv, using the
    ''' SearchField column for both key and text. Existing nodes are not cleared here, and
    ''' fnCreateCabinetTree clears the tree before calling.
    ''' </summary>
    Public Sub subPopulateTreeViewCabinets(ByVal tv As TreeView, _
                                           ByVal cmdString As String, _
                                           ByVal strConnectionString As String, _
                                           ByVal SearchField As String)

        '=============================================================
        ' This function will fill a treeview (TV) with the different
        ' cabinets that exist in the bank. The function also
        ' allows for the choice of expanding or collapsing the treeview.
        '=============================================================


        Dim cnCabinet As New SqlConnection(strConnectionString)
        Try

            ' Painting is suspended on frCabinetsAndFolders.tvCabinets rather than on tv. The two
            ' are the same control when the call comes from fnCreateCabinetTree.
            frCabinetsAndFolders.tvCabinets.BeginUpdate()
            Dim cmdCabinets As New SqlCommand(cmdString, cnCabinet)
            cnCabinet.Open()
            Dim sdgrCabinets As SqlDataReader = cmdCabinets.ExecuteReader(CommandBehavior.CloseConnection)
            Do While sdgrCabinets.Read()
                Dim objNode As TreeNode = tv.Nodes.Add(sdgrCabinets.Item(SearchField).ToString, sdgrCabinets.Item(SearchField).ToString)

                ' The xActive text is compared numerically with 0, so only cabinets stored with 0
                ' are shown locked. The value -1, which fnAddNewCabinet writes, stays unstyled.
                If sdgrCabinets.Item("xActive").ToString = 0 Then
                    objNode.ForeColor = dpColorRed
                    objNode.Checked = True
                    objNode.StateImageKey = "lock"
                    objNode.Tag = "locked"
                End If
            Loop
            cnCabinet.Close()
            frCabinetsAndFolders.tvCabinets.EndUpdate()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "SectionTreeview Helper Functions"
    ''' <summary>
    ''' Fills tvSections with one root-level node per section except SectionID 0, ordered by
    ''' description. Each node's key, text and therefore FullPath is the description, which
    ''' fnFindSharedFolders and fnRefreshSharedFolders turn back into an ID through
    ''' objSectionCollection.SectionName.
    ''' </summary>
    Public Sub subCreateSectionsTreeView(ByVal strConnectionString As String)
        Dim cnSections As New SqlConnection(strConnectionString)
        Try

            Dim SectionsStr As String = "SELECT * FROM section WHERE SectionID<>0  ORDER BY SectionDescription"
            frCabinetsAndFolders.tvSections.BeginUpdate()
            frCabinetsAndFolders.tvSections.Nodes.Clear()

            Dim cmdSections As New SqlCommand(SectionsStr, cnSections)
            cnSections.Open()
            Dim sdgrSections As SqlDataReader = cmdSections.ExecuteReader(CommandBehavior.CloseConnection)
            Do While sdgrSections.Read()
                Dim objNode As TreeNode = frCabinetsAndFolders.tvSections.Nodes.Add((sdgrSections.Item("SectionDescription").ToString), (sdgrSections.Item("SectionDescription").ToString))
            Loop
            cnSections.Close()
            frCabinetsAndFolders.tvSections.EndUpdate()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


#End Region

#Region "Cabinets"
    ''' <summary>
    ''' Inserts a folder row, shares it with its own section, and rebuilds the folder and
    ''' shared-folder collections. Returns True on success. Any runtime error jumps to L1, which
    ''' shows a message, closes the connection and returns False.
    ''' </summary>
    Public Function fnAddNewFolder(ByVal strCabinet As String _
                                   , ByVal NewFolderPath As String _
                                   , ByVal strFolderdescription As String _
                                   , ByVal intSectionID As Integer _
                                   , ByVal intActive As Integer _
                                   , ByVal strConnectionString As String) As Boolean

        On Error GoTo L1

        Dim cnCabinets As New SqlConnection(strConnectionString)
        Dim cmd As SqlCommand
        Dim CmdString, cmdString2 As String
        Dim intIdentity As Integer

        ' An empty description is stored as "-". A Nothing path or cabinet becomes an empty string
        ' in the parameters below.
        If strFolderdescription = "" Then
            strFolderdescription = "-"
        End If
        cnCabinets.Open()
        ' The batch inserts the row and then selects it by @@IDENTITY, so ExecuteScalar returns
        ' the new FileID from the first result. SectionID and Active are concatenated as integers,
        ' while the texts go through parameters.
        CmdString = "INSERT INTO [files]" _
                        & "([FileName], FileDescription, FileCategoryID,SectionID, ACTIVE)" _
                        & " VALUES (@FileName,@Description" _
                        & ",@Cabinet," & (intSectionID.ToString & "," & intActive.ToString) & "); SELECT FileID FROM  [files] WHERE FileID=@@IDENTITY"


        cmd = New SqlCommand(CmdString, cnCabinets)
        cmd.Parameters.AddWithValue("@FileName", If(NewFolderPath, ""))
        cmd.Parameters.AddWithValue("@Description", strFolderdescription)
        cmd.Parameters.AddWithValue("@Cabinet", If(strCabinet, ""))
        intIdentity = cmd.ExecuteScalar()


        'You need to add the New Folder To the tbSharedFolders
        CmdString = "INSERT INTO [tbSharedFolders]" _
        & "([SectionID], FileID, PermissionType)" _
                        & " VALUES (" & intSectionID.ToString & "," & intIdentity.ToString & ",-1)"

        Dim cmd1 As New SqlCommand(cmdString2, cnCabinets)
        cmd1 = New SqlCommand(CmdString, cnCabinets)
        ' The owning section gets PermissionType -1, the same value that fnAddToSharedFolders and
        ' fnCopyFolder insert.
        cmd1.ExecuteNonQuery()

        ' The shared-folder collection is rebuilt for the module-level SectionID, not for
        ' intSectionID.
        fnCreateFolderCollection("") 'Also creates fnCreateSharedFolderCollection
        fnCreateSharedFolderCollection(SectionID)

        cnCabinets.Close()
        fnAddNewFolder = True
        Exit Function

L1:
        ' Error number 5 shows the text from fnGetMsg(9); any other error shows its own text and
        ' number. Resume L0 clears the error state and leaves the function returning False.
        If Err.Number = 5 Then
            fnMessageBox(fnGetMsg(9), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            cnCabinets.Close()
        Else
            fnMessageBox(ErrorToString() & vbCrLf & CStr(Err.Number), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            cnCabinets.Close()
        End If
        fnAddNewFolder = False
        Resume L0
L0:
    End Function

    ''' <summary>
    ''' Inserts a cabinet whose ID is its name and whose FileCategory is the description, marks it
    ''' active with xACTIVE -1, then rebuilds the collections. Returns True only when the insert
    ''' succeeds. On error number 5 it shows fnGetMsg(10) and exits with the default False.
    ''' </summary>
    Public Function fnAddNewCabinet(ByVal strCabinet As String _
                                  , ByVal strCabinetDescription As String _
                                    , ByVal strConnectionString As String) As Boolean

        On Error GoTo L1

        Dim cnCabinets As New SqlConnection(strConnectionString)
        Dim CmdString As String
        If strCabinetDescription = "" Then
            strCabinetDescription = "-"
        End If

        CmdString = "INSERT INTO [filesCategory]" _
                        & "([FileCategoryID], FileCategory,xACTIVE)" _
                        & " VALUES (@Cabinet,@Description" _
                        & ",-1)"
        Dim cmd As New SqlCommand(CmdString, cnCabinets)
        cmd.Parameters.AddWithValue("@Cabinet", If(strCabinet, ""))
        cmd.Parameters.AddWithValue("@Description", strCabinetDescription)
        cnCabinets.Open()
        cmd.ExecuteNonQuery()
        cnCabinets.Close()


        fnCreateFolderCollection("") 'Also creates fnCreateSharedFolderCollection
        fnCreateSharedFolderCollection(SectionID)
        fnAddNewCabinet = True
        Exit Function

L1:
        ' The connection may still be open when the insert fails, so it is closed before any
        ' message is shown.
        If cnCabinets IsNot Nothing Then cnCabinets.Close()
        If Err.Number = 5 Then
            fnMessageBox(fnGetMsg(10), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Function
        End If
        MessageBox.Show(ErrorToString() & vbCrLf & CStr(Err.Number), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        fnAddNewCabinet = False
        Resume L0
L0:

    End Function


    ''' <summary>
    ''' Sets one Active value on the folder selected in frCabinetsAndFolders.tvFolders and on every
    ''' row whose FileName starts with its path plus " /". When the root node is selected, the
    ''' update applies to the whole cabinet selected in tvCabinets, with Active left at 0.
    ''' </summary>
    Public Function fnLockFolder() As Boolean
        'Cab&Mannual folder is locked and all subfolders will be locked with mannual icon

        Dim cmdLockFolders As New SqlCommand
        Dim cnLockFolders As New SqlConnection(connStr)
        ' On Error Resume Next lets each later statement run even if an earlier one failed, so a
        ' failed open or update produces no message.
        On Error Resume Next
        Dim strLOCK As String
        Dim strUNLOCK As String
        Dim bolLock As Integer
        Dim strCmdString As String

        With frCabinetsAndFolders

            If IsNothing(.tvFolders.SelectedNode) Then
                Exit Function
            End If

            If .tvFolders.SelectedNode.Name = "root" Then
                strLOCK = .tvCabinets.SelectedNode.FullPath & " /%"
                strUNLOCK = .tvCabinets.SelectedNode.FullPath

            Else
                strLOCK = .tvFolders.SelectedNode.FullPath & " /%"
                strUNLOCK = .tvFolders.SelectedNode.FullPath
                'check the current & parent node for the status of the selected folder
                'if parent is locked or if current is locked then unlock
                If .tvFolders.SelectedNode.Tag = "locked" Then
                    ' A locked folder is unlocked (-1) unless its parent is also locked. In that
                    ' case it stays at 0, so a child cannot be unlocked under a locked parent. An
                    ' unlocked folder becomes locked (0).
                    If IsNothing(.tvFolders.SelectedNode.Parent) Then
                        bolLock = -1
                    ElseIf .tvFolders.SelectedNode.Parent.Tag = "locked" Then 'Parent is locked so locking the child will be wrong
                        bolLock = 0
                    Else
                        bolLock = -1
                    End If
                Else
                    bolLock = 0
                End If
            End If
        End With

        cnLockFolders.Open()

        ' The same Active value goes to the folder's descendants through the " /%" pattern and, in
        ' the next statement, to the folder itself through its exact path. Both use the node's
        ' FullPath, so they match stored rows only when FullPath has the stored " / " form.
        strCmdString = " UPDATE [files] SET [Active] =" & bolLock.ToString & " WHERE FileName LIKE @FileName"
        cmdLockFolders = New SqlCommand(strCmdString, cnLockFolders)
        cmdLockFolders.Parameters.AddWithValue("@FileName", If(strLOCK, ""))
        cmdLockFolders.ExecuteNonQuery()

        strCmdString = " UPDATE [files] SET [Active] =" & bolLock.ToString & " WHERE FileName LIKE @FileName"
        cmdLockFolders = New SqlCommand(strCmdString, cnLockFolders)
        cmdLockFolders.Parameters.AddWithValue("@FileName", If(strUNLOCK, ""))
        cmdLockFolders.ExecuteNonQuery()


        cnLockFolders.Close()
    End Function

    ''' <summary>
    ''' Clears tvCabinets and reloads it with every FilesCategory row, keyed by FileCategoryID. It
    ''' returns True whether or not the load succeeded, because subPopulateTreeViewCabinets handles
    ''' its own errors.
    ''' </summary>
    Public Function fnCreateCabinetTree() As Boolean
        Dim cabString = "Select  * FROM [FilesCategory] ORDER BY FileCategoryID"

        frCabinetsAndFolders.tvCabinets.Nodes.Clear()
        subPopulateTreeViewCabinets(frCabinetsAndFolders.tvCabinets, _
                                    cabString, _
                                    connStr, _
                                    "FileCategoryID")


        fnCreateCabinetTree = True
    End Function

    ''' <summary>
    ''' Returns the FileID of the row whose FileName equals strFullPath exactly, and relies on
    ''' fnFind returning "NA" when nothing is found. A missing folder and an error both come back as
    ''' 0, since False converts to 0 for the Integer result.
    ''' </summary>
    Public Function fnFindFileID(ByVal strFullPath As String, ByVal strConnectionString As String) As Integer
        Try


            ' Single quotes are doubled because the path is built into the SQL text rather than
            ' passed as a parameter.
            Dim strCmdString As String = "SELECT FileID FROM [files] WHERE FileName='" & Replace(strFullPath, "'", "''") & "'"
            Dim strSectionID As String = fnFind(strCmdString, "FileID")
            If strSectionID <> "NA" Then
                fnFindFileID = CInt(strSectionID)
            Else
                fnFindFileID = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnFindFileID = False
        End Try
    End Function

    ''' <summary>
    ''' Returns the section description of the folder whose FileName matches exactly. With no
    ''' matching row, ExecuteScalar returns Nothing, so callers get Nothing rather than "NA"; "NA"
    ''' is returned only when the query throws.
    ''' </summary>
    Public Function fnFindSectionName(ByVal strFullPath As String, ByVal strConnectionString As String) As String
        Try
            Dim cnFind As New SqlConnection(strConnectionString)
            Dim cmd As SqlCommand
            Dim strString As String
            Dim strCmdString As String

            cnFind.Open()
            strCmdString = "Select Section.SectionDescription FROM files INNER JOIN Section" _
                        & " ON files.SectionID = Section.SectionID WHERE files.FileName=@FileName"
            cmd = New SqlCommand(strCmdString, cnFind)
            cmd.Parameters.AddWithValue("@FileName", If(strFullPath, ""))
            strString = cmd.ExecuteScalar()
            cnFind.Close()
            fnFindSectionName = strString
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnFindSectionName = "NA"
        End Try
    End Function

    ''' <summary>
    ''' Returns the description stored for an exact FileName match. It returns Nothing when no row
    ''' matches, and also after a shown error, since the Catch sets no result.
    ''' </summary>
    Public Function xfnFindFolderDescription(ByVal strFullPath As String, ByVal strConnectionString As String) As String
        Try
            Dim cnFind As New SqlConnection(strConnectionString)
            Dim cmd As SqlCommand
            Dim strString As String
            Dim strCmdString As String

            cnFind.Open()
            strCmdString = "Select FileDescription FROM files " _
                        & " WHERE files.FileName=@FileName"
            cmd = New SqlCommand(strCmdString, cnFind)
            cmd.Parameters.AddWithValue("@FileName", If(strFullPath, ""))
            strString = cmd.ExecuteScalar()
            cnFind.Close()
            xfnFindFolderDescription = strString
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The argument is matched against FileCategoryID, the cabinet name, and the stored
    ''' FileCategory text is returned. "NA" marks an error.
    ''' </summary>
    Public Function fnFindCabinetDescription(ByVal strFullPath As String, ByVal strConnectionString As String) As String
        Try
            Dim cnFind As New SqlConnection(strConnectionString)
            Dim cmd As SqlCommand
            Dim strString As String
            Dim strCmdString As String

            cnFind.Open()
            strCmdString = "Select FileCategory FROM FilesCategory " _
                        & " WHERE FileCategoryID=@Cabinet"
            cmd = New SqlCommand(strCmdString, cnFind)
            cmd.Parameters.AddWithValue("@Cabinet", If(strFullPath, ""))
            strString = cmd.ExecuteScalar()
            cnFind.Close()
            fnFindCabinetDescription = strString
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnFindCabinetDescription = "NA"
        End Try
    End Function

    ''' <summary>
    ''' Looks up a section's ID by its exact description. A missing section makes ExecuteScalar
    ''' return Nothing, which converts to 0, the same value returned after an error, so 0 means not
    ''' found or failed.
    ''' </summary>
    Public Function fnFindSectionID(ByVal strSectionName As String, ByVal strConnectionString As String) As Integer
        Try
            Dim cnFind As New SqlConnection(strConnectionString)
            Dim cmd As SqlCommand
            Dim intSectionID As Integer
            Dim strCmdString As String

            cnFind.Open()
            strCmdString = "Select SectionID FROM  Section " _
                        & " WHERE SectionDescription=@SectionName"
            cmd = New SqlCommand(strCmdString, cnFind)
            cmd.Parameters.AddWithValue("@SectionName", If(strSectionName, ""))
            intSectionID = cmd.ExecuteScalar()
            cnFind.Close()
            fnFindSectionID = intSectionID
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnFindSectionID = 0
        End Try
    End Function

    ''' <summary>
    ''' Counts references to a folder pattern in four tables and stops at the first table with any
    ''' match. strSearchExtension is appended to the path and the result is used as a LIKE pattern,
    ''' so the caller supplies the wildcard: for example " /%" for descendants, or an empty string
    ''' for the folder alone.
    ''' </summary>
    Public Function fnCheckForDocs(ByVal strFullPath As String, ByVal strSearchExtension As String, ByVal strConnectionString As String) As Integer

        'Purpose of this function is to check how many records in the input, output, nail
        'folder and the back office(tbDocFolders) tables have a specific folder value
        Try


            Dim cnFind As New SqlConnection(strConnectionString)
            Dim cmd As SqlCommand
            Dim strSearchPath As String
            Dim intFoundRecords As Integer = 0
            intFoundRecords = 0
            cnFind.Open()
            strSearchPath = strFullPath & strSearchExtension

            Dim strCmdString As String = "SELECT COUNT(*) FROM (SELECT [file] FROM [in letters] WHERE [file] LIKE @SearchPath) AS TB1"
            cmd = New SqlCommand(strCmdString, cnFind)
            cmd.Parameters.AddWithValue("@SearchPath", strSearchPath)
            intFoundRecords = cmd.ExecuteScalar()
            ' The running total is still 0 whenever another table is queried, so the value
            ' returned is the count from the first table that has matches, not a sum across
            ' tables. A result of 0 means none of the four tables matched, or that an error
            ' occurred.
            If intFoundRecords > 0 Then
                cnFind.Close()
                fnCheckForDocs = intFoundRecords
                Exit Function
            End If


            strCmdString = "SELECT COUNT(*) FROM (SELECT [project] FROM [out letters] WHERE [project] LIKE @SearchPath) AS TB2"
            cmd = New SqlCommand(strCmdString, cnFind)
            cmd.Parameters.AddWithValue("@SearchPath", strSearchPath)
            intFoundRecords = intFoundRecords + cmd.ExecuteScalar()
            If intFoundRecords > 0 Then
                cnFind.Close()
                fnCheckForDocs = intFoundRecords
                Exit Function
            End If


            strCmdString = "SELECT COUNT(*) FROM (SELECT [project] FROM [out letters nail] WHERE [project] LIKE @SearchPath) AS TB3"
            cmd = New SqlCommand(strCmdString, cnFind)
            cmd.Parameters.AddWithValue("@SearchPath", strSearchPath)
            intFoundRecords = intFoundRecords + cmd.ExecuteScalar()
            If intFoundRecords > 0 Then
                cnFind.Close()
                fnCheckForDocs = intFoundRecords
                Exit Function
            End If

            ' This check joins tbDocFolders to files on FolderID, so it counts documents by the
            ' folder's current FileName rather than by a stored path.
            strCmdString = "SELECT COUNT(*) FROM (SELECT [FileName] FROM [tbDocFolders] INNER JOIN [files] ON tbDocFolders.FolderID = files.FileID WHERE [FileName] LIKE @SearchPath) AS TB4"
            cmd = New SqlCommand(strCmdString, cnFind)
            cmd.Parameters.AddWithValue("@SearchPath", strSearchPath)
            intFoundRecords = intFoundRecords + cmd.ExecuteScalar()
            If intFoundRecords > 0 Then
                cnFind.Close()
                fnCheckForDocs = intFoundRecords
                Exit Function
            End If

            cnFind.Close()
            fnCheckForDocs = intFoundRecords
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnCheckForDocs = 0
        End Try


    End Function

    ''' <summary>
    ''' Uses the same first-match counting as fnCheckForDocs, but over the three letter tables only.
    ''' The pattern is fixed to the given path plus " /%", so only rows under that path count, not
    ''' the path itself. After an error the result is the default 0.
    ''' </summary>
    Public Function xfnCheckForDocsInCabinet(ByVal strFullPath As String, ByVal strConnectionString As String) As Integer

        'Purpose of this function is to check how many records in the input, output, nail
        'folder and the back office(tbDocFolders) tables have a specific folder value
        Try


            Dim cnFind As New SqlConnection(strConnectionString)
            Dim cmd As SqlCommand
            Dim strSearchPath As String
            Dim intFoundRecords As Integer = 0
            intFoundRecords = 0
            cnFind.Open()
            strSearchPath = strFullPath & " /%"

            Dim strCmdString As String = "SELECT COUNT(*) FROM (SELECT [file] FROM [in letters] WHERE [file] LIKE @SearchPath) AS TB1"
            cmd = New SqlCommand(strCmdString, cnFind)
            cmd.Parameters.AddWithValue("@SearchPath", strSearchPath)
            intFoundRecords = cmd.ExecuteScalar()
            If intFoundRecords > 0 Then
                cnFind.Close()
                xfnCheckForDocsInCabinet = intFoundRecords
                Exit Function
            End If


            strCmdString = "SELECT COUNT(*) FROM (SELECT [project] FROM [out letters] WHERE [project] LIKE @SearchPath) AS TB2"
            cmd = New SqlCommand(strCmdString, cnFind)
            cmd.Parameters.AddWithValue("@SearchPath", strSearchPath)
            intFoundRecords = intFoundRecords + cmd.ExecuteScalar()
            If intFoundRecords > 0 Then
                cnFind.Close()
                xfnCheckForDocsInCabinet = intFoundRecords
                Exit Function
            End If


            strCmdString = "SELECT COUNT(*) FROM (SELECT [project] FROM [out letters nail] WHERE [project] LIKE @SearchPath) AS TB3"
            cmd = New SqlCommand(strCmdString, cnFind)
            cmd.Parameters.AddWithValue("@SearchPath", strSearchPath)
            intFoundRecords = intFoundRecords + cmd.ExecuteScalar()
            If intFoundRecords > 0 Then
                cnFind.Close()
                xfnCheckForDocsInCabinet = intFoundRecords
                Exit Function
            End If

            cnFind.Close()
            xfnCheckForDocsInCabinet = intFoundRecords
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Function

    ''' <summary>
    ''' Deletes a folder's files row together with every row under its path. It then removes share
    ''' rows left pointing at deleted FileIDs and rebuilds the folder collection. Letter tables are
    ''' not touched.
    ''' </summary>
    Public Function fnDeleteFolder(ByVal strFullPath As String, ByVal strConnectionString As String) As Integer

        Try


            Dim cnDeleteFolder As New SqlConnection(strConnectionString)
            Dim cmd As New SqlCommand
            Dim strPath1 As String
            Dim strPath2 As String
            Dim strCmdString As String
            Dim intAffectedRecords As Integer

            ' The folder name's own \, %, _ and [ are matched as themselves (escaped by \).
            strPath1 = Replace(Replace(Replace(Replace(strFullPath, "\", "\\"), "%", "\%"), "_", "\_"), "[", "\[")
            ' The wildcard is appended after escaping, so only this trailing % matches freely. For
            ' example, "Cab / 50%" becomes "Cab / 50\%" for the folder and "Cab / 50\% /%" for its
            ' descendants.
            strPath2 = strPath1 & " /%"
            cnDeleteFolder.Open()

            ' Descendants are deleted first and the folder itself second. The second delete
            ' overwrites intAffectedRecords, so the return value counts the folder row alone
            ' (normally 1), not its subfolders. Errors return 0.
            strCmdString = "DELETE FROM [files] WHERE FileName LIKE @Path ESCAPE '\'"
            cmd = New SqlCommand(strCmdString, cnDeleteFolder)
            cmd.Parameters.AddWithValue("@Path", strPath2)
            intAffectedRecords = cmd.ExecuteNonQuery()

            strCmdString = "DELETE FROM [files] WHERE FileName LIKE @Path ESCAPE '\'"
            cmd = New SqlCommand(strCmdString, cnDeleteFolder)
            cmd.Parameters.AddWithValue("@Path", If(strPath1, ""))
            intAffectedRecords = cmd.ExecuteNonQuery()

            cnDeleteFolder.Close()
            subRemoveFromSharedFolders()
            fnCreateFolderCollection("")

            fnDeleteFolder = intAffectedRecords
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnDeleteFolder = False
        End Try

    End Function

    ''' <summary>
    ''' Deletes only the filesCategory row whose ID matches strFullPath through an unescaped LIKE,
    ''' so % or _ in the name act as wildcards. Folder rows in files are left in place, and the
    ''' shared-folder cleanup that follows removes only shares whose FileID no longer exists.
    ''' </summary>
    Public Function fnDeleteCabinet(ByVal strFullPath As String, ByVal strConnectionString As String) As Integer
        Try


            Dim cnDeleteCabinet As New SqlConnection(strConnectionString)
            Dim cmd As New SqlCommand
            Dim strPath1 As String
            Dim strCmdString As String
            Dim intAffectedRecords As Integer

            strPath1 = strFullPath

            strCmdString = "DELETE FROM [filescategory] WHERE FileCategoryID LIKE @Path"
            cmd = New SqlCommand(strCmdString, cnDeleteCabinet)
            cmd.Parameters.AddWithValue("@Path", If(strPath1, ""))
            cnDeleteCabinet.Open()
            intAffectedRecords = cmd.ExecuteNonQuery()


            cnDeleteCabinet.Close()
            subRemoveFromSharedFolders()
            fnCreateFolderCollection("")

            fnDeleteCabinet = intAffectedRecords
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnDeleteCabinet = False
        End Try
    End Function

    ''' <summary>
    ''' Deletes every tbSharedFolders row whose FileID has no matching files row; the right outer
    ''' join yields NULL on the files side for exactly those rows. It uses the global connStr and
    ''' reports errors itself.
    ''' </summary>
    Public Sub subRemoveFromSharedFolders()
        Dim strCmdString As String
        Dim cmd As SqlCommand
        Try

            Dim cnDeleteFolder As New SqlConnection(connStr)

            cmd = New SqlCommand
            strCmdString = "DELETE FROM tbSharedFolders FROM files RIGHT OUTER JOIN tbSharedFolders ON" _
                         & " files.FileID = tbSharedFolders.FileID" _
                         & "  WHERE(files.FileID Is NULL)"

            cmd = New SqlCommand(strCmdString, cnDeleteFolder)
            cnDeleteFolder.Open()
            cmd.ExecuteNonQuery()

            cnDeleteFolder.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a new description either to the cabinet (bolCabinet True, matched on FileCategoryID)
    ''' or to the folder (matched on FileName). Both use LIKE without escaping, so a name containing
    ''' % or _ can match more than one row. An empty description is stored as "NA", and only the
    ''' folder collection is rebuilt afterwards.
    ''' </summary>
    Public Function fnUpdateDescription(ByVal strFullPath As String _
                                        , ByVal strNewDescription As String _
                                        , ByVal bolCabinet As Boolean _
                                        , ByVal strConnectionString As String) As Boolean

        Try
            Dim cnUpdateDescrption As New SqlConnection(strConnectionString)
            Dim cmd As New SqlCommand
            Dim cmd2 As New SqlCommand
            Dim strUpdate As String
            If strNewDescription = "" Then
                strNewDescription = "NA"
            End If


            If bolCabinet Then
                strUpdate = " UPDATE [filesCategory] SET [FileCategory] =@Description" _
                & " WHERE FileCategoryID LIKE @Path"
            Else
                strUpdate = " UPDATE [files] SET [FileDescription] =@Description" _
                & " WHERE FileName LIKE @Path"
            End If

            cnUpdateDescrption.Open()

            cmd = New SqlCommand(strUpdate, cnUpdateDescrption)
            cmd.Parameters.AddWithValue("@Description", strNewDescription)
            cmd.Parameters.AddWithValue("@Path", If(strFullPath, ""))
            cmd.ExecuteNonQuery()
            cnUpdateDescrption.Close()
            fnCreateFolderCollection("")

            fnUpdateDescription = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnUpdateDescription = False
        End Try
    End Function

    ''' <summary>
    ''' Renames a cabinet and rewrites every stored path that starts with it, inside one transaction
    ''' on one connection. It updates the filesCategory row, the folder rows in that cabinet, and
    ''' the path columns of the three letter tables. Commit happens only after all nine statements
    ''' succeed; any exception skips it, shows fnGetMsg(10) with the error and returns False. The
    ''' open sits outside the Try, so a failed open reaches the caller.
    ''' </summary>
    Public Function fnRenameCabinet(ByVal strOld As String, ByVal strNew As String, ByVal strConnectionString As String) As Boolean

        Using cnRename As New SqlConnection(strConnectionString)
            cnRename.Open()
            Dim cmd As SqlCommand = cnRename.CreateCommand
            Dim cmd1 As New SqlCommand
            Dim x As Integer
            Try
                Dim trans As SqlTransaction
                ' Start a local transaction
                trans = cnRename.BeginTransaction("RenameCabinet")
                ' Assign transaction object for a pending local transaction
                cmd.Connection = cnRename
                cmd.Transaction = trans
                ' Both parameters are added once and reused by every statement below, since only
                ' CommandText changes between executions.
                cmd.Parameters.AddWithValue("@New", If(strNew, ""))
                cmd.Parameters.AddWithValue("@Old", If(strOld, ""))
                cmd.CommandText = "UPDATE [filesCategory] SET [FileCategoryID] =@New, [FileCategory] =@New WHERE FileCategoryID LIKE @Old"
                cmd.ExecuteNonQuery()
                ' SUBSTRING from position x keeps everything after the old name. Renaming "Cab" to
                ' "Box" gives x = 4, so "Cab / A / B" becomes "Box" + " / A / B". At most 500
                ' characters of that tail are kept.
                x = Len(strOld) + 1 'to remove old cabinet name then replace it with the new name

                ' Each table is updated twice: once for the exact old value and once for values
                ' starting with old + " /". The " /" boundary keeps a rename of "Cab" from
                ' touching "Cab2 / A", which a bare prefix pattern would match. FileDescription is
                ' overwritten with the same rewritten path.
                cmd.CommandText = "UPDATE [files] SET [Filename] =@New+ SUBSTRING([FileName]," & x.ToString & ",500) , [FileDescription] = @New+ SUBSTRING([FileName]," & x.ToString & ",500) , FileCategoryID=@New WHERE FileName LIKE @Old AND FileCategoryID LIKE @Old"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "UPDATE [files] SET [Filename] =@New+ SUBSTRING([FileName]," & x.ToString & ",500) , [FileDescription] = @New+ SUBSTRING([FileName]," & x.ToString & ",500) , FileCategoryID=@New WHERE FileName LIKE @Old + ' /%' AND FileCategoryID LIKE @Old"
                cmd.ExecuteNonQuery()


                cmd.CommandText = "UPDATE [out letters]  SET [project] =@New+ SUBSTRING([project]," & x.ToString & ",500)  WHERE  [project] LIKE @Old"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "UPDATE [out letters]  SET [project] =@New+ SUBSTRING([project]," & x.ToString & ",500)  WHERE  [project] LIKE @Old + ' /%'"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "UPDATE [out letters nail]  SET [project] =@New+ SUBSTRING([project]," & x.ToString & ",500)  WHERE  [project] LIKE @Old"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "UPDATE [out letters nail]  SET [project] =@New+ SUBSTRING([project]," & x.ToString & ",500)  WHERE  [project] LIKE @Old + ' /%'"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "UPDATE [in letters]  SET [file] =@New+ SUBSTRING([file]," & x.ToString & ",500)  WHERE  [file] LIKE @Old"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "UPDATE [in letters]  SET [file] =@New+ SUBSTRING([file]," & x.ToString & ",500)  WHERE  [file] LIKE @Old + ' /%'"
                cmd.ExecuteNonQuery()

                trans.Commit()

                ' The collections are rebuilt only after the commit, so they read the renamed
                ' rows.
                fnMessageBox(fnGetMsg(11), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                cnRename.Close()
                fnCreateCabinetCollection("")
                fnCreateFolderCollection("")
                Return True
            Catch ex As Exception
                Dim strError As String = fnGetMsg(10) & vbCrLf & ex.Message
                fnMessageBox(strError, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End Try

        End Using

    End Function

    ''' <summary>
    ''' Renames one folder. strOld is the folder's full stored path, and the new full path is
    ''' strParent + " / " + strNew. Example: strParent "Cab / A", strOld "Cab / A / B" and strNew
    ''' "C" give x = 12, so "Cab / A / B / D" becomes "Cab / A / C / D". Folder rows are limited to
    ''' strCabinet, while the letter tables are matched by path alone.
    ''' </summary>
    Public Function fnRenameFolder(ByVal strParent As String, ByVal strOld As String, ByVal strNew As String, ByVal strCabinet As String, ByVal strConnectionString As String) As Boolean

        Using cnRename As New SqlConnection(strConnectionString)
            cnRename.Open()
            Dim cmd As SqlCommand = cnRename.CreateCommand
            Dim x As Integer
            Try
                Dim trans As SqlTransaction
                ' Start a local transaction
                trans = cnRename.BeginTransaction("RenameFolder")
                ' Assign transaction object for a pending local transaction
                cmd.Connection = cnRename
                cmd.Transaction = trans
                ' x is taken from strOld before strNew is rebuilt, because it measures the part of
                ' the old path to drop.
                x = Len(strOld) + 1 'to remove old cabinet name then replace it with the new name
                strNew = Trim(strParent) & " / " & Trim(strNew)
                cmd.Parameters.AddWithValue("@New", strNew)
                cmd.Parameters.AddWithValue("@Old", If(strOld, ""))
                cmd.Parameters.AddWithValue("@Cabinet", If(strCabinet, ""))

                cmd.CommandText = "UPDATE [files] SET [Filename] =@New+ SUBSTRING([FileName]," & x.ToString & ",500) , [FileDescription] = @New+ SUBSTRING([FileName]," & x.ToString & ",500) WHERE FileName LIKE @Old AND FileCategoryID LIKE @Cabinet"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "UPDATE [files] SET [Filename] =@New+ SUBSTRING([FileName]," & x.ToString & ",500) , [FileDescription] = @New+ SUBSTRING([FileName]," & x.ToString & ",500) WHERE FileName LIKE @Old + ' /%' AND FileCategoryID LIKE @Cabinet"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "UPDATE [out letters]  SET [project] =@New+ SUBSTRING([project]," & x.ToString & ",500)  WHERE  [project] LIKE @Old"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "UPDATE [out letters]  SET [project] =@New+ SUBSTRING([project]," & x.ToString & ",500)  WHERE  [project] LIKE @Old + ' /%'"
                cmd.ExecuteNonQuery()


                cmd.CommandText = "UPDATE [out letters nail]  SET [project] =@New+ SUBSTRING([project]," & x.ToString & ",500)  WHERE  [project] LIKE @Old"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "UPDATE [out letters nail]  SET [project] =@New+ SUBSTRING([project]," & x.ToString & ",500)  WHERE  [project] LIKE @Old + ' /%'"
                cmd.ExecuteNonQuery()


                cmd.CommandText = "UPDATE [in letters]  SET [file] =@New+ SUBSTRING([file]," & x.ToString & ",500)  WHERE  [file] LIKE @Old"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "UPDATE [in letters]  SET [file] =@New+ SUBSTRING([file]," & x.ToString & ",500)  WHERE  [file] LIKE @Old + ' /%'"
                cmd.ExecuteNonQuery()


                ' All eight updates commit together. Any failure skips the commit, shows
                ' fnGetMsg(9) with the error text and returns False.
                trans.Commit()

                cnRename.Close()

                fnCreateFolderCollection("")
                fnMessageBox(fnGetMsg(12), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                Return True
            Catch ex As Exception
                Dim strError As String = fnGetMsg(9) & vbCrLf & ex.Message
                fnMessageBox(strError, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Creates cabinet strNewName and copies every folder row of strOldName into it, keeping each
    ''' folder's SectionID and Active value. Each copy is shared with that section only; other share
    ''' rows of the source are not copied. Returns False without copying anything when
    ''' fnAddNewCabinet fails.
    ''' </summary>
    Public Function fnDuplicateCabinet(ByVal strOldName As String, ByVal strNewName As String, ByVal strNewDescription As String) As Boolean
        Try


            Dim cnDuplicateCabinet As New SqlConnection(connStr)
            Dim cmd As SqlCommand
            Dim strCmdString As String

            Dim strNewPath As String
            Dim strFolderdescription As String
            Dim intSectionID As Integer
            Dim intActive As Integer


            If fnAddNewCabinet(strNewName, strNewDescription, connStr) Then

                'create the new cabinet with it's properties
                'copy all the folders
                'create a new record in the new cabinet name with the new path

                strCmdString = "SELECT * FROM [Files] WHERE  FileCategoryID='" & Replace(strOldName, "'", "''") & "'"
                ' fnCreateFolderCollection is given a query limited to the old cabinet, so the
                ' loop below walks only that cabinet's folders. The full collection is reloaded
                ' after the loop.
                fnCreateFolderCollection(strCmdString)

                cnDuplicateCabinet.Open()
                For Each objFolder As Folders In objFolderCollection

                    ' In the path, only the first "Old / " is replaced, case-insensitively. In the
                    ' description, every occurrence of the old name is replaced with the default
                    ' case-sensitive comparison. A row whose FileName lacks the "Old / " prefix is
                    ' copied with its path unchanged.
                    strNewPath = Trim(Replace(objFolder.FolderName, strOldName & " / ", strNewName & " / ", 1, 1, CompareMethod.Text))
                    strFolderdescription = Replace(objFolder.FolderDescription, strOldName, strNewName)
                    intSectionID = objFolder.SectionID
                    intActive = objFolder.Active
                    strCmdString = "INSERT INTO [files]([FileName], FileDescription, FileCategoryID, SectionID, ACTIVE) VALUES (@FileName" _
                        & ",@Description,@Cabinet," _
                        & intSectionID.ToString & "," & intActive.ToString & "); SELECT FileID FROM  [files] WHERE FileID=@@IDENTITY"


                    cmd = New SqlCommand(strCmdString, cnDuplicateCabinet)
                    cmd.Parameters.AddWithValue("@FileName", strNewPath)
                    cmd.Parameters.AddWithValue("@Description", If(strFolderdescription, ""))
                    cmd.Parameters.AddWithValue("@Cabinet", If(strNewName, ""))
                    Dim intIdentity As Integer = cmd.ExecuteScalar()
                    ' The FileID comes from the same insert-then-select-by-@@IDENTITY batch used
                    ' in fnAddNewFolder.
                    fnAddToSharedFolders(intSectionID, intIdentity, True)
                Next

                cnDuplicateCabinet.Close()
                fnCreateFolderCollection("")
                Return True
            End If

            Return False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies the folder strOldPath and every folder under it from strOldCabinet to strNewCabinet,
    ''' swapping the strOldParent prefix for strNewParent. Each copy is added through
    ''' fnAddNewFolder. When the copy lands under the same parent, the user is first asked for a new
    ''' name. Returns False when no name is given, the new name already exists, or a copy throws.
    ''' </summary>
    Public Function fnCopyFolder(ByVal strOldPath As String _
                                 , ByVal strOldParent As String _
                                 , ByVal strNewParent As String _
                                 , ByVal strOldCabinet As String _
                                 , ByVal strNewCabinet As String) As Boolean

        Try
            Dim cnCopyFolder As New SqlConnection(connStr)
            Dim cnInsertNewFolderName As New SqlConnection(connStr)
            Dim cmdSelect As SqlCommand
            Dim dgr As SqlDataReader

            Dim strNewPath, strFolderdescription As String
            Dim intSectionID As Integer
            Dim intActive As Integer
            Dim strCmdString As String
            Dim strCmdString2 As String


            Try 'to add the new folders

                ' When the module flag intNewFolder is 1, a files row named strNewParent is
                ' created first, with SectionID 1 and Active -1, and shared with section 1. Errors
                ' in this block are swallowed after closing its connection, so the copy continues
                ' even if that row was not created.
                If intNewFolder = 1 Then 'this property is set in fnGetFolderDerail
                    strNewPath = strNewParent
                    strFolderdescription = strOldParent
                    intSectionID = 1
                    intActive = -1

                    cnInsertNewFolderName.Open()
                    strCmdString2 = "INSERT INTO [files]([FileName], FileDescription, FileCategoryID, SectionID, ACTIVE) VALUES (@FileName" _
                                & ",@Description,@Cabinet," _
                                & intSectionID.ToString & "," & intActive.ToString & "); SELECT FileID FROM  [files] WHERE FileID=@@IDENTITY"

                    Dim cmd As New SqlCommand(strCmdString2, cnInsertNewFolderName)
                    cmd.Parameters.AddWithValue("@FileName", If(strNewPath, ""))
                    cmd.Parameters.AddWithValue("@Description", If(strFolderdescription, ""))
                    cmd.Parameters.AddWithValue("@Cabinet", If(strNewCabinet, ""))
                    Dim intIdentity As Integer = cmd.ExecuteScalar()

                    'You need to add the New Folder To the tbSharedFolders
                    strCmdString2 = "INSERT INTO [tbSharedFolders]([SectionID], FileID, PermissionType) VALUES (" & intSectionID.ToString & "," & intIdentity.ToString & ",-1)"
                    cmd = New SqlCommand(strCmdString2, cnInsertNewFolderName)
                    cmd.ExecuteNonQuery()


                    cnInsertNewFolderName.Close()

                End If

            Catch ex As Exception
                cnInsertNewFolderName.Close()
            End Try

            ' Rows are the folder itself plus everything under it in the old cabinet. Ordering by
            ' FileName puts a folder before the longer paths it prefixes, so the name chosen for
            ' the first row carries over to the rows that follow.
            strCmdString = "SELECT * FROM [Files] WHERE (FileName = @OldPath OR FileName LIKE @OldPath + ' /%') AND FileCategoryID=@OldCabinet ORDER BY FileName"
            cmdSelect = New SqlCommand(strCmdString, cnCopyFolder)
            ' A cabinet's path ends in " /", which is taken off so that its folders match.
            cmdSelect.Parameters.AddWithValue("@OldPath", Trim(If(strOldPath, "").TrimEnd("/"c)))
            cmdSelect.Parameters.AddWithValue("@OldCabinet", If(strOldCabinet, ""))
            cnCopyFolder.Open()


            dgr = cmdSelect.ExecuteReader(CommandBehavior.CloseConnection)

            Do While dgr.Read()
                ' The first "OldParent / " is swapped for "NewParent / " case-insensitively. A row
                ' whose path lacks that prefix keeps its path.
                strNewPath = Trim(Replace(dgr.Item("FileName").ToString, strOldParent & " / ", strNewParent & " / ", 1, 1, CompareMethod.Text))
                strFolderdescription = dgr.Item("FileDescription").ToString
                intSectionID = (dgr.Item("SectionID").ToString)
                intActive = (dgr.Item("ACTIVE").ToString)

                'Check the nodes of strcopied folder and add any nodes from it to the new folder

                Try
                    ' Copying into the same parent would duplicate paths, so a row whose parents
                    ' match prompts for a new last segment. Example: copying "Cab / A" with both
                    ' parents "Cab", the user enters "A2". strOldParent becomes "Cab / A" and
                    ' strNewParent "Cab / A2", so the next row "Cab / A / X" becomes "Cab / A2 /
                    ' X". Since the parents now differ, no further prompt appears.
                    Select Case strOldParent.ToLower = strNewParent.ToLower
                        Case True
                            strOldParent = strNewPath
                            Dim n() As String = strNewPath.Split("/"c)
                            Dim intResult As Integer = 0
                            Dim strMsg As String
                            Dim x As String = n(UBound(n))
                            strMsg = x & " - " & fnGetMsg(9) & vbLf & fnGetMsg(124)
                            fnGetMsg(9)
                            Dim StrDupName As String = InputBox(strMsg, "CyraNia")
                            n(UBound(n)) = fnCheckNewName(StrDupName)
                            ' An empty result from fnCheckNewName ends the copy with False and
                            ' closes the reader.
                            If n(UBound(n)) = "" Then
                                fnCopyFolder = False
                                dgr.Close()
                                Exit Function
                            End If

                            strNewPath = ""
                            ' The path is rebuilt from its "/"-split pieces, each trimmed and
                            ' rejoined with " / " to match the stored form.
                            For i = 0 To UBound(n) - 1
                                strNewPath = strNewPath & Trim(n(i)) & " / "
                            Next
                            strNewPath = strNewPath & Trim(n(UBound(n)))
                            strNewParent = strNewPath
                            strNewPath = strNewPath

                            ' The new name is refused if any files row already has that exact
                            ' path. The quote-doubled literal is needed because fnCountRecords_2
                            ' takes a WHERE text.
                            intResult = fnCountRecords_2("[files]", "FileName LIKE '" & Replace(strNewParent, "'", "''") & "'")
                            If intResult > 0 Then
                                MessageBox.Show(fnGetMsg(9) & " - " & fnGetMsg(125), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                fnCopyFolder = False
                                dgr.Close()
                                Exit Function
                            End If

                    End Select

                    ' For each copied folder, fnAddNewFolder runs its own insert, share row and
                    ' collection rebuild on a separate connection from the open reader. Its
                    ' Boolean result is not checked here.
                    fnAddNewFolder(strNewCabinet, strNewPath, strFolderdescription, intSectionID, intActive, connStr)

                Catch ex As Exception
                    ' The reader's connection is closed before rethrowing to the outer Catch,
                    ' which shows the message and returns False.
                    cnCopyFolder.Close()
                    Throw
                End Try

            Loop

            cnCopyFolder.Close()

            fnCopyFolder = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnCopyFolder = False
        End Try
    End Function

    ''' <summary>
    ''' Moves a folder and everything under it to a new path and cabinet by rewriting the path
    ''' prefix in files and in the three letter tables. The optional new-folder row is inserted
    ''' without a tbSharedFolders entry, and no collection is rebuilt here.
    ''' </summary>
    Public Function fnMoveDocs(ByVal strOldPath As String _
                                 , ByVal strOld As String _
                                 , ByVal strNew As String _
                                 , ByVal strNewCabinet As String) As Boolean

        Try
            Dim cnMoveFolder As New SqlConnection(connStr)
            Dim cnInsertNewFolderName As New SqlConnection(connStr)
            Dim cmd As New SqlCommand
            Dim cmdInsert As New SqlCommand
            Dim cmdInsert2 As New SqlCommand
            Dim strCmdString2 As String

            Dim intSectionID As Integer
            Dim x As Integer
            Dim intActive As Integer

            ' Example: with strOld "Cab / A" and strNew "Box / B / A", x is 8, so "Cab / A / X"
            ' becomes "Box / B / A / X". Folders and letters are matched with strOldPath, the moved
            ' folder and what lies under it.
            x = Len(strOld) + 1 'to remove old cabinet name then replace it with the new name


            Try 'to add the new folders

                ' With intNewFolder set to 1, a files row named strNew is inserted first with
                ' SectionID 1 and Active -1. Failures here are swallowed and the move continues.
                If intNewFolder = 1 Then
                    intSectionID = 1
                    intActive = -1

                    cnInsertNewFolderName.Open()
                    strCmdString2 = "INSERT INTO [files]([FileName], FileDescription, FileCategoryID, SectionID, ACTIVE)" _
                                    & " VALUES (@FileName,@Description" _
                                    & ",@Cabinet," & (intSectionID.ToString & "," & intActive.ToString & ")")

                    cmdInsert = New SqlCommand(strCmdString2, cnInsertNewFolderName)
                    cmdInsert.Parameters.AddWithValue("@FileName", If(strNew, ""))
                    cmdInsert.Parameters.AddWithValue("@Description", If(strOld, ""))
                    cmdInsert.Parameters.AddWithValue("@Cabinet", If(strNewCabinet, ""))
                    cmdInsert.ExecuteNonQuery()
                    cnInsertNewFolderName.Close()

                End If

            Catch ex As Exception
                cnInsertNewFolderName.Close()
            End Try
            ' The four updates share one command and its parameters and run without a transaction.
            ' If one fails part way, the earlier updates stay applied, and the outer Catch reports
            ' the failure and returns False.
            cnMoveFolder.Open()
            cmd.Connection = cnMoveFolder
            cmd.Parameters.AddWithValue("@New", If(strNew, ""))
            cmd.Parameters.AddWithValue("@OldPath", Trim(If(strOldPath, "").TrimEnd("/"c)))
            cmd.Parameters.AddWithValue("@Cabinet", If(strNewCabinet, ""))

            ' Only the files rows get their FileCategoryID set to the new cabinet; the letter
            ' tables carry the cabinet only as the first path segment.
            cmd.CommandText = "UPDATE [files]  SET [filename] =@New+ SUBSTRING([filename]," & x.ToString & ",500) , FileCategoryID=@Cabinet WHERE  ([FileName] = @OldPath OR [FileName] LIKE @OldPath + ' /%')"
            cmd.ExecuteNonQuery()

            cmd.CommandText = "UPDATE [out letters]  SET [project] =@New+ SUBSTRING([project]," & x.ToString & ",500)  WHERE  ([project] = @OldPath OR [project] LIKE @OldPath + ' /%')"
            cmd.ExecuteNonQuery()

            cmd.CommandText = "UPDATE [out letters nail]  SET [project] =@New+ SUBSTRING([project]," & x.ToString & ",500)  WHERE  ([project] = @OldPath OR [project] LIKE @OldPath + ' /%')"
            cmd.ExecuteNonQuery()

            cmd.CommandText = "UPDATE [in letters]  SET [file] =@New+ SUBSTRING([file]," & x.ToString & ",500)  WHERE  ([file] = @OldPath OR [file] LIKE @OldPath + ' /%')"
            cmd.ExecuteNonQuery()

            cnMoveFolder.Close()
            fnMoveDocs = True
            Exit Function
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnMoveDocs = False
        End Try
    End Function

    ''' <summary>
    ''' Renames and moves change only the path text. This sets FolderID in the three letter tables
    ''' to the FileID of the files row whose FileName equals the letter's path, then deletes share
    ''' rows whose FileID no longer exists. Because of the inner joins, letters whose path matches
    ''' no files row keep their old FolderID.
    ''' </summary>
    Public Function fnSyncFolderID() As Boolean
        'This function sinch the document and their respective table to the correct FolderID to the actual foldername
        Dim cnSync As New SqlConnection(connStr)
        Try
            Dim strCmdString As String
            Dim cmd As SqlCommand
            cnSync.Open()
            strCmdString = "UPDATE [out letters] SET FolderID = files.FileID FROM [files] INNER JOIN" _
                            & " [out letters] ON files.FileName = [out letters].project;" _
                            & "UPDATE [out letters nail] SET FolderID = files.FileID FROM [files] INNER JOIN" _
                            & " [out letters nail] ON files.FileName = [out letters nail].project;" _
                            & "UPDATE [in letters] SET FolderID = files.FileID FROM [files] INNER JOIN" _
                            & " [in letters] ON files.FileName = [in letters].[file]"
            cmd = New SqlCommand(strCmdString, cnSync)
            cmd.ExecuteScalar()
            cnSync.Close()


            cnSync.Open()
            strCmdString = "DELETE tbSharedFolders FROM files RIGHT JOIN tbSharedFolders ON files.FileID= tbSharedFolders.FileID" & _
                            " WHERE files.fileID is null"
            cmd = New SqlCommand(strCmdString, cnSync)
            cmd.ExecuteScalar()
            cnSync.Close()
            fnSyncFolderID = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnSyncFolderID = False
        End Try
        Exit Function
    End Function


#End Region

#Region "Shared Folders"
    ''' <summary>
    ''' Adds (bolADD True, with PermissionType -1) or deletes the share row for one section and
    ''' folder. No check for an existing row is made before inserting, and fnRefreshSharedFolders
    ''' deletes before it re-adds.
    ''' </summary>
    Public Function fnAddToSharedFolders(ByVal intSectionID As Integer, ByVal intFolderId As Integer, ByVal bolADD As Boolean) As Boolean


        Try

            Dim cmd As SqlCommand
            Dim strCmdString As String
            Dim cnInsertPermission As New SqlConnection(connStr)

            If bolADD = True Then
                'You need to add the  Folder To the tbSharedFolders
                strCmdString = "INSERT INTO [tbSharedFolders]" _
                                & "([SectionID], FileID, PermissionType)" _
                                & " VALUES (" & intSectionID.ToString & "," & intFolderId.ToString & ",-1)"

            Else
                strCmdString = "DELETE FROM tbSharedFolders WHERE SectionID=" & intSectionID.ToString _
                & " AND FileID=" & intFolderId.ToString

            End If

            cmd = New SqlCommand(strCmdString, cnInsertPermission)
            cnInsertPermission.Open()
            cmd.ExecuteScalar()
            cnInsertPermission.Close()

            fnAddToSharedFolders = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnAddToSharedFolders = False
        End Try

    End Function

    ''' <summary>
    ''' Marks each section node in tvSections checked and red when tbSharedFolders has a row for
    ''' that section and the folder ID in txtFolderID; otherwise the node is unchecked and black.
    ''' Val turns non-numeric text into 0, and fnFind returning "NA" means no row was found.
    ''' </summary>
    Public Function fnFindSharedFolders() As Boolean

        Dim strSectionID As Integer
        Dim strSectionIDResult As String
        Try
            For Each n As TreeNode In frCabinetsAndFolders.tvSections.Nodes
                strSectionID = objSectionCollection.SectionName(n.FullPath).ID

                strSectionIDResult = fnFind("select SectionID from tbSharedFolders where SectionID=" _
                    & strSectionID & " AND FileID=" & Val(frCabinetsAndFolders.txtFolderID.Text), "SectionID")
                If strSectionIDResult = "NA" Then
                    n.Checked = False
                    n.ForeColor = Color.Black
                Else
                    n.Checked = True
                    n.ForeColor = dpColorRed
                End If
            Next
            fnFindSharedFolders = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnFindSharedFolders = False
        End Try
    End Function

    ''' <summary>
    ''' Deletes every FilesCategory row that no files row refers to; the full outer join gives NULL
    ''' on the files side for those cabinets. A cabinet just created by fnAddNewCabinet has no
    ''' folder rows yet, so it also qualifies.
    ''' </summary>
    Public Function fnClearOrphenCabinets() As Boolean
        'Purpose of this function is to delete records which are in the cabinet but not in the DB
        Try
            Dim strCmdString As String
            Dim cnClearFiles As New SqlConnection(connStr)
            Dim cmd As SqlCommand
            strCmdString = "  DELETE FROM FilesCategory" & _
                        " FROM  files FULL OUTER JOIN " & _
                        " FilesCategory ON files.FileCategoryID = FilesCategory.FileCategoryID " & _
                        " WHERE(files.FileCategoryID Is NULL)"
            cmd = New SqlCommand(strCmdString, cnClearFiles)
            cnClearFiles.Open()
            cmd.ExecuteScalar()
            cnClearFiles.Close()
            fnClearOrphenCabinets = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnClearOrphenCabinets = False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the share rows of the folder in txtFolderID from the section checkboxes. Each
    ''' section's row is deleted, then re-added if its node is checked or it is the section shown in
    ''' cmbSection, so that section keeps a share even when unchecked. Finally fnFindSharedFolders
    ''' recolours the nodes from the database.
    ''' </summary>
    Public Function fnRefreshSharedFolders() As Boolean

        Try

            For Each n As TreeNode In frCabinetsAndFolders.tvSections.Nodes
                Dim intSectionID As Integer = objSectionCollection.SectionName(n.FullPath).ID
                ' txtFolderID.Text is converted implicitly to the Integer parameter, so
                ' non-numeric text throws and the Catch reports it.
                fnAddToSharedFolders(intSectionID, frCabinetsAndFolders.txtFolderID.Text, False)
                If n.Checked = True Or n.FullPath = frCabinetsAndFolders.cmbSection.Text Then
                    fnAddToSharedFolders(intSectionID, frCabinetsAndFolders.txtFolderID.Text, True)
                End If
            Next

            fnFindSharedFolders()
            fnRefreshSharedFolders = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnRefreshSharedFolders = False
        End Try
    End Function


#End Region

#Region "Favorites"
    ''' <summary>
    ''' Records a folder for the current user in tbFavoriteFolder, storing FavType in the Lock
    ''' column; the grids treat "L" as a favorite and "" as history. Nothing is written when the
    ''' path resolves to FolderID 0 or the folder is already in the reloaded favorites collection.
    ''' After an insert, fnCountHistoryFolders trims history to FavNo, and the favorites form is
    ''' redrawn if it is open.
    ''' </summary>
    Public Sub subAddToFavorites(ByVal FolderName As String, ByVal FavType As String)
        Dim cnFavorite As New SqlConnection(connStr)
        Dim intFolder As Integer = objFolderCollection.FullPath(FolderName).FolderID
        If intFolder = 0 Then
            Exit Sub
        End If
        Try
            fnCreateFavoriteFoldersCollection("")
            'Check the collection that the folder is not already there
            If IsNothing(objFavoriteFoldersCollection(intFolder).FolderName) Then
                Dim strCmdString As String = "INSERT INTO tbFavoriteFolder (FolderID,UserName,Lock,DateStamp,Popularity) VALUES(" _
                    & CStr(intFolder) & ",@UserName,@FavType, getdate() ,0)"
                Dim cmd As New SqlCommand(strCmdString, cnFavorite)
                cmd.Parameters.AddWithValue("@UserName", If(UserName, ""))
                cmd.Parameters.AddWithValue("@FavType", If(FavType, ""))
                cnFavorite.Open()
                cmd.ExecuteScalar()
                cnFavorite.Close()
                fnCountHistoryFolders(FavNo)
                If fnIsFormOpen("frFavoriteFolders") Then subCreateFavoriteFoldersView()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cnFavorite.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds both grids on frFavoriteFolders from objFavoriteFoldersCollection. Entries with an
    ''' empty Lock go to the history grid and "L" entries to the favorites grid; entries without a
    ''' FolderName are skipped. Each row carries a visible name plus hidden DateStamp and FolderID
    ''' columns.
    ''' </summary>
    Public Sub subCreateFavoriteFoldersView()
        Try

            'Populate HistoryFolders & FavoritesFolder in FavoritesFolder Form
            With frFavoriteFolders.dgFoldersHistory
                ' Columns are cleared first so repeated calls do not stack extra columns.
                ' AutoGenerateColumns is off, so only the three columns added here exist.
                .Columns.Clear()
                .AllowUserToAddRows = False
                ' EditProgrammatically keeps users from typing into cells.
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .ShowEditingIcon = True
                .AutoGenerateColumns = False
                .ColumnHeadersVisible = True
                .RowHeadersVisible = False
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

                Dim FNAme As New System.Windows.Forms.DataGridViewTextBoxColumn()
                .Columns.Insert(0, FNAme)
                .Columns(0).HeaderText = arCaptions(102)
                Dim x As New System.Windows.Forms.DataGridViewTextBoxColumn()
                .Columns.Insert(1, x)
                .Columns(1).HeaderText = ""
                .Columns(1).Visible = False
                Dim Ncode As New System.Windows.Forms.DataGridViewTextBoxColumn()
                .Columns.Insert(2, Ncode)
                .Columns(2).HeaderText = ""
                .Columns(2).Visible = False

                For Each favoriteFolder As FavoriteFolder In objFavoriteFoldersCollection
                    Dim objFolder As FavoriteFolder = favoriteFolder
                    If objFolder.Lock = "" And objFolder.FolderName <> "" Then
                        .Rows.Add(objFolder.FolderName, objFolder.DateStamp, objFolder.FolderID)
                    End If
                Next
                .ClearSelection()
            End With
            'Populate HistoryFolders & FavoritesFolder in FavoritesFolder Form
            With frFavoriteFolders.dgFoldersFavorites
                .Columns.Clear()
                .AllowUserToAddRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .ShowEditingIcon = True
                .AutoGenerateColumns = False
                .ColumnHeadersVisible = True
                .RowHeadersVisible = False
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

                Dim FNAme As New System.Windows.Forms.DataGridViewTextBoxColumn()
                .Columns.Insert(0, FNAme)
                .Columns(0).HeaderText = arCaptions(101)
                Dim x As New System.Windows.Forms.DataGridViewTextBoxColumn()
                .Columns.Insert(1, x)
                .Columns(1).HeaderText = ""
                .Columns(1).Visible = False
                Dim Ncode As New System.Windows.Forms.DataGridViewTextBoxColumn()
                .Columns.Insert(2, Ncode)
                .Columns(2).HeaderText = ""
                .Columns(2).Visible = False

                For Each favoriteFolder As FavoriteFolder In objFavoriteFoldersCollection
                    Dim objFolder As FavoriteFolder = favoriteFolder
                    If objFolder.Lock = "L" And objFolder.FolderName <> "" Then
                        .Rows.Add(objFolder.FolderName, objFolder.DateStamp, objFolder.FolderID)
                    End If
                Next
                .ClearSelection()
            End With


        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same two-grid layout for frFavoriteDocs, built from objFavoriteDocsCollection, with
    ''' the document's FileName in the hidden third column. The shown name is the document subject
    ''' when fnGetDocVersionID returns 0, otherwise the VerDescription of its tbDocVersions row.
    ''' Documents whose name comes back empty are not listed.
    ''' </summary>
    Public Sub subCreateFavoriteDocsView()

        Try

            'Populate FavoriteDocsHistory & FavoriteDocss in FavoritesDocs Form
            With frFavoriteDocs.dgDocsHistory
                .Columns.Clear()
                .AllowUserToAddRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .ShowEditingIcon = True
                .AutoGenerateColumns = False
                .ColumnHeadersVisible = True
                .RowHeadersVisible = False
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

                Dim FNAme As New System.Windows.Forms.DataGridViewTextBoxColumn()
                .Columns.Insert(0, FNAme)
                .Columns(0).HeaderText = arCaptions(102)
                Dim x As New System.Windows.Forms.DataGridViewTextBoxColumn()
                .Columns.Insert(1, x)
                .Columns(1).HeaderText = ""
                .Columns(1).Visible = False
                Dim Ncode As New System.Windows.Forms.DataGridViewTextBoxColumn()
                .Columns.Insert(2, Ncode)
                .Columns(2).HeaderText = ""
                .Columns(2).Visible = False
                Dim strDocName As String
                For Each objDoc As FavoriteDoc In objFavoriteDocsCollection
                    Dim objDoc2 As FavoriteDoc = objDoc
                    If fnGetDocVersionID(objDoc2.FileName) = 0 Then
                        strDocName = CStr(fnGetDocSubject(objDoc2.FileName))
                    Else
                        strDocName = fnLookup("VerDescription", "tbDocVersions", "DocName='" & Replace(objDoc2.FileName, "'", "''") & "'")
                    End If

                    If objDoc2.Lock = "" And strDocName <> "" Then
                        .Rows.Add(strDocName, objDoc2.DateStamp, objDoc2.FileName)
                    End If
                Next
                .ClearSelection()
            End With

            'Populate FavoriteDocsFoldersHistory & FavoriteDocsFolders in FavoritesFolders Form
            With frFavoriteDocs.dgDocsFavorites
                .Columns.Clear()
                .AllowUserToAddRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .ShowEditingIcon = True
                .AutoGenerateColumns = False
                .ColumnHeadersVisible = True
                .RowHeadersVisible = False
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

                Dim FNAme As New System.Windows.Forms.DataGridViewTextBoxColumn()
                .Columns.Insert(0, FNAme)
                .Columns(0).HeaderText = arCaptions(101)
                Dim x As New System.Windows.Forms.DataGridViewTextBoxColumn()
                .Columns.Insert(1, x)
                .Columns(1).HeaderText = ""
                .Columns(1).Visible = False
                Dim Ncode As New System.Windows.Forms.DataGridViewTextBoxColumn()
                .Columns.Insert(2, Ncode)
                .Columns(2).HeaderText = ""
                .Columns(2).Visible = False
                Dim strDocName As String
                For Each objDoc As FavoriteDoc In objFavoriteDocsCollection
                    Dim objDoc2 As FavoriteDoc = objDoc
                    If fnGetDocVersionID(objDoc2.FileName) = 0 Then
                        strDocName = CStr(fnGetDocSubject(objDoc2.FileName))
                    Else
                        strDocName = fnLookup("VerDescription", "tbDocVersions", "DocName='" & Replace(objDoc2.FileName, "'", "''") & "'")
                    End If

                    If objDoc2.Lock = "L" And strDocName <> "" Then
                        .Rows.Add(strDocName, objDoc2.DateStamp, objDoc2.FileName)
                    End If
                Next
                .ClearSelection()
            End With


        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Trims history entries (Lock empty or NULL) once the count exceeds N, deleting those with the
    ''' oldest DateStamps among the current user's history rows. The count starts at 1 before adding
    ''' each non-"L" entry, so with N = 20 and 20 history entries it reaches 21 and TOP (1) deletes
    ''' the single oldest. The collection is reloaded before counting and again after deleting.
    ''' </summary>
    Private Function fnCountHistoryFolders(ByVal N As Integer) As Integer

        Dim cnFavorite As New SqlConnection(connStr)
        fnCreateFavoriteFoldersCollection("")
        Dim strCmdString2 As String
        Dim intCountHistoryFolders As Integer = 1
        Dim objFavoriteFolder As FavoriteFolder
        For Each objFavorite As FavoriteFolder In objFavoriteFoldersCollection
            objFavoriteFolder = objFavorite
            If objFavoriteFolder.Lock <> "L" Then
                intCountHistoryFolders = intCountHistoryFolders + 1
            End If
        Next

        'FavNo= Number of Favorite Folders allowed. ie 20
        If intCountHistoryFolders > N Then
            Dim cmd1 As SqlCommand
            strCmdString2 = "DELETE FROM tbFavoriteFolder WHERE DateStamp IN (SELECT TOP (" & CStr(intCountHistoryFolders - N) & ") DateStamp FROM tbFavoriteFolder WHERE (LOCK='' OR LOCK IS NULL) AND UserName=@UserName ORDER BY DateStamp )"
            cmd1 = New SqlCommand(strCmdString2, cnFavorite)
            cmd1.Parameters.AddWithValue("@UserName", If(UserName, ""))

            cnFavorite.Open()
            intCountHistoryFolders = cmd1.ExecuteScalar()
            cnFavorite.Close()
            fnCreateFavoriteFoldersCollection("")
        End If

    End Function

    ''' <summary>
    ''' Selects a saved folder in frFoldersSearch.tvFolders. Underscores become spaces, and the
    ''' first "/" segment becomes StartCabinet and the cabinet combo text. The rest is turned into
    ''' the node key format that fnCreateTree uses, so "Cab / A / B" gives "/ A / B /".
    ''' </summary>
    Public Sub subOpenFolder(ByVal strFolder As String)

        '================================================================
        ' This function serves the purpose of opening a farolder when a presaved folder is chosen. This folder opening is done
        'in the foldersearch form.
        '================================================================

        strFolder = Replace(strFolder, "_", " ")
        Dim tvNode As Windows.Forms.TreeNode
        Dim children As TreeNode
        Dim arrFolders As Array

        arrFolders = Split(strFolder, "/")
        StartCabinet = Trim(CStr(arrFolders(0)))
        frFoldersSearch.tvFolders.SuspendLayout()
        frFoldersSearch.cmbCabinets.Text = StartCabinet

        frFoldersSearch.rbAll.Checked = True
        strFolder = "/ " & Trim(Replace(strFolder, StartCabinet & " /", "", 1, 1)) & " /"

        ' Find runs against whatever tree tvFolders holds at this moment, under its first root
        ' node. When no node has that key, FirstOrDefault gives Nothing and the selection is
        ' cleared.
        children = frFoldersSearch.tvFolders.Nodes(0)

        tvNode = children.Nodes.Find(strFolder, True).FirstOrDefault()
        frFoldersSearch.tvFolders.SelectedNode = tvNode
        frFoldersSearch.tvFolders.ResumeLayout()
    End Sub

    Public Sub subClearTempTable()
        'Purpose of this function is to delete previous records from the tempTable
        Dim strCleanTempTableByUserName As String

        Try
            Dim cnClean As New SqlConnection(connStr)
            Dim cmdClean As New SqlCommand
            cmdClean.CommandType = CommandType.StoredProcedure
            cmdClean.CommandText = "spFileContentsClear"
            cmdClean.Connection = cnClean


            If EmployeeID = "0000" Then
                strCleanTempTableByUserName = "admin"
            Else
                strCleanTempTableByUserName = objUserAccounts.UserID(EmployeeID).UserName
            End If

            cmdClean.Parameters.AddWithValue("@UserID", strCleanTempTableByUserName)
            cnClean.Open()
            cmdClean.ExecuteNonQuery()
            cnClean.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "Treeview Search Helper Functions"
    ''' <summary>
    ''' Highlights matches below each top-level node through FindRecursive; the top-level nodes
    ''' themselves are not tested. Or evaluates both operands, which is harmless here because VB
    ''' compares a Nothing string as equal to "".
    ''' </summary>
    Public Sub FindByText(ByVal txtSearchText As String, ByVal nodes As TreeNodeCollection)
        If txtSearchText Is Nothing Or txtSearchText = "" Then
            Exit Sub
        End If

        For Each node As TreeNode In nodes
            FindRecursive(node, txtSearchText)
        Next
    End Sub

    Public Sub FindCabinetByText(ByVal txtSearchText As String, ByVal nodes As TreeNodeCollection)
        If txtSearchText Is Nothing Or txtSearchText = "" Then
            Exit Sub
        End If

        For Each node As TreeNode In nodes
            ' Only the node text is lowered, so the search text must already be lower case to
            ' match. Non-matching nodes get black text but keep any earlier yellow background
            ' until ClearCabinets resets them.
            If InStr(1, node.Text.ToLower, txtSearchText) > 0 Then
                node.BackColor = Color.Yellow
                node.EnsureVisible()
            Else
                node.ForeColor = Color.Black
            End If
        Next
    End Sub

    Public Sub ClearCabinets(ByVal treeNode As TreeNodeCollection)
        For Each node As TreeNode In treeNode
            node.BackColor = Color.White
            node.ForeColor = Color.Black
        Next
    End Sub

    ''' <summary>
    ''' Walks all descendants depth-first. A match gets a yellow background, yellow ancestors, and
    ''' the Tag "SearchFound", which replaces the "locked" or "active" tag that fnCreateTree set. A
    ''' non-match gets dark gray text.
    ''' </summary>
    Public Sub FindRecursive(ByVal tNode As TreeNode, ByVal txtSearchText As String)
        Dim tn As TreeNode
        Dim parentNode As TreeNode

        For Each tn In tNode.Nodes
            If InStr(1, tn.Text.ToLower, txtSearchText) > 0 Then
                tn.BackColor = Color.Yellow
                tn.Tag = "SearchFound"
                parentNode = tn.Parent
                While Not IsNothing(parentNode)
                    parentNode.BackColor = Color.Yellow
                    parentNode = parentNode.Parent
                End While
                tn.EnsureVisible()
            Else
                tn.ForeColor = Color.DarkGray
            End If
            FindRecursive(tn, txtSearchText)
        Next

        ' After the subtree is done, the first yellow child at this level is scrolled into view.
        ' Calls finish innermost first, so the last EnsureVisible comes from the outermost level
        ' and the view settles on the first highlighted child of the top node.
        For Each tn In tNode.Nodes
            If tn.BackColor = Color.Yellow Then
                tn.EnsureVisible()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows in a message box the number of nodes below the first top-level node, with each child
    ''' contributing its subtree size from fnCountFoldersRecursive. A root with children A (holding
    ''' B) and C shows 3.
    ''' </summary>
    Public Function fnCountFolders(ByVal nodes As TreeNodeCollection) As Integer
        Dim intCount As Integer = nodes(0).Nodes.Count
        Dim intTotal As Integer

        For Each node As TreeNode In nodes(0).Nodes
            intCount = fnCountFoldersRecursive(node)
            intTotal = intTotal + intCount
        Next

        MsgBox(CStr(intTotal))
    End Function

    ''' <summary>
    ''' Returns the count of the node plus all its descendants. The initial child count is
    ''' overwritten in the loop and does not enter the total.
    ''' </summary>
    Public Function fnCountFoldersRecursive(ByVal treeNode As TreeNode) As Integer
        Dim intCount As Integer = treeNode.Nodes.Count
        Dim intTotal As Integer

        For Each node As TreeNode In treeNode.Nodes
            intCount = fnCountFoldersRecursive(node)
            intTotal = intTotal + intCount
        Next
        fnCountFoldersRecursive = intTotal + 1
    End Function

    Public Sub ClearBackColor(ByVal nodes As TreeNodeCollection)
        For Each node As TreeNode In nodes
            ClearRecursive(node)
        Next
    End Sub

    ''' <summary>
    ''' Resets colours below a node, but a node tagged "SearchFound" keeps its highlight and its
    ''' subtree is not visited. The top-level nodes passed through ClearBackColor are not reset
    ''' themselves.
    ''' </summary>
    Public Sub ClearRecursive(ByVal treeNode As TreeNode)
        For Each tn As Object In treeNode.Nodes
            If tn.Tag <> "SearchFound" Then
                tn.BackColor = Color.White
                tn.ForeColor = Color.Black
                ClearRecursive(tn)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Paints every node yellow, top-level nodes and all their descendants.
    ''' </summary>
    Public Sub ColorBackColor(ByVal nodes As TreeNodeCollection)
        For Each node As TreeNode In nodes
            node.BackColor = Color.Yellow
            ColorRecursive(node)
        Next
    End Sub

    Public Sub ColorRecursive(ByVal treeNode As TreeNode)
        For Each node As TreeNode In treeNode.Nodes
            node.BackColor = Color.Yellow
            ColorRecursive(node)
        Next
    End Sub

    ''' <summary>
    ''' Prunes the direct children of tn whose background is not yellow, using the same
    ''' shifting-index walk as fnRemoveNodes. For kept children it calls fnRemoveNodes, so deeper
    ''' levels are pruned by the white-text rule rather than by background colour.
    ''' </summary>
    Public Function fnHideNodes(ByVal tn As TreeNode)
        Try
            Dim nodeCounter As Integer = 0
            For j As Integer = 0 To tn.Nodes.Count - 1
                Dim node As TreeNode = tn.Nodes(nodeCounter)
                If node.BackColor <> Color.Yellow Then
                    node.Remove()
                Else
                    fnRemoveNodes(node)
                    nodeCounter = nodeCounter + 1
                End If
            Next
            fnHideNodes = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnHideNodes = False
        End Try
    End Function
#End Region

End Module
