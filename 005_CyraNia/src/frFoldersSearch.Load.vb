Imports System.Xml.XPath
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Globalization

Partial Public Class frFoldersSearch
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Restores the window from the position saved under this form's name. Top and left default to
    ''' 100 and width and height to 0, so on first use the form opens at 800 by 600; a saved width
    ''' of 650 also becomes 800.
    ''' </summary>
    Private Sub subSetSize()
        'V.13
        Dim intTop As Integer = GetSetting("cyrania14", "FormPosition", Name & "_T", 100)
        Dim intLeft, intHeight As Integer
        intLeft = GetSetting("cyrania14", "FormPosition", Name + "_L", 100)
        intHeight = GetSetting("cyrania14", "FormPosition", Name + "_H", 0)
        Dim intWidth As Integer = GetSetting("cyrania14", "FormPosition", Name + "_W", 0)
        'set the min form size
        MinimumSize = New Size(800, 600)
        Top = intTop
        Left = intLeft
        ' Mono does not hold a form to its MinimumSize, and no saved size (the first time) is 0.
        Width = Math.Max(intWidth, MinimumSize.Width)
        Height = Math.Max(intHeight, MinimumSize.Height)
    End Sub

    ''' <summary>
    ''' Builds the form before it is shown. It sets the captions, picks the document type button,
    ''' docks the controls and fills the cabinet list. It then selects the last folder when asked,
    ''' and closes any open card forms.
    ''' </summary>
    Private Sub frFoldersSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        subGetLocaleLabel(Me)
        subGetLocalePanelLabel(Panel1)
        subGetLocalePanelLabel(Panel2)
        subGetLocalePanelLabel(Panel3)
        subGetLocalePanelLabel(Panel5)
        '28/11/2010 ---'
        lblCabinets.Text = arCaptions(130)
        rbWhole.Text = arCaptions(185)
        rbPart.Text = arCaptions(186)
        rbSimilar.Text = arCaptions(187)
        chkLocks.Text = arCaptions(47)
        rbAll.Text = arCaptions(188)
        rbIn.Text = arCaptions(1)
        rbOut.Text = arCaptions(2)
        rbInternal.Text = arCaptions(3)
        rbIn.BackColor = Color.LightGreen
        rbOut.BackColor = Color.LightYellow
        rbInternal.BackColor = Color.LightPink

        '-------------'
        Me.Visible = False
        Me.SuspendLayout()
        ' Only when LastDocTypeFlag is -1 does the saved DocType choose the button: 1, 2 or 4
        ' picks incoming, outgoing or internal. Any other value, including the default 0, falls to
        ' All, as it does when the flag is not -1.
        If LastDocTypeFlag = -1 Then
            Select Case CInt(GetSetting("cyrania14", "defaults", "DocType", 0))
                Case 1
                    rbIn.Checked = True
                    rbIn.ForeColor = dpColorRed
                Case 2
                    rbOut.Checked = True
                    rbOut.ForeColor = dpColorRed
                Case 4
                    rbInternal.Checked = True
                    rbInternal.ForeColor = dpColorRed
                Case Else
                    rbAll.Checked = True
                    rbAll.ForeColor = dpColorRed
            End Select
        Else
            rbAll.Checked = True
            rbAll.ForeColor = dpColorRed
        End If
        ' The grid is read-only to the user; cells change only through code.
        dgView.EditMode = DataGridViewEditMode.EditProgrammatically
        dgView.Dock = DockStyle.Fill
        SplitContainer.Dock = DockStyle.Fill
        TableLayoutCabinets.Dock = DockStyle.Fill
        TableLayoutFolders.Dock = DockStyle.Fill
        TableLayoutPanelMain.Dock = DockStyle.Fill
        tvFolders.Dock = DockStyle.Fill
        cmbCabinets.Dock = DockStyle.Fill
        'V.13
        'make the forms position and size as the setting
        subSetSize()

        '---------------------------------------------
        tvFolders.ImageList = ImageList16
        tvFolders.StateImageList = ImageList16
        tvFolders.ShowRootLines = False
        ' The separator makes FullPath read "Cabinet / Folder / Sub". This is the form the stored
        ' procedure receives in @strFile, and the form that ShowSubfolders extends with " / %".
        tvFolders.PathSeparator = " / "
        lblFolderFullPath.Text = ""
        btClose.Focus()
        Dim objToolTip As New ToolTip()
        objToolTip.SetToolTip(btClearSearch, arCaptions(340))
        objToolTip.SetToolTip(btSearchFolder, arCaptions(341))
        objToolTip.SetToolTip(pbDefaults, arCaptions(310))
        objToolTip.SetToolTip(btOpenDoc, arCaptions(311))
        objToolTip.SetToolTip(btFavorites, arCaptions(312))

        ' The menu stays detached here; dgView_CellMouseClick attaches it for each right-click and
        ' CMS_Closed removes it again.
        dgView.ContextMenuStrip = Nothing
        Dim strSqlString As String
        'Fill CMS context menu
        CMS.Items.Item("tsBySelection").Text = fnGetMsg(92)
        CMS.Items.Item("tsExcludingSelection").Text = fnGetMsg(93)
        CMS.Items.Item("tsFind").Text = fnGetMsg(94)
        CMS.Items.Item("tsRemove").Text = fnGetMsg(95)

        fnInitializeDataGrid()
        fnRTL()

        'Populate Cabinets Combobox
        If VER = 3 Then
            ' The cabinets come from the permissions view for the user's section or employee id,
            ' with quotes in the employee id doubled. Otherwise they come from
            ' objCabinetCollection.
            strSqlString = "SELECT distinct  FileCategoryID FROM viewCabinetPermissions WHERE SectionID = " & SectionID.ToString & " OR EmployeeID = '" & Replace(EmployeeID, "'", "''") & "'"
            subPopulateCombo(cmbCabinets, strSqlString, connStr, "FileCategoryID")
        Else
            For Each objCabinet As Cabinets In objCabinetCollection
                cmbCabinets.Items.Add(objCabinet.CabinetName)
            Next
        End If

        'Make ALL ITEMs
        cmbCabinets.Items.Insert(0, "-ALL-")
        ' "-ALL-" now sits at index 0, so the default is index 1, the first real cabinet. When no
        ' cabinets were added, Count - 1 is 0 and the default falls back to "-ALL-".
        Dim objDefaultCabinet As Object = cmbCabinets.Items.Item(Math.Min(1, cmbCabinets.Items.Count - 1))
        'Check if Last search is flagged to use the default or toolbar cabinet
        If LastCabinetFlag = -1 Or LastFolderFlag = -1 Then
            ' Setting Text to a listed cabinet selects it, which raises
            ' cmbCabinets_SelectedIndexChanged and builds tvFolders. The last-folder lookup below
            ' reads that tree.
            cmbCabinets.Text = GetSetting("cyrania14", "defaults", "LastCabinet", objDefaultCabinet)
        Else
            cmbCabinets.Text = GetSetting("cyrania14", "defaults", "Cabinet", objDefaultCabinet)
        End If

        Dim intMonthsCount As Integer
        ' The Period setting is a count of months, negated so that DateAdd goes back in time. With
        ' the default 12, DateTimeFrom starts one year before now.
        intMonthsCount = GetSetting("cyrania14", "defaults", "Period", 12) * -1
        DateTimeFrom.Value = DateAdd(DateInterval.Month, intMonthsCount, Date.Now)


        '-------Fill Arrays------------
        fnCreateSharedFolderCollection(SectionID)

        fnButtonStatus()
        bolDateFrom = True
        bolDateTo = True
        ' Stays disabled until a right-click on a grid cell enables it while a node other than the
        ' root is selected.
        chkShowSubfolders.Enabled = False


        '-----------------Select the last used folder from the registry in tvFolders------
        If LastFolderFlag = -1 Then
            Dim strLastFolder As String
            strLastFolder = GetSetting("cyrania14", "defaults", "LastFolder", objDefaultCabinet)
            ' Only the first "Cabinet /" prefix is cut, and the match is case-sensitive. With
            ' cabinet Legal and saved "Legal / Contracts / Leases", this gives "/ Contracts /
            ' Leases /". Find compares that text with node keys through the whole tree, so a node
            ' matches only when its key has this form.
            strLastFolder = "/ " & Trim(Replace(strLastFolder, cmbCabinets.Text & " /", "", 1, 1, CompareMethod.Binary)) & " /"
            Dim objTreeNode As TreeNode
            Dim objTreeNodeRoot As TreeNode
            objTreeNodeRoot = tvFolders.Nodes.Item(0)
            objTreeNode = objTreeNodeRoot.Nodes.Find(strLastFolder, True).FirstOrDefault
            ' When no node matches, FirstOrDefault gives Nothing and no folder is selected, so
            ' fnCreateDataView returns False until the user picks one.
            tvFolders.SelectedNode = objTreeNode
        End If
        '---------------------------------------------------------------------------------------
        Me.ResumeLayout()

        ' dgView_RowEnter only refreshes card forms that are already open. Closing them here means
        ' no form keeps showing a card from an earlier list.
        If fnIsFormOpen("frInternalDoc") Then
            frInternalDoc.Close()
        End If
        If fnIsFormOpen("frInLetter") Then
            frInLetter.Close()
        End If
        If fnIsFormOpen("frOutLetter") Then
            frOutletter.Close()
        End If
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Loads the grid for the selected folder. Unless bolPage is True, it first runs the stored
    ''' procedure with the dates, user, cabinet and folder. It then reads the user's rows from
    ''' tbFileContentTemp into a new objDataView, sorts and filters the view, and binds it. It
    ''' returns False when no node is selected or on any error.
    ''' </summary>
    Private Function fnCreateDataView(ByVal bolPage As Boolean, Optional ByVal ShowSubfolders As Boolean = False) As Boolean

        Dim cnTemp As New SqlConnection(connStr)
        Dim cmdTemp As New SqlCommand()
        Dim adpTemp As SqlDataAdapter = New SqlDataAdapter()


        Dim strSortCaption, strCabinets As String
        Dim strFolders As String
        Dim strSectionID As String
        Dim objDs As New DataSet()
        bolFilter = False
        'Set Filter off

        If IsNothing(tvFolders.SelectedNode) = True Then
            Return False
        End If

        Try
            Cursor.Current = Cursors.WaitCursor
            dgView.SuspendLayout()
            fnInitializeDataGrid()
            cmdTemp.CommandType = CommandType.StoredProcedure


            If bolAddKeywordsToSubject Then
                cmdTemp.CommandText = "spFileContentsKeywordsSql14"
            Else
                cmdTemp.CommandText = "spFileContentsSql14"
            End If


            cmdTemp.Connection = cnTemp
            cmdTemp.CommandTimeout = intTimeOut
            ' Employee "0000" runs the _admin procedures as user "admin" with section "%". Every
            ' other user takes the user name and section from objUserAccounts.
            If EmployeeID = "0000" Then
                UserName = "admin"
                strSectionID = "%"
                If bolAddKeywordsToSubject Then
                    cmdTemp.CommandText = "spFileContentsKeywordsSql14_admin"
                Else
                    cmdTemp.CommandText = "spFileContentsSql14_admin"
                End If
            Else
                UserName = objUserAccounts.UserID(EmployeeID).UserName
                strSectionID = objUserAccounts.UserID(EmployeeID).Section.ToString
                '
                If bolAddKeywordsToSubject Then
                    cmdTemp.CommandText = "spFileContentsKeywordsSql14"
                Else
                    cmdTemp.CommandText = "spFileContentsSql14"
                End If

            End If

            cmdTemp.Parameters.AddWithValue("@DateFrom", DateTimeFrom.Value)
            cmdTemp.Parameters.AddWithValue("@DateTo", DateTimeTo.Value)
            '08/11/2010
            cmdTemp.Parameters.AddWithValue("@strSection", strSectionID)
            cmdTemp.Parameters.AddWithValue("@UserID", UserName)
            cmdTemp.Parameters.AddWithValue("@strEmployeeID", EmployeeID)

            ' "%" is the wildcard for every cabinet, which "-ALL-" stands for.
            If cmbCabinets.Text = "-ALL-" Then
                strCabinets = "%"
            Else


                strCabinets = cmbCabinets.Text

            End If

            ' At the root node, whose path is "-ALL-" or the cabinet name, every folder is asked
            ' for. Otherwise the full path, such as "Legal / Contracts", picks one folder.
            If tvFolders.SelectedNode.FullPath = "-ALL-" Or
                tvFolders.SelectedNode.FullPath = cmbCabinets.Text Then
                strFolders = "%"
            Else
                'fetch just the logical path of the node to be used in the query
                strFolders = tvFolders.SelectedNode.FullPath
            End If


            If ShowSubfolders Then

                ' This replaces even the root's "%". For "Legal / Contracts" it gives "Legal /
                ' Contracts / %", so the query covers every folder beneath that node.
                strFolders = tvFolders.SelectedNode.FullPath & " / %"
                dgView.Columns(4).HeaderText = arCaptions(140)

                cmdTemp.Parameters.AddWithValue("@SubFolders", 1)
            Else
                'show the folder only
                cmdTemp.Parameters.AddWithValue("@SubFolders", 0)
            End If
            cmdTemp.Parameters.AddWithValue("@strFile", strFolders)
            cmdTemp.Parameters.AddWithValue("@strFileCategoryID", strCabinets)

            ' Column 4 gets caption 140 whenever the query can span several folders. Otherwise it
            ' keeps the header set by fnInitializeDataGrid.
            If strCabinets = "%" Or
                strFolders = "%" Then
                dgView.Columns(4).HeaderText = arCaptions(140)
            End If

            cnTemp.Open()
            ' With bolPage True the procedure is skipped and tbFileContentTemp is read as it
            ' stands.
            If Not bolPage Then
                cmdTemp.ExecuteNonQuery()
            End If

            Dim cmdTemp2 As New SqlCommand()
            cmdTemp2.CommandType = CommandType.Text

            cmdTemp2.Connection = cnTemp
            fnButtonStatus()

            '20/11/2010
            Dim strSearchCriteria, strSqlStr As String
            ' This one criteria string feeds both the care-of list and the view's RowFilter below.
            strSearchCriteria = fnSearchCriteria(0)


            If lbKeywords.Items.Count.ToString = 0 Then
                strSqlStr = "SELECT  id, [letter date],writer,subject,reference,classification,libcode,codetype,CareOf FROM tbFileContentTemp WHERE UserID=@UserID"
                adpTemp = New SqlDataAdapter(strSqlStr, connStr)
                adpTemp.SelectCommand.Parameters.AddWithValue("@UserID", UserName)

            Else
                If lbKeywords.Items.Count > 0 Then
                    ' Each document is grouped, and HAVING keeps it only when its joined keyword
                    ' rows that pass strKeyWordCriteria number exactly as many as the listed
                    ' keywords. With two keywords, a document needs two such rows.
                    strSqlStr = "SELECT distinct  id, [letter date],writer,subject,reference,classification,libcode,codetype,CareOf FROM  tbFileContentTemp LEFT OUTER JOIN  " &
                     " tbDocKeywords ON tbFileContentTemp.CodeType = tbDocKeywords.DocType AND tbFileContentTemp.id = tbDocKeywords.DocID WHERE (" &
                     strKeyWordCriteria &
                     ") AND  UserID=@UserID GROUP BY id, [letter date],writer,subject,reference,classification,libcode,codetype,CareOf  HAVING Count(*) =" & lbKeywords.Items.Count.ToString

                    ' The adapter opens and closes its own connection from connStr; cnTemp serves
                    ' only the stored procedure.
                    adpTemp = New SqlDataAdapter(strSqlStr, connStr)
                    adpTemp.SelectCommand.Parameters.AddWithValue("@UserID", UserName)
                End If
            End If
            subPopulateCareOf(strSearchCriteria)
            Dim objDataTable As New DataTable()
            ' The table locale governs how string values are compared in the view's Sort and
            ' RowFilter.
            objDataTable.Locale = System.Globalization.CultureInfo.InvariantCulture
            adpTemp.Fill(objDataTable)
            objDataView = New DataView(objDataTable)

            'V.13
            cnTemp.Close()

            ' The grid's current sort column is kept. Ties are broken by date and then id in the
            ' same direction; sorted by writer descending, for example, this gives "writer
            ' Desc,[letter date] DESC,id DESC". The column name is used as the sort expression, so
            ' it must be valid there.
            If IsNothing(dgView.SortedColumn) Then
                objDataView.Sort = "[letter date] DESC,id DESC"
            Else
                strSortCaption = dgView.SortedColumn.Name

                Select Case strSortCaption

                    Case "[letter date]"

                        If dgView.SortOrder = SortOrder.Descending Then
                            objDataView.Sort = "[letter date] DESC,id DESC"
                        Else
                            objDataView.Sort = "[letter date] Asc,id Asc"
                        End If
                    Case Else
                        If dgView.SortOrder = SortOrder.Descending Then
                            objDataView.Sort = strSortCaption & " Desc,[letter date] DESC,id DESC"
                        Else
                            objDataView.Sort = strSortCaption & " Asc,[letter date] Asc,id Asc"
                        End If

                End Select

            End If
            objDataView.RowFilter = strSearchCriteria

            ' Binding replaces the rows, so the selection, count label and row colours are set
            ' again afterwards.
            dgView.DataSource = objDataView
            fnButtonStatus()
            If dgView.Rows.Count > 0 Then
                dgView.Rows(0).Selected = True
            End If
            fnCreateRecordCountLabel(bolFilter)
            dgView.ResumeLayout()
            dgView.Focus()
            fnRowBackColor()
            Cursor.Current = Cursors.Default
            Return True
        Catch exp As Exception
            cnTemp.Close()

            MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Colours each row by its type in column 7, using the same colours as the type buttons: green
    ''' for incoming, yellow for outgoing and pink for internal. Rows of any other type keep the
    ''' default colour.
    ''' </summary>
    Private Function fnRowBackColor()
        Try
            Dim intR As Integer = 0
            For Each objRow As DataGridViewRow In dgView.Rows
                intR = objRow.Index
                Select Case objRow.Cells.Item(7).Value
                    Case 1
                        dgView.Rows(intR).DefaultCellStyle.BackColor = Color.LightGreen
                    Case 2
                        dgView.Rows(intR).DefaultCellStyle.BackColor = Color.LightYellow
                    Case 4
                        dgView.Rows(intR).DefaultCellStyle.BackColor = Color.LightPink
                End Select
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Refills the care-of list only while incoming letters are shown. SearchCriteria goes into the
    ''' SQL unchanged, so it must read as valid T-SQL as well as a DataView filter.
    ''' </summary>
    Private Sub subPopulateCareOf(ByVal SearchCriteria As String)
        Dim strSql As String
        'V.13
        If lbKeywords.Items.Count = 0 Then
            If rbIn.Checked Then
                strSql = "SELECT '" & strAll & "' AS CareOf UNION SELECT DISTINCT CareOf FROM tbFileContentTemp WHERE(UserID='" & Replace(UserName, "'", "''") & "' AND " & SearchCriteria & ")"

                ' Without keywords, the list is reloaded only while the box shows strAll. The
                ' first SELECT puts strAll into the list itself.
                If cmbCareOf.Text = strAll Then
                    subPopulateCombo(cmbCareOf, strSql, connStr, "CareOf")
                End If
            End If
        ElseIf rbIn.Checked Then
            strSql = "SELECT  DISTINCT CareOf FROM  tbFileContentTemp LEFT OUTER JOIN  " &
                    " tbDocKeywords ON tbFileContentTemp.CodeType = tbDocKeywords.DocType AND tbFileContentTemp.id = tbDocKeywords.DocID WHERE (" &
                    strKeyWordCriteria &
                    ") AND  UserID='" & Replace(UserName, "'", "''") & "'  AND " & SearchCriteria &
                    " GROUP BY id, [letter date],writer,subject,reference,classification,libcode,codetype,CareOf  HAVING Count(*) =" & lbKeywords.Items.Count.ToString

            ' With keywords, the same HAVING count as in fnCreateDataView limits the names to
            ' documents that carry every listed keyword. The list is reloaded only while the box
            ' is empty.
            If cmbCareOf.Text = "" Then
                subPopulateCombo(cmbCareOf, strSql, connStr, "CareOf")
            End If
        End If
    End Sub


    ''' <summary>
    ''' A cabinet change and a toggle of chkLocks both rebuild the tree. The grid is emptied first,
    ''' because its rows belong to the old tree. When a folder search is pending, the same
    ''' highlight, hide and clear steps as btSearchFolder_Click run again.
    ''' </summary>
    Private Sub cmbCabinets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCabinets.SelectedIndexChanged, chkLocks.CheckedChanged
        '20052011
        'it takes 30 seconds on the data base to initialize the folders combo after changing the combo cabinets
        'there is no hint after all what happened on the database

        fnClearGridView()
        fnCreateTree(tvFolders, cmbCabinets.Text, chkLocks.Checked, True, 2, txtSearchFolder.Text)
        lblFolderFullPath.Text = ""

        If txtSearchFolder.Text <> "" Then
            subSearchFolder()
            fnHideNodes(tvFolders.Nodes.Item(0))
            ClearBackColor(tvFolders.Nodes)

        End If



    End Sub

    Public Function fnClearGridView() As Boolean
        Try
            Dim strFilter As String
            ' This empties the grid without a database round trip: every row is hidden except any
            ' with id 0.
            strFilter = " id=0"

            objDataView.RowFilter = strFilter
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try


    End Function


    Public Function fnCreateKeywordsCombo(ByVal strDocType As String) As Boolean
        Try
            Dim strWHere, strSql As String
            ' "%" drops the DocType condition so that keywords of all types appear; otherwise the
            ' code 1, 2 or 4 limits the list to that type.
            If strDocType = "%" Then
                strWHere = " WHERE userid='" & Replace(UserName, "'", "''") & "'"
            Else
                strWHere = " WHERE userid='" & Replace(UserName, "'", "''") & "' AND DocType='" & Replace(strDocType, "'", "''") & "'"
            End If
            strSql = "SELECT  distinct tbDocKeywordList.Keyword FROM tbDocKeywordList INNER JOIN tbDocKeywords ON tbDocKeywordList.DocKeywordID = tbDocKeywords.DocKeywordID LEFT OUTER JOIN tbFileContentTemp ON tbDocKeywords.DocID = tbFileContentTemp.id AND tbDocKeywords.DocType = tbFileContentTemp.CodeType" & strWHere & " ORDER BY tbDocKeywordList.Keyword"


            subPopulateCombo(cmbKeyword, strSql, connStr, "keyword")
            cmbKeyword.Text = ""
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function


End Class
