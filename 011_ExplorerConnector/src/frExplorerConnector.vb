Imports System.Data.OleDb
Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Files a file or folder passed on the command line into a document store, either as a new card or
''' as an addition to an existing card. The Load handler checks the database connection, then
''' fnFormInitialize sets captions and layout, reads the user from the registry and fills shared
''' collections (users, document libraries, keyword categories, all keywords and the user's own
''' keywords) that the later handlers read. The second tab moves keywords between lstKeywords and
''' lstDocKeywords, and the third tab locates an existing card by ID. State such as UserID,
''' SectionID, RTL, LibCode, strDocFullPath and bolCompressFolder is held outside the class and
''' shared with the helper functions. The chosen folder and compression level go back to the
''' registry when a card is saved.
''' </summary>
Public Class frExplorerConnector

    ''' <summary>
    ''' Order matters here: captions are loaded before any arCaptions lookup, and UserID is read
    ''' before the account lookup. SectionID is fixed before the shared folders and writer list are
    ''' built. The method ends the application when the user lacks permission or the path is
    ''' missing. Any other exception only shows its message, which can leave the form partly filled.
    ''' </summary>
    Sub fnFormInitialize()

        Me.RightToLeftLayout = True
        TabControl1.RightToLeftLayout = True
        subLoadCaptions()
        ' subLoadCaptions runs first because the tooltip below and subSetCaptions both index
        ' arCaptions.
        RTL = fnSetRTL()
        If RTL Then
            Me.RightToLeft = RightToLeft.Yes
        Else : Me.RightToLeft = RightToLeft.No
        End If
        ToolTip1.SetToolTip(btOpenDoc, arCaptions(110))


        TabControl1.Appearance = TabAppearance.Normal
        TabPage1.BorderStyle = BorderStyle.FixedSingle
        TabPage2.BorderStyle = BorderStyle.FixedSingle
        TabPage3.BorderStyle = BorderStyle.FixedSingle

        txtSubject.WordWrap = True
        txtSubject.Multiline = True

        With cmbWriter
            .Sorted = True
            .AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
            .DropDownStyle = ComboBoxStyle.DropDown
            .MaxDropDownItems = 16
        End With

        With cmbDocLib
            .Sorted = True
            .AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
            .DropDownStyle = ComboBoxStyle.DropDown
            .MaxDropDownItems = 16
        End With

        With cmbKeyWordCategories
            .Sorted = False
            .AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
            .DropDownStyle = ComboBoxStyle.DropDown
            .MaxDropDownItems = 16
        End With

        With lstKeywords
            .Sorted = True
            .SelectionMode = SelectionMode.MultiExtended
        End With

        With lstDocKeywords
            .Sorted = True
            .SelectionMode = SelectionMode.MultiExtended
        End With


        With dtTaskDate
            .Format = DateTimePickerFormat.Custom
            .CustomFormat = "dd MMMM yyyy"
        End With

        subSetCaptions()

        ' With no stored EmployeeID the default "0000" is returned, and the branch below treats
        ' that as admin debug mode.
        UserID = GetSetting("cyrania14", "defaults", "EmployeeID", "0000")

        Me.Text = arCaptions(18)

        Me.SuspendLayout()
        fnMirrorTab()
        Me.ResumeLayout()

        fnCreateFolderCollection("")
        fnCreateSectionCollection("")

        Dim oUserAccount As UserAccount
        Dim oDocLib As DocLib
        Dim oKeywordCategory As KeywordCategories
        Dim strSQL As String
        Dim strWriter As String
        Dim strMsg As String
        Dim errMsg As String


        Try
            'Create a users Collection
            fnCreateUsersCollection()


            ' In admin mode the section is fixed at 1, the writer comes from the last saved
            ' LastWriter setting, and "admin" is the user name used for the personal keywords
            ' query.
            If UserID = "0000" Then 'Admin Debug mode
                SectionID = 1
                cmbWriter.Text = GetSetting("cyrania14", "defaults", "LastWriter", "")
                strWriter = "admin"
            Else
                'To avoid having the wrong user calling us, which means the wrong section
                'We undertake an early processing of SectionID
                oUserAccount = objUserAccounts(UserID)
                'If not an admin, check all security and section matters
                'Test whether this user is entitled to add to CyraNia
                If oUserAccount.SecurityLevel = 1 Then
                    ' Only SecurityLevel 1 is refused here; every other level goes on to take its
                    ' section from the account.
                    strMsg = "No permission to add to CyraNia"
                    MessageBox.Show(strMsg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Application.Exit()
                    Exit Sub
                End If
                oUserAccount = objUserAccounts(UserID)
                'User is in here so assign the sectionID
                SectionID = oUserAccount.Section
                oUserAccount = objUserAccounts(UserID)
                strWriter = oUserAccount.UserName
                cmbWriter.Text = oUserAccount.FullName
                lblHeader.Text = lblHeader.Text & " - " & oUserAccount.FullName
            End If
            ' The folders shared with the user's workgroup are read once it is known: fnCreateTree
            ' reads each folder's sharing from them.
            fnCreateSharedFolderCollection(SectionID)
            cmbDocLib.Items.Clear()
            ' Only active accounts in the same section as the current user are offered as writers.
            For Each oUserAccount In objUserAccounts
                If oUserAccount.Section = SectionID And oUserAccount.Active = True Then
                    cmbWriter.Items.Add(oUserAccount.FullName)
                End If
            Next
            'Build and Populate the DocLib collection
            If UserID = "0000" Then 'Is this the Admin?
                ' The admin sees every library, while other users see only libraries with a
                ' tbDocLibPermissions row for their UserID. Single quotes are doubled so the ID
                ' stays one SQL literal.
                strSQL = "SELECT LibCode, LibDescription, DocumentPath FROM DocLib ORDER BY LibDescription;"
            Else
                strSQL = "SELECT DocLib.LibCode, DocLib.LibDescription, DocLib.DocumentPath, tbDocLibPermissions.UserID FROM DocLib INNER JOIN tbDocLibPermissions ON DocLib.LibCode = tbDocLibPermissions.LibCode WHERE tbDocLibPermissions.UserID = '" & Replace(UserID, "'", "''") & "' ORDER BY LibDescription;"
            End If
            fnCreateDocLibCollection(strSQL)
            cmbDocLib.Items.Clear()
            For Each oDocLib In objDocLibs
                cmbDocLib.Items.Add(oDocLib.Name)
            Next
            'Lastly set the defaultDocLib
            cmbDocLib.Text = fnDefaultDocLib(4)

            'Populate the keyword categories 
            strSQL = "Select '-1' AS CategoryID,'" & Replace(arCaptions(2), "'", "''") & "' AS  CategoryName FROM [tbDocKeywordsCategories] UNION Select '0' AS CategoryID,'" & Replace(arCaptions(53), "'", "''") & "' AS  CategoryName FROM [tbDocKeywordsCategories] UNION Select CategoryID,CategoryName FROM [tbDocKeywordsCategories] ORDER BY CategoryName"
            ' The query adds two pseudo-categories, ID -1 labelled by caption 2 and ID 0 by
            ' caption 53, to the real ones. UNION keeps one copy of each, though they are selected
            ' once per table row. If tbDocKeywordsCategories is empty, the pseudo-rows are missing
            ' as well. The combo is left unsorted so the query's name order is kept.
            fnCreateKeywordCategoriesCollection(strSQL)
            For Each oKeywordCategory In objKeywordCategories
                cmbKeyWordCategories.Items.Add(oKeywordCategory.Name)
            Next

            'Populate the Main Keywords list
            strSQL = "Select * FROM [tbDocKeywordList]"
            fnCreateKeywordCollection(strSQL)

            strSQL = "SELECT  tbDocKeywordList.DocKeywordID, tbDocKeywordList.Keyword   FROM tbDocKeywordList INNER JOIN tbPersonalKeywords ON tbDocKeywordList.DocKeywordID = tbPersonalKeywords.DocKeywordID  WHERE tbPersonalKeywords.UserName ='" & Replace(strWriter, "'", "''") & "'"
            ' Personal keywords are joined to the main list by user name, so in admin mode they
            ' are the ones stored under "admin".
            fnCreateMyKeywordCollection(strSQL)

            'Load the file or folder passed from Explorer
            strDocFullPath = Trim(String.Join(" ", My.Application.CommandLineArgs))
            ' Arguments are joined with spaces so that an unquoted path split at its spaces is
            ' rebuilt, and any surrounding double quotes are then trimmed. For example, C:\My and
            ' Docs\a.txt become C:\My Docs\a.txt.
            strDocFullPath = strDocFullPath.Trim(Chr(34))
            If File.Exists(strDocFullPath) Then 'Either a file
                ' For a file there is no compression choice, and the subject is the name without
                ' its extension, so report.pdf gives report.
                bolCompressFolder = False
                GroupBox2.Visible = False
                Dim size As Long = My.Computer.FileSystem.GetFileInfo(strDocFullPath).Length
                lblFileSize.Text = "File size=" & fnConvertBytes(size)
                txtSubject.Text = Path.GetFileNameWithoutExtension(My.Computer.FileSystem.GetName(strDocFullPath))
            ElseIf Directory.Exists(strDocFullPath) Then 'Or a folder
                ' A folder must be zipped, so both zip boxes are checked and locked. Its size is
                ' summed by fnDirectorySize with True, and its subject is the folder name.
                bolCompressFolder = True
                chkZip.Checked = True
                chkZip.Enabled = False
                chkZip1.Enabled = False
                GroupBox2.Visible = True
                Dim size As Long = fnDirectorySize(My.Computer.FileSystem.GetDirectoryInfo(strDocFullPath), True)
                lblFileSize.Text = "Folder size=" & fnConvertBytes(size)
                txtSubject.Text = My.Computer.FileSystem.GetDirectoryInfo(strDocFullPath).Name
            Else
                ' This is reached when the path is neither an existing file nor an existing
                ' directory, which also happens when access is denied.
                errMsg = "Folder or File not found or access denied"
                MessageBox.Show(errMsg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
                Exit Sub
            End If

            subUpdateMirror(txtSubject, lblFileSize, RTL)

            'Get my folder from registry
            txtFolder.Text = GetSetting("cyrania14", "ExplorerConnector", "MyFolder", "NA")
            'Set the compression level
            fnSetCompLevel(CInt(GetSetting("cyrania14", "ExplorerConnector", "CompLevel", CStr(0))))
            ' The cabinet is looked up by matching the saved folder text to Files.FileName.
            strSQL = "Select  FileCategoryID FROM [Files] WHERE FileName ='" & Replace(txtFolder.Text, "'", "''") & "'"
            txtCabinet.Text = fnFind(strSQL, "FileCategoryID")
            btFolder.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Maps MailType 1, 2 and 4 to the DocLibIn, DocLibOut and DocLibInt registry keys, each
    ''' defaulting to "lib1", and stores the code in the shared LibCode. Any other value leaves
    ''' LibCode as it was. If that code gives a library with an empty Name, for example a saved
    ''' "lib7" the user has no permission for, the name of "lib1" is returned instead.
    ''' </summary>
    Public Function fnDefaultDocLib(ByVal MailType As Integer) As String
        'get what the Default LibCode is for this user
        'from the Registry
        Select Case MailType
            Case 1
                LibCode = GetSetting("cyrania14", "defaults", "DocLibIn", "lib1")
            Case 2
                LibCode = GetSetting("cyrania14", "defaults", "DocLibOut", "lib1")
            Case 4
                LibCode = GetSetting("cyrania14", "defaults", "DocLibInt", "lib1")
        End Select

        If objDocLibs(LibCode).Name = "" Then 'Setting not found
            Return objDocLibs("lib1").Name 'Default to the first DocLib

        Else
            Return objDocLibs(LibCode).Name
        End If


    End Function

    Private Sub ExplorerConnector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The form stays hidden until initialisation succeeds and is shown only at the end of this
        ' handler.
        Me.Hide()
        SetNewCurrentLanguage()
        LabelVersion.Text = My.Application.Info.Version.ToString
        ' If the connection check fails, nothing else is initialised and the form closes.
        If fnCheckConnection(connStr) Then
            Me.SuspendLayout()
            fnFormInitialize()
            ' Application.Exit in fnFormInitialize has closed and disposed the form.
            If Me.IsDisposed Then Exit Sub
            Me.ResumeLayout()

        Else
            Me.Close()
            Exit Sub
        End If

        'Check whether Keywords are required
        If VER = 2 Or VER = 3 Then
            ' Only VER 2 or 3 read the requirement, taken from the employees row with ID '0000'.
            ' Every other VER leaves keywords optional.
            bolKeywordsRequired = fnLookup("KeywordRequired", "employees", "ID='0000'")
        Else : bolKeywordsRequired = False
        End If

        'activate tooltips
        Dim myToolTip As New ToolTip

        myToolTip.AutoPopDelay = 5000
        myToolTip.InitialDelay = 1000
        myToolTip.ReshowDelay = 500
        myToolTip.ShowAlways = True

        myToolTip.SetToolTip(btDeleteSearchKeywords, arCaptions(4))
        myToolTip.SetToolTip(btSearchKeywords, arCaptions(27))

        'Default to current doclib selection
        Dim strTargetDir As String = objDocLibs.LibName(cmbDocLib.Text).FullPath
        fnTargetDirExist(strTargetDir, btAddToCyraNia)
        Me.Show()

    End Sub

    Private Sub btClose_Click(sender As Object, e As EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub btFolder_Click(sender As Object, e As EventArgs) Handles btFolder.Click
        ' frFolders gets the current layout direction each time before it is shown modally.
        frFolders.RightToLeftLayout = True
        If RTL Then
            frFolders.RightToLeft = RightToLeft.Yes
        Else : frFolders.RightToLeft = RightToLeft.No
        End If

        frFolders.ShowDialog()

    End Sub

    Private Sub cmbWriter_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbWriter.KeyDown
        ' Pressing Enter or leaving the combo runs fnMustBeFromList, so typed text is checked
        ' against the list items. The same pattern repeats for the library and category combos.
        If e.KeyCode = Keys.Enter Then fnMustBeFromList(cmbWriter)
    End Sub

    Private Sub cmbWriter_Leave(sender As Object, e As EventArgs) Handles cmbWriter.Leave
        fnMustBeFromList(cmbWriter)
    End Sub


    Private Sub cmbDocLib_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbDocLib.KeyDown
        If e.KeyCode = Keys.Enter Then fnMustBeFromList(cmbDocLib)
    End Sub

    Private Sub cmbDocLib_Leave(sender As Object, e As EventArgs) Handles cmbDocLib.Leave
        fnMustBeFromList(cmbDocLib)
    End Sub

    Private Sub cmbKeyWordCategories_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbKeyWordCategories.KeyDown
        If e.KeyCode = Keys.Enter Then fnMustBeFromList(cmbKeyWordCategories)
    End Sub

    Private Sub cmbKeyWordCategories_Leave(sender As Object, e As EventArgs) Handles cmbKeyWordCategories.Leave
        fnMustBeFromList(cmbKeyWordCategories)
    End Sub


    ''' <summary>
    ''' The selected name is mapped back to its category ID. An ID above 0 lists that category's
    ''' keywords, 0 lists all keywords, and -1 lists the user's personal keywords. Any other
    ''' negative ID leaves the list unchanged. The search box is cleared first so the old filter
    ''' does not carry over.
    ''' </summary>
    Private Sub cmbKeyWordCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbKeyWordCategories.SelectedIndexChanged
        Dim oKeywordCategory As KeywordCategories
        Dim catID As Integer
        Dim oKeyWord As KeyWord
        Dim oMyKeywords As MyKeywords
        'Get the category ID
        oKeywordCategory = objKeywordCategories(cmbKeyWordCategories.Text)
        catID = oKeywordCategory.ID

        txtSearchKeyword.Text = String.Empty

        If catID > 0 Then 'A specific catefory has been selected
            lstKeywords.Items.Clear()
            For Each oKeyWord In objKeywords
                If oKeyWord.Category = catID Then
                    lstKeywords.Items.Add(oKeyWord.Keyword)
                End If
            Next
        ElseIf catID = 0 Then 'All Categories
            lstKeywords.Items.Clear()
            For Each oKeyWord In objKeywords 'Populate the lstKeywords from all categories
                lstKeywords.Items.Add(oKeyWord.Keyword)
            Next
        ElseIf catID = -1 Then 'My Keywords
            lstKeywords.Items.Clear()
            For Each oMyKeywords In objMyKeywordsCollection
                lstKeywords.Items.Add(oMyKeywords.Keyword)
            Next

        End If


    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

        ' The add button is rechecked on every tab change, because the third tab disables it
        ' below.
        Dim strTargetDir As String = objDocLibs.LibName(cmbDocLib.Text).FullPath

        'Default to current doclib selection
        fnTargetDirExist(strTargetDir, btAddToCyraNia)
        If TabControl1.SelectedTab.Name = "TabPage2" Then
            ' Caption 2 is the label of the -1 pseudo-category, so the keyword tab opens on the
            ' user's own keywords.
            cmbKeyWordCategories.Text = arCaptions(2)
        ElseIf TabControl1.SelectedTab.Name = "TabPage3" Then
            ' The third tab adds to an existing card, so the new-card button is disabled there.
            btAddToCyraNia.Enabled = False
        End If


    End Sub

    Private Sub txtFolder_TextChanged(sender As Object, e As EventArgs) Handles txtFolder.TextChanged

    End Sub

    ''' <summary>
    ''' This also runs on a double-click of the keyword list. Each selected keyword is first copied
    ''' to the document list unless an exact match is already there.
    ''' </summary>
    Private Sub btAdd_Click(sender As Object, e As EventArgs) Handles btAdd.Click, lstKeywords.DoubleClick

        Dim i As Integer
        Dim y As Integer
        Dim strItem As String
        Dim objItem As Object
        Try
            For Each objItem In lstKeywords.SelectedItems()
                strItem = objItem
                y = lstDocKeywords.FindStringExact(strItem)
                If y = ListBox.NoMatches Then
                    lstDocKeywords.Items.Add(strItem)
                End If
            Next
            ' Each removal changes SelectedItem to the next selected entry, so looping once per
            ' selected item removes them one by one. An item is only removed when it is now found
            ' in lstDocKeywords.
            For i = 1 To lstKeywords.SelectedItems.Count
                y = lstDocKeywords.FindStringExact(lstKeywords.SelectedItem())
                If y <> ListBox.NoMatches Then
                    lstKeywords.Items.Remove(lstKeywords.SelectedItem)
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btRemove_Click(sender As Object, e As EventArgs) Handles btRemove.Click
        Dim i As Integer
        Dim y As Integer
        Dim strItem As String
        Dim objItem As Object
        ' Keywords return to lstKeywords unless already present, and then every selected item is
        ' dropped from the document list one at a time.
        For Each objItem In lstDocKeywords.SelectedItems()
            strItem = objItem
            y = lstKeywords.FindStringExact(strItem)
            If y = ListBox.NoMatches Then
                lstKeywords.Items.Add(strItem)
            End If
        Next

        For i = 1 To lstDocKeywords.SelectedItems.Count
            lstDocKeywords.Items.Remove(lstDocKeywords.SelectedItem)
        Next
    End Sub


    Private Sub btAddToCyraNia_Click(sender As Object, e As EventArgs) Handles btAddToCyraNia.Click
        Dim Doc_ID As Integer
        Dim strMsg As String
        ' A missing keyword selection stops the save and switches to the keyword tab.
        If fnCheckForKeywords() = False Then ' Keywords were not selected
            TabControl1.SelectedTab = TabPage2
            strMsg = arCaptions(107)
            MessageBox.Show(strMsg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The settings are saved before the card is created, so they persist even if creation
        ' fails.
        SaveSetting("cyrania14", "ExplorerConnector", "MyFolder", txtFolder.Text)
        SaveSetting("cyrania14", "ExplorerConnector", "CompLevel", CStr(fnCompLevel))
        Doc_ID = fnCreateNewCard(connStr)
        ' A Doc_ID of 0 signals failure, and the form closes in either case.
        If Doc_ID = 0 Then
            strMsg = arCaptions(113)
            MessageBox.Show(strMsg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            strMsg = arCaptions(114) & vbCrLf & arCaptions(115) & Str(Doc_ID)
            MessageBox.Show(strMsg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If
        Me.Close()
    End Sub

    Private Sub btAbout_Click(sender As Object, e As EventArgs) Handles btAbout.Click
        frAboutBox.ShowDialog()
    End Sub

    Private Sub txtCardID_Enter(sender As Object, e As EventArgs) Handles TabPage3.Enter, txtCardID.Enter
        ' Val reads leading digits, so "12abc" counts as 12 and keeps the located card. Otherwise
        ' the labels are cleared and the add button stays disabled until a card is found.
        If Val(txtCardID.Text) > 0 Then Exit Sub
        lblInFolder.Text = ""
        lblInSubject.Text = ""
        lblOutFolder.Text = ""
        lblOutSubject.Text = ""
        lblInternalFolder.Text = ""
        lblInternalSubject.Text = ""
        opIn.Enabled = True
        opInternal.Enabled = True
        opOut.Enabled = True
        btAddToExistinCard.Enabled = False
    End Sub

    Private Sub btCardID_Click(sender As Object, e As EventArgs) Handles btCardID.Click

        Try
            ' The card is looked up on a button click, on Enter and on leaving the box, and each
            ' of these moves focus to the add button.
            fnLocateCard(txtCardID.Text)
            btAddToExistinCard.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub txtCardID_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCardID.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                fnLocateCard(txtCardID.Text)
                btAddToExistinCard.Focus()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub opOut_CheckedChanged(sender As Object, e As EventArgs) Handles opOut.CheckedChanged
        ' Each option updates only its own pair of subject and folder labels.
        fnOpStatus(opOut, lblOutSubject, lblOutFolder)
    End Sub

    Private Sub opIn_CheckedChanged(sender As Object, e As EventArgs) Handles opIn.CheckedChanged
        fnOpStatus(opIn, lblInSubject, lblInFolder)
    End Sub

    Private Sub opInternal_CheckedChanged(sender As Object, e As EventArgs) Handles opInternal.CheckedChanged
        fnOpStatus(opInternal, lblInternalSubject, lblInternalFolder)
    End Sub

    Private Sub btAddToExistinCard_Click(sender As Object, e As EventArgs) Handles btAddToExistinCard.Click

        Dim mailType As Integer
        Dim strMsg As String

        If txtCardID.Text = String.Empty Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' The mail type codes are 1 for in, 4 for internal and 2 for out, matching
        ' fnDefaultDocLib. When no option is checked the type stays 0.
        If opIn.Checked = True Then mailType = 1
        If opInternal.Checked = True Then mailType = 4
        If opOut.Checked = True Then mailType = 2

        If fnAddToExistingCard(txtCardID.Text, mailType) = False Then
            strMsg = "Adding to CyraNia failed"
            MessageBox.Show(strMsg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            strMsg = "Adding to CyraNia completed successfully" & vbCrLf & "Card ID = " & txtCardID.Text
            MessageBox.Show(strMsg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Here the settings are saved only after a successful add, and the form closes on
            ' either outcome.
            SaveSetting("cyrania14", "ExplorerConnector", "MyFolder", txtFolder.Text)
            SaveSetting("cyrania14", "ExplorerConnector", "CompLevel", CStr(fnCompLevel))
        End If

        Cursor.Current = Cursors.Default
        Me.Close()
    End Sub

    Private Sub cmbDocLib_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDocLib.SelectedIndexChanged

        Dim strTargetDir As String = objDocLibs.LibName(cmbDocLib.Text).FullPath

        'Default to current doclib selection
        fnTargetDirExist(strTargetDir, btAddToCyraNia)
    End Sub

    Private Sub txtSearchKeyword_TextChanged(sender As Object, e As EventArgs) Handles txtSearchKeyword.TextChanged
        ' The search position is reset on every edit. Empty text goes through the clear button's
        ' handler so its visibility and selection are reset as well.
        intSearchIndex = 0
        If txtSearchKeyword.Text = String.Empty Then
            btDeleteSearchKeywords.PerformClick()
        Else
            subSearchListbox(txtSearchKeyword.Text, lstKeywords, 1, False, Nothing)  'Search (in each change of the txtSearchKeyword)

            btDeleteSearchKeywords.Visible = True
        End If

    End Sub
    Private Sub txtCardID_Leave(sender As Object, e As EventArgs) Handles txtCardID.Leave
        fnLocateCard(txtCardID.Text)
        btAddToExistinCard.Focus()
    End Sub

    Private Sub btDeleteSearchKeywords_Click(sender As Object, e As EventArgs) Handles btDeleteSearchKeywords.Click
        txtSearchKeyword.Text = ""
        btDeleteSearchKeywords.Visible = False
        lstKeywords.SelectedItems.Clear()
    End Sub

    Private Sub btSearchKeywords_Click(sender As Object, e As EventArgs) Handles btSearchKeywords.Click
        lstKeywords.SelectedItems.Clear()
        ' The search button runs the same search in mode 3 over a cleared selection.
        subSearchListbox(txtSearchKeyword.Text, lstKeywords, 3, False, Nothing)
    End Sub

    Private Sub chkZip_CheckedChanged(sender As Object, e As EventArgs) Handles chkZip.CheckedChanged
        ' The two zip boxes mirror each other. Assigning an unchanged Checked value raises no
        ' CheckedChanged, so the pair does not loop.
        chkZip1.Checked = chkZip.Checked
    End Sub
    Private Sub chkZip1_CheckedChanged(sender As Object, e As EventArgs) Handles chkZip1.CheckedChanged
        chkZip.Checked = chkZip1.Checked
    End Sub
    Private Sub btOpenDoc_Click(sender As Object, e As EventArgs) Handles btOpenDoc.Click
        ' The path read at start-up is opened with the shell's default handler.
        Process.Start(strDocFullPath)
    End Sub
End Class
