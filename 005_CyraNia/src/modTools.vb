Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient

''' <summary>
''' Shared helpers for the forms. They build the title-bar string, open forms in the current layout
''' direction and fill lists from SQL queries. They also read single values and counts, open
''' document files with rights taken from permissions, and keep user defaults and form positions in
''' the per-user store that GetSetting and SaveSetting use. The lookup, count, favourites and audit
''' helpers open their own SqlConnection on connStr, which Connect fills from fnConnectionString.
''' subUpdateRegistry copies the employee's row into that store, checking folders, libraries and
''' classifications against the loaded collections and falling back when a value is not valid; the
''' lookup helpers report a failed read as the string "NA".
''' </summary>
Module modTools

    ''' <summary>
    ''' Builds the title string from the edition chosen by VER, the product version, a "(TS)" mark
    ''' when the machine registry value ts is 1, and, for some editions, the user's name and the
    ''' organisation name read from employee 0000.
    ''' </summary>
    Function fnGetCyraNiaVersion() As String
        Dim strOrg As String = fnLookup("OrgName", "employees", "ID='0000'")
        Dim key As Microsoft.Win32.RegistryKey
        ' OpenSubKey returns Nothing when the key is missing, and that case is read as ts = 0, so
        ' no mark is added.
        key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\dorrenex\cyrania14")
        Dim ts As Integer
        If IsNothing(key) Then
            ts = 0
        Else
            ' GetValue falls back to 0 when the key exists but holds no ts value.
            ts = key.GetValue("ts", 0)
        End If
        Dim appVersion As String
        If ts = 1 Then
            appVersion = Application.ProductVersion & " (TS)"
        Else
            appVersion = Application.ProductVersion
        End If
        ' Employee 0000 is shown as Administrator; anyone else is looked up in objUserAccounts, so
        ' the ID must be known there.
        If EmployeeID = "0000" Then
            appVersion = Space(3) & appVersion & Space(3) & "Administrator" & Space(3) & strOrg
        Else
            appVersion = Space(3) & appVersion & Space(3) & objUserAccounts.UserID(EmployeeID).FullName & Space(3) & strOrg
        End If
        ' Editions 0, 1 and 9 replace the whole string with edition name and version, dropping the
        ' user, organisation and TS mark built above. Editions 2 and 3 put the edition name before
        ' it, and 3 also appends the current section's name. Any other VER returns the string
        ' built so far with no edition name.
        Select Case VER
            Case 0
                appVersion = "CyraNia Reader" & Space(3) & Application.ProductVersion
            Case 1
                appVersion = "CyraNia Express" & Space(3) & Application.ProductVersion
            Case 2
                appVersion = "CyraNia Professional" & appVersion
            Case 3
                appVersion = "CyraNia Corporate" & appVersion & " - " & objSectionCollection(SectionID).Name
            Case 9
                appVersion = "CyraNia Express Free" & Space(3) & Application.ProductVersion
        End Select
        Return appVersion
    End Function
    ''' <summary>
    ''' Applies the RTL setting to the form and shows it owned by Parent. If a form with the same
    ''' name is already open, nothing happens, and the open one is not brought forward.
    ''' </summary>
    Sub subStartForm(ByVal F As Form, ByVal Parent As Form, ByVal Dialog As Boolean)
        F.RightToLeftLayout = True
        If RTL Then
            F.RightToLeft = RightToLeft.Yes
        Else
            F.RightToLeft = RightToLeft.No
        End If

        If Not fnIsFormOpen(F.Name) Then
            ' F is detached and then attached again, so Parent ends up as its owner whether or not
            ' it owned F before.
            Parent.RemoveOwnedForm(F) : Parent.AddOwnedForm(F)
            If Dialog Then
                ' ShowDialog blocks until F closes; Show returns at once.
                F.ShowDialog()
            Else
                F.Show()
                F.BringToFront()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Right-aligns the text when RTL is set and hands back the button the user pressed;
    ''' defaultButton is Button1 unless given.
    ''' </summary>
    Function fnMessageBox(ByVal text As String, _
        ByVal caption As String, _
        ByVal buttons As MessageBoxButtons, _
        ByVal icon As MessageBoxIcon, _
        Optional ByVal defaultButton As MessageBoxDefaultButton = _
            MessageBoxDefaultButton.Button1) As DialogResult

        If RTL Then
            Return MessageBox.Show(text, caption, _
                                    buttons, _
                                    icon, _
                                    defaultButton, _
                                    MessageBoxOptions.RightAlign)
        Else
            Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
        End If
    End Function
    Sub subMustBeFromList(ByVal cmb As ComboBox)
    End Sub
    ''' <summary>
    ''' The value of a grid row's column (the first unless another is given). Under Mono the cell of a
    ''' typed new row reads Nothing while the typed value is in the row's table row, so a bound row is
    ''' read from its table row, in the field the column shows.
    ''' </summary>
    Function fnRowValue(ByVal row As DataGridViewRow, Optional ByVal intColumn As Integer = 0) As Object
        ' A row with no bound item is read straight from its cell.
        If row.DataBoundItem Is Nothing Then Return row.Cells(intColumn).Value
        ' The bound item is cast to DataRowView, so this path needs a grid bound to a DataView or
        ' DataTable. The field is found through the column's DataPropertyName, not its index in
        ' the table.
        Return CType(row.DataBoundItem, DataRowView)(row.DataGridView.Columns(intColumn).DataPropertyName)
    End Function
    ''' <summary>
    ''' Stores a collection's item in its table under each of these keys. A key already stored, even
    ''' an earlier key of the same item, throws after the keys added before it are taken out again,
    ''' so a collection that adds the item to its list afterwards keeps its list and table alike.
    ''' </summary>
    Sub subAddKeys(ByVal HT As Collections.Hashtable, ByVal item As Object, ByVal ParamArray keys() As Object)
        ' i is declared outside the loop so the Catch still knows how many keys went in. For
        ' example, if keys(2) fails, i is 2 and keys(0) and keys(1) are removed. An empty key list
        ' adds nothing and throws nothing.
        Dim i As Integer
        Try
            For i = 0 To keys.Length - 1
                HT.Add(keys(i), item)
            Next
        Catch
            For j As Integer = 0 To i - 1
                HT.Remove(keys(j))
            Next
            ' A bare Throw re-raises the original exception, so the caller sees which key failed.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Lets go of the grid's new row before its list is bound again. Mono's grid keeps a new row that
    ''' was entered (typed into, or only clicked) as a row being added (its field new_row_editing) and
    ''' then shows the last row of the next list as its new row; the field is cleared first. While a
    ''' typed row is being added the grid holds no new row of its own (editing_row), and a rebinding
    ''' keeps the grid's last row as if it were one; that row is marked as the new row, so it goes. A
    ''' grid without those fields is left as it is.
    ''' </summary>
    Sub subLetGoNewRow(ByVal dg As DataGridView)
        ' Both fields are private to the grid and are found by reflection. Where GetField returns
        ' Nothing, that step is skipped.
        Dim fi As Reflection.FieldInfo = GetType(DataGridView).GetField("new_row_editing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If fi IsNot Nothing Then fi.SetValue(dg, False)
        fi = GetType(DataGridView).GetField("editing_row", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' This only happens when no row is held and the grid has rows. With 5 rows, Rows(4)
        ' becomes the held row.
        If fi IsNot Nothing AndAlso fi.GetValue(dg) Is Nothing AndAlso dg.Rows.Count > 0 Then fi.SetValue(dg, dg.Rows(dg.Rows.Count - 1))
    End Sub
    ''' <summary>
    ''' Lets go of the row typed into a grid's new row once its edit has ended: under Mono a grid bound
    ''' to a table fails when it moves on from that row, and then takes no further new row. The edit is
    ''' cancelled; once the grid is done, the rows are read again (subGetData, which lets go of the
    ''' grid's new row) and the first row's first shown cell is entered, as when the screen opens.
    ''' </summary>
    Sub subEndNewRow(ByVal dg As DataGridView, ByVal subGetData As MethodInvoker)
        ' The edit is cancelled first, so the typed values are dropped before the grid leaves the
        ' row.
        dg.CancelEdit()
        ' BeginInvoke posts the work to the message queue, so it runs only after the current event
        ' and the grid's own handling of it have returned.
        dg.BeginInvoke(New MethodInvoker(Sub()
                                             subGetData()
                                             ' This needs subGetData to leave at least one row and
                                             ' one visible column; Rows(0) on an empty grid
                                             ' throws.
                                             dg.CurrentCell = dg.Rows(0).Cells(dg.Columns.GetFirstColumn(DataGridViewElementStates.Visible).Index)
                                         End Sub))
    End Sub
    ''' <summary>
    ''' Tests a connection string by opening and closing a connection. On failure the error text is
    ''' shown and False is returned, and the wait cursor is reset on both paths.
    ''' </summary>
    Function fnCheckConnection(ByVal strConnectionString As String) As Boolean
        Dim cnn As New SqlConnection(strConnectionString)
        Try

            Cursor.Current = Cursors.WaitCursor
            cnn.Open()
            cnn.Close()
            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cnn.Close()
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens document ID of library LibCode. After the linked-docs collection is rebuilt, a single
    ''' version opens directly, no version shows message 2, and several versions show the
    ''' linked-docs dialog so one can be picked.
    ''' </summary>
    Sub subOpenDoc(ByVal P As Form, ByVal ID As Integer, ByVal LibCode As String, ByVal DocType As Integer, ByVal strSubject As String)

        Try

            Dim strMsg, strFile, strPath, strFullPath, DOC_NUM As String
            Try
                'Create/Refresh the collection of linked docs
                fnCreateLinkedDocsCollection(LibCode, ID, DocType, strSubject)
                subDocTypeValues(DocType)
                ' The file name is the ID followed by dpEXT, which is read after
                ' subDocTypeValues(DocType) has run for this type.
                DOC_NUM = ID & dpEXT
                strPath = objDocLibCollection(LibCode).FullPath
                ' Dir with a wildcard extension returns the name of the first matching file in the
                ' library folder, or an empty string when none matches.
                strFile = Dir(strPath & "\" & DOC_NUM & ".*")
                If objDocVersionsCollection.Count = 1 Then
                    ' With one version, the file name Dir found is the key into
                    ' objDocVersionsCollection.
                    strFullPath = objDocVersionsCollection(strFile).FullPath
                    subOpenFile(strFullPath, DocType)
                ElseIf objDocVersionsCollection.Count = 0 Then
                    strMsg = fnGetMsg(2) : fnMessageBox(strMsg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
                Else
                    subStartForm(frLinkedDocs, P, True)
                End If
            Catch ex As System.ComponentModel.Win32Exception
                MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
            End Try
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Runs cmdString and adds each row's SearchField value to the list view, in the order read.
    ''' Clear also removes the view's columns, and an empty result leaves the view empty.
    ''' </summary>
    Sub subPopulateListView(ByVal lst As ListView, ByVal cmdString As String, ByVal strConnectionString As String, ByVal SearchField As String)
        Dim myCommand As SqlCommand
        Dim cnn As New SqlConnection(strConnectionString)
        Dim reader As SqlDataReader
        Dim D As New List(Of String)
        lst.SuspendLayout()
        Try
            lst.Clear()
            myCommand = New SqlCommand(cmdString, cnn)
            cnn.Open()
            ' CloseConnection makes closing the reader close cnn too; the Close below closes cnn
            ' directly.
            reader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                ' ToString turns a DBNull into an empty string, so a null field becomes an empty
                ' entry.
                D.Add(reader.Item(SearchField).ToString)
            End While
            cnn.Close()
            If D.Count = 0 Then Exit Sub
            lst.BeginUpdate()
            lst.Text = D(0)
            lst.Items.Clear()
            For Each Field As String In D
                lst.Items.Add(Field)
            Next
            lst.EndUpdate()
            lst.ResumeLayout()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Same as subPopulateListView for a ListBox: each row's SearchField value is added in order,
    ''' and empty values are kept.
    ''' </summary>
    Sub subPopulateListBox(ByVal lst As ListBox, ByVal cmdString As String, ByVal strConnectionString As String, ByVal SearchField As String)
        Dim myCommand As SqlCommand
        Dim cnn As New SqlConnection(strConnectionString)
        Dim reader As SqlDataReader
        Dim D As New List(Of String)
        Try
            lst.Items.Clear()
            myCommand = New SqlCommand(cmdString, cnn)
            cnn.Open()
            reader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                D.Add(reader.Item(SearchField).ToString)
            End While
            cnn.Close()
            ' With no rows, the box stays empty from the Clear above.
            If D.Count = 0 Then Exit Sub
            lst.Text = D(0)
            lst.Items.Clear()
            lst.BeginUpdate()
            For Each Field As String In D
                lst.Items.Add(Field)
            Next
            lst.EndUpdate()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Items are cleared only after the query has been read, so on an error the old items stay and
    ''' the message is shown.
    ''' </summary>
    Sub subPopulateCombo(ByVal cmb As ComboBox, ByVal cmdString As String, ByVal strConnectionString As String, ByVal SearchField As String)
        Dim myCommand As SqlCommand
        Dim cnn As New SqlConnection(strConnectionString)
        Dim reader As SqlDataReader
        Dim D As New List(Of String)
        Try
            cmb.SuspendLayout()
            myCommand = New SqlCommand(cmdString, cnn)
            cnn.Open()
            reader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                D.Add(reader.Item(SearchField).ToString)
            End While
            cnn.Close()
            cmb.Items.Clear()
            cmb.BeginUpdate()
            For Each Field As String In D
                ' Empty values, including nulls turned into "" by ToString, are left out of the
                ' combo.
                If Not Field = "" Then
                    cmb.Items.Add(Field)
                End If

            Next
            cmb.EndUpdate()
            cmb.ResumeLayout()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Compares lower-cased names with each open form, so "frmain" matches "frMain"; it returns at
    ''' the first match.
    ''' </summary>
    Function fnIsFormOpen(ByVal strFormName As String) As Boolean

        For Each objform As Form In Application.OpenForms
            If objform.Name.ToLower = strFormName.ToLower Then
                Return True
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Pulls the form's bounds back inside the working area before storing them, keeping a 51-pixel
    ''' top margin and 50 at the sides. For example, with WorkingArea_H 1000, top 900 and height
    ''' 300, the bottom is 1200, so top becomes 1000 - 300 - 50 = 650.
    ''' </summary>
    Sub subSavePosition(ByVal F As Form)
        Dim w, h, t, l As Integer
        Try

            With F
                t = .Top
                l = .Left
                w = .Width
                h = .Height
                If t < 51 Then
                    t = 51
                ElseIf t + h > WorkingArea_H Then
                    t = WorkingArea_H - h - 50
                End If
                If l < 0 Then
                    l = 50
                ElseIf l + w > WorkingArea_W Then
                    l = WorkingArea_W - w - 50
                End If
                ' Forms too large for the area are shrunk: the width to 10 less than the area with
                ' left at 10, the height to 51 less with top at 51. These values win over the
                ' moves above.
                If w > WorkingArea_W - 10 Then
                    w = WorkingArea_W - 10
                    l = 10
                End If
                If h > WorkingArea_H - 51 Then
                    h = WorkingArea_H - 51
                    t = 51
                End If
                ' The right-edge rule can give a negative left. With area width 1000, width 980
                ' (not above 990) and left 100, left becomes 1000 - 980 - 50 = -30 and then 0.
                If l < 0 Then
                    l = 0
                End If
                ' Values are keyed by the form's Name, so forms sharing a name share a position.
                ' Size is stored, but subGetPosition reads only top and left.
                SaveSetting("cyrania14", "FormPosition", .Name & "_T", t)
                SaveSetting("cyrania14", "FormPosition", .Name & "_L", l)
                SaveSetting("cyrania14", "FormPosition", .Name & "_H", h)
                SaveSetting("cyrania14", "FormPosition", .Name & "_W", w)
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Restores top and left only when both are above 0. With nothing saved, the default 0 leaves
    ''' the form where it is, and so does a saved left of 0, which subSavePosition can write.
    ''' </summary>
    Sub subGetPosition(ByVal F As Form)
        Dim intT, intL As Integer
        intT = GetSetting("cyrania14", "FormPosition", F.Name & "_T", 0)
        intL = GetSetting("cyrania14", "FormPosition", F.Name & "_L", 0)
        If intT > 0 And intL > 0 Then
            F.Top = intT
            F.Left = intL
        End If
    End Sub
    ''' <summary>
    ''' Returns the trimmed SearchField of the last row read on connStr, or "NA" when the query
    ''' returns no rows. On an error the Catch falls through, so the function returns Nothing.
    ''' </summary>
    Function fnFind(ByVal cmdString As String, ByVal SearchField As String) As String
        Dim myCommand1 As SqlCommand
        Dim cnn As New SqlConnection(connStr)
        Try
            Dim strResult As String = "NA"
            Dim reader As SqlDataReader
            myCommand1 = New SqlCommand(cmdString, cnn)
            cnn.Open()
            reader = myCommand1.ExecuteReader(CommandBehavior.CloseConnection)
            While reader.Read
                strResult = reader(SearchField).ToString
            End While
            cnn.Close()
            Return Trim(strResult)
        Catch ex As Exception
        Finally
        End Try
    End Function
    Function fnDirectoryExist(ByVal FullPath As String) As Boolean
        Return Directory.Exists(FullPath)
    End Function


    ''' <summary>
    ''' Returns the first column of the first row of a SELECT built by joining the parts. Criteria
    ''' must therefore be complete SQL text with its own quoting, such as "ID='0000'".
    ''' </summary>
    Function fnLookup(ByVal LookFor As String, ByVal Domain As String, ByVal Criteria As String) As String
        Dim cmdString As String
        Dim myCommand As SqlCommand
        Dim cnn As New SqlConnection(connStr)
        Dim str As String
        Try
            cmdString = "SELECT " & LookFor & " FROM " & Domain & " WHERE " & Criteria
            myCommand = New SqlCommand(cmdString, cnn)
            cnn.Open()
            ' ExecuteScalar gives Nothing when no row matches, and that is returned. A DBNull
            ' value can't be converted to String, so it lands in the Catch and gives "NA", as does
            ' any other error.
            str = myCommand.ExecuteScalar
            cnn.Close()
            Return str
        Catch ex As Exception
            cnn.Close()
            Return "NA"
        End Try
    End Function

    Private Function fnLookupWhere(ByVal LookFor As String, ByVal Domain As String, ByVal KeyField As String, ByVal KeyValue As String) As String
        Dim myCommand As SqlCommand
        Dim cnn As New SqlConnection(connStr)
        Dim str As String
        Try
            myCommand = New SqlCommand("SELECT " & LookFor & " FROM " & Domain & " WHERE " & KeyField & "=@KeyValue", cnn)
            myCommand.Parameters.AddWithValue("@KeyValue", If(KeyValue, String.Empty))
            cnn.Open()
            str = myCommand.ExecuteScalar
            cnn.Close()
            Return str
        Catch ex As Exception
            cnn.Close()
            Return "NA"
        End Try
    End Function

    ''' <summary>
    ''' Counts rows whose field matches the LIKE pattern Criteria, so the caller supplies any
    ''' wildcards, for example "ab%". On an error it shows the message and the string "0" is
    ''' converted to the Integer 0.
    ''' </summary>
    Function fnCountRecords(ByVal strTableName As String, ByVal strFieldName As String, ByVal Criteria As String) As Integer
        Dim myCommand As SqlCommand
        Dim cnn As New SqlConnection(connStr)
        Dim R As Integer
        Try
            Dim strCmd As String = "SELECT COUNT(*) FROM (SELECT " & strFieldName & " FROM " & strTableName & " WHERE " & strFieldName & " LIKE @Criteria) AS tb1"
            cnn.Open()
            myCommand = New SqlCommand(strCmd, cnn)
            myCommand.Parameters.AddWithValue("@Criteria", If(Criteria, String.Empty))
            R = myCommand.ExecuteScalar
            cnn.Close()
            Return R
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return "0"
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Counts rows matching a raw WHERE text built into the query; on an error it shows the message
    ''' and returns 0.
    ''' </summary>
    Function fnCountRecords_2(ByVal strTableName As String, ByVal Criteria As String) As Integer
        Dim myCommand As SqlCommand
        Dim cnn As New SqlConnection(connStr)
        Dim R As Integer
        Try
            Dim strCmd As String = "SELECT COUNT(*) FROM (SELECT * FROM " & strTableName & " WHERE " & Criteria & ") AS tb1"
            cnn.Open()
            myCommand = New SqlCommand(strCmd, cnn)
            R = myCommand.ExecuteScalar
            cnn.Close()
            Return R
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return "0"
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Sets the file's read-only attribute from the user's rights and opens it with the shell, then
    ''' adds it to the favourites and writes a trace entry. Any error shows its message and ends the
    ''' sub.
    ''' </summary>
    Sub subOpenFile(ByVal strFullPath As String, ByVal DocType As Integer)
        Dim strMsg, Access, VerSubject, LastVerSub As String
        Try


            Dim FolderID, LastIndex As Integer
            'Security Checking
            Access = ""
            ' Dir returns an empty string when the file does not exist.
            If Dir(strFullPath) = "" Then
                strMsg = fnGetMsg(3)
                MessageBox.Show(strMsg & vbNewLine & strFullPath, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub

            ElseIf intSecurityLevel = 1 Then
                ' Security level 1 always opens read-only, and Access stays empty in the trace
                ' text.
                SetAttr(strFullPath, vbReadOnly)
            Else
                ' Val reads the leading digits of the file name without its extension, so "125"
                ' gives 125 and a name with no leading digits gives 0.
                FolderID = Val(System.IO.Path.GetFileNameWithoutExtension(strFullPath))
                ' The file is made read-only when fnDocPermission returns 1 or the folder status
                ' is 0. Otherwise its attribute is set back to normal so the file can be saved.
                If fnDocPermission(strFullPath, DocType) = 1 Or fnGetFolderStatus(FolderID, DocType) = 0 Then
                    SetAttr(strFullPath, vbReadOnly)
                    Access = "R"
                Else
                    SetAttr(strFullPath, vbNormal)
                    Access = "RW"
                End If
            End If
            Process.Start(strFullPath)
            'Add to favorites
            subAddDocToFavorites(System.IO.Path.GetFileName(strFullPath))
            ' The subjects of version 0 and of the opened version go into the trace. The opened
            ' version is found by file name, so objDocVersionsCollection must already hold it, as
            ' it does after subOpenDoc's rebuild.
            VerSubject = objDocVersionsCollection.verID(0).Subject
            LastIndex = objDocVersionsCollection(System.IO.Path.GetFileName(strFullPath)).VerID
            LastVerSub = objDocVersionsCollection.verID(LastIndex).Subject
            ' The trace text reads, for example, "Open ver: 2 - RW".
            strMsg = "Open ver: " & LastIndex & " - " & Access
            subAddTrace(CInt(Val(System.IO.Path.GetFileName(strFullPath))), OPEN_DOC, strFullPath, DocType, VerSubject, LastVerSub, "", strMsg)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Records the file for UserName through a stored procedure, trims the history to FavNo
    ''' entries, and refreshes the favourites view when that form is open.
    ''' </summary>
    Sub subAddDocToFavorites(ByVal FileName As String)
        Dim myCommand1 As SqlCommand
        Dim cnn As New SqlConnection(connStr)

        'Add to Favorites Collection
        myCommand1 = New SqlCommand()
        myCommand1.CommandType = CommandType.StoredProcedure
        myCommand1.CommandText = "spAddDocToFavorites14"
        myCommand1.Parameters.AddWithValue("@FileName", FileName)
        myCommand1.Parameters.AddWithValue("@UserName", UserName)
        myCommand1.Connection = cnn
        ' On Error Resume Next holds for the rest of the sub. A failed open or call is skipped,
        ' and the trim and refresh still run.
        On Error Resume Next : cnn.Open() : myCommand1.ExecuteNonQuery() : cnn.Close()
        'Delete older history
        fnCountHistoryDocs(FavNo)
        'Once a doc is added to history it will appear in History
        If fnIsFormOpen("frFavoriteDocs") Then subCreateFavoriteDocsView()

    End Sub

    ''' <summary>
    ''' Reloads the favourites and counts entries whose Lock is not "L". When the count is above N,
    ''' it deletes the oldest unlocked rows of UserName by DateStamp and reloads the collection.
    ''' </summary>
    Private Function fnCountHistoryDocs(ByVal N As Integer) As Integer
        Dim myCommand As SqlCommand
        Dim cnn As New SqlConnection(connStr)
        Dim strCmd As String
        Dim object1 As FavoriteDoc

        fnCreateFavoriteDocsCollection("") 'Create the history collection
        'Then count the number of history items not locked
        Dim R As Integer
        ' cnt starts at 1, so it is one more than the unlocked count. With N = 10 and 10 unlocked
        ' entries, cnt is 11 and TOP (1) removes the oldest.
        Dim cnt As Integer = 1
        For Each object1 In objFavoriteDocsCollection
            If object1.Lock <> "L" Then
                cnt = cnt + 1
            End If
        Next

        'Get the number of items to be deleted
        If cnt > N Then
            ' In SQL a row counts as unlocked when LOCK is empty or null; the count above counts
            ' anything but "L".
            strCmd = "DELETE FROM tbFavoriteDocs WHERE DateStamp IN (SELECT TOP (" & cnt - N & ") DateStamp " _
            & "FROM tbFavoriteDocs WHERE (LOCK='' OR LOCK IS NULL) AND UserName=@UserName" _
            & " ORDER BY DateStamp" _
            & ")"
            myCommand = New SqlCommand(strCmd, cnn)
            myCommand.Parameters.AddWithValue("@UserName", If(UserName, String.Empty))
            cnn.Open()
            cnt = myCommand.ExecuteScalar
            cnn.Close()
            'Refresh the collection
            fnCreateFavoriteDocsCollection("")
        End If
        Return R
    End Function
    ''' <summary>
    ''' Copies the signed-in user's identity and the employee's settings into the Defaults section
    ''' of the settings store. Unreadable or invalid values are replaced by a fallback: the first
    ''' cabinet, a period of 12, a page size of 50, a listed classification, library Lib1, or an
    ''' active folder of the section.
    ''' </summary>
    Sub subUpdateRegistry()
        SaveSetting("cyrania14", "Defaults", "EmployeeID", EmployeeID)
        SaveSetting("cyrania14", "OutlookConnector", "EmployeeID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "Section", SectionID)
        SaveSetting("cyrania14", "Defaults", "UserName", UserName)
        SaveSetting("cyrania14", "Defaults", "Security", intSecurityLevel)

        Dim Cabinet, UpdateString As String
        Cabinet = fnLookupWhere("Cabinet", "employees", "ID", EmployeeID)
        ' Only "NA", a failed read, triggers the fallback, which is the first non-empty
        ' FileCategoryID.
        If Cabinet = "NA" Then
            Cabinet = fnLookup("FileCategoryID", "FilesCategory", "FileCategoryID<>''")
        End If
        SaveSetting("cyrania14", "Defaults", "Cabinet", Cabinet)
        UpdateString = fnLookupWhere("Period", "employees", "ID", EmployeeID)
        If UpdateString = "NA" Then
            UpdateString = "12"
        End If
        SaveSetting("cyrania14", "Defaults", "Period", UpdateString)
        UpdateString = fnLookupWhere("PageSize", "employees", "ID", EmployeeID)
        If UpdateString = "NA" Then
            UpdateString = "50"
        End If
        SaveSetting("cyrania14", "Defaults", "PageSize", UpdateString)

        UpdateString = fnCheckClassificationValidity("classificationIn", "classification", "classification")
        SaveSetting("cyrania14", "Defaults", "ClassificationIn", UpdateString)

        UpdateString = fnCheckClassificationValidity("ClassificationInt", "classification", "classification")
        SaveSetting("cyrania14", "Defaults", "ClassificationInt", UpdateString)

        UpdateString = fnCheckClassificationValidity("ClassificationOut", "classification", "classification")
        SaveSetting("cyrania14", "Defaults", "ClassificationOut", UpdateString)

        UpdateString = fnCheckDocLibValidity("DocLibIn")
        SaveSetting("cyrania14", "Defaults", "DocLibIn", UpdateString)

        UpdateString = fnCheckDocLibValidity("DocLibInt")
        SaveSetting("cyrania14", "Defaults", "DocLibInt", UpdateString)

        UpdateString = fnCheckDocLibValidity("DocLibOut")
        SaveSetting("cyrania14", "Defaults", "DocLibOut", UpdateString)

        ' These values are saved exactly as read, with no fallback, so a failed read stores "NA".
        UpdateString = fnLookupWhere("AutoRefOut", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "AutoRefOut", UpdateString)

        UpdateString = fnLookupWhere("AutoRefInt", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "AutoRefInt", UpdateString)

        UpdateString = fnLookupWhere("ExcelWarning", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "ExcelWarning", UpdateString)

        UpdateString = fnLookupWhere("AutoCardshow", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "AutoCardshow", UpdateString)

        UpdateString = fnCheckFolderValidity("FolderIn")
        SaveSetting("cyrania14", "Defaults", "FolderIn", UpdateString)

        UpdateString = fnCheckFolderValidity("FolderInt")
        SaveSetting("cyrania14", "Defaults", "FolderInt", UpdateString)

        UpdateString = fnCheckFolderValidity("FolderOut")
        SaveSetting("cyrania14", "Defaults", "FolderOut", UpdateString)

        UpdateString = fnLookupWhere("TemplateInt", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "TemplateInt", UpdateString)

        UpdateString = fnLookupWhere("TemplateOut", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "TemplateOut", UpdateString)

        UpdateString = fnLookupWhere("FileTypeIn", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "FileTypeIn", UpdateString)

        UpdateString = fnLookupWhere("FileTypeInt", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "FileTypeInt", UpdateString)

        UpdateString = fnLookupWhere("FileTypeOut", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "FileTypeOut", UpdateString)

        UpdateString = fnLookupWhere("SuffixOut", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "SuffixOut", UpdateString)

        UpdateString = fnLookupWhere("SuffixInt", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "SuffixInt", UpdateString)

        UpdateString = fnLookupWhere("OutlookContacts", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "OutlookContacts", UpdateString)

        UpdateString = fnLookupWhere("Locale", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "Locale", UpdateString)

        UpdateString = fnLookupWhere("RowAutoSize", "employees", "ID", EmployeeID)
        SaveSetting("cyrania14", "Defaults", "RowAutoSize", UpdateString)

    End Sub

    ''' <summary>
    ''' Keeps the employee's folder setting when it names a folder found in both objFolderCollection
    ''' and objSharedFoldersCollection with a non-zero section. Otherwise it returns an active
    ''' folder of the current section, or "0" when there is none.
    ''' </summary>
    Private Function fnCheckFolderValidity(ByVal DocType As String) As String
        Dim UpdateString, FolderName As String
        Dim SSID As Integer
        ' With On Error Resume Next, a failed CInt or a missing collection item leaves FolderName
        ' as Nothing or SSID as 0, and the test below treats either as invalid.
        On Error Resume Next
        UpdateString = fnLookupWhere(DocType, "employees", "ID", EmployeeID)
        Dim object1 As Folders = objFolderCollection(CInt(UpdateString))
        FolderName = object1.FolderName
        Dim object2 As SharedFolders = objSharedFoldersCollection(CInt(UpdateString))
        SSID = object2.SectionID
        If UpdateString = "NA" Or IsNothing(UpdateString) Or IsNothing(FolderName) Or SSID = 0 Then
            'Folder is missing or invalid, so take any active one of the same section
            ' (none yet: 0, the folder the cards read when the setting is missing)
            UpdateString = If(fnLookup("FileID", "[files]", "SectionID=" & SectionID & " AND Active=-1"), "0")
            Return UpdateString
        Else
            Return UpdateString
        End If
    End Function
    ''' <summary>
    ''' Keeps the employee's library code only when its FullPath names a folder that exists;
    ''' otherwise it returns "Lib1".
    ''' </summary>
    Private Function fnCheckDocLibValidity(ByVal DocType As String) As String
        Dim UpdateString, FullPath As String
        Dim result As Boolean
        UpdateString = fnLookupWhere(DocType, "employees", "ID", EmployeeID)
        FullPath = objDocLibCollection(UpdateString).FullPath
        result = fnDirectoryExist(FullPath)
        If IsNothing(FullPath) Or result = False Then UpdateString = "Lib1"
        Return UpdateString
    End Function
    ''' <summary>
    ''' Returns the employee's stored classification when the table holds it. When it is empty,
    ''' unread or not found, it returns the first non-empty value in the table.
    ''' </summary>
    Private Function fnCheckClassificationValidity(ByVal RegName As String, ByVal TableName As String, ByVal SearchValue As String) As String
        Dim UpdateString As String
        Dim Value As String
        UpdateString = fnLookupWhere(RegName, "employees", "ID", EmployeeID)
        Select Case UpdateString
            Case "NA", ""
                Return fnLookup(SearchValue, TableName, SearchValue & " <>''")
            Case Else
                ' The value is looked up in its own column, so a match returns the same value and
                ' no match returns Nothing.
                Value = fnLookupWhere(SearchValue, TableName, SearchValue, UpdateString)
                If IsNothing(Value) Then
                    Return fnLookup(SearchValue, TableName, SearchValue & " <>''")
                Else
                    Return Value
                End If
        End Select
    End Function


    ''' <summary>
    ''' Makes text usable as a file name. Dots, slashes, wildcards, pipes, angle brackets and line
    ''' breaks become spaces; colons and apostrophes are removed; double quotes become dashes. Runs
    ''' of spaces are shortened and the result is trimmed, and an empty or Nothing input returns "".
    ''' </summary>
    Function fnCheckNewName(ByVal txt As String) As String

        '" / : ? * < > | 
        'Replace .
        If Not txt = "" Then
            txt = Replace(txt, ".", " ", , , CompareMethod.Text)
            txt = Replace(txt, ":", "", , , CompareMethod.Text)
            txt = Replace(txt, "'", "", , , CompareMethod.Text)
            txt = Replace(txt, "\", " ", , , CompareMethod.Text)
            txt = Replace(txt, "/", " ", , , CompareMethod.Text)
            txt = Replace(txt, "*", " ", , , CompareMethod.Text)
            txt = Replace(txt, ">", " ", , , CompareMethod.Text)
            txt = Replace(txt, "<", " ", , , CompareMethod.Text)
            txt = Replace(txt, "|", " ", , , CompareMethod.Text)
            txt = Replace(txt, Chr(34), "-", , , CompareMethod.Text)
            txt = Replace(txt, "?", " ", , , CompareMethod.Text)
            txt = Replace(txt, vbCr, " ", , , CompareMethod.Text)
            txt = Replace(txt, vbLf, " ", , , CompareMethod.Text)
            ' Each Replace is a single pass, run for four, then three, then two spaces; nine
            ' spaces become 3 and then 1.
            txt = Replace(txt, Space(4), Space(1), , , CompareMethod.Text)
            txt = Replace(txt, Space(3), Space(1), , , CompareMethod.Text)
            txt = Replace(txt, Space(2), Space(1), , , CompareMethod.Text)

        End If
        Return Trim(txt)
    End Function
    ''' <summary>
    ''' Replaces each character that Path.GetInvalidFileNameChars lists with a space, so "a/b"
    ''' becomes "a b". The list depends on the platform the code runs on.
    ''' </summary>
    Function fnRemoveInvalid(ByVal txt As String) As String
        Dim value As Integer
        Dim invalidchars() As Char = Path.GetInvalidFileNameChars
        Dim result As Integer = invalidchars.Count
        For value = 0 To result - 1
            txt = Replace(txt, invalidchars(value), " ", , , CompareMethod.Binary)
        Next
        Return txt
    End Function
    ''' <summary>
    ''' Removes apostrophes; an empty or Nothing string gives String.Empty.
    ''' </summary>
    Function fnRemoveApastrophe(ByVal txt As String) As String
        If Len(txt) > 0 Then txt = Replace(txt, "'", "", , , CompareMethod.Binary) Else Return String.Empty
        Return txt
    End Function
    ''' <summary>
    ''' Reads the connection settings again, so a form works on the database they name now.
    ''' </summary>
    Sub Connect()
        ' connStr is then used by fnLookup, fnFind, the count helpers and the favourites and audit
        ' code.
        connStr = fnConnectionString("SQL")
    End Sub
    ''' <summary>
    ''' Adds a file to a zip archive (created when missing) under its subject and extension, or under
    ''' its own name when the archive already holds that subject. Returns True when it was added.
    ''' </summary>
    Function fnZipFile(ByVal strSourceFullPath As String, ByVal strZipFullPath As String, ByVal strSubject As String) As Boolean
        Try
            ' The entry name is the subject stripped of invalid characters plus the source's
            ' extension, so subject "Q1 / plan" with "x.pdf" gives "Q1   plan.pdf".
            Dim strEntry As String = fnRemoveInvalid(strSubject) & Path.GetExtension(strSourceFullPath)
            ' Update mode opens an existing archive or creates a new one.
            Using archive As System.IO.Compression.ZipArchive = System.IO.Compression.ZipFile.Open(strZipFullPath, System.IO.Compression.ZipArchiveMode.Update)
                ' A blank subject, or a name the archive already holds, falls back to the source
                ' file's own name.
                If Trim(strSubject) = "" OrElse archive.GetEntry(strEntry) IsNot Nothing Then strEntry = Path.GetFileName(strSourceFullPath)
                System.IO.Compression.ZipFileExtensions.CreateEntryFromFile(archive, strSourceFullPath, strEntry)
            End Using
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds a SQL Server connection string from the stored server and database name. Integrated
    ''' security is used when SqlAuthentication is 0, which is the default; otherwise the stored UID
    ''' and PWD are used. Any type other than "SQL" returns Nothing.
    ''' </summary>
    Function fnConnectionString(ByVal strType As String) As String

        Dim strDbase, strPath, strServer, strUID, strPWD, strAuthentication As String
        strDbase = GetSetting("cyrania14", "Locations", "DbaseName", "")
        strServer = GetSetting("cyrania14", "Locations", "SQLServer", "")
        strUID = GetSetting("cyrania14", "Titlebar", "UID", "")
        strPWD = GetSetting("cyrania14", "Titlebar", "PWD", "")
        strAuthentication = GetSetting("cyrania14", "Titlebar", "SqlAuthentication", 0)
        strPath = GetSetting("cyrania14", "Locations", "DbasePath", "C:\")

        Dim CnStr As String
        Select Case strType
            Case "SQL"
                If strAuthentication = 0 Then  ' Integrated Security
                    CnStr = "Server = " & strServer & "; Database = " & strDbase & "; Integrated Security = True; Connect Timeout=60"
                Else
                    CnStr = "Server =" & strServer & "; Database=" & strDbase & "; UID=" & strUID & "; PWD=" & strPWD & ";"
                End If
            Case "OLEDB"
        End Select
        fnConnectionString = CnStr

    End Function
    ''' <summary>
    ''' Searches a list box for searchString. Type 1 selects the first item that starts with it.
    ''' Type 2 selects the next item containing it, from intSearchIndex on, so repeated calls step
    ''' through the matches. Type 3 selects every item containing it. Types 2 and 3 ignore case and
    ''' match the item text, or for MyList entries the Name of the collection item.
    ''' </summary>
    Sub subSearchListbox(ByVal searchString As String, ByVal lb As ListBox, ByVal Type As Integer, ByVal bolMylist As Boolean, ByVal CollectionObject As Object)
        Dim SS As String
        If searchString = String.Empty Then
            Exit Sub
        End If
        Dim N As Integer = lb.Items.Count - 1
        Dim i, j As Integer
        Select Case Type
            Case 1
                ' FindString matches the start of the item text, ignoring case.
                Dim idx As Integer = lb.FindString(searchString)
                If idx <> ListBox.NoMatches Then
                    lb.SelectedItems.Clear() : lb.SetSelected(idx, True)
                End If
            Case 2
                Dim object1 As MyList
                ' Take matches at 2 and 5, starting from 0. The first call selects 2 and sets the
                ' index to 3; the second skips 3 and 4, which reset it to 0, and selects 5,
                ' setting it to 6. The third finds nothing, leaving 0, so the fourth selects 2
                ' again.
                For i = intSearchIndex To N
                    If bolMylist Then
                        object1 = CType(lb.Items.Item(i), MyList)
                        SS = CollectionObject.ID(object1.ItemData).Name
                    Else
                        SS = lb.Items.Item(i)
                    End If
                    ' InStr returns the match position, and any non-zero position counts as True.
                    If InStr(SS.ToLower, searchString.ToLower) Then
                        lb.SetSelected(i, True) : intSearchIndex = i + 1 : Exit For
                    Else
                        intSearchIndex = 0
                    End If
                Next
            Case 3
                Dim object1 As MyList
                ' Type 3 always scans from the top and selects each match without clearing earlier
                ' selections.
                intSearchIndex = 0
                For j = intSearchIndex To N
                    If bolMylist Then
                        object1 = CType(lb.Items.Item(j), MyList)
                        SS = CollectionObject.ID(object1.ItemData).Name
                    Else
                        SS = lb.Items.Item(j)
                    End If
                    If InStr(SS.ToLower, searchString.ToLower) Then
                        lb.SetSelected(j, True)
                    End If
                Next
        End Select
    End Sub
    ''' <summary>
    ''' When ActivateAudit of employee 0000 is true, deletes trace-log rows older than AuditPeriod
    ''' months; a period of 6 gives DATEADD(m,-6,GETDATE()).
    ''' </summary>
    Sub subTrancateAuditLog()
        ' A failed lookup, open or delete is skipped by Resume Next.
        On Error Resume Next
        Dim object1 As SqlCommand
        Dim object2 As SqlConnection
        Dim strSQL As String
        ' Text such as "True" or "-1" converts to True. Text that can't convert, such as "NA",
        ' raises an error that Resume Next skips, leaving Result False.
        Dim Result As Boolean = fnLookup("ActivateAudit", "employees", "ID=0000")
        If Result Then

            ' The period is negated so that DATEADD counts back from now.
            Dim value As Integer = fnLookup("AuditPeriod", "employees", "ID=0000") * -1
            ' A period that can't be read would leave 0 months, and the whole log would go.
            If Err.Number <> 0 Then Exit Sub
            'Start deleting old docs
            object2 = New SqlConnection(connStr)
            strSQL = "DELETE FROM  tbTraceLog where varDate < DATEADD(m," & value.ToString & ",GETDATE())"
            object1 = New SqlCommand(strSQL, object2)
            object2.Open()
            object1.ExecuteNonQuery()
            object2.Close()
        End If
    End Sub
    ''' <summary>
    ''' Scales a byte count to GB, MB, KB or Bytes and formats it. For example, 1,500,000,000 gives
    ''' about 1.46 GB, and 2500 gives about 2.44, which the "." format rounds to 2. Str puts a
    ''' leading space before positive numbers, so the result reads " 2 KB".
    ''' </summary>
    Public Function fnConvertBytes(ByVal intByte As Single) As String
        If intByte > 1000000000 Then
            intByte = Format(intByte * 0.97656 * 0.000000001, ".##")
            Return Str(intByte) & " GB"
        ElseIf intByte > 1000000 Then
            intByte = Format(intByte * 0.97656 * 0.000001, ".##")
            Return Str(intByte) & " MB"
        ElseIf intByte > 1000 Then
            intByte = Format(intByte * 0.97656 * 0.001, ".")
            Return Str(intByte) & " KB"
        Else
            Return Str(intByte) & " Bytes"
        End If
    End Function


End Module
