' Loads one cabinet's folders for the current section from the database, turns each folder path
' into a column of the shared modExplorer.arFolderTree array, and builds the folder TreeView from
' that array. fnCreateTree drives this: it calls fnGetFolders, which reads the rows and hands each
' one to fnPopulateFolderTreeArray, then walks the filled columns and attaches nodes by their path
' keys. The " / " delimiter and the "/ a / b /" key format built in fnPopulateFolderTreeArray must
' match the keys fnCreateTree searches for. The module also links the current document to the
' extra folders listed on frMainFolders, and highlights or clears tree nodes that match search
' text.
Imports System.Windows.Forms.TreeView
Imports System.Data.SqlClient
Imports System

Module modFolders

    Public Function fnGetFolders(ByVal strCabinet As String, ByVal strConnectionString As String, ByVal SectionID As Integer) As Integer
        ' --------------------------------------------------------------------------------
        ' Procedure: fnGetFolders
        ' Purpose  : gets the folders in a cabinet and populate the folder array
        ' --------------------------------------------------------------------------------

        Dim cn As New SqlConnection(strConnectionString)
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader
        Dim strSQL As String
        Dim strResult As String
        Dim strFolderName As String
        Dim COUNTER As Integer = 0
        Dim FinalCount As Integer

        Try

            ' Get the shared folders for this section
            strSQL = "SELECT Files.FileName, tbSharedFolders.SectionID, Files.Active, Files.FileID FROM (Files "
            strSQL = strSQL & " INNER JOIN tbSharedFolders ON files.FileID = tbSharedFolders.FileID) "
            ' SectionID is an Integer, so it is written into the text directly, while the cabinet
            ' goes in as @Cabinet. Sorting by FileName puts "HR / Staff" ahead of "HR / Staff /
            ' 2020", so fnCreateTree usually finds a parent node already added.
            strSQL = strSQL & " WHERE Active=-1 AND tbSharedFolders.SectionID = " & CStr(SectionID) & " AND FileCategoryID=@Cabinet" & " ORDER BY FileName"

            strResult = strSQL

            cmd = New SqlCommand(strResult, cn)
            cmd.Parameters.AddWithValue("@Cabinet", If(strCabinet, ""))
            cn.Open()

            ' CloseConnection makes closing the reader close cn as well.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' iterate through the folders, adding each one to the array

            Do While dr.Read
                ' Only the first case-insensitive occurrence of the cabinet prefix is removed: for
                ' cabinet "HR", "HR / Staff / 2020" becomes "Staff / 2020".
                strFolderName = Trim(Replace(dr("FileName").ToString(), strCabinet & " / ", "", 1, 1, CompareMethod.Text))
                ' Row number COUNTER becomes the array column, so the returned count is also the
                ' number of filled columns that fnCreateTree reads.
                fnPopulateFolderTreeArray(strFolderName, COUNTER)
                COUNTER = COUNTER + 1
            Loop

            cn.Close()
            fnGetFolders = COUNTER

        Catch ex As Exception
            ' The rows read before a failure are still counted, so fnCreateTree builds a partial
            ' tree from them.
            If dr IsNot Nothing Then dr.Close()
            cn.Close()
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnGetFolders = COUNTER
        End Try
    End Function

    Public Function fnCreateTree(strCabinet As String) As Boolean
        ' --------------------------------------------------------------------------------
        ' Procedure: fnCreateTree
        ' Purpose  : Create the form from the array
        '            NOTE: D O   N O T   C H A N G E _ 
        '            If you change it, it breaks the ability to correctly add folders to a document
        '            " / " is the delimiter and must be consistently applied in both places
        ' --------------------------------------------------------------------------------
        Dim MyNode As TreeNode
        ' Reset the tree to clear other cabinets
        modExplorer.frMainFolders.tvFolders.Nodes.Clear()

        Try
            Dim result As Boolean
            Dim folderCount As Integer
            Dim folderCountFinal As Integer

            Dim FolderSiblingText As String
            Dim ParentNode As TreeNode
            Dim FolderParentPath As String
            Dim FolderParentText As String
            Dim FolderChildPath As String
            Dim ChildText As String

            Dim i As Integer

            ' This fills arFolderTree as a side effect. Only the first folderCount columns are
            ' read afterwards, so columns left over from an earlier cabinet are ignored.
            folderCount = fnGetFolders(strCabinet, modExplorer.connStr, modExplorer.SectionID)

            MyNode = modExplorer.frMainFolders.tvFolders.Nodes.Add(strCabinet)
            MyNode.ForeColor = Color.Blue
            MyNode.Name = "root"
            ParentNode = MyNode
            ' Column i holds: 1 = the parent folder's own name, 2 = the folder's name, 3 = the
            ' parent path key ("/" at top level), 4 = the folder's own key. For example, "Staff /
            ' 2020" gives "Staff", "2020", "/ Staff /" and "/ Staff / 2020 /".
            For i = 0 To folderCount - 1
                FolderParentPath = modExplorer.arFolderTree(3, i)
                FolderChildPath = modExplorer.arFolderTree(4, i)
                FolderSiblingText = modExplorer.arFolderTree(1, i)
                ChildText = modExplorer.arFolderTree(2, i)

                If FolderParentPath = "/" Then
                    ParentNode = MyNode.Nodes.Add(FolderChildPath, ChildText)
                Else
                    ' Find with True searches every level by node Name, which is the path key
                    ' passed to Nodes.Add. Only the first match is used.
                    Dim nodeMatch() As TreeNode = modExplorer.frMainFolders.tvFolders.Nodes.Find(FolderParentPath, True)
                    If nodeMatch.Length = 0 Then
                        ' When the parent has no row of its own, a red placeholder tagged "locked"
                        ' is created. It is keyed by the parent path, labelled with the parent's
                        ' name and placed under the most recently added node. Only this one
                        ' missing level is created.
                        ParentNode = ParentNode.Nodes.Add(FolderParentPath, FolderSiblingText)
                        ParentNode.ForeColor = Color.Red
                        ParentNode.Tag = "locked"
                        ParentNode = ParentNode.Nodes.Add(FolderChildPath, ChildText)
                    Else
                        ParentNode = nodeMatch(0).Nodes.Add(FolderChildPath, ChildText)
                    End If
                End If

            Next

            ' A database error inside fnGetFolders is shown there and still ends here with True.
            ' False comes only from errors raised in this loop.
            fnCreateTree = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnCreateTree = False
        End Try
    End Function

    Public Function fnPopulateFolderTreeArray(ByVal strFileName As String, ByVal N As Integer)
        ' --------------------------------------------------------------------------------
        ' Procedure: fnPopulateFolderTreeArray
        ' Purpose  : add folder names to to array
        ' --------------------------------------------------------------------------------
        Try
            Dim i As Integer
            Dim c As Integer
            Dim strLine As String = ""
            Dim intChar As Integer
            Dim lngPosition As Long
            Dim COUNTER As Integer = -1
            Dim arLine() As String
            Dim strFolderChildPath As String
            Dim strFolderParentPath As String = "/"

            ' Empty segments, such as those from a leading " / ", are skipped in both loops.
            arLine = Split(strFileName, " / ")
            strFolderChildPath = ""

            For c = 0 To arLine.Length - 1
                If arLine(c) <> "" Then
                    COUNTER = COUNTER + 1
                    arLine(COUNTER) = arLine(c)
                    modExplorer.arFolderTree(2, N) = arLine(c)
                    strFolderChildPath = strFolderChildPath & " / " & arLine(c)
                    ' After this loop, column 2 holds the last non-empty segment. Column 4 holds
                    ' the full path, built as " / a / b / " and trimmed to "/ a / b /".
                    modExplorer.arFolderTree(4, N) = Trim(strFolderChildPath & " / ")
                End If
            Next
            ' NOW find the parents: The first segment is not a parent, so for a folder that has 3 segments
            ' go from segment 1 to segment 2
            strLine = ""
            modExplorer.arFolderTree(1, N) = ""
            modExplorer.arFolderTree(3, N) = "/"
            ' Each pass records the segment before the current one. After the last pass, column 1
            ' is the parent's name and column 3 the path up to the parent: "Staff / 2020 / Q1"
            ' gives "2020" and "/ Staff / 2020 /". A single segment leaves "" and "/", which
            ' fnCreateTree treats as top level.
            For c = 1 To arLine.Length - 1
                If arLine(c) <> "" Then
                    COUNTER = COUNTER + 1
                    modExplorer.arFolderTree(1, N) = Trim(arLine(c - 1)) ' the previous folder; if it doesn't exist, add it to the tree later
                    strLine = strLine & " / " & arLine(c - 1)
                    modExplorer.arFolderTree(3, N) = Trim(strLine & " / ")
                End If
            Next

        Catch ex As Exception
            ' Errors are shown and swallowed here, so fnGetFolders still counts the row.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    Public Function fnAddMoreFolders(ByVal conn As SqlClient.SqlConnection, ByVal CardID As Integer, ByVal DocType As Integer) As Boolean
        ' --------------------------------------------------------------------------------
        ' Procedure: fnAddMoreFolders
        ' Purpose  : associates the current Doc with more folder
        ' --------------------------------------------------------------------------------
        Try
            Dim cmdSQL As SqlCommand
            Dim strSQL As String
            Dim FolderID As Integer
            Dim strFolderID As String
            ' Each list entry is matched as a complete FileName. conn is used as given, so it must
            ' already be open for ExecuteScalar.
            For Each item In frMainFolders.lstMoreFolders.Items
                strSQL = "SELECT FileID FROM [files] WHERE FileName='" & Replace(CStr(item), "'", "''") & "'"
                strFolderID = fnFind(strSQL, "FileID")
                ' A "NA" result from fnFind ends the loop and skips the remaining items, yet the
                ' function still returns True. Rows inserted before that point remain.
                If strFolderID = "NA" Then Exit For
                FolderID = CInt(strFolderID)
                strSQL = "INSERT INTO tbDocFolders(DocID,DocType,FolderID) VALUES(" & CardID.ToString & "," & DocType.ToString & "," & FolderID.ToString & ")"
                cmdSQL = New SqlCommand(strSQL, conn)
                cmdSQL.ExecuteScalar()
            Next
            fnAddMoreFolders = True

        Catch ex As Exception
            ' After an exception the function returns the Boolean default, False.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Sub FindByText(txtSearchText As String, nodes As System.Windows.Forms.TreeNodeCollection)
        'Finds Node based on selected txtSearchText
        For Each n As System.Windows.Forms.TreeNode In nodes
            ' Only descendants of each top-level node are tested, so the top-level nodes keep
            ' their colours.
            FindRecursive(n, txtSearchText)
        Next
    End Sub
    Public Sub FindRecursive(tNode As System.Windows.Forms.TreeNode, txtSearchText As String)
        'Recursive procedure to loop through all subnodes
        Dim intCount As Integer = 0
        Dim strText As String
        For Each cNode As System.Windows.Forms.TreeNode In tNode.Nodes

            ' Node text is lowercased but txtSearchText is not, so uppercase search letters never
            ' match. EnsureVisible expands a match's ancestors. Colours from earlier searches stay
            ' until ClearBackColor runs.
            If InStr(1, cNode.Text.ToLower, txtSearchText) > 0 Then
                cNode.BackColor = Color.Yellow
                cNode.EnsureVisible()
            Else
                cNode.ForeColor = Color.LightGray
            End If

            FindRecursive(cNode, txtSearchText)
        Next
    End Sub


    Public Sub ClearBackColor(nodes As System.Windows.Forms.TreeNodeCollection)
        'Clears the highlighting of all nodes
        For Each n As System.Windows.Forms.TreeNode In nodes
            ClearRecursive(n)
        Next
    End Sub

    Public Sub ClearRecursive(treeNode As System.Windows.Forms.TreeNode)
        Dim cNode
        For Each cNode In treeNode.Nodes
            ' Top-level nodes, such as the blue cabinet root, are not reset. Every descendant
            ' turns black, including the red placeholders from fnCreateTree.
            cNode.BackColor = Color.White
            cNode.ForeColor = Color.Black
            ClearRecursive(cNode)
        Next
    End Sub
End Module
