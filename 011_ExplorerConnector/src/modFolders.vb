''' <summary>
''' Builds a folder TreeView for a cabinet from database rows, and searches, highlights and prunes
''' its nodes. fnCreateTree sizes the shared arFolderTree array. fnGetFolders then reads the
''' cabinet's active folders in name order and has fnPopulateFolderTreeArray write each
''' slash-separated path into one column of that array. fnCreateTree turns each column into a node
''' placed under the node whose Name equals the parent key. The array must be redimensioned before
''' fnGetFolders fills it. fnAddMoreFolders links listed folders to a card, and the Find and Clear
''' routines recolor nodes below the top level.
''' </summary>
Module modFolders



    ''' <summary>
    ''' Every pass of the loop writes rows 1 to 5 of the same column N, so the column keeps only the
    ''' last pass. For "A / B", V becomes 0,1,3,7,0 and k is 4, and the last pass leaves row 1 "",
    ''' row 2 "B", row 3 "A /" and row 4 "A / B /". N is returned unchanged.
    ''' </summary>
    Public Function xfnPopulateFolderTreeArray(ByVal strFileName As String, ByVal FileID As Integer, ByVal N As Integer) As Integer

        ' Holds at most 300 slash positions; a longer path raises an index error, which the Catch
        ' shows before returning N.
        Dim V(0 To 300) As Integer
        Dim strFile As String
        Dim strFolders As String
        Dim strfullfile As String
        Dim strFullFolders As String
        Dim k As Integer
        Dim idx As Integer

        Try
            strFileName = strFileName & " /"
            V(1) = 1
            k = 1
            ' Appending " /" closes the last segment. The loop stops when InStr returns 0, so k
            ' ends one past the last slash and the For loop runs k-2 passes.
            While V(k) <> 0
                k = k + 1
                V(k) = InStr(V(k - 1) + 1, strFileName, "/", CompareMethod.Text)
            End While

            For idx = 0 To (k - 3) Step 1
                strFile = Trim(Mid(strFileName, V(idx) + 1, V(idx + 1) - V(idx) - 1))
                strFolders = Trim(Mid(strFileName, V(idx + 1) + 1, V(idx + 2) - V(idx + 1) - 1))
                strfullfile = Trim(Mid(strFileName, 1, V(idx + 1)))
                strFullFolders = Trim(Mid(strFileName, 1, V(idx + 2)))
                arFolderTree(1, N) = strFile
                arFolderTree(2, N) = strFolders
                arFolderTree(3, N) = strfullfile
                arFolderTree(4, N) = strFullFolders
                arFolderTree(5, N) = CStr(FileID)
            Next idx
            xfnPopulateFolderTreeArray = N


        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            xfnPopulateFolderTreeArray = N
        End Try

    End Function

    ''' <summary>
    ''' Returns the number of rows written into arFolderTree, which the caller must already have
    ''' sized. A row past the last column raises an error that the Catch shows, and the count
    ''' reached so far is returned.
    ''' </summary>
    Public Function fnGetFolders(ByVal strCabinet As String, ByVal strConnectionString As String, ByVal SectionID As Integer) As Integer

        ' --------------------------------------------------------------------------------
        ' retrieve the documents in the regular cabinets with id < 97 from the SQL database
        ' --------------------------------------------------------------------------------

        Dim cmd As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim i As Integer = 0
        Dim StrCmd As String
        Dim strFolderName As String

        Dim SQLcnn As SqlClient.SqlConnection = New SqlClient.SqlConnection(strConnectionString)
        Dim strSQL As String
        Dim count As Integer = 0

        Try

            ' 1.0.0.9 !!!
            strSQL = "SELECT Files.FileName, tbSharedFolders.SectionID, Files.Active, Files.FileID FROM (Files "
            strSQL = strSQL & " INNER JOIN tbSharedFolders ON files.FileID = tbSharedFolders.FileID) "
            ' SectionID is an Integer, so only digits are concatenated, while the cabinet is bound
            ' as a parameter. ORDER BY FileName reads a parent folder, whose name is a prefix of
            ' its children's names, before those children, so fnCreateTree finds the parent node
            ' first.
            strSQL = strSQL & " WHERE Active=-1 AND tbSharedFolders.SectionID = " & SectionID & " AND FileCategoryID=@Cabinet ORDER BY FileName"

            strCmd = strSQL

            cmd = New SqlClient.SqlCommand(strCmd, SQLcnn)
            cmd.Parameters.AddWithValue("@Cabinet", If(strCabinet, ""))
            SQLcnn.Open()
            ' CloseConnection ties SQLcnn to the reader, so closing dr in Finally also releases
            ' the connection.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            While dr.Read()

                ' Removes only the first case-insensitive occurrence of the cabinet plus " / ",
                ' e.g. "Cab / A / B" in cabinet "Cab" becomes "A / B".
                strFolderName = Trim(Replace(dr("FileName").ToString, strCabinet & " / ", "", 1, 1, CompareMethod.Text))
                fnPopulateFolderTreeArray(strFolderName, count)
                ' fnCreateTree finds the folder's sharing by this ID.
                arFolderTree(6, count) = dr("FileID").ToString
                count += 1
            End While

            SQLcnn.Close()
            fnGetFolders = count

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnGetFolders = count

        Finally
            If Not IsNothing(dr) Then dr.Close()
            SQLcnn.Close()
        End Try


    End Function

    ''' <summary>
    ''' Rebuilds TV under a single blue root node named "root" and returns False after showing any
    ''' error. EndUpdate runs on both the success path and the error path, which balances
    ''' BeginUpdate.
    ''' </summary>
    Public Function fnCreateTree(ByVal TV As TreeView, ByVal strCabinet As String, ByVal ShowLocked As Boolean, ByVal expandTree As Boolean, ByVal intCallingForm As Integer, Optional strSearchFolder As String = "") As Boolean
        Dim FileID As Integer

        Dim nodes() As TreeNode
        Dim count As Integer
        Dim strSubFolder As String
        Dim strfullname As String
        Dim strLibraryFoldersName = ""
        Dim strFullFolderName = ""
        Dim folders As String = ""
        Dim Locked As Integer
        Dim ChildNode As New TreeNode
        Dim ParentNode As New TreeNode
        Dim myNode As TreeNode
        Dim LockedFolderName As String
        Dim strCaption As String
        Dim tmpSQL As String

        TV.Nodes.Clear()
        TV.BeginUpdate()
        ' Columns run from 0 to objFolderCollection.Count, so Count+1 folders fit. The ReDim is
        ' outside the Try, so this function does not catch an error raised here.
        ReDim arFolderTree(6, objFolderCollection.Count)

        Try

            count = fnGetFolders(strCabinet, connStr, SectionID)
            ParentNode = TV.Nodes.Add(strCabinet)
            ParentNode.ForeColor = Color.Blue
            ParentNode.Name = "root"
            ParentNode.Tag = "active"
            ParentNode.Checked = True
            ParentNode.StateImageKey = "folder.png"

            For N = 0 To count - 1
                ' Row 3 is the parent key and row 4 the node's own key; for "A / B" they are "/ A
                ' /" and "/ A / B /". The own key becomes the node Name that child rows search
                ' for.
                strFullFolderName = arFolderTree(3, N) '' <---------------
                strLibraryFoldersName = arFolderTree(4, N)
                strSubFolder = arFolderTree(1, N)
                strfullname = arFolderTree(2, N)

                ' not to add subfolders of LockedFolders
                Locked = -1

                ' Searches all levels by node Name. A top-level folder's parent key "/" matches no
                ' node, so that folder goes under the root.
                nodes = TV.Nodes.Find(strFullFolderName, True)

                If nodes.Length = 0 Then
                    ChildNode = ParentNode.Nodes.Add(strLibraryFoldersName, strfullname)
                Else
                    ChildNode = nodes(0).Nodes.Add(strLibraryFoldersName, strfullname)
                End If

                ' if user does not have access
                If Locked <> -1 Then
                    ChildNode.ForeColor = Color.Red
                    ChildNode.Tag = "locked"
                    ChildNode.Checked = True
                    ChildNode.StateImageKey = "lock"
                    If ShowLocked = False Then
                        ChildNode.Remove()
                    End If
                Else
                    ChildNode.Tag = "active"
                End If

                ' add nodes according to the folder ownership

                If VER > 1 Then
                    If UserName <> "admin" Then

                        'Fragen Sections
                        If VER = 2 Then

                            ' The sharing entry is looked up by the FileID string from row 6. A
                            ' folder from another section stays in the tree but gets the forbidden
                            ' state image.
                            If objSharedFoldersCollection(arFolderTree(6, N)).SectionID <> SectionID Then
                                ChildNode.StateImageKey = "data_forbidden.png"
                            Else
                                ChildNode.ForeColor = Color.Black

                                ' Climbs to the root, which is not recolored because it has no
                                ' Parent. Each ancestor tagged locked turns red and every other
                                ' ancestor turns black.
                                myNode = ChildNode
                                While Not IsNothing(myNode.Parent)
                                    If myNode.Tag = "locked" Then
                                        myNode.ForeColor = Color.Red
                                    Else
                                        myNode.ForeColor = Color.Black
                                    End If
                                    myNode = myNode.Parent
                                End While

                            End If   ' Ende Fragen Sections
                            ' -----------------------------------------------------------------------------------------------------------
                        ElseIf VER = 3 Then
                            ' hier wird die Autorentaburg in jalvizo programmiert
                            ' -----------------------------------------------------------------------------------------------------------
                            If objSharedFoldersCollection(arFolderTree(6, N)).SectionID <> SectionID Then
                                ChildNode.StateImageKey = "data_forbidden.png"
                            Else
                                ChildNode.ForeColor = Color.Black

                                myNode = ChildNode
                                While Not IsNothing(myNode.Parent)

                                    If myNode.Tag = "locked" Then
                                        myNode.ForeColor = Color.Red
                                    Else
                                        myNode.ForeColor = Color.Black
                                        If VER = 3 Then
                                        End If
                                    End If
                                    myNode = myNode.Parent
                                End While

                            End If   ' Ende Autoren Section

                            ' im Falle von "Neue Archivdokumente anzeigen"
                            myNode = ChildNode
                            While Not IsNothing(myNode.Parent)
                                If myNode.ForeColor = Color.White Then
                                    myNode.ForeColor = Color.White
                                End If
                                myNode = myNode.Parent
                            End While
                            ' -----------------------------------------------------------------------------------------------------------
                        End If ' Ende Fragen Section
                    End If
                End If
            Next N


            If VER <> 1 Then   ' koollection Sections -
                If UserName <> "admin" Then
                    ' Only subtrees whose ForeColor is exactly White are removed.
                    fnRemoveNodes(ParentNode)
                End If
            End If

            If expandTree = True Then
                TV.Nodes(0).Expand()
            Else : TV.CollapseAll()
            End If

            TV.EndUpdate()
            fnCreateTree = True

        Catch ex As Exception
            TV.EndUpdate()
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnCreateTree = False

        End Try


    End Function


    ''' <summary>
    ''' Row 2 holds the last segment, row 4 the full key, row 1 the parent segment and row 3 the
    ''' parent key. For "A / B / C" these are "C", "/ A / B / C /", "B" and "/ A / B /". A single
    ''' segment leaves row 1 "" and row 3 "/".
    ''' </summary>
    Public Function fnPopulateFolderTreeArray(ByVal strFileName As String, ByVal N As Integer)

        Dim strFolders() As String
        Dim strFile As String
        Dim indx As Integer
        Dim counter As Integer
        Dim strPRevFullFolders As String
        Dim strPRevFolders As String

        Try
            indx = -1

            strFolders = Split(strFileName, " / ")
            strPRevFullFolders = "" ' full path including the file: DEfault is no path until the file
            For counter = 0 To strFolders.Length - 1

                ' remove empty spaces
                If strFolders(counter) <> "" Then

                    indx = indx + 1
                    ' Packs the non-empty segments to the front of strFolders, dropping the empty
                    ' pieces left by leading or doubled separators.
                    strFolders(indx) = strFolders(counter)
                    arFolderTree(2, N) = strFolders(counter)
                    strPRevFullFolders = strPRevFullFolders & " / " & strFolders(counter)
                    arFolderTree(4, N) = Trim(strPRevFullFolders & " / ")

                End If

            Next

            strPRevFolders = "" ' full path minus the file: DEfault is no path until the file
            arFolderTree(1, N) = ""
            arFolderTree(3, N) = "/"  '' <--------------------
            ' Starts at 1 so that each pass records segment counter-1 as the parent and extends
            ' the parent key.
            For counter = 1 To strFolders.Length - 1

                ' remove empty spaces
                If strFolders(counter) <> "" Then

                    indx = indx + 1
                    arFolderTree(1, N) = Trim(strFolders(counter - 1))
                    strPRevFolders = strPRevFolders & " / " & strFolders(counter - 1)
                    arFolderTree(3, N) = Trim(strPRevFolders & " / ")  '' <--------------------
                End If

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function


    ''' <summary>
    ''' Inserts a DocType 4 row in tbDocFolders for each listed folder name, using conn, which the
    ''' caller must have opened. When fnFind returns "NA" for a name, the function returns False at
    ''' once and rows already inserted stay. After an exception it returns the default False.
    ''' </summary>
    Public Function fnAddMoreFolders(ByVal conn As SqlClient.SqlConnection, ByVal CardID As Integer) As Boolean

        ' fuehrt SQLStr aus
        ' --------------------------------------------------------------------------------

        Dim strCmd As String
        Dim cmd As SqlClient.SqlCommand
        Dim FileID As Integer
        Dim strFileID As String
        Dim it As Object

        Try

            For Each it In frFolders.lstMoreFolders.Items
                ' Single quotes are doubled so that a name such as it's stays inside the SQL
                ' literal.
                strCmd = "SELECT FileID FROM [files] WHERE FileName='" + Replace(CStr(it), "'", "''") + "'"
                strFileID = fnFind(strCmd, "FileID")
                If strFileID = "NA" Then
                    fnAddMoreFolders = False
                    Exit Function
                End If

                FileID = CInt(strFileID)
                strCmd = "INSERT INTO tbDocFolders(DocID,DocType,FolderID) VALUES(" + CardID.ToString + ",4," + FileID.ToString + ")"
                cmd = New SqlClient.SqlCommand(strCmd, conn)
                cmd.ExecuteScalar()

            Next
            fnAddMoreFolders = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function


    ''' <summary>
    ''' FindRecursive tests only children, so the nodes in the passed collection are never matched
    ''' or grayed themselves.
    ''' </summary>
    Sub FindByText(ByVal txtSearchText As String, ByVal nodes As TreeNodeCollection)
        Dim tNode As TreeNode
        For Each tNode In nodes
            FindRecursive(tNode, txtSearchText)
        Next
    End Sub

    Sub FindRecursive(ByVal tNode As TreeNode, ByVal txtSearchText As String)
        Dim x As Integer = 0
        Dim aNode As TreeNode
        For Each aNode In tNode.Nodes
            ' The node text is lowercased, while txtSearchText is used as given. On a match,
            ' EnsureVisible expands the node's ancestors and scrolls to it.
            If (InStr(1, aNode.Text.ToLower(), txtSearchText)) > 0 Then
                aNode.BackColor = Color.Yellow
                aNode.EnsureVisible()
            Else
                aNode.ForeColor = Color.LightGray
            End If
            FindRecursive(aNode, txtSearchText)
        Next
    End Sub

    Sub ClearBackColor(ByVal nodes As TreeNodeCollection)
        Dim tNode As TreeNode
        For Each tNode In nodes
            ClearRecursive(tNode)
        Next
    End Sub

    ''' <summary>
    ''' Resets each descendant to black text, which also replaces the red that fnCreateTree gives
    ''' locked nodes.
    ''' </summary>
    Sub ClearRecursive(ByVal treeNode As TreeNode)
        Dim aNode As TreeNode
        For Each aNode In treeNode.Nodes
            aNode.BackColor = Color.White
            aNode.ForeColor = Color.Black
            ClearRecursive(aNode)
        Next
    End Sub

    ''' <summary>
    ''' index advances only when a child is kept, because a removal shifts the next child into the
    ''' same slot. For children [white a, b, c]: the first pass removes a at 0, the second recurses
    ''' into b at 0 and the third into c at 1.
    ''' </summary>
    Function fnRemoveNodes(ByVal tn As TreeNode) As Boolean
        Dim index As Integer = 0
        Dim x As TreeNode
        Try

            For n = 0 To tn.Nodes.Count - 1
                x = tn.Nodes(index)
                If x.ForeColor = Color.White Then
                    x.Remove()
                Else
                    fnRemoveNodes(x)

                    index = index + 1
                End If
            Next
            fnRemoveNodes = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnRemoveNodes = False
        End Try

    End Function

End Module
