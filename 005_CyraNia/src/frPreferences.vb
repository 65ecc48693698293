' Loads one employee's default settings from the employees table into the preferences controls,
' limits which controls can be used according to who is signed in, and writes every setting back
' when the form closes. EmployeeTemp is the shared key for the row being edited: Load sets it
' before any populate routine runs, each lookup and the save use it, and FormClosing clears it
' only after saving. Organisation-wide values are always read from and written to the row with ID
' '0000', whatever EmployeeTemp holds. The document library collection is first built for the
' edited employee to fill the combos, then rebuilt for '0000', and that collection is the one the
' save and the library default button use.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data.Common
Imports System.String
Imports System.IO


Public Class frPreferences
    ''' <summary>
    ''' Keeps the mirroring loops in Load to one pass per form instance, so loading the same
    ''' instance again does not run fnMirrorCtrl over controls that were already mirrored.
    ''' </summary>
    Dim bolMirored As Boolean = False

    ''' <summary>
    ''' Closing goes through FormClosing, so this button also saves every setting.
    ''' </summary>
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the settings before clearing EmployeeTemp because subUpdateDefaults writes to that
    ''' row. Clearing it afterwards lets the next Load tell a fresh admin open (empty) apart from
    ''' one where a caller set an employee beforehand.
    ''' </summary>
    Private Sub frPreferences_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        subSavePosition(Me)
        subUpdateDefaults(EmployeeTemp)
        EmployeeTemp = ""
    End Sub

    Private Sub frPreferences_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        subGetLocaleLabel(Me)
        subGetLocaleTabControlLabel(TabControl)
        subGetLocaleTabPageLabel(TabPage1)
        subGetLocaleTabPageLabel(TabPage4)
        subGetLocaleTabPageLabel(TabPage3)
        subGetLocalePanelLabel(Panel1)
        subGetLocalePanelLabel(Panel2)
        subGetLocalePanelLabel(Panel3)
        subGetLocalePanelLabel(Panel4)

        Dim SQL As String, strExtention As String

        subGetPosition(Me)

        ' Caption text for the header, reused in all three role branches below.
        Dim strMsg As String = arCaptions(233)

        chkAddKeywordToSubject.Visible = False

        Dim AuditPeriod As Object

        ' There are three cases. An admin with an empty EmployeeTemp edits row '0000'. An admin
        ' with EmployeeTemp already set edits that employee, with the organisation-wide controls
        ' disabled. Any other user edits their own EmployeeID row, with the same controls
        ' disabled.
        If UserName = "admin" Then
            If EmployeeTemp = "" Then
                ' VER values 1 and 9 hide the keyword, audit and library-default controls, and any
                ' other value shows them.
                If VER = 1 Or VER = 9 Then
                    lblHeader.Text = strMsg
                    btDocLibDefault.Visible = False
                    chkKeywordRequired.Visible = False
                    lblAuditPeriod.Visible = False
                    txtAuditPeriod.Visible = False
                    chkAuditLog.Visible = False
                Else
                    lblHeader.Text = "Administrator - " & strMsg
                    chkKeywordRequired.Visible = True
                    lblAuditPeriod.Visible = True
                    txtAuditPeriod.Visible = True
                    chkAuditLog.Visible = True
                End If

                ' Set after the header text so that every later lookup and the save on close
                ' target row '0000'.
                EmployeeTemp = "0000"
            Else
                lblHeader.Text = objUserAccounts.UserID(EmployeeTemp).FullName & " - " & strMsg

                chkAddKeywordToSubject.Enabled = False
                chkKeywordRequired.Enabled = False
                lblAuditPeriod.Enabled = False
                txtAuditPeriod.Enabled = False
                chkAuditLog.Enabled = False
                txtOrgName.Enabled = False
                btDocLibDefault.Visible = False
            End If
        Else
            chkAddKeywordToSubject.Enabled = False
            chkKeywordRequired.Enabled = False
            lblAuditPeriod.Enabled = False
            txtAuditPeriod.Enabled = False
            chkAuditLog.Enabled = False
            txtOrgName.Enabled = False
            btDocLibDefault.Visible = False

            lblHeader.Text = objUserAccounts.UserID(EmployeeID).FullName & " - " & strMsg
            EmployeeTemp = EmployeeID
            ' When VER is 0, panels 1 to 3 are disabled for a non-admin user, although their
            ' values are still loaded and saved.
            If VER = 0 Then
                Panel1.Enabled = False
                Panel2.Enabled = False
                Panel3.Enabled = False
            End If
        End If

        If chkCabinet.Checked Or chkFolder.Checked Then
            cmbCabinet.Enabled = False
        Else
            cmbCabinet.Enabled = True
        End If

        ' From here to the end of Load, a failing lookup or conversion skips only its own
        ' statement and leaves that control as it was. An exception escaping a called populate
        ' routine resumes at the statement after the call.
        On Error Resume Next
        ' OrgName, KeywordRequired, ActivateAudit and AuditPeriod come from row '0000'. The other
        ' settings come from the EmployeeTemp row.
        txtOrgName.Text = fnLookup("OrgName", "employees", "ID='0000'")
        chkAddKeywordToSubject.Checked = bolAddKeywordsToSubject
        chkKeywordRequired.Checked = fnLookup("KeywordRequired", "employees", "ID='0000'")
        chkRefOut.Checked = fnLookup("AutoRefOut", "employees", "ID='" & EmployeeTemp & "'")
        chkRefInt.Checked = fnLookup("AutoRefInt", "employees", "ID='" & EmployeeTemp & "'")
        chkShowCards.Checked = fnLookup("AutoCardshow", "employees", "ID='" & EmployeeTemp & "'")
        chkAutoSizeRow.Checked = fnLookup("RowAutoSize", "employees", "ID='" & EmployeeTemp & "'")
        chkCabinet.Checked = fnLookup("LastCabinet", "employees", "ID='" & EmployeeTemp & "'")
        chkFolder.Checked = fnLookup("LastFolder", "employees", "ID='" & EmployeeTemp & "'")
        chkDocType.Checked = fnLookup("LastDocType", "employees", "ID='" & EmployeeTemp & "'")
        chkShowSubfolders.Checked = fnLookup("ShowSubFolders", "employees", "ID='" & EmployeeTemp & "'")
        txtPeriod.Text = fnLookup("Period", "employees", "ID='" & EmployeeTemp & "'")
        chkAuditLog.Checked = fnLookup("ActivateAudit", "employees", "ID='0000'")
        AuditPeriod = fnLookup("AuditPeriod", "employees", "ID='0000'")
        ' A non-numeric value falls back to 3: a stored "12" shows 12, while "NA" or an empty
        ' value shows 3.
        If IsNumeric(AuditPeriod) Then
            txtAuditPeriod.Text = AuditPeriod
        Else
            txtAuditPeriod.Text = 3
        End If

        ' Stored folder IDs are turned into display names. On save, the text in these boxes is
        ' turned back into IDs through FullPath.
        txtFolderIn.Text = objFolderCollection(fnLookup("FolderIn", "employees", "ID='" & EmployeeTemp & "'")).FolderName
        txtFolderInt.Text = objFolderCollection(fnLookup("FolderInt", "employees", "ID='" & EmployeeTemp & "'")).FolderName
        txtFolderOut.Text = objFolderCollection(fnLookup("FolderOut", "employees", "ID='" & EmployeeTemp & "'")).FolderName

        strExtention = fnLookup("SuffixOut", "employees", "ID='" & EmployeeTemp & "'")
        ' "NA" is shown as an empty suffix. Because the save writes the box text back, a row
        ' holding "NA" is stored as an empty string after the form closes.
        If strExtention = "NA" Then
            txtSuffixOut.Text = ""
        Else
            txtSuffixOut.Text = strExtention
        End If
        strExtention = fnLookup("SuffixInt", "employees", "ID='" & EmployeeTemp & "'")
        If strExtention = "NA" Then
            txtSuffixInt.Text = ""
        Else
            txtSuffixInt.Text = strExtention
        End If

        subPopulateCabinet()

        SQL = "SELECT * FROM  DocLib RIGHT OUTER JOIN tbDocLibPermissions ON DocLib.LibCode = tbDocLibPermissions.LibCode WHERE tbDocLibPermissions.UserID ='" & EmployeeTemp & "'"

        ' Building the collection for EmployeeTemp limits the library combos to that user's
        ' libraries. Rebuilding it for '0000' afterwards means subUpdateDefaults and
        ' subMakeDocLibCommonDefault resolve names against the '0000' collection.
        fnCreateDocLibCollection(EmployeeTemp)
        subPopulateDocLib()
        fnCreateDocLibCollection("0000")


        subPopulateClassification()

        subPopulateTemplate()

        subPopulateFileType()

        cmbLocale.Items.Clear()
        cmbLocale.Items.Add("Hebrew")
        cmbLocale.Items.Add("Arabic")
        cmbLocale.Items.Add("English")

        ' The stored locale text is matched against the three fixed names added just above.
        cmbLocale.Text = fnLookup("Locale", "employees", "ID='" & EmployeeTemp & "'")

        ' Every tab page and panel gets fnMirrorCtrl with the current RTL setting, and then the
        ' flag is set so the loops do not run again.
        If bolMirored = False Then
            For Each ctl As Control In TabPage1.Controls
                fnMirrorCtrl(TabPage1, ctl, RTL)
            Next
            For Each ctl As Control In TabPage3.Controls
                fnMirrorCtrl(TabPage3, ctl, RTL)
            Next
            For Each ctl As Control In TabPage4.Controls
                fnMirrorCtrl(TabPage4, ctl, RTL)
            Next
            For Each ctl As Control In Panel1.Controls
                fnMirrorCtrl(Panel1, ctl, RTL)
            Next
            For Each ctl As Control In Panel2.Controls
                fnMirrorCtrl(Panel2, ctl, RTL)
            Next
            For Each ctl As Control In Panel3.Controls
                fnMirrorCtrl(Panel3, ctl, RTL)
            Next
            For Each ctl As Control In Panel4.Controls
                fnMirrorCtrl(Panel4, ctl, RTL)
            Next
            bolMirored = True
        End If

        ' After mirroring, these combos are forced back to left-to-right reading order.
        cmbKeyboard.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmbLocale.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmbFileTypeOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmbFileTypeInt.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmbFileTypeIn.RightToLeft = System.Windows.Forms.RightToLeft.No

        GetLanguages()
    End Sub

    ''' <summary>
    ''' Fills the keyboard combo with the English names of the installed input languages and selects
    ''' the one last saved in the registry, falling back to the system default language. Every name
    ''' has vbCr appended so it matches the value format that cmbKeyboard_SelectedIndexChanged
    ''' saves. When the text matches an item, the combo selects it, which runs that handler.
    ''' </summary>
    Private Sub GetLanguages()
        Dim objInputLanguage As InputLanguage
        Dim strLanguage As String
        Dim strLastUsedKeyBoard As String = GetSetting("cyrania14", "defaults", "Keyboard", InputLanguage.DefaultInputLanguage.Culture.EnglishName + vbCr)

        cmbKeyboard.Items.Clear()
        For Each objInputLanguage In InputLanguage.InstalledInputLanguages
            strLanguage = objInputLanguage.Culture.EnglishName + vbCr
            cmbKeyboard.Items.Add(strLanguage)
        Next
        cmbKeyboard.Text = strLastUsedKeyBoard
    End Sub

    ''' <summary>
    ''' Offers seven file-type filters. Each MyList item pairs a caption with its position 1 to 7,
    ''' and that position is the value stored in the database. For example, a stored 2 selects
    ''' "PDF(*.pdf)", and on save ItemData writes 2 back. Entries 0 and 8 to 10 of x are never
    ''' filled.
    ''' </summary>
    Private Sub subPopulateFileType()
        Dim i As Integer
        Dim x(10) As String

        Try
            x(1) = "ALL (*.*)"
            x(2) = "PDF(*.pdf)"
            x(3) = "Word(*.doc; *.docx)"
            x(4) = "Excel (*.xls; *.xlsx)"
            x(5) = "PowerPoint (*.ppt; *.pptx)"
            x(6) = "Text File (*.txt)"
            x(7) = "TIFF (*.tif)"

            cmbFileTypeIn.Items.Clear()
            cmbFileTypeInt.Items.Clear()
            cmbFileTypeOut.Items.Clear()

            For i = 1 To 7
                cmbFileTypeIn.Items.Add(New MyList(x(i), i))
                cmbFileTypeInt.Items.Add(New MyList(x(i), i))
                cmbFileTypeOut.Items.Add(New MyList(x(i), i))
            Next

            ' The looked-up value indexes x directly. Any exception other than SqlException leaves
            ' this routine and resumes in Load.
            i = fnLookup("FileTypeIn", "employees", "ID='" & EmployeeTemp & "'")
            cmbFileTypeIn.Text = x(i)

            i = fnLookup("FileTypeInt", "employees", "ID='" & EmployeeTemp & "'")
            cmbFileTypeInt.Text = x(i)

            i = fnLookup("FileTypeOut", "employees", "ID='" & EmployeeTemp & "'")
            cmbFileTypeOut.Text = x(i)

        Catch ex As SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the global template collection, then adds every template to the Int combo but only
    ''' .dot or extension-less templates to the Out combo. Stored values are numeric keys into the
    ''' collection. A description that is not in the combo falls back to template 1, so a stored
    ''' template with another extension shows template 1 in the Out combo.
    ''' </summary>
    Private Sub subPopulateTemplate()
        Dim strName As String
        Dim objTemp As Template

        cmbTemplateInt.Items.Clear()
        cmbTemplateOut.Items.Clear()

        fnCreateTemplateCollection("")

        Try
            For Each objTemp In objTemplateCollection
                cmbTemplateInt.Items.Add(objTemp.Description)
                If Path.GetExtension(objTemp.FileName) = ".dot" Or Path.GetExtension(objTemp.FileName) = "" Then
                    cmbTemplateOut.Items.Add(objTemp.Description)
                End If
            Next
            strName = fnLookup("TemplateOut", "employees", "ID='" & EmployeeTemp & "'")
            strName = objTemplateCollection(CInt(strName)).Description
            ' A key that resolves to no description becomes "NA", which no combo item matches, so
            ' the fallback to template 1 is taken.
            If IsNothing(strName) Then
                strName = "NA"
            End If
            If cmbTemplateOut.Items.Contains(strName) Then
                cmbTemplateOut.Text = strName
            Else
                cmbTemplateOut.Text = objTemplateCollection(1).Description
            End If

            strName = fnLookup("TemplateInt", "employees", "ID='" & EmployeeTemp & "'")
            strName = objTemplateCollection(CInt(strName)).Description
            If IsNothing(strName) Then
                strName = "NA"
            End If
            If cmbTemplateInt.Items.Contains(strName) Then
                cmbTemplateInt.Text = strName
            Else
                cmbTemplateInt.Text = objTemplateCollection(1).Description
            End If

        Catch ex As SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fills all three classification combos for the edited user's section. A stored name is kept
    ''' only when it appears in that list, and otherwise the first non-empty classification row is
    ''' used.
    ''' </summary>
    Private Sub subPopulateClassification()
        Dim SectionID As Integer
        Dim strClass As String
        Try
            SectionID = objUserAccounts.UserID(EmployeeTemp).Section
            subClassifications(cmbClassIn, SectionID, EmployeeTemp)
            subClassifications(cmbClassOut, SectionID, EmployeeTemp)
            subClassifications(cmbClassInt, SectionID, EmployeeTemp)

            strClass = fnLookup("classificationIn", "employees", "ID='" & EmployeeTemp & "'")
            If cmbClassIn.Items.Contains(strClass) Then
                cmbClassIn.Text = strClass
            Else
                cmbClassIn.Text = fnLookup("classification", "classification", "classification<>''")
            End If
            strClass = fnLookup("classificationInt", "employees", "ID='" & EmployeeTemp & "'")
            If cmbClassInt.Items.Contains(strClass) Then
                cmbClassInt.Text = strClass
            Else
                cmbClassInt.Text = fnLookup("classification", "classification", "classification<>''")
            End If
            strClass = fnLookup("classificationOut", "employees", "ID='" & EmployeeTemp & "'")
            If cmbClassOut.Items.Contains(strClass) Then
                cmbClassOut.Text = strClass
            Else
                cmbClassOut.Text = fnLookup("classification", "classification", "classification<>''")
            End If

        Catch ex As SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Row '0000' lists every file category. Any other user sees only the distinct categories found
    ''' among their section's files. A stored cabinet not in the list falls back to the first
    ''' non-empty category.
    ''' </summary>
    Private Sub subPopulateCabinet()
        Dim SectionID As Integer
        Dim SQL As String, strName As String

        Try

            If EmployeeTemp = "0000" Then
                SQL = "SELECT FileCategoryID FROM FilesCategory"
            Else
                SectionID = objUserAccounts.UserID(EmployeeTemp).Section
                SQL = "SELECT  distinct  FileCategoryID FROM files WHERE SectionID=" & SectionID
            End If

            subPopulateCombo(cmbCabinet, SQL, connStr, "FileCategoryID")
            strName = fnLookup("Cabinet", "employees", "ID='" & EmployeeTemp & "'")
            If cmbCabinet.Items.Contains(strName) Then
                cmbCabinet.Text = strName
            Else
                cmbCabinet.Text = fnLookup("FileCategoryID", "FilesCategory", "FileCategoryID<>''")
            End If

        Catch ex As SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The employees row stores a library code, which is used as a key into the collection to get
    ''' the name shown in the combo. The save reverses this with LibName(...).Code. An unknown code
    ''' or name falls back to the library keyed "lib1".
    ''' </summary>
    Private Sub subPopulateDocLib()
        Dim strDocLibDefault As String, objDocLib As DocLib

        Try
            cmbDocLibIn.Items.Clear()
            cmbDocLibOut.Items.Clear()
            cmbDocLibInt.Items.Clear()

            For Each objDocLib In objDocLibCollection
                cmbDocLibIn.Items.Add(objDocLib.Name)
                cmbDocLibOut.Items.Add(objDocLib.Name)
                cmbDocLibInt.Items.Add(objDocLib.Name)
            Next

            strDocLibDefault = fnLookup("DocLibIn", "employees", "ID='" & EmployeeTemp & "'")
            strDocLibDefault = objDocLibCollection(strDocLibDefault).Name
            If IsNothing(strDocLibDefault) Then
                strDocLibDefault = "NA"
            End If
            If cmbDocLibIn.Items.Contains(strDocLibDefault) Then
                cmbDocLibIn.Text = strDocLibDefault
            Else
                cmbDocLibIn.Text = objDocLibCollection("lib1").Name
            End If

            strDocLibDefault = fnLookup("DocLibInt", "employees", "ID='" & EmployeeTemp & "'")
            strDocLibDefault = objDocLibCollection(strDocLibDefault).Name
            If IsNothing(strDocLibDefault) Then
                strDocLibDefault = "NA"
            End If
            If cmbDocLibInt.Items.Contains(strDocLibDefault) Then
                cmbDocLibInt.Text = strDocLibDefault
            Else
                cmbDocLibInt.Text = objDocLibCollection("lib1").Name
            End If

            strDocLibDefault = fnLookup("DocLibOut", "employees", "ID='" & EmployeeTemp & "'")
            strDocLibDefault = objDocLibCollection(strDocLibDefault).Name
            If IsNothing(strDocLibDefault) Then
                strDocLibDefault = "NA"
            End If
            If cmbDocLibOut.Items.Contains(strDocLibDefault) Then
                cmbDocLibOut.Text = strDocLibDefault
            Else
                cmbDocLibOut.Text = objDocLibCollection("lib1").Name
            End If

        Catch ex As SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub subUpdateDefaults(ByVal EmpID As String)
        Dim MyComm As SqlCommand
        Dim MyConn As New SqlConnection(connStr)
        Dim strFolderIn As Integer, strFolderInt As Integer, strFolderOut As Integer
        Dim i As Integer
        Dim SQL(50) As String
        Dim Values(50) As Object
        Dim objFolder As Folders
        Dim FeltBox, FaltBox, FoutBox As MyList

        ' A failing step is skipped and the rest continue. For example, a statement whose value
        ' could not be resolved fails on execution, and the remaining slots still run.
        On Error Resume Next

        Me.Cursor = Cursors.WaitCursor

        SQL(1) = "UPDATE [employees] SET [classificationIn]= @Value WHERE ID='" & EmpID & "'"
        Values(1) = cmbClassIn.Text
        SQL(2) = "UPDATE [employees] SET [classificationOut]= @Value WHERE ID='" & EmpID & "'"
        Values(2) = cmbClassOut.Text
        SQL(3) = "UPDATE [employees] SET [classificationInt]= @Value WHERE ID='" & EmpID & "'"
        Values(3) = cmbClassInt.Text

        ' Library names are turned back into codes through the '0000' collection that Load left in
        ' objDocLibCollection.
        SQL(4) = "UPDATE [employees] SET [DocLibIn]= '" & objDocLibCollection.LibName(cmbDocLibIn.Text).Code & "' WHERE ID='" & EmpID & "'"
        SQL(5) = "UPDATE [employees] SET [DocLibOut]= '" & objDocLibCollection.LibName(cmbDocLibOut.Text).Code & "' WHERE ID='" & EmpID & "'"
        SQL(6) = "UPDATE [employees] SET [DocLibInt]= '" & objDocLibCollection.LibName(cmbDocLibInt.Text).Code & "' WHERE ID='" & EmpID & "'"

        SQL(7) = "UPDATE [employees] SET [Cabinet]= @Value WHERE ID='" & EmpID & "'"
        Values(7) = cmbCabinet.Text

        ' Template descriptions are turned back into the numeric IDs that subPopulateTemplate
        ' reads.
        SQL(8) = "UPDATE [employees] SET [TemplateOut]= " & objTemplateCollection.Description(cmbTemplateOut.Text).ID & " WHERE ID='" & EmpID & "'"
        SQL(9) = "UPDATE [employees] SET [TemplateInt]= " & objTemplateCollection.Description(cmbTemplateInt.Text).ID & " WHERE ID='" & EmpID & "'"

        FeltBox = cmbFileTypeIn.Items(cmbFileTypeIn.SelectedIndex)
        FaltBox = cmbFileTypeIn.Items(cmbFileTypeInt.SelectedIndex)
        FoutBox = cmbFileTypeIn.Items(cmbFileTypeOut.SelectedIndex)
        ' ItemData is the 1 to 7 position assigned in subPopulateFileType.
        SQL(10) = "UPDATE [employees] SET [FileTypeIn]= " & FeltBox.ItemData & " WHERE ID='" & EmpID & "'"
        SQL(11) = "UPDATE [employees] SET [FileTypeInt]= " & FaltBox.ItemData & " WHERE ID='" & EmpID & "'"
        SQL(12) = "UPDATE [employees] SET [FileTypeOut]= " & FoutBox.ItemData & " WHERE ID='" & EmpID & "'"

        ' Each folder box's text is resolved to a Folders object, and its integer FolderID is
        ' stored.
        objFolder = objFolderCollection.FullPath(txtFolderIn.Text)
        strFolderIn = objFolder.FolderID
        objFolder = objFolderCollection.FullPath(txtFolderInt.Text)
        strFolderInt = objFolder.FolderID
        objFolder = objFolderCollection.FullPath(txtFolderOut.Text)
        strFolderOut = objFolder.FolderID

        SQL(13) = "UPDATE [employees] SET [FolderIn]= " & strFolderIn & " WHERE ID='" & EmpID & "'"
        SQL(14) = "UPDATE [employees] SET [FolderInt]= " & strFolderInt & " WHERE ID='" & EmpID & "'"
        SQL(15) = "UPDATE [employees] SET [FolderOut]= " & strFolderOut & " WHERE ID='" & EmpID & "'"

        SQL(16) = "UPDATE [employees] SET [PageSize]= @Value WHERE ID='" & EmpID & "'"
        ' No control edits PageSize, so the current stored value is read and written back
        ' unchanged.
        Values(16) = fnLookup("PageSize", "employees", "ID='" & EmpID & "'")
        SQL(17) = "UPDATE [employees] SET [Period]= @Value WHERE ID='" & EmpID & "'"
        Values(17) = txtPeriod.Text

        ' CInt of a Boolean gives -1 for True and 0 for False, so these flag columns receive -1 or
        ' 0.
        SQL(18) = "UPDATE [employees] SET [AddKeywordsToSubject]= " & CInt(chkAddKeywordToSubject.Checked).ToString & " WHERE ID='0000'"

        SQL(20) = "UPDATE [employees] SET [KeywordRequired]= " & CInt(chkKeywordRequired.Checked).ToString & " WHERE ID='0000'"

        SQL(21) = "UPDATE [employees] SET [AutoRefInt]= " & CInt(chkRefInt.Checked).ToString & " WHERE ID='" & EmpID & "'"
        SQL(22) = "UPDATE [employees] SET [AutoRefOut]= " & CInt(chkRefOut.Checked).ToString & " WHERE ID='" & EmpID & "'"
        SQL(23) = "UPDATE [employees] SET [AutoCardshow]= " & CInt(chkShowCards.Checked).ToString & " WHERE ID='" & EmpID & "'"
        SQL(24) = "UPDATE [employees] SET [SuffixOut]= @Value WHERE ID='" & EmpID & "'"
        Values(24) = txtSuffixOut.Text
        SQL(25) = "UPDATE [employees] SET [SuffixInt]= @Value WHERE ID='" & EmpID & "'"
        Values(25) = txtSuffixInt.Text
        SQL(26) = "UPDATE [employees] SET [Locale]= @Value WHERE ID='" & EmpID & "'"
        Values(26) = cmbLocale.Text
        SQL(27) = "UPDATE [employees] SET [OrgName]= @Value WHERE ID='0000'"
        Values(27) = txtOrgName.Text
        SQL(28) = "UPDATE [employees] SET [RowAutoSize]= " & CInt(chkAutoSizeRow.Checked).ToString & " WHERE ID='" & EmpID & "'"
        ' The global flags are updated together with their statements so the running application
        ' sees the new values without reading the database again.
        LastCabinetFlag = CInt(chkCabinet.Checked)
        SQL(29) = "UPDATE [employees] SET [LastCabinet]= " & CInt(chkCabinet.Checked).ToString & " WHERE ID='" & EmpID & "'"
        LastFolderFlag = CInt(chkFolder.Checked)
        SQL(30) = "UPDATE [employees] SET [LastFolder]= " & CInt(chkFolder.Checked).ToString & " WHERE ID='" & EmpID & "'"
        LastDocTypeFlag = CInt(chkDocType.Checked)
        SQL(31) = "UPDATE [employees] SET [LastDocType]= " & CInt(chkDocType.Checked).ToString & " WHERE ID='" & EmpID & "'"
        ShowSubFoldersFlag = CInt(chkShowSubfolders.Checked)
        SQL(32) = "UPDATE [employees] SET [ShowSubFolders]= " & CInt(chkShowSubfolders.Checked).ToString & " WHERE ID='" & EmpID & "'"
        SQL(33) = "UPDATE [employees] SET [ActivateAudit]= " & CInt(chkAuditLog.Checked).ToString & " WHERE ID='0000'"
        SQL(34) = "UPDATE [employees] SET [AuditPeriod]= @Value WHERE ID='0000'"
        Values(34) = txtAuditPeriod.Text

        MyConn.Open()
        ' A new command is created for each slot, and @Value is added only where a value was set,
        ' matching the statements that contain the parameter.
        For i = 1 To 34
            MyComm = New SqlCommand(SQL(i), MyConn)
            If Values(i) IsNot Nothing Then
                MyComm.Parameters.AddWithValue("@Value", Values(i))
            End If
            MyComm.ExecuteNonQuery()
        Next i
        MyConn.Close()

        ' The registry is updated after the database, and then the add-keywords flag is reset.
        subUpdateRegistry()

        bolAddKeywordsToSubject = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The three folder buttons differ only in the ActiveCard value set before the shared
    ''' frFoldersSelect form opens: 5 here, 6 for Out and 7 for Int.
    ''' </summary>
    Private Sub btFolderIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFolderIn.Click
        ActiveCard = 5
        subStartForm(My.Forms.frFoldersSelect, Me, True)
    End Sub

    Private Sub btFolderOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFolderOut.Click
        ActiveCard = 6
        subStartForm(My.Forms.frFoldersSelect, Me, True)
    End Sub

    Private Sub btFolderInt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFolderInt.Click
        ActiveCard = 7
        subStartForm(My.Forms.frFoldersSelect, Me, True)
    End Sub

    ''' <summary>
    ''' Pushes the library currently chosen in each of the three combos to every user who has
    ''' permission for it.
    ''' </summary>
    Private Sub btDocLibDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDocLibDefault.Click
        subMakeDocLibCommonDefault("DocLibIn")
        subMakeDocLibCommonDefault("DocLibInt")
        subMakeDocLibCommonDefault("DocLibOut")
    End Sub

    ''' <summary>
    ''' DocLibType is both the Select Case key and the column name placed in the UPDATE, so only
    ''' "DocLibIn", "DocLibInt" or "DocLibOut" give a code. For each user, a permission row for that
    ''' code is checked first, and only users who have one get their column updated.
    ''' </summary>
    Private Sub subMakeDocLibCommonDefault(ByVal DocLibType As String)
        Dim MyComm As SqlCommand
        Dim MyConn As New SqlConnection(connStr)
        Dim DocLibCode As String = Nothing
        Dim SQL As String, strDefault As String
        Dim objUser As UserAccount, objLib As DocLib

        Me.Cursor = Cursors.WaitCursor

        Try
            Select Case DocLibType
                Case "DocLibIn"
                    objLib = objDocLibCollection.LibName(cmbDocLibIn.Text)
                    DocLibCode = objLib.Code
                Case "DocLibInt"
                    objLib = objDocLibCollection.LibName(cmbDocLibInt.Text)
                    DocLibCode = objLib.Code
                Case "DocLibOut"
                    objLib = objDocLibCollection.LibName(cmbDocLibOut.Text)
                    DocLibCode = objLib.Code
            End Select

            MyConn.Open()
            For Each objUser In objUserAccounts
                strDefault = fnLookup("LibCode", "tbDocLibPermissions", "UserID='" & objUser.ID & "' AND LibCode='" & DocLibCode & "'")
                ' Either Nothing or "NA" from the lookup counts as no permission row, so that user
                ' is left unchanged.
                If Not (IsNothing(strDefault) Or strDefault = "NA") Then
                    SQL = "UPDATE [employees] SET " & DocLibType & "= '" & DocLibCode & "' WHERE ID='" & objUser.ID & "'"
                    MyComm = New SqlCommand(SQL, MyConn)
                    MyComm.ExecuteNonQuery()
                End If
            Next
            MyConn.Close()

            Me.Cursor = Cursors.Default
        Catch ex As SqlException
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MyConn.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Closing first runs FormClosing, which saves all settings including Locale, so the
    ''' application restarts with them already written.
    ''' </summary>
    Private Sub btResetLocale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btResetLocale.Click
        Me.Close()
        Application.Restart()
    End Sub

    ''' <summary>
    ''' Matches the installed language whose index equals the selected index. This relies on
    ''' GetLanguages having added them in the same order. The chosen language becomes the current
    ''' input language, and its name plus vbCr is saved under the key GetLanguages reads.
    ''' </summary>
    Private Sub cmbKeyboard_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKeyboard.SelectedIndexChanged
        Dim li As InputLanguage
        Dim I As Integer

        For Each li In InputLanguage.InstalledInputLanguages
            I = InputLanguage.InstalledInputLanguages.IndexOf(li)
            If cmbKeyboard.SelectedIndex = I Then
                InputLanguage.CurrentInputLanguage = li
                SaveSetting("cyrania14", "defaults", "Keyboard", li.Culture.EnglishName + vbCr)
            End If
        Next
    End Sub

    ''' <summary>
    ''' HelpForm is set to this form's name before the help window is shown.
    ''' </summary>
    Private Sub imgHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        Dim frHelpChild As New frHelp
        frHelpChild.Owner = Me
        HelpForm = Me.Name
        frHelpChild.Show()
    End Sub

    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Cabinet and Folder are mutually exclusive, and cmbCabinet is enabled only when neither is
    ''' checked. Checking Cabinet while Folder is checked disables the combo and unchecks Folder.
    ''' Folder's handler then enables the combo, but it sees Cabinet checked and disables it again.
    ''' This is why each handler checks the other box last.
    ''' </summary>
    Private Sub chkCabinet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCabinet.CheckedChanged
        If chkCabinet.Checked Then
            cmbCabinet.Enabled = False
            chkFolder.Checked = False
        Else
            cmbCabinet.Enabled = True
        End If
        If chkFolder.Checked Then
            cmbCabinet.Enabled = False
        End If
    End Sub

    Private Sub chkFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFolder.CheckedChanged
        If chkFolder.Checked Then
            cmbCabinet.Enabled = False
            chkCabinet.Checked = False
        Else
            cmbCabinet.Enabled = True
        End If
        If chkCabinet.Checked Then
            cmbCabinet.Enabled = False
        End If
    End Sub

    Private Sub chkKeywordRequired_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeywordRequired.CheckedChanged
        If chkKeywordRequired.Checked Then
            bolKeywordsRequired = True
        Else
            bolKeywordsRequired = False
        End If

    End Sub

End Class
