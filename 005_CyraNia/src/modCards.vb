' Manages document cards of three kinds, chosen everywhere by an integer DocType. Type 1 uses
' frInLetter, table [in letters] and file suffix RR; type 2 uses frOutletter, [out letters] and R;
' type 4 uses frInternalDoc, [out letters nail] and M; most Select blocks do nothing for other
' values. A card's files sit in a library folder, named <ID><suffix>.<ext> for the main file and
' <ID><suffix>T<n>.<ext> for versions, with a description for each file kept in tbDocVersions
' under the bare file name. A card typically moves through fnPopulateCard, which loads the row and
' snapshots the old* values, then subPermissionPanel, which sets control states, then
' fnUpdateCard, which saves through stored procedures and writes trace entries. Much state is
' shared through module-level globals: subDocTypeValues fills the dp* values from the form and
' must run before they are read, and several routines read objDocVersionsCollection, which
' fnCreateLinkedDocsCollection must already have filled for the same card.
Imports System.Data.SqlClient
Imports System.IO


Module modCards

    ''' <summary>
    ''' Assigns tooltips from arCaptions to the toolbar buttons of the form for DocType. The same
    ''' button uses the same caption slot on all three forms, so changing one slot changes that tip
    ''' everywhere. Only frOutletter gets Word and search tips, and only frInternalDoc gets Excel
    ''' and PowerPoint tips. DocType 3 or any other value sets nothing.
    ''' </summary>
    Public Sub subToolTips(ByVal DocType As Integer)

        Select Case DocType
            Case 1
                With frInLetter
                    .ToolTip.SetToolTip(.btAlert, arCaptions(276))
                    .ToolTip.SetToolTip(.btClose, arCaptions(277))
                    .ToolTip.SetToolTip(.btDelete, arCaptions(278))
                    .ToolTip.SetToolTip(.btFolders, arCaptions(279))
                    .ToolTip.SetToolTip(.btImport, arCaptions(280))
                    .ToolTip.SetToolTip(.btKeywords, arCaptions(281))
                    .ToolTip.SetToolTip(.btNew, arCaptions(282))
                    .ToolTip.SetToolTip(.btOpenDoc, arCaptions(283))
                    .ToolTip.SetToolTip(.btRevisions, arCaptions(284))
                    .ToolTip.SetToolTip(.btScan, arCaptions(285))
                    .ToolTip.SetToolTip(.btSendMail, arCaptions(286))
                    .ToolTip.SetToolTip(.btMore, arCaptions(287))
                End With

            Case 2
                With frOutletter
                    .ToolTip.SetToolTip(.btAlert, arCaptions(276))
                    .ToolTip.SetToolTip(.btClose, arCaptions(277))
                    .ToolTip.SetToolTip(.btDelete, arCaptions(278))
                    .ToolTip.SetToolTip(.btFolders, arCaptions(279))
                    .ToolTip.SetToolTip(.btImport, arCaptions(280))
                    .ToolTip.SetToolTip(.btKeywords, arCaptions(281))
                    .ToolTip.SetToolTip(.btNew, arCaptions(282))
                    .ToolTip.SetToolTip(.btOpenDoc, arCaptions(283))
                    .ToolTip.SetToolTip(.btRevisions, arCaptions(284))
                    .ToolTip.SetToolTip(.btScan, arCaptions(285))
                    .ToolTip.SetToolTip(.btSendMail, arCaptions(286))
                    .ToolTip.SetToolTip(.btMore, arCaptions(287))
                    .ToolTip.SetToolTip(.btWord, arCaptions(288))
                    'Search 
                    .ToolTip.SetToolTip(.btClearSearchContacts, arCaptions(340))
                    ' Both clear buttons share one caption slot, and both search picture boxes
                    ' share another.
                    .ToolTip.SetToolTip(.btClearSearchGroup, arCaptions(340))
                    .ToolTip.SetToolTip(.pbSearchGroup, arCaptions(341))
                    .ToolTip.SetToolTip(.pbSearch, arCaptions(341))

                End With
            Case 4
                With frInternalDoc
                    .ToolTip.SetToolTip(.btAlert, arCaptions(276))
                    .ToolTip.SetToolTip(.btClose, arCaptions(277))
                    .ToolTip.SetToolTip(.btDelete, arCaptions(278))
                    .ToolTip.SetToolTip(.btFolders, arCaptions(279))
                    .ToolTip.SetToolTip(.btImport, arCaptions(280))
                    .ToolTip.SetToolTip(.btKeywords, arCaptions(281))
                    .ToolTip.SetToolTip(.btNew, arCaptions(282))
                    .ToolTip.SetToolTip(.btOpenDoc, arCaptions(283))
                    .ToolTip.SetToolTip(.btRevisions, arCaptions(284))
                    .ToolTip.SetToolTip(.btScan, arCaptions(285))
                    .ToolTip.SetToolTip(.btSendMail, arCaptions(286))
                    .ToolTip.SetToolTip(.btMore, arCaptions(287))
                    .ToolTip.SetToolTip(.btWord, arCaptions(288))
                    .ToolTip.SetToolTip(.btExcel, arCaptions(289))
                    .ToolTip.SetToolTip(.btPowerpoint, arCaptions(290))
                End With

        End Select
    End Sub

    ''' <summary>
    ''' Refills the template-type combo with an -ALL- entry followed by the LibDescription of each
    ''' library in objTemplateLibCollection.
    ''' </summary>
    Public Function fnTemplateType(ByVal cmbTemplateType As ComboBox)
        Dim objTemplateLib As TemplateLib

        ' Sorted is set before any item is added, so -ALL- is sorted in with the descriptions and
        ' need not end up at index 0.
        cmbTemplateType.Sorted = True
        cmbTemplateType.Items.Clear()
        cmbTemplateType.Items.Add("-ALL-")
        For Each objTemplateLib In objTemplateLibCollection
            cmbTemplateType.Items.Add(objTemplateLib.LibDescription)

        Next
        ' Setting Text selects -ALL- by its text, wherever sorting has placed it, instead of
        ' relying on an index.
        cmbTemplateType.Text = "-ALL-"
    End Function

    ''' <summary>
    ''' Rebuilds objTemplateCollection from the Templates table and lists its descriptions in
    ''' cmbTemplate. A positive TemplateTypeID limits the list to one TemplateLib; zero or a
    ''' negative value lists every template.
    ''' </summary>
    Public Function fnTemplate(ByVal cmbTemplate As ComboBox, ByVal TemplateTypeID As Integer, ByVal DocType As Integer)
        Dim strSQL As String
        Dim objTemplate As Template

        If TemplateTypeID > 0 Then
            ' The UNION always brings in the template with id 1, even when its TemplateLib
            ' differs. UNION also drops the duplicate row when id 1 is in the chosen library, so
            ' it is listed only once.
            strSQL = "SELECT *  FROM Templates  WHERE id = 1 Union " _
                   & "SELECT *  FROM Templates  WHERE TemplateLib = " & TemplateTypeID
        Else
            strSQL = "SELECT *  FROM Templates  WHERE id = 1 Union " _
                    & "SELECT *  FROM Templates "

        End If
        ' subButtons later finds the chosen template in this collection by the combo text, so the
        ' collection must be rebuilt together with the combo.
        fnCreateTemplateCollection(strSQL)
        cmbTemplate.Items.Clear()
        For Each objTemplate In objTemplateCollection
            ' Out letters are offered only .dot and .dotx templates, plus template id 1 whatever
            ' its file name. The other types list everything.
            If DocType = 2 Then
                If System.IO.Path.GetExtension(objTemplate.FileName) = ".dot" Or System.IO.Path.GetExtension(objTemplate.FileName) = ".dotx" Or objTemplate.ID = 1 Then
                    cmbTemplate.Items.Add(objTemplate.Description)
                End If
            Else
                cmbTemplate.Items.Add(objTemplate.Description)
            End If
        Next
    End Function

  
    ''' <summary>
    ''' Checks the card form before saving and moves focus to the first empty field. The order of
    ''' the checks decides where the user is sent: writer first, then subject, then keywords when
    ''' bolKeywordsRequired is set. A disabled subject box counts as nothing to check and passes at
    ''' once.
    ''' </summary>
    Public Function fnCheckRequiredFields(ByVal DocType As Integer) As Boolean
        Try

            Select Case DocType
                ' DocType 3 has an empty branch. Like any unknown type, it leaves the Select with
                ' no Return and so yields the Boolean default False.
                Case 3
                Case 1
                    With frInLetter
                        If .txtSubject.Enabled = False Then
                            Return True
                        End If
                        If .cmbWriter.Text = "" Then
                            .cmbWriter.Focus()
                            Return False
                        End If
                        If .txtSubject.Text = "" Then
                            .txtSubject.Focus()
                            Return False
                        End If
                        ' An empty txtKeywords sends focus to btKeywords, not to the text box.
                        If .txtKeywords.Text = "" And (bolKeywordsRequired = True) Then
                            .btKeywords.Focus()
                            Return False
                        End If
                        Return True
                    End With

                Case 2
                    With frOutletter
                        If .txtSubject.Enabled = False Then
                            Return True
                        End If
                        If .cmbWriter.Text = "" Then
                            .cmbWriter.Focus()
                            Return False
                        End If
                        If .txtSubject.Text = "" Then
                            .txtSubject.Focus()
                            Return False
                        End If
                        If .txtKeywords.Text = "" And (bolKeywordsRequired = True) Then
                            .btKeywords.Focus()
                            Return False
                        End If
                        Return True
                    End With


                Case 4

                    With frInternalDoc
                        If .txtSubject.Enabled = False Then
                            Return True
                        End If
                        If .cmbWriter.Text = "" Then
                            .cmbWriter.Focus()
                            Return False
                        End If
                        If .txtSubject.Text = "" Then
                            .txtSubject.Focus()
                            Return False
                        End If
                        If .txtKeywords.Text = "" And (bolKeywordsRequired = True) Then
                            .btKeywords.Focus()
                            Return False
                        End If
                        Return True
                    End With


            End Select

        Catch ex As Exception
            ' Any exception during the checks is shown and the card counts as invalid.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Checks that the card can hold files: its library folder exists on disk, it has an ID and it
    ''' has a writer. subButtons uses the result and reduces the toolbar to New and Close when it is
    ''' False.
    ''' </summary>
    Public Function fnCheckIntegrity(ByVal DocType As Integer) As Boolean
        Try

            Select Case DocType
                Case 3
                Case 1
                    With frInLetter
                        ' The library is resolved from the name shown in cmbDocLib through
                        ' objDocLibCollection.LibName to its FullPath.
                        If fnDirectoryExist(objDocLibCollection.LibName(.cmbDocLib.Text).FullPath) = False Then
                            Return False
                        End If
                        If .txtID.Text = "" Then
                            Return False
                        End If
                        If .cmbWriter.Text = "" Then
                            Return False
                        End If
                        Return True
                    End With

                Case 2
                    With frOutletter
                        If fnDirectoryExist(objDocLibCollection.LibName(.cmbDocLib.Text).FullPath) = False Then
                            Return False
                        End If
                        If .txtID.Text = "" Then
                            Return False
                        End If
                        If .cmbWriter.Text = "" Then
                            Return False
                        End If
                        Return True
                    End With

                Case 4
                    With frInternalDoc
                        If fnDirectoryExist(objDocLibCollection.LibName(.cmbDocLib.Text).FullPath) = False Then
                            Return False
                        End If
                        If .txtID.Text = "" Then
                            Return False
                        End If
                        If .cmbWriter.Text = "" Then
                            Return False
                        End If
                        Return True
                    End With

            End Select

        Catch ex As Exception
            ' An exception during the library lookup or the directory test is treated like a
            ' failed check.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Adjusts toolbar buttons after an integrity check. False disables the Panel1 buttons but
    ''' leaves New and Close usable. True turns Scan and Import back on and, for types 2 and 4,
    ''' enables the Office buttons that match the selected template. It only changes what the caller
    ''' has already set, so subPermissionPanel calls it after its own enabling pass.
    ''' </summary>
    Public Sub subButtons(ByVal DocType As Integer, ByVal integrity As Boolean)
        Select Case DocType

            Case 1


                With frInLetter
                    If integrity = False Then
                        ' The loop variable is typed Button, so every Panel1 child is cast to
                        ' Button. Any other kind of control in Panel1 raises an invalid cast here.
                        For Each ctrl As Windows.Forms.Button In .Panel1.Controls
                            ctrl.Enabled = False
                        Next

                        .btNew.Enabled = True
                        .btClose.Enabled = True
                        ' In-letters also disable every button placed directly on the form, found
                        ' through OfType so that other controls are skipped, and then the users
                        ' list.
                        For Each ctrl As Windows.Forms.Button In .Controls.OfType(Of System.Windows.Forms.Button)()
                            ctrl.Enabled = False
                        Next
                        .lbUsers.Enabled = False

                    Else
                        'Enable Scan and Import
                        .btScan.Enabled = True
                        .btImport.Enabled = True
                    End If
                End With

            Case 2

                With frOutletter
                    If integrity = False Then
                        For Each ctrl As Windows.Forms.Button In .Panel1.Controls
                            ctrl.Enabled = False
                        Next
                        ' This branch runs only when integrity is False, so the tab pages are
                        ' always disabled here.
                        For Each ctrl As Windows.Forms.Control In .TabControl.Controls
                            ctrl.Enabled = integrity
                        Next
                        .btNew.Enabled = True
                        .btClose.Enabled = True
                    Else
                        'Enable Scan and Import
                        .btScan.Enabled = True
                        .btImport.Enabled = True

                        ' The template is found by the text shown in cmbTemplate, so fnTemplate
                        ' must already have loaded a template with that description.
                        Dim objtemplate As Template = objTemplateCollection.Description(.cmbTemplate.Text)
                        Dim strExt As String = System.IO.Path.GetExtension(objtemplate.FileName)
                        ' Word stays on for Word templates and for a template file with no
                        ' extension. Excel and PowerPoint templates turn it off, and any other
                        ' extension leaves btWord as it was.
                        Select Case strExt
                            Case ".dot", ".dotx"
                                .btWord.Enabled = True
                            Case ".xlt", ".xltx"
                                .btWord.Enabled = False
                            Case ".pot", ".potx"
                                .btWord.Enabled = False
                            Case ""
                                .btWord.Enabled = True
                        End Select
                    End If
                End With

            Case 4

                With frInternalDoc
                    If integrity = False Then
                        For Each ctrl As Windows.Forms.Button In .Panel1.Controls
                            ctrl.Enabled = False
                        Next
                        .btNew.Enabled = True
                        .btClose.Enabled = True
                    Else
                        'Enable Scan and Import
                        .btScan.Enabled = True
                        .btImport.Enabled = True
                        Dim objtemplate As Template = objTemplateCollection.Description(.cmbTemplate.Text)
                        Dim strExt As String = System.IO.Path.GetExtension(objtemplate.FileName)
                        ' Each template kind enables its own Office button and disables the other
                        ' two. A template without an extension enables all three, and an
                        ' unrecognised extension changes none.
                        Select Case strExt
                            Case ".dot", ".dotx"
                                .btWord.Enabled = True
                                .btExcel.Enabled = False
                                .btPowerpoint.Enabled = False
                            Case ".xlt", ".xltx"
                                .btExcel.Enabled = True
                                .btWord.Enabled = False
                                .btPowerpoint.Enabled = False
                            Case ".pot", ".potx"
                                .btPowerpoint.Enabled = True
                                .btExcel.Enabled = False
                                .btWord.Enabled = False
                            Case ""
                                .btWord.Enabled = True
                                .btExcel.Enabled = True
                                .btPowerpoint.Enabled = True

                        End Select


                    End If
                End With

        End Select
    End Sub

    ''' <summary>
    ''' Reads the section column of the card's row from the table for DocType. Any other DocType
    ''' returns 0 without a lookup, and an exception returns 0 after its message.
    ''' </summary>
    Public Function fnGetCardSectionID(ByVal ID As Integer, ByVal DocType As Integer) As Integer
        Try
            Dim intResult As Integer
            Select Case DocType
                Case 1
                    intResult = fnLookup("section", "[in letters]", "ID=" & ID)
                Case 2
                    intResult = fnLookup("section", "[out letters]", "ID=" & ID)
                Case 4
                    intResult = fnLookup("section", "[out letters nail]", "ID=" & ID)
            End Select
            Return intResult
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Takes the number after the first T in a file name. For 125RRT3.docx the T is at position 6,
    ''' Mid gives 3.docx and Val stops at the extension, so it returns 3. With no T, InStr gives 0,
    ''' Mid starts at the first character and Val reads the leading card number instead. Callers
    ''' should therefore pass only names matched by a T pattern.
    ''' </summary>
    Public Function fnGetVer(ByVal strFileName As String) As Integer
        Try
            Dim intPos = InStr(strFileName, "T")
            Dim intVer = Val(Mid(strFileName, intPos + 1))
            Return intVer
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Returns the name of the card's main file in its library, without any T version suffix, or an
    ''' empty string when there is none. subPermissionPanel reads a non-empty result as meaning the
    ''' card has a document.
    ''' </summary>
    Public Function fnDocExist(ByVal ID As Integer, ByVal DocType As Integer, ByVal DocLibName As String) As String
        Dim strID = ID
        Dim strPath As String = ""
        Dim strExt As String = ""

        Select Case DocType
            Case 1
                strExt = "RR.*"
                ' An empty DocLibName falls back to the library currently shown on the form of
                ' that type.
                If DocLibName = "" Then
                    DocLibName = frInLetter.cmbDocLib.Text
                End If
                strPath = objDocLibCollection.LibName(DocLibName).FullPath
            Case 2
                strExt = "R.*"
                If DocLibName = "" Then
                    DocLibName = frOutletter.cmbDocLib.Text
                End If
                strPath = objDocLibCollection.LibName(DocLibName).FullPath

            Case 4
                strExt = "M.*"
                If DocLibName = "" Then
                    DocLibName = frInternalDoc.cmbDocLib.Text
                End If

                strPath = objDocLibCollection.LibName(DocLibName).FullPath

        End Select
        ' The pattern covers only the main name, for example 125RR.* in the library folder, so
        ' version files such as 125RRT1.docx do not match. Assigning to the function name sets the
        ' return value.
        fnDocExist = Dir(strPath & "\" & strID & strExt)
    End Function

    ''' <summary>
    ''' Sets which controls of the card form are enabled and colours PanelPermission, based on the
    ''' user's rights, the card's folder and the files on disk. PermissionType is worked out first.
    ''' The form state is then set in steps: whether a main file exists, the VER 3 section rule,
    ''' then whether the library folder exists, with each later step overriding the earlier ones.
    ''' The panel colour also serves as state: green for read-write with a file, orange for
    ''' read-only with a file, transparent for no file, red for a missing library. fnUpdateCard
    ''' refuses to save while the panel is red.
    ''' </summary>
    Public Sub subPermissionPanel(ByVal ID As Integer, ByVal DocType As Integer, Optional ByVal DocLibName As String = "")
        Dim PermissionType As Integer

        ' PermissionType 1 takes the read-only branches below, and 0, 2 and 3 take the read-write
        ' branches. Any other value matches neither, so the controls keep their previous state
        ' until the later steps.
        If VER = 0 Then    'IF VER=0 SO ALL USERS ARE SYSTEM ADMINS AND CAN MAKE ANY CHANGE
            PermissionType = 1
        ElseIf EmployeeID = "0000" Then 'IF ADMIN USER
            PermissionType = 0
        Else
            ' A row in tbDocPermissions for this document and user takes priority over the user's
            ' general SecurityLevel.
            Dim strPermission As String = fnLookup("PermissionType", "tbDocPermissions", "DocID=" & ID & " AND DocType=" & DocType & " AND EmployeeID ='" & EmployeeID & "'")
            If strPermission = "" Then 'NO PERMISSION FOR CURRENT USER
                PermissionType = objUserAccounts.UserID(EmployeeID).SecurityLevel
            Else

                ' Only -1 and 0 are mapped. Any other stored text leaves PermissionType at its
                ' initial 0; for example, a stored 5 gives read-write.
                Select Case strPermission
                    Case "-1"
                        PermissionType = 2 'HAS PERMISION AS VIEWER
                    Case "0"
                        PermissionType = 1 'NO PERMISSION FOR CURRENT USER
                End Select
            End If

        End If

        ' subDocTypeValues must run first, so that dpFOLDER holds this form's folder text before
        ' the active check reads it.
        subDocTypeValues(DocType)
        If ID <> 0 Then

            ' A saved card in an inactive folder becomes read-only whatever the user's rights. A
            ' new card (ID 0) is exempt.
            If objFolderCollection.FullPath(dpFOLDER).Active = 0 Then
                PermissionType = 1
            End If
        End If

        Select Case DocType
            Case 1


                With frInLetter
                    Dim ctrl As Windows.Forms.Control
                    Dim ctrlB As Windows.Forms.Button
                    Dim p As Panel = .PanelPermission
                    ' Whether a main file exists on disk decides the panel colour and whether Open
                    ' is offered.
                    If fnDocExist(ID, DocType, DocLibName) <> "" Then

                        Select Case PermissionType
                            Case 1
                                'ReadOnly
                                p.BackColor = dpColorOrange
                                ' Read-only first disables every top-level control and every
                                ' Panel1 button. It then re-enables just the two panels, txtID,
                                ' Open and Close, enough to view the card and its document.
                                For Each ctrl In .Controls
                                    ctrl.Enabled = False
                                Next
                                For Each ctrlB In .Panel1.Controls
                                    ctrlB.Enabled = False
                                Next
                                .Panel2.Enabled = True
                                .Panel1.Enabled = True
                                .txtID.Enabled = True
                                .btOpenDoc.Enabled = True
                                .btOpenDoc.BackColor = dpColorGreen
                                .btClose.Enabled = True

                            ' Read-write enables everything first. subButtons then runs so that a
                            ' failed integrity check can still reduce the toolbar.
                            Case 0, 2, 3
                                'ReadWrite

                                p.BackColor = dpColorGreen
                                For Each ctrl In .Controls
                                    ctrl.Enabled = True
                                Next
                                For Each ctrlB In .Panel1.Controls
                                    ctrlB.Enabled = True
                                Next
                                .btOpenDoc.BackColor = dpColorGreen
                                subButtons(DocType, fnCheckIntegrity(DocType))

                        End Select

                    Else
                        ' With no file the panel colour is cleared and Open is shown in silver,
                        ' since there is nothing to open.
                        p.BackColor = Color.Transparent
                        Select Case PermissionType
                            Case 1
                                'ReadOnly
                                For Each ctrl In .Controls
                                    ctrl.Enabled = False
                                Next
                                For Each ctrlB In .Panel1.Controls
                                    ctrlB.Enabled = False
                                Next
                                .Panel2.Enabled = True
                                .Panel1.Enabled = True
                                .txtID.Enabled = True
                                .btClose.Enabled = True
                                .btOpenDoc.BackColor = Color.Silver

                            Case 0, 2, 3
                                'ReadWrite
                                For Each ctrl In .Controls
                                    ctrl.Enabled = True
                                Next
                                For Each ctrlB In .Panel1.Controls
                                    ctrlB.Enabled = True
                                Next
                                ' Buttons that act on an existing document stay off when there is
                                ' no file, even in read-write mode.
                                .btOpenDoc.Enabled = False
                                .btOpenDoc.BackColor = Color.Silver
                                .btRevisions.Enabled = False
                                .btSendMail.Enabled = False
                                .btDelete.Enabled = False
                                .btAlert.Enabled = False

                                subButtons(DocType, fnCheckIntegrity(DocType))

                                ' An unsaved card (ID 0) also loses Scan, Import, Folders, More
                                ' and Keywords, including any that subButtons has just turned back
                                ' on.
                                If ID = 0 Then
                                    .btScan.Enabled = False
                                    .btImport.Enabled = False
                                    .btFolders.Enabled = False
                                    .btMore.Enabled = False
                                    .btKeywords.Enabled = False
                                    .btOpenDoc.BackColor = Color.Silver
                                End If

                        End Select
                    End If
                    'If not admin then in-letters and out_letters are read-only
                    If Ver = 3 Then

                        ' Under VER 3, the folder and library controls stay enabled only for a
                        ' card of the user's own section in an active folder, and only for users
                        ' who are not read-only. The 0000 account always keeps them.
                        If fnLookup("section", "[in letters]", "id=" & ID) <> SectionID Or (objFolderCollection.FullPath(dpFOLDER).Active = 0) Then
                            .btFolders.Enabled = False
                            .cmbDocLib.Enabled = False
                        Else
                            If PermissionType <> 1 Then
                                .btFolders.Enabled = True
                                .cmbDocLib.Enabled = True
                            End If

                        End If
                        If EmployeeID = "0000" Then
                            .btFolders.Enabled = True
                            .cmbDocLib.Enabled = True
                        End If
                    End If
                    ' A missing library folder overrides every state set above. The panel turns
                    ' red, controls drop to view-only, and New stays available to users who are
                    ' not read-only.
                    If fnDirectoryExist(objDocLibCollection.LibName(.cmbDocLib.Text).FullPath) = False Then
                        p.BackColor = dpColorRed
                        For Each ctrl In .Controls
                            ctrl.Enabled = False
                        Next
                        For Each ctrlB In .Panel1.Controls
                            ctrlB.Enabled = False
                        Next
                        .Panel2.Enabled = True
                        .Panel1.Enabled = True
                        .txtID.Enabled = True
                        .btClose.Enabled = True
                        .btOpenDoc.BackColor = Color.Silver

                        If PermissionType <> 1 Then
                            .btNew.Enabled = True
                        End If
                    End If
                    ' More is re-enabled after every branch, including the lockdowns.
                    .btMore.Enabled = True
                    ' The colour set above is read back here. Red, orange or read-only locks the
                    ' form through subLockForm(False); any other state unlocks it.
                    If p.BackColor = dpColorRed Or p.BackColor = dpColorOrange Or (PermissionType = 1) Then
                        subLockForm(False)
                    Else

                        subLockForm(True)
                    End If
                    ' txtFolder is enabled last, so it stays usable in every state.
                    .txtFolder.Enabled = True

                End With

            Case 2
                With frOutletter
                    Dim ctrl As Windows.Forms.Control
                    Dim ctrlB As Windows.Forms.Button
                    Dim p As Panel = .PanelPermission
                    If fnDocExist(ID, DocType, DocLibName) <> "" Then

                        Select Case PermissionType

                            Case 1
                                'ReadOnly
                                p.BackColor = dpColorOrange
                                For Each ctrl In .Controls
                                    ctrl.Enabled = False
                                Next
                                For Each ctrlB In .Panel1.Controls
                                    ctrlB.Enabled = False
                                Next
                                ' Out letters also switch each tab page of the TabControl one by
                                ' one, in addition to the top-level loop.
                                For Each ctrl In .TabControl.Controls
                                    ctrl.Enabled = False
                                Next
                                .Panel1.Enabled = True
                                .Panel2.Enabled = True
                                .txtID.Enabled = True
                                .btOpenDoc.Enabled = True
                                .btOpenDoc.BackColor = dpColorGreen
                                .btClose.Enabled = True
                            ' As for in-letters, the blanket enable comes before subButtons, so
                            ' integrity can still take buttons away.
                            Case 0, 2, 3
                                'ReadWrite

                                p.BackColor = dpColorGreen
                                For Each ctrl In .Controls
                                    ctrl.Enabled = True
                                Next
                                For Each ctrlB In .Panel1.Controls
                                    ctrlB.Enabled = True
                                Next
                                For Each ctrl In .TabControl.Controls
                                    ctrl.Enabled = True
                                Next
                                .btOpenDoc.BackColor = dpColorGreen
                                subButtons(DocType, fnCheckIntegrity(DocType))

                        End Select
                    Else
                        ' The out-letter no-file path follows the in-letter one, with the tab
                        ' pages switched as well.
                        p.BackColor = Color.Transparent
                        Select Case PermissionType
                            Case 1
                                'ReadOnly
                                For Each ctrl In .Controls
                                    ctrl.Enabled = False
                                Next
                                For Each ctrlB In .Panel1.Controls
                                    ctrlB.Enabled = False
                                Next
                                For Each ctrl In .TabControl.Controls
                                    ctrl.Enabled = False
                                Next
                                .Panel1.Enabled = True
                                .Panel2.Enabled = True
                                .txtID.Enabled = True
                                .btClose.Enabled = True
                                .btOpenDoc.BackColor = Color.Silver
                            Case 0, 2, 3
                                'ReadWrite

                                For Each ctrl In .Controls
                                    ctrl.Enabled = True
                                Next
                                For Each ctrlB In .Panel1.Controls
                                    ctrlB.Enabled = True
                                Next
                                For Each ctrl In .TabControl.Controls
                                    ctrl.Enabled = True
                                Next
                                .btOpenDoc.Enabled = False
                                .btOpenDoc.BackColor = Color.Silver
                                .btRevisions.Enabled = False
                                .btSendMail.Enabled = False
                                .btDelete.Enabled = False
                                .btAlert.Enabled = False
                                subButtons(DocType, fnCheckIntegrity(DocType))

                                ' An unsaved out letter also loses the Word button and every tab
                                ' page.
                                If ID = 0 Then
                                    .btWord.Enabled = False
                                    .btScan.Enabled = False
                                    .btImport.Enabled = False
                                    .btFolders.Enabled = False
                                    .btMore.Enabled = False
                                    .btKeywords.Enabled = False
                                    .btOpenDoc.BackColor = Color.Silver
                                    For Each ctrl In .TabControl.Controls
                                        ctrl.Enabled = False
                                    Next

                                End If
                        End Select
                    End If

                    'If not admin then in-letters and out_letters are read-only
                    If Ver = 3 Then
                        If Ver = 3 Then
                            ' The section comes from [out letters] for the out-letter version of
                            ' the VER 3 rule.
                            If fnLookup("section", "[out letters]", "id=" & ID) <> SectionID Or (objFolderCollection.FullPath(dpFOLDER).Active = 0) Then
                                .btFolders.Enabled = False
                                .cmbDocLib.Enabled = False
                            Else
                                If PermissionType <> 1 Then
                                    .btFolders.Enabled = True
                                    .cmbDocLib.Enabled = True
                                End If

                            End If
                            If EmployeeID = "0000" Then
                                .btFolders.Enabled = True
                                .cmbDocLib.Enabled = True
                            End If
                        End If
                    End If
                    ' A missing library folder locks the out-letter form the same way, with New
                    ' left for users who are not read-only.
                    If fnDirectoryExist(objDocLibCollection.LibName(.cmbDocLib.Text).FullPath) = False Then
                        p.BackColor = dpColorRed
                        For Each ctrl In .Controls
                            ctrl.Enabled = False
                        Next
                        For Each ctrlB In .Panel1.Controls
                            ctrlB.Enabled = False
                        Next
                        .Panel1.Enabled = True
                        .Panel2.Enabled = True
                        .txtID.Enabled = True
                        .btClose.Enabled = True
                        .btOpenDoc.BackColor = Color.Silver
                        If PermissionType <> 1 Then
                            .btNew.Enabled = True
                        End If
                    End If
                    .btMore.Enabled = True
                    ' Red, orange or read-only locks the form; any other state unlocks it.
                    If p.BackColor = dpColorRed Or p.BackColor = dpColorOrange Or (PermissionType = 1) Then
                        subLockForm(False)
                    Else

                        subLockForm(True)
                    End If
                    .txtFolder.Enabled = True

                End With

            Case 4
                With frInternalDoc
                    Dim ctrl As Windows.Forms.Control
                    Dim ctrlB As Windows.Forms.Button
                    Dim p As Panel = .PanelPermission
                    ' Internal documents use the same file test. They have no tab pages to switch
                    ' here.
                    If fnDocExist(ID, DocType, DocLibName) <> "" Then

                        Select Case PermissionType

                            Case 1
                                'ReadOnly
                                p.BackColor = dpColorOrange
                                For Each ctrl In .Controls
                                    ctrl.Enabled = False
                                Next
                                For Each ctrlB In .Panel1.Controls
                                    ctrlB.Enabled = False
                                Next

                                .Panel1.Enabled = True
                                .Panel2.Enabled = True
                                .txtID.Enabled = True
                                .btOpenDoc.Enabled = True
                                .btOpenDoc.BackColor = dpColorGreen
                                .btClose.Enabled = True
                            ' In read-write, subButtons afterwards picks the Word, Excel or
                            ' PowerPoint button that fits the template.
                            Case 0, 2, 3
                                'ReadWrite

                                p.BackColor = dpColorGreen
                                For Each ctrl In .Controls
                                    ctrl.Enabled = True
                                Next
                                For Each ctrlB In .Panel1.Controls
                                    ctrlB.Enabled = True
                                Next

                                .btOpenDoc.BackColor = dpColorGreen
                                subButtons(DocType, fnCheckIntegrity(DocType))

                        End Select
                    Else
                        ' The no-file path for internal documents clears the colour and greys
                        ' Open.
                        p.BackColor = Color.Transparent
                        Select Case PermissionType
                            Case 1
                                'ReadOnly
                                For Each ctrl In .Controls
                                    ctrl.Enabled = False
                                Next
                                For Each ctrlB In .Panel1.Controls
                                    ctrlB.Enabled = False
                                Next
                                .Panel1.Enabled = True
                                .Panel2.Enabled = True
                                .txtID.Enabled = True
                                .btClose.Enabled = True
                                .btOpenDoc.BackColor = Color.Silver
                            Case 0, 2, 3
                                'ReadWrite

                                For Each ctrl In .Controls
                                    ctrl.Enabled = True
                                Next
                                For Each ctrlB In .Panel1.Controls
                                    ctrlB.Enabled = True
                                Next
                                .btOpenDoc.Enabled = False
                                .btOpenDoc.BackColor = Color.Silver
                                .btRevisions.Enabled = False
                                .btSendMail.Enabled = False
                                .btDelete.Enabled = False
                                .btAlert.Enabled = False
                                subButtons(DocType, fnCheckIntegrity(DocType))
                                ' An unsaved internal document loses all three Office buttons
                                ' along with the other card-dependent ones.
                                If ID = 0 Then
                                    .btWord.Enabled = False
                                    .btScan.Enabled = False
                                    .btExcel.Enabled = False
                                    .btImport.Enabled = False
                                    .btPowerpoint.Enabled = False
                                    .btFolders.Enabled = False
                                    .btMore.Enabled = False
                                    .btKeywords.Enabled = False
                                    .btOpenDoc.BackColor = Color.Silver
                                End If
                        End Select
                    End If

                    'If not admin then in-letters and out_letters are read-only
                    If Ver = 3 Then
                        ' The section comes from [out letters nail], the table for DocType 4.
                        If fnLookup("section", "[out letters nail]", "id=" & ID) <> SectionID Or (objFolderCollection.FullPath(dpFOLDER).Active = 0) Then
                            .btFolders.Enabled = False
                            .cmbDocLib.Enabled = False
                        Else
                            If PermissionType <> 1 Then
                                .btFolders.Enabled = True
                                .cmbDocLib.Enabled = True
                            End If

                        End If
                        If EmployeeID = "0000" Then
                            .btFolders.Enabled = True
                            .cmbDocLib.Enabled = True
                        End If
                    End If
                    ' This is the same library-folder lockdown as on the other two forms.
                    If fnDirectoryExist(objDocLibCollection.LibName(.cmbDocLib.Text).FullPath) = False Then
                        p.BackColor = dpColorRed
                        For Each ctrl In .Controls
                            ctrl.Enabled = False
                        Next
                        For Each ctrlB In .Panel1.Controls
                            ctrlB.Enabled = False
                        Next

                        .Panel1.Enabled = True
                        .Panel2.Enabled = True
                        .txtID.Enabled = True
                        .btClose.Enabled = True
                        .btOpenDoc.BackColor = Color.Silver
                        If PermissionType <> 1 Then
                            .btNew.Enabled = True
                        End If
                    End If
                    .btMore.Enabled = True
                    ' The panel colour again decides whether subLockForm locks or unlocks the
                    ' form.
                    If p.BackColor = dpColorRed Or p.BackColor = dpColorOrange Or (PermissionType = 1) Then
                        subLockForm(False)
                    Else

                        subLockForm(True)
                    End If
                    .txtFolder.Enabled = True

                End With


        End Select
    End Sub

    ''' <summary>
    ''' Appends the full name of each active user (Active = -1) in the current SectionID to
    ''' cmbWriter. The combo is not cleared first, so each call adds another copy of the names.
    ''' </summary>
    Public Sub subWriter(ByVal cmbWriter As Windows.Forms.ComboBox)
        Dim objUser As UserAccount

        For Each objUser In objUserAccounts
            If objUser.Section = SectionID And objUser.Active = -1 Then
                cmbWriter.Items.Add(objUser.FullName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Widens the writer list under VER 3 only. The 0000 account gets every active user. Any other
    ''' user opening a card from a different section gets the active users of both sections. A card
    ''' in the user's own section, or any VER other than 3, leaves the combo as it is.
    ''' </summary>
    Private Sub subWriter_3(ByVal cmbWriter As Windows.Forms.ComboBox, ByVal DocSectionID As Integer)
        Dim objUser As UserAccount
        If VER = 3 Then
            If EmployeeID = "0000" Then
                cmbWriter.Items.Clear()
                For Each objUser In objUserAccounts
                    If objUser.Active = -1 Then
                        cmbWriter.Items.Add(objUser.FullName)
                    End If

                Next
            Else
                'External letters
                If SectionID <> DocSectionID Then
                    cmbWriter.Items.Clear()
                    For Each objUser In objUserAccounts
                        If objUser.Active = -1 And (objUser.Section = SectionID Or objUser.Section = DocSectionID) Then
                            cmbWriter.Items.Add(objUser.FullName)
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' "NA" is the default returned when no folder was saved in the cyrania14 settings, and it
    ''' shows as an empty box.
    ''' </summary>
    Public Sub subFolder(ByVal txtFolder As Windows.Forms.TextBox)
        Dim strFolder As String = GetSetting("cyrania14", "defaults", "MyFolder", "NA")
        If strFolder = "NA" Then
            txtFolder.Text = ""
        Else
            txtFolder.Text = strFolder
        End If
    End Sub

    ''' <summary>
    ''' Lists library names in collection order. These names are later turned back into paths and
    ''' codes through LibName.
    ''' </summary>
    Public Sub subDocLibraries(ByVal cmbDocLib As ComboBox)
        Dim objDocLib As DocLib
        For Each objDocLib In objDocLibCollection
            cmbDocLib.Items.Add(objDocLib.Name)
        Next
    End Sub


    ''' <summary>
    ''' Sections with an ID of 0 or less are not offered.
    ''' </summary>
    Public Sub subSections(ByVal cmbSections As Windows.Forms.ComboBox)
        Dim objSection As Section

        For Each objSection In objSectionCollection
            If objSection.ID > 0 Then
                cmbSections.Items.Add(objSection.Name)
            End If

        Next
    End Sub


    ''' <summary>
    ''' Under VER 3, a user other than 0000 sees classifications whose SectionID is 0 or the given
    ''' section. Everyone else sees all of them, ordered by name.
    ''' </summary>
    Public Sub subClassifications(ByVal cmbClassifications As Windows.Forms.ComboBox, ByVal intSEctionID As Integer, ByVal strEmployeeID As String)
        Dim strSQLclassifications As String


        If VER = 3 Then
            If strEmployeeID = "0000" Then
                strSQLclassifications = "SELECT * FROM Classification ORDER BY classification"
            Else

                strSQLclassifications = "SELECT * FROM Classification WHERE SectionID=0 OR SectionID=" & intSEctionID & " ORDER BY classification"
            End If
        Else
            strSQLclassifications = "SELECT * FROM Classification ORDER BY classification"
        End If


        ' The query, the connection string and the column name Classification are handed to
        ' subPopulateCombo.
        subPopulateCombo(cmbClassifications, strSQLclassifications, connStr, "Classification")

    End Sub


    ''' <summary>
    ''' Yellow flags an empty control and white a filled one. fnPopulateCard applies this to txtID
    ''' after loading.
    ''' </summary>
    Public Sub subBackColor(ByVal ctrl As Windows.Forms.Control)
        If ctrl.Text = "" Then
            ctrl.BackColor = Color.Yellow
        Else
            ctrl.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Creates a blank card row through spCreateNewCard14 and returns the new ID, read from the
    ''' first column of the first result row. It then adds the card's security entries and logs
    ''' CREATE_NEW_CARD. On an exception the message is shown and the Integer default 0 is returned.
    ''' </summary>
    Public Function fnCreateNewCard(ByVal DocType As Integer) As Integer
        Try
            Dim cnn As New SqlConnection(connStr)
            Dim comm As New SqlCommand
            Dim intResult As Integer
            ' A user whose section is 0 creates the card in section 1.
            Dim intSection As Integer = IIf(objUserAccounts.UserID(EmployeeID).Section = 0, 1, objUserAccounts.UserID(EmployeeID).Section)
            Dim strFullName As String
            Dim strComputerID As String
            ' Apostrophes are doubled before the name is sent as a parameter, so a name with one
            ' apostrophe reaches the procedure with two.
            strFullName = Replace(objUserAccounts.UserID(EmployeeID).FullName, "'", "''")
            ' The 0000 account is always recorded as Administrator.
            If EmployeeID = "0000" Then
                strFullName = "Administrator"
            End If
            strComputerID = System.Environment.MachineName

            ' The procedure receives the section, the type, the user's name and the local machine
            ' name.
            comm.CommandType = System.Data.CommandType.StoredProcedure
            comm.CommandText = "spCreateNewCard14"
            comm.Connection = cnn

            comm.Parameters.AddWithValue("@Section", intSection)
            comm.Parameters.AddWithValue("@DocType", DocType)
            comm.Parameters.AddWithValue("@FullName", strFullName)
            comm.Parameters.AddWithValue("@ComputerID", strComputerID)

            cnn.Open()
            intResult = comm.ExecuteScalar
            cnn.Close()

            'ADD SECURITY TO DOCUMENT
            subAddSecurityToNewCard(intResult, DocType)

            ' The trace is written only after the row and its security exist, so an exception in
            ' either step skips it.
            subAddTrace(intResult, modTraceLog.CREATE_NEW_CARD, String.Empty, DocType, String.Empty, String.Empty, String.Empty, String.Empty)
            Return intResult

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    ''' <summary>
    ''' Saves the CurrentDocType form through spUpdateCard14, possibly converting the card to
    ''' NewDocType. It then refreshes shared folders, traces field and keyword changes, and clears
    ''' bolDirty. It returns False for ID 0, for a user with SecurityLevel 1, or when the form's
    ''' panel is red. The optional arguments use NA to mean "take the value from the form". There is
    ''' no Try here, so database and date-parsing errors reach the caller.
    ''' </summary>
    Public Function fnUpdateCard(ByVal ID As Integer, ByVal CurrentDocType As Integer, ByVal NewDocType As Integer, Optional ByVal strSubject As String = "NA", Optional ByVal strDocLibname As String = "NA") As Boolean
        If ID = 0 Then
            Return False
        End If
        If objUserAccounts.UserID(EmployeeID).SecurityLevel = 1 Then
            Return False
        End If
        Dim cnn As New SqlConnection(connStr)
        Dim comm As SqlCommand
        Dim intDocFolderID As Integer
        Dim strNewSubject As String = ""
        Dim strFolder As String = ""
        Dim strClassification As String = ""
        Dim strReference As String = ""
        Dim strNote As String = ""
        Dim strKeywords As String
        Dim strLibCode As String = ""
        Dim strCareOf As String
        Dim strVdate, strCareOfDate, strCodDate As String
        Dim strWriterID As String = ""


        ' These defaults apply to types that do not edit these fields: care-of Pending, and every
        ' date today as yyyy-MM-dd text, the form in which dates are sent.
        strCareOf = "Pending"
        strCareOfDate = Format(DateValue(Now), "yyyy-MM-dd")
        strVdate = Format(DateValue(Now), "yyyy-MM-dd")
        strCodDate = Format(DateValue(Now), "yyyy-MM-dd")


        comm = New SqlCommand
        comm.CommandType = System.Data.CommandType.StoredProcedure
        comm.CommandText = "spUpdateCard14"
        comm.Connection = cnn

        ' Beep sounds on every save attempt that gets past the early checks.
        Beep()

        strSubject = fnRemoveApastrophe(strSubject)
        Select Case CurrentDocType
            Case 1
                With frInLetter
                    'Read Only Security Level
                    If .PanelPermission.BackColor = dpColorRed Then
                        Return False
                    End If
                    ' An explicit strSubject takes priority over the form's subject box.
                    strNewSubject = IIf(strSubject = "NA", fnRemoveApastrophe(.txtSubject.Text), strSubject)
                    strFolder = .txtFolder.Text
                    ' The numeric folder ID is found from the path text, so txtFolder must hold a
                    ' path known to objFolderCollection.
                    intDocFolderID = objFolderCollection.FullPath(strFolder).FolderID
                    strClassification = .cmbClassification.Text
                    ' In-letters store NA for a blank reference and a single space for a blank
                    ' note, so neither column gets an empty string. The other types send the
                    ' reference as typed.
                    strReference = IIf(.txtRef.Text = "", "NA", fnRemoveApastrophe(.txtRef.Text))
                    strNote = IIf(.txtNote.Text = "", " ", fnRemoveApastrophe(.txtNote.Text))
                    strVdate = Format(.txtDate.Value, "yyyy-MM-dd")
                    strCodDate = Format(.txtReceivedDate.Value, "yyyy-MM-dd")
                    strKeywords = .txtKeywords.Text
                    ' A blank care-of resets to Pending dated today and writes that date back to
                    ' the form. A filled care-of keeps its date, or gets today's date when the
                    ' date box is empty.
                    If .txtCareOf.Text = "" Then
                        strCareOf = "Pending"
                        strCareOfDate = Format(DateValue(Now), "yyyy-MM-dd")
                        .txtCareOfDate.Text = Format(DateValue(Now), "yyyy-MM-dd")
                    Else
                        strCareOf = fnRemoveApastrophe(.txtCareOf.Text)
                        If .txtCareOfDate.Text = "" Then
                            .txtCareOfDate.Text = Format(DateValue(Now), "yyyy-MM-dd")
                        End If
                        ' DateValue parses the text in the date box, so text that is not a date
                        ' raises an exception that reaches the caller.
                        strCareOfDate = Format(DateValue(.txtCareOfDate.Text), "yyyy-MM-dd")
                    End If
                    ' The library code comes from the override name when one is given, otherwise
                    ' from the form's combo.
                    strLibCode = objDocLibCollection.LibName(IIf(strDocLibname = "NA", .cmbDocLib.Text, strDocLibname)).Code

                End With

                ' The writer depends on the target type. Staying an in-letter keeps the combo
                ' text; converting to 2 or 4 records the current EmployeeID; 3 sets nothing and
                ' leaves the empty string.
                Select Case NewDocType
                    Case 1
                        strWriterID = fnRemoveApastrophe(frInLetter.cmbWriter.Text) 'Receive info
                    Case 2, 4
                        strWriterID = EmployeeID 'Send Info
                    Case 3
                End Select


            Case 2
                With frOutletter
                    'Read Only Security Level
                    If .PanelPermission.BackColor = dpColorRed Then
                        Return False
                    End If
                    strNewSubject = IIf(strSubject = "NA", fnRemoveApastrophe(.txtSubject.Text), strSubject)
                    strFolder = .txtFolder.Text
                    intDocFolderID = objFolderCollection.FullPath(strFolder).FolderID
                    strClassification = .cmbClassification.Text
                    strReference = .txtRef.Text
                    strNote = IIf(.txtNote.Text = "", " ", fnRemoveApastrophe(.txtNote.Text))
                    strVdate = Format(.txtDate.Value, "yyyy-MM-dd")
                    strKeywords = .txtKeywords.Text
                    ' The library code is chosen as for in-letters.
                    strLibCode = objDocLibCollection.LibName(IIf(strDocLibname = "NA", .cmbDocLib.Text, strDocLibname)).Code

                End With

                ' Out letters store a user ID as writer, so for 2 or 4 the full name in the combo
                ' is mapped to an ID. Converting to an in-letter instead stores the FullName found
                ' through UserID and resets care-of to Pending.
                Select Case NewDocType
                    Case 1
                        strWriterID = objUserAccounts.UserID(frOutletter.cmbWriter.Text).FullName 'Receive info
                        strCareOf = "Pending"

                    Case 2, 4
                        strWriterID = objUserAccounts.UserFullName(frOutletter.cmbWriter.Text).ID 'Send Info
                    Case 3
                End Select


            Case 4
                With frInternalDoc

                    'Read Only Security Level
                    If .PanelPermission.BackColor = dpColorRed Then
                        Return False
                    End If
                    strNewSubject = IIf(strSubject = "NA", fnRemoveApastrophe(.txtSubject.Text), strSubject)
                    strFolder = .txtFolder.Text
                    intDocFolderID = objFolderCollection.FullPath(strFolder).FolderID
                    strClassification = .cmbClassification.Text
                    strReference = .txtRef.Text
                    strNote = IIf(.txtNote.Text = "", " ", fnRemoveApastrophe(.txtNote.Text))
                    strVdate = Format(.txtDate.Value, "yyyy-MM-dd")
                    strLibCode = objDocLibCollection.LibName(IIf(strDocLibname = "NA", .cmbDocLib.Text, strDocLibname)).Code
                    strKeywords = .txtKeywords.Text
                End With


                ' Converting an internal document to an in-letter also resets the care-of date to
                ' today. NewDocType 3 has no branch here and keeps the empty writer.
                Select Case NewDocType
                    Case 1
                        strWriterID = objUserAccounts.UserID(frInternalDoc.cmbWriter.Text).FullName 'Receive info
                        strCareOf = "Pending"
                        strCareOfDate = Format(DateValue(Now), "yyyy-MM-dd")
                    Case 2, 4
                        strWriterID = objUserAccounts.UserFullName(frInternalDoc.cmbWriter.Text).ID 'Send Info
                End Select

        End Select


        ' These checks catch Nothing only; an empty string passes through unchanged.
        If IsNothing(strNewSubject) Then
            strNewSubject = "NA"
        End If

        If IsNothing(strWriterID) Then
            strWriterID = EmployeeID
        End If

        ' Dates are sent as yyyy-MM-dd strings, not as DateTime values.
        comm.Parameters.AddWithValue("@NewDocType", NewDocType)
        comm.Parameters.AddWithValue("@vDate ", strVdate)
        comm.Parameters.AddWithValue("@vReceivedDate", strCodDate)
        comm.Parameters.AddWithValue("@WriterID", strWriterID)
        comm.Parameters.AddWithValue("@Subject", strNewSubject)
        comm.Parameters.AddWithValue("@Folder", strFolder)
        comm.Parameters.AddWithValue("@FolderID", intDocFolderID)
        comm.Parameters.AddWithValue("@classification", strClassification)
        comm.Parameters.AddWithValue("@DocLib", strLibCode)
        comm.Parameters.AddWithValue("@Note", strNote)
        comm.Parameters.AddWithValue("@Ref ", strReference)
        comm.Parameters.AddWithValue("@CareOf", strCareOf)
        comm.Parameters.AddWithValue("@vCareOfDate", strCareOfDate)
        comm.Parameters.AddWithValue("@ID", ID)

        cnn.Open()
        comm.ExecuteNonQuery()
        cnn.Close()

        'ADD SECURITY TO DOCUMENT
        subUpdateSharedFoldersOfCard(ID, NewDocType)

        ' subTraceCard receives every saved value together with both document types.
        subTraceCard(ID, CurrentDocType, NewDocType, strVdate, strWriterID, strNewSubject, strFolder, strClassification, strLibCode, strNote, strReference, strCodDate, strCareOf, strCareOfDate)

        'Trace Addition of Keywords
        If strKeywords <> oldKEYWORDS(CurrentDocType) Then
            ' oldKEYWORDS is indexed by the current type, the index fnPopulateCard stored it
            ' under. The trace entry itself is filed under the new type.
            subAddTrace(ID, modTraceLog.CHANGE_KEYWORDS, "", NewDocType, strNewSubject, oldKEYWORDS(CurrentDocType), strKeywords, "")
        End If

        ' bolDirty is cleared only on success; every early False leaves it unchanged.
        bolDirty = False
        Return True
    End Function


    ''' <summary>
    ''' Loads card ID into the form for DocType through spPopulateCard14, which also receives the
    ''' card's section, the user and VER. It returns the number of rows read, so 0 means nothing was
    ''' shown. After loading, the form values are copied into the old* arrays for this DocType, and
    ''' fnUpdateCard compares keywords against these copies. Any exception is shown and returns 0.
    ''' </summary>
    Public Function fnPopulateCard(ByVal ID As Integer, ByVal DocType As Integer) As Integer
        Try
            Dim cnn As New SqlConnection(connStr)
            Dim comm As New SqlCommand
            ' The section is looked up before the procedure runs, because it is both the
            ' @SectionID argument and the input to subWriter_3.
            Dim intSectionDoc As Integer = fnGetCardSectionID(ID, DocType)
            comm.CommandType = System.Data.CommandType.StoredProcedure
            comm.CommandText = "spPopulateCard14"
            comm.Connection = cnn
            comm.Parameters.AddWithValue("@SectionID", intSectionDoc)
            comm.Parameters.AddWithValue("@DocType", DocType)
            comm.Parameters.AddWithValue("@EmployeeID", EmployeeID)
            comm.Parameters.AddWithValue("@ID", ID)
            comm.Parameters.AddWithValue("@VER", VER)
            Dim myReader As SqlDataReader
            Dim i As Integer = 0

            Select Case DocType

                Case 1


                    With frInLetter
                        .Text = OrgName
                        .txtID.Text = ID


                        cnn.Open()
                        myReader = comm.ExecuteReader(CommandBehavior.CloseConnection)

                        ' Each row overwrites the form. If several rows came back, the last one
                        ' would be shown while i counts them all.
                        While myReader.Read
                            ' In-letter columns: letter date and sending date fill the two date
                            ' pickers, and file holds the folder path.
                            .txtDate.Value = myReader("letter date")
                            .txtReceivedDate.Value = myReader("sending date")
                            .txtSubject.Text = myReader("subject")
                            .cmbWriter.Text = myReader("writer")
                            .txtFolder.Text = myReader("file")
                            .txtRef.Text = myReader("reference")
                            .cmbClassification.Text = myReader("classification")
                            ' fnParseKeywords opens its own connection, so it can run while this
                            ' reader is still open.
                            .txtKeywords.Text = fnParseKeywords(ID, DocType)
                            .txtNote.Text = IIf(IsDBNull(myReader("comments")), "", myReader("comments"))
                            ' LibCode and section are stored as codes and turned into names
                            ' through the in-memory collections.
                            .cmbDocLib.Text = objDocLibCollection(myReader("LibCode")).Name
                            .cmbWorkgroup.Text = objSectionCollection(myReader("section")).Name
                            ' A null care-of becomes Pending and a null care-of date becomes
                            ' today, the same defaults fnUpdateCard writes.
                            .txtCareOf.Text = IIf(IsDBNull(myReader("care of")), "Pending", myReader("care of"))
                            .txtCareOfDate.Text = IIf(IsDBNull(myReader("care of date")), DateValue(Now), myReader("care of date"))

                            ' An open frMore window is refreshed with the same card.
                            If frMore.Visible = True Then
                                subPopulatrMoreForm(ID, DocType)
                            End If
                            If VER = 3 Then

                                ' Under VER 3 the window title also shows the card's workgroup.
                                .Text = OrgName & "  " & .cmbWorkgroup.Text


                            End If
                            i += 1
                        End While
                        cnn.Close()

                        ' subPopulateSendTo reads frInLetter.txtID, which was set above, so it
                        ' must run after the ID is in place.
                        subPopulateSendTo()


                        subBackColor(.txtID)
                        'Update old values

                        oldDATE(DocType) = .txtDate.Text
                        ' Only in-letters keep snapshots of the received date and the care-of
                        ' fields.
                        oldRECEIVED_DATE(DocType) = .txtReceivedDate.Text
                        oldSUBJECT(DocType) = .txtSubject.Text
                        oldWRITER(DocType) = .cmbWriter.Text
                        oldFOLDER(DocType) = .txtFolder.Text
                        oldREF(DocType) = .txtRef.Text
                        oldCLASSIFICATION(DocType) = .cmbClassification.Text
                        oldKEYWORDS(DocType) = .txtKeywords.Text
                        oldNOTE(DocType) = .txtNote.Text
                        oldDOCLIB(DocType) = .cmbDocLib.Text
                        oldWORKGROUP(DocType) = .cmbWorkgroup.Text
                        oldCARE_OF(DocType) = .txtCareOf.Text
                        oldFCARE_OF_DATE(DocType) = .txtCareOfDate.Text

                        Return i


                    End With

                Case 2


                    With frOutletter
                        .Text = OrgName
                        .txtID.Text = ID
                        ' The writer list is widened before the reader sets cmbWriter.Text, so the
                        ' stored writer's name is among the items.
                        subWriter_3(.cmbWriter, intSectionDoc)
                        cnn.Open()

                        myReader = comm.ExecuteReader(CommandBehavior.CloseConnection)

                        While myReader.Read

                            ' Out-letter columns differ from in-letters: the subject box shows
                            ' reference, the folder box shows project, and the reference box shows
                            ' file.
                            .txtDate.Value = myReader("date")
                            .txtSubject.Text = myReader("reference")
                            ' writer holds a user ID here and is shown as that user's full name.
                            .cmbWriter.Text = objUserAccounts.UserID(myReader("writer").ToString).FullName

                            .txtFolder.Text = myReader("project")
                            .txtRef.Text = myReader("file").ToString
                            .cmbClassification.Text = myReader("classification")
                            .txtKeywords.Text = fnParseKeywords(ID, DocType)
                            .txtNote.Text = IIf(IsDBNull(myReader("comments")), "", myReader("comments"))


                            .cmbDocLib.Text = objDocLibCollection(myReader("LibCode").ToString).Name
                            .cmbWorkgroup.Text = objSectionCollection(myReader("section")).Name
                            If frMore.Visible = True Then
                                subPopulatrMoreForm(ID, DocType)
                            End If
                            If VER = 3 Then

                                .Text = OrgName & "  " & .cmbWorkgroup.Text


                            End If
                            i += 1
                        End While

                        cnn.Close()


                        'Update old values

                        oldDATE(DocType) = .txtDate.Text
                        oldSUBJECT(DocType) = .txtSubject.Text
                        oldWRITER(DocType) = .cmbWriter.Text
                        oldFOLDER(DocType) = .txtFolder.Text
                        oldREF(DocType) = .txtRef.Text
                        oldCLASSIFICATION(DocType) = .cmbClassification.Text
                        oldKEYWORDS(DocType) = .txtKeywords.Text
                        oldNOTE(DocType) = .txtNote.Text
                        oldDOCLIB(DocType) = .cmbDocLib.Text
                        oldWORKGROUP(DocType) = .cmbWorkgroup.Text

                        ' Layout is suspended while the addressee list is rebuilt from
                        ' fnCreateAddresseeCollection.
                        .SuspendLayout()
                        fnCreateAddresseeCollection(ID)

                        .lbAddressees.Items.Clear()

                        For Each objAddressee As Addressee In objAddresseeCollection

                            ' Each list entry keeps the addressee's ID alongside the name shown.
                            .lbAddressees.Items.Add(New MyList(objAddressee.Name, objAddressee.ID))
                        Next

                        ' No addressee clears the detail boxes. One addressee fills them and
                        ' leaves chkAddresseeList unchecked. Several show the first addressee and
                        ' check chkAddresseeList.
                        Select Case .lbAddressees.Items.Count

                            Case 0
                                .txtAddresseeID.Text = ""
                                .txtAddress.Text = ""
                                .txtAddressee.Text = ""
                                .txtEmail.Text = ""
                                .chkAddresseeList.Checked = False
                            Case 1
                                Dim objAddressee As Addressee = objAddresseeCollection.Item(0)
                                .txtAddresseeID.Text = objAddressee.ID
                                .txtAddressee.Text = objAddressee.Name
                                ' In the single case, the address and e-mail are fetched again by
                                ' ID from the collection.
                                .txtAddress.Text = objAddresseeCollection(objAddressee.ID).FullAddress
                                .txtEmail.Text = objAddresseeCollection(objAddressee.ID).Email
                                .chkAddresseeList.Checked = False
                            Case Else
                                .txtAddresseeID.Text = objAddresseeCollection.Item(0).ID
                                .txtAddressee.Text = objAddresseeCollection.Item(0).Name
                                .txtAddress.Text = objAddresseeCollection.Item(0).FullAddress
                                .txtEmail.Text = objAddresseeCollection.Item(0).Email
                                .chkAddresseeList.Checked = True
                        End Select

                        .ResumeLayout()
                        subBackColor(.txtID)
                        Return i


                    End With
                Case 4


                    With frInternalDoc
                        .Text = OrgName
                        .txtID.Text = ID
                        subWriter_3(.cmbWriter, intSectionDoc)

                        cnn.Open()

                        myReader = comm.ExecuteReader(CommandBehavior.CloseConnection)

                        While myReader.Read

                            .txtDate.Value = myReader("date")
                            ' Internal documents use the out-letter column names. ToString turns
                            ' null reference, project and file values into empty text.
                            .txtSubject.Text = myReader("reference").ToString
                            .cmbWriter.Text = objUserAccounts.UserID(myReader("writer").ToString).FullName

                            .txtFolder.Text = myReader("project").ToString
                            .txtRef.Text = myReader("file").ToString
                            ' classification has no ToString, so a null there fails the assignment
                            ' and ends in the catch with 0.
                            .cmbClassification.Text = myReader("classification")
                            .txtKeywords.Text = fnParseKeywords(ID, DocType)
                            .txtNote.Text = IIf(IsDBNull(myReader("comments")), "", myReader("comments"))


                            .cmbDocLib.Text = objDocLibCollection(myReader("LibCode").ToString).Name
                            .cmbWorkgroup.Text = objSectionCollection(myReader("section")).Name
                            If frMore.Visible = True Then
                                subPopulatrMoreForm(ID, DocType)
                            End If

                            If VER = 3 Then

                                .Text = OrgName & "  " & .cmbWorkgroup.Text

                            End If
                            i += 1
                        End While

                        cnn.Close()
                        subBackColor(.txtID)

                        'Update old values

                        oldDATE(DocType) = .txtDate.Text
                        oldSUBJECT(DocType) = .txtSubject.Text
                        oldWRITER(DocType) = .cmbWriter.Text
                        oldFOLDER(DocType) = .txtFolder.Text
                        oldREF(DocType) = .txtRef.Text
                        oldCLASSIFICATION(DocType) = .cmbClassification.Text
                        oldKEYWORDS(DocType) = .txtKeywords.Text
                        oldNOTE(DocType) = .txtNote.Text
                        oldDOCLIB(DocType) = .cmbDocLib.Text
                        oldWORKGROUP(DocType) = .cmbWorkgroup.Text
                        Return i


                    End With

            End Select

        Catch ex As Exception

            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)


            Return 0

        End Try
    End Function

    ''' <summary>
    ''' Fills the dgSendTo grid of frInLetter with the send-to entries of the card whose ID is in
    ''' txtID. One empty row is created per collection item, then the rows are filled by index in
    ''' collection order.
    ''' </summary>
    Public Sub subPopulateSendTo()
        frInLetter.SuspendLayout()
        Dim objSendTo As SendTo

        fnCreateSendToCollection(frInLetter.txtID.Text)

        frInLetter.dgSendTo.Rows.Clear()
        For i As Integer = 1 To objSendToCollection.Count
            frInLetter.dgSendTo.Rows.Add()
        Next

        Dim intRow As Integer = 0

        For Each objSendTo In objSendToCollection


            frInLetter.dgSendTo.Rows(intRow).Cells(0).Value = objSendTo.UserName
            frInLetter.dgSendTo.Rows(intRow).Cells(1).Value = objSendTo.SendDate
            frInLetter.dgSendTo.Rows(intRow).Cells(2).Value = objSendTo.ID
            intRow += 1
        Next

        ' The second sort, descending on column 1 (SendDate), decides the final order shown.
        frInLetter.dgSendTo.Sort(frInLetter.dgSendTo.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        frInLetter.dgSendTo.Sort(frInLetter.dgSendTo.Columns(1), System.ComponentModel.ListSortDirection.Descending)
        ' ClearSelection leaves no row highlighted after loading.
        frInLetter.dgSendTo.ClearSelection()
        frInLetter.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Builds a card's comma-separated keyword text from spParseKeywords14, turning each
    ''' DocKeywordID into its text through objKeywords. Each keyword is followed by a comma and a
    ''' space, and the last two characters are trimmed, so "A, B, " becomes "A, B". No rows give an
    ''' empty string; an exception shows a message and returns Nothing.
    ''' </summary>
    Public Function fnParseKeywords(ByVal ID As Integer, ByVal DocType As Integer) As String
        Try
            Dim cnn As New SqlConnection(connStr)
            Dim comm As New SqlCommand
            Dim strResult As String = ""
            Dim KeywordID As Integer
            Dim myReader As SqlDataReader

            comm.CommandType = System.Data.CommandType.StoredProcedure
            comm.CommandText = "spParseKeywords14"
            comm.Connection = cnn
            comm.Parameters.AddWithValue("@ID", ID)
            comm.Parameters.AddWithValue("@DocType", DocType)
            cnn.Open()

            myReader = comm.ExecuteReader(CommandBehavior.CloseConnection)
            While myReader.Read
                KeywordID = myReader("DocKeywordID")
                strResult = strResult & objKeywords.KeywordID(KeywordID).Keyword & ", "
            End While
            cnn.Close()
            If strResult <> "" Then
                Return Microsoft.VisualBasic.Left(strResult, Len(strResult) - 2)
            Else
                Return strResult
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function
    ''' <summary>
    ''' Deletes every file of a card, main and versions, along with their database records via
    ''' spDeleteDocs14. When showMessgae is True it first asks Yes/No, with No as the default
    ''' button. The card row itself stays; subDeleteCard removes it. Errors are shown with their
    ''' number and execution resumes at the next statement, so one failed step does not stop the
    ''' later ones.
    ''' </summary>
    Public Sub subDeleteDocs(ByVal ID As Integer, ByVal DocType As Integer, ByVal LibName As String, ByVal showMessgae As Boolean)
        Dim CurExt As String
        ' The On Error GoTo on the next line replaces this, so errors go to errHandler.
        On Error Resume Next
        On Error GoTo errHandler
        Dim CurPath As String
        Dim CurLibCode As String
        Dim cnn As New SqlConnection(connStr)
        Dim comm As New SqlCommand

        comm.CommandType = System.Data.CommandType.StoredProcedure
        comm.CommandText = "spDeleteDocs14"
        comm.Connection = cnn
        Cursor.Current = Cursors.WaitCursor
        Dim i
        If showMessgae = True Then
            i = fnMessageBox(fnGetMsg(17), "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        Else
            i = DialogResult.Yes
        End If
        If i = DialogResult.Yes Then
            Select Case DocType
                Case 1
                    ' The stem, for example 125RR, is both the procedure's @ext argument and the
                    ' prefix of the file patterns below.
                    CurExt = ID & "RR"
                Case 2
                    CurExt = ID & "R"
                Case 4
                    CurExt = ID & "M"
            End Select
            comm.Parameters.AddWithValue("@ext", CurExt)

            CurPath = objDocLibCollection.LibName(LibName).FullPath
            CurLibCode = objDocLibCollection.LibName(LibName).Code
            ' The linked-docs collection is filled before anything is deleted, because its count
            ' decides which file patterns are removed.
            fnCreateLinkedDocsCollection(CurLibCode, ID, DocType, "NA")


            Dim strSubject As String
            ' The subject is read before the procedure runs, for the trace entry.
            strSubject = fnGetSubject(ID, DocType)
            cnn.Open()
            comm.ExecuteNonQuery()
            cnn.Close()

            ' Kill raises an error when its pattern matches nothing. The main pattern therefore
            ' runs only when at least one file is listed, and the T pattern only when more than
            ' one is.
            If objDocVersionsCollection.Count > 0 Then
                Kill(CurPath & "\" & CurExt & ".*")
            End If
            If objDocVersionsCollection.Count > 1 Then
                Kill(CurPath & "\" & CurExt & "T*.*")
            End If

            ' The trace records the main-file pattern as the path.
            subAddTrace(ID, modTraceLog.DELETE_DOC, CurPath & "\" & CurExt & ".*", DocType, strSubject, "", "", "Delete all docs in a card")

            ' Only the prompted call refreshes the permission panel afterwards.
            If showMessgae = True Then
                subPermissionPanel(ID, DocType, "")
            End If


        End If
        Cursor.Current = Cursors.Default

        Exit Sub
errHandler:
        MessageBox.Show(Err.Description & Err.Number, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume Next

    End Sub


    ''' <summary>
    ''' Removes the card row through spDeleteCard14 and logs DELETE_CARD; no files are touched. The
    ''' subject is read before the delete, because the row is gone afterwards.
    ''' </summary>
    Public Sub subDeleteCard(ByVal ID As Integer, ByVal DocType As Integer)
        On Error GoTo errHandler

        Dim cnn As New SqlConnection(connStr)
        Dim comm As New SqlCommand

        comm.CommandType = System.Data.CommandType.StoredProcedure
        comm.CommandText = "spDeleteCard14"
        comm.Connection = cnn
        comm.Parameters.AddWithValue("@ID", ID)
        comm.Parameters.AddWithValue("@DocType", DocType)

        Dim strSubject = fnGetSubject(ID, DocType)
        cnn.Open()
        comm.ExecuteNonQuery()
        cnn.Close()

        subAddTrace(ID, modTraceLog.DELETE_CARD, "", DocType, strSubject, "", "", "")

        Exit Sub
errHandler:
        MessageBox.Show(Err.Description, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume Next
    End Sub
    ''' <summary>
    ''' Moves a card's main file and all its version files from one library folder to another,
    ''' keeping their names, by copying and then deleting. It returns False for ID 0, for identical
    ''' paths, or when the new folder exists but the old one does not. The card row is not changed
    ''' here; subUpdateDocLib writes LibCode.
    ''' </summary>
    Public Function fnMoveToDocLib(ByVal ID As Integer, ByVal DocType As Integer, ByVal OldLibName As String, ByVal NewLibName As String) As Boolean
        Try


            If ID = 0 Then
                Return False
            End If
            Dim strNewPath As String = objDocLibCollection.LibName(NewLibName).FullPath
            Dim strOldPath As String = objDocLibCollection.LibName(OldLibName).FullPath

            ' Both folders are checked before any file is touched.
            If fnDirectoryExist(strNewPath) And Not fnDirectoryExist(strOldPath) Then
                Return False
            End If
            If strOldPath = strNewPath Then Return False


            Cursor.Current = Cursors.WaitCursor


            Dim strCurLibCode As String = objDocLibCollection.LibName(OldLibName).Code
            ' The collection supplies the counts: more than 0 means there is a main file to move,
            ' and more than 1 means there are versions too.
            fnCreateLinkedDocsCollection(strCurLibCode, ID, DocType, "Subject")

            subDocTypeValues(DocType)

            'STEP0 - GET VER and LIB
            Dim strOldFullName As String
            Dim strNewFullName As String


            Dim strFullName As String
            ' The stem is the ID followed by dpEXT, which subDocTypeValues has just set; for
            ' example, 125 and RR make 125RR.
            strFullName = ID & dpEXT

            '<<STEP0;1 - COPY ORIGINAL DOC ONLY>>
            If objDocVersionsCollection.Count > 0 Then
                'DOC EXISTS TO MOVE, IF VERSION ONLY MOVE VER
                strFullName = Dir(strOldPath & "\" & strFullName & ".*")

                '<<STEP2 - GET FULL PAHT OF BOTH FOLDERS>>

                strOldFullName = strOldPath & "\" & strFullName

                ' Dir returned only the file name, for example 125RR.pdf, so it is joined to each
                ' folder path.
                strNewFullName = strNewPath & "\" & strFullName

                '<<STEP3 - REMOVE ATTRIBUTES OF THE "FROM" DOC>>
                File.SetAttributes(strOldFullName, FileAttributes.Normal)

                '<<STEP4 - COPY>>
                File.Copy(strOldFullName, strNewFullName, True)
                ' Kill removes the source only after the copy succeeds, which turns the copy into
                ' a move.
                Kill(strOldFullName)
            End If


            ' This goes back to the bare stem for the version pattern. 125RR.pdf becomes 125RR,
            ' and when no main file existed, 125RR stays as it was.
            strFullName = System.IO.Path.GetFileNameWithoutExtension(strFullName)
            '<<STEP0;1 - COPY ORIGINAL DOC -ONLY VERSIONS->T1, T2, .... >>
            If objDocVersionsCollection.Count > 1 Then
                'DOC EXISTS TO MOVE, IF VERSION ONLY MOVE VER
                strFullName = Dir(strOldPath & "\" & strFullName & "T*.*")
                ' Nothing in this loop calls Dir with a pattern, so Dir() keeps walking the
                ' version list. A patterned Dir call inside the loop would restart the listing.
                Do Until strFullName = ""

                    '<<STEP2 - GET FULL PAHT OF BOTH FOLDERS>>
                    strOldFullName = strOldPath & "\" & strFullName
                    strNewFullName = strNewPath & "\" & strFullName

                    '<<STEP3 - REMOVE ATTRIBUTES OF THE "FROM" DOC>>
                    File.SetAttributes(strOldFullName, FileAttributes.Normal)

                    '<<STEP4 - COPY>>
                    File.Copy(strOldFullName, strNewFullName, True)
                    Kill(strOldFullName)
                    strFullName = Dir()
                Loop
            End If
            Cursor.Current = Cursors.Default
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' Finally restores the cursor on every exit path, including errors.
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Copies a card's files out of its library into TargetPath under readable names, leaving the
    ''' library files and the database unchanged. Each copy is named
    ''' &lt;subject&gt;_&lt;stem&gt;&lt;extension&gt;, where the subject is the file's entry in
    ''' objDocVersionsCollection cleaned by fnRemoveInvalid. The main file's export is traced as
    ''' EXPORT_DOC.
    ''' </summary>
    Public Function fnExportDoc(ByVal ID As Integer, ByVal DocType As Integer, ByVal OldLibCode As String, ByVal TargetPath As String, ByVal strSubject As String) As Boolean
        Try

            If ID = 0 Then
                Return False
            End If

            Dim ver As Integer
            Dim strFileName As String
            Dim strBaseName As String
            Dim strCurrentFullPath As String
            Dim strTargetFullPath As String
            Dim strNewFullName As String


            'Get Old and New Full Path of Lib
            strCurrentFullPath = objDocLibCollection.LibName(OldLibCode).FullPath
            strTargetFullPath = TargetPath

            ' Returns False when the library exists but the target does not, or when both paths
            ' are equal ignoring case.
            If fnDirectoryExist(strCurrentFullPath) And Not fnDirectoryExist(strTargetFullPath) Then
                Return False
            End If
            If strCurrentFullPath.ToLower = strTargetFullPath.ToLower Then Return False

            Cursor.Current = Cursors.WaitCursor

            '<<FILL COLLECTION WITH VERSIONS OF SELECTED ITEM>>
            fnCreateLinkedDocsCollection(OldLibCode, ID, DocType, strSubject)

            subDocTypeValues(DocType)
            strBaseName = ID & dpEXT

            '<<STEP0;1 - COPY ORIGINAL DOC ONLY>>
            If objDocVersionsCollection.Count > 0 Then

                'GET MAIN DOC FILE
                'DOC EXISTS TO MOVE, IF VERSION ONLY MOVE VER
                strFileName = Dir(strCurrentFullPath & "\" & strBaseName & ".*")

                ' For example, a file 125RR.pdf whose description is Budget is exported as
                ' Budget_125RR.pdf.
                strNewFullName = modTools.fnRemoveInvalid(objDocVersionsCollection(strFileName).Subject) & "_" & strBaseName & System.IO.Path.GetExtension(strFileName)
                '<<STEP3 - REMOVE ATTRIBUTES OF THE "FROM" DOC>>
                File.SetAttributes(strCurrentFullPath & "\" & strFileName, FileAttributes.Normal)

                '<<STEP4 - COPY>>
                File.Copy(strCurrentFullPath & "\" & strFileName, strTargetFullPath & "\" & strNewFullName, True)
                Dim strVerSubject As String = objDocVersionsCollection(strFileName).Subject
                subAddTrace(ID, modTraceLog.EXPORT_DOC, strCurrentFullPath & "\" & strFileName, DocType, strSubject, strVerSubject, strTargetFullPath & "\" & strNewFullName, "")
            End If

            '<<STEP0;1 - COPY ORIGINAL DOC -ONLY VERSIONS->T1, T2, .... >>
            If objDocVersionsCollection.Count > 1 Then
                'DOC EXISTS TO MOVE, IF VERSION ONLY MOVE VER
                strFileName = Dir(strCurrentFullPath & "\" & strBaseName & "T*.*")
                ' Versions are renumbered from 1 in the order Dir lists them, not by their own T
                ' numbers. If 125RRT2.docx and 125RRT5.pdf are listed in that order, they export
                ' as ..._125RRT1.docx and ..._125RRT2.pdf.
                ver = 1
                Do While strFileName <> ""
                    strBaseName = ID & dpEXT & "T" & ver
                    strNewFullName = modTools.fnRemoveInvalid(objDocVersionsCollection(strFileName).Subject) & "_" & strBaseName & System.IO.Path.GetExtension(strFileName)
                    '<<STEP3 - REMOVE ATTRIBUTES OF THE "FROM" DOC>>
                    File.SetAttributes(strCurrentFullPath & "\" & strFileName, FileAttributes.Normal)

                    '<<STEP4 - COPY>>
                    File.Copy(strCurrentFullPath & "\" & strFileName, strTargetFullPath & "\" & strNewFullName, True)
                    ' Only the main file gets a trace entry; version copies are not logged.
                    strFileName = Dir()
                    ver = ver + 1
                Loop
            End If
            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Writes a new library code to the card row in the DocType's table, after subDocTypeValues has
    ''' set dpTABLE_NAME. The row must match both ID and a CodeType equal to DocType.
    ''' </summary>
    Public Sub subUpdateDocLib(ByVal ID As Integer, ByVal DocType As Integer, ByVal LibCode As String)
        Dim cnn As New SqlConnection(connStr)
        Dim comm As SqlCommand

        subDocTypeValues(DocType)
        Dim strSql As String = "UPDATE " & dpTABLE_NAME & " SET LibCode=@LibCode WHERE ID = " & ID & " AND CodeType=" & DocType
        cnn.Open()
        comm = New SqlCommand(strSql, cnn)
        comm.Parameters.AddWithValue("@LibCode", LibCode)

        comm.ExecuteNonQuery()
        cnn.Close()

        bolDirty = False

    End Sub


    ''' <summary>
    ''' Returns the path, without an extension, for the next file of a card. That is the main name
    ''' when the card has no main file, otherwise the version after the highest existing T number.
    ''' For 125RR with 125RR.pdf, 125RRT1.docx and 125RRT3.pdf it returns &lt;lib&gt;\125RRT4, so
    ''' gaps are not reused. The caller appends the source file's extension.
    ''' </summary>
    Public Function fnGetNewFullPath(ByVal CurrentLibCode As String, ByVal CurrentID As Integer, ByVal CurrentDocType As Integer) As String
        ' The library is found here by its code, not by its name.
        Dim objDocLib As DocLib = objDocLibCollection(CurrentLibCode)
        Dim strFullLibPath As String = objDocLib.FullPath
        Dim intVer, currentVer As Integer

        subDocTypeValues(CurrentDocType)
        Dim FileNameMain As String = CurrentID & dpEXT
        Dim strFoundFileName As String
        '<<GET MAX VERSION NUMBER>>
        strFoundFileName = Dir(strFullLibPath & "\" & FileNameMain & ".*")
        If strFoundFileName = "" Then
            Return strFullLibPath & "\" & FileNameMain
        Else

            strFoundFileName = Dir(strFullLibPath & "\" & FileNameMain & "T*.*")
            currentVer = 0
            Do Until strFoundFileName = ""
                intVer = fnGetVer(strFoundFileName)
                ' Dir() is advanced before the comparison, which is fine because fnGetVer does not
                ' use Dir.
                strFoundFileName = Dir()
                If intVer > currentVer Then
                    currentVer = intVer
                End If
            Loop
            Return strFullLibPath & "\" & FileNameMain & "T" & (currentVer + 1)
        End If
    End Function

    ''' <summary>
    ''' Works out DocType from a file name's stem, ignoring case: M gives 4, RR gives 1, R gives 2,
    ''' and none of them gives the Integer default 0. The order matters because every RR name also
    ''' contains R; 125RRT2.pdf gives 1 and 125RT2.pdf gives 2.
    ''' </summary>
    Public Function fnGetDocType(ByVal FileName As String) As Integer
        ' The extension is dropped first, so letters in it cannot match; for example, the m in
        ' .htm.
        FileName = System.IO.Path.GetFileNameWithoutExtension(FileName)
        If InStr(FileName, "M", vbTextCompare) Then
            Return 4
        ElseIf InStr(FileName, "RR", vbTextCompare) Then
            Return 1
        ElseIf InStr(FileName, "R", vbTextCompare) Then
            Return 2
        End If

    End Function
    ''' <summary>
    ''' Returns the number after the first T (in any case) in the stem, or 0 for a main file.
    ''' 125RRT12.pdf gives 12 and 125RR.pdf gives 0.
    ''' </summary>
    Public Function fnGetDocVersionID(ByVal FileName As String) As Integer
        FileName = System.IO.Path.GetFileNameWithoutExtension(FileName)
        Dim intPos As Integer = InStr(FileName, "T", vbTextCompare)
        'GET VERSION FROM FILENAME
        If intPos > 0 Then
            Return Val(Mid(FileName, intPos + 1))
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Looks up the subject of the card a file belongs to. The type comes from the suffix letters
    ''' and the ID from the leading digits through Val, so 125RRT2.pdf reads the subject of
    ''' in-letter 125. In-letters keep it in subject and the other types in reference; a name
    ''' without a recognised suffix returns Nothing.
    ''' </summary>
    Public Function fnGetDocSubject(ByVal FileName As String) As String
        Dim DocType As Integer = fnGetDocType(FileName)
        Dim docName As Integer = Val(FileName)
        Dim strResult As String
        Select Case DocType
            Case 4
                strResult = fnLookup("reference", "[out letters nail]", "ID=" & docName)
            Case 2
                strResult = fnLookup("reference", "[out letters]", "ID=" & docName)
            Case 1
                strResult = fnLookup("subject", "[in letters]", "ID=" & docName)
        End Select
        Return strResult
    End Function

    ''' <summary>
    ''' Registers a file in tbDocVersions with a description, replacing any existing row for the
    ''' same file name, and traces the action given by intActionID together with strMsg. Rows are
    ''' keyed by the bare file name, so the path is stripped for the queries but kept for the trace.
    ''' </summary>
    Public Sub subAddToDocVersion(ByVal strFileName As String, ByVal strVersionName As String, ByVal DocType As Integer, ByVal strMsg As String, ByVal intActionID As Integer)
        Try
            Dim cnn As New SqlConnection(connStr)
            Dim comm As SqlCommand
            Dim strSql As String
            Dim id As Integer
            Dim strUserName As String
            Dim strFullPath As String
            Dim result As Integer
            Dim strVerSubject As String

            strFullPath = strFileName
            Dim strVerDescription As String = strVersionName
            ' The copy with doubled apostrophes goes only to subAddTrace; the SQL receives the
            ' text as typed, through parameters.
            strVersionName = Replace(strVersionName, "'", "''")
            strFileName = System.IO.Path.GetFileName(strFileName)
            cnn.Open()

            ' Deleting before inserting leaves exactly one row per file name and resets UserName
            ' and CreationDate to the current user and time.
            strSql = "DELETE FROM tbDocVersions WHERE DocName=@DocName"

            comm = New SqlCommand(strSql, cnn)
            comm.Parameters.AddWithValue("@DocName", strFileName)
            result = comm.ExecuteScalar

            Dim objUser As UserAccount = objUserAccounts.UserID(EmployeeID)
            strUserName = objUser.FullName

            strSql = "INSERT INTO tbDocVersions(DocName,VerDescription,UserName,CreationDate) VALUES (@DocName,@VerDescription,@UserName, getdate())"

            comm = New SqlCommand(strSql, cnn)
            comm.Parameters.AddWithValue("@DocName", strFileName)
            comm.Parameters.AddWithValue("@VerDescription", strVerDescription)
            comm.Parameters.AddWithValue("@UserName", strUserName)
            comm.ExecuteNonQuery()
            cnn.Close()

            ' Val reads the leading card number from the name; for example, 125RRT2.pdf gives 125.
            id = Val(strFileName)
            ' The trace subject comes from objDocVersionsCollection, so the collection must
            ' already hold this card's entries.
            strVerSubject = objDocVersionsCollection.verID(0).Subject

            subAddTrace(id, intActionID, strFullPath, DocType, strVerSubject, "", strVersionName, strMsg)


        Catch ex As Exception

            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Sets the description of a file's tbDocVersions row, inserting the row with the current user
    ''' and date if none exists. It traces CHANGE_VER_NAME when the new description differs from the
    ''' one held in objDocVersionsCollection.
    ''' </summary>
    Public Sub subUpdateDocVersion(ByVal strFileName As String, ByVal strVersionName As String)
        Try
            Dim cnn As New SqlConnection(connStr)
            Dim comm As SqlCommand
            Dim strSql As String
            Dim DocID As Integer
            Dim strDocPath As String
            Dim DocType As Integer
            Dim strVerPath As String
            Dim strOldName As String
            Dim strUserName As String

            Dim strVerDescription As String = strVersionName
            strVersionName = Replace(strVersionName, "'", "''")

            comm = New SqlCommand("SELECT DocName FROM tbDocVersions WHERE DocName=@DocName", cnn)
            comm.Parameters.AddWithValue("@DocName", strFileName)
            cnn.Open()
            Dim objExisting As Object = comm.ExecuteScalar()
            cnn.Close()

            strUserName = ""
            ' A missing row comes back from ExecuteScalar as Nothing; DBNull and an empty name are
            ' treated the same way.
            If objExisting Is Nothing OrElse IsDBNull(objExisting) OrElse objExisting.ToString = "" Then
                Dim objUser As UserAccount = objUserAccounts.UserID(EmployeeID)
                strUserName = objUser.FullName
                strSql = "INSERT INTO tbDocVersions(DocName,VerDescription,UserName,CreationDate) VALUES (@DocName,@VerDescription,@UserName, getdate())"
            Else

                strSql = "UPDATE tbDocVersions SET VerDescription=@VerDescription WHERE DocName=@DocName"
            End If
            comm = New SqlCommand(strSql, cnn)
            comm.Parameters.AddWithValue("@DocName", strFileName)
            comm.Parameters.AddWithValue("@VerDescription", strVerDescription)
            ' @UserName is added for both statements. The UPDATE does not use it, so an existing
            ' row keeps its first author.
            comm.Parameters.AddWithValue("@UserName", strUserName)
            cnn.Open()
            comm.ExecuteNonQuery()
            cnn.Close()

            DocID = Val(strFileName)
            ' These lookups need objDocVersionsCollection to contain strFileName. They run after
            ' the database write, so a missing entry ends in the catch with the row already saved.
            strDocPath = objDocVersionsCollection(strFileName).FullPath
            DocType = objDocVersionsCollection(strFileName).DocType
            strVerPath = objDocVersionsCollection.verID(0).Subject
            strOldName = objDocVersionsCollection(strFileName).Subject
            If strVerDescription <> strOldName Then
                subAddTrace(DocID, modTraceLog.CHANGE_VER_NAME, strDocPath, DocType, strVerPath, strOldName, strVerDescription, "Rename version")

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Colours the box light green when the card is also filed in extra folders (rows in
    ''' tbDocFolders) and white otherwise. An unsaved card (ID 0) leaves the colour unchanged.
    ''' </summary>
    Public Sub subMoreFoldersColor(ByVal ID As Integer, ByVal DocType As Integer, ByVal txtBox As Windows.Forms.TextBox)
        If ID = 0 Then
            Exit Sub
        End If
        Dim intCount As Integer = fnCountRecords_2("tbDocFolders", "DocID=" & ID & " AND DocType=" & DocType)

        If intCount > 0 Then
            txtBox.BackColor = Color.LightGreen
        Else
            txtBox.BackColor = Color.White


        End If
    End Sub

    ''' <summary>
    ''' Copies files chosen in an Open dialog into the card's library, naming each through
    ''' fnGetNewFullPath and registering it in tbDocVersions with its source name as description.
    ''' The first import into an empty card becomes the main file and later ones become versions.
    ''' For example, importing a.pdf and then b.docx into in-letter 125 gives 125RR.pdf and
    ''' 125RRT1.docx. Afterwards the linked-docs collection, the buttons and the permission panel
    ''' are refreshed, and the folder last used is saved as ImportPath.
    ''' </summary>
    Public Sub subImportDocs(ByVal ID As Integer, ByVal DocType As Integer)

        Dim arFilters() As String
        ' Slots 1 to 7 are used. Every filter after the first starts with |, so plain
        ' concatenation builds a valid Filter string.
        ReDim arFilters(10)
        arFilters(1) = "ALL (*.*)|*.*"
        arFilters(2) = "|PDF(*.pdf)|*.pdf"
        arFilters(3) = "|Word(*.doc; *.docx)|*.doc; *.docx"
        arFilters(4) = "|Excel (*.xls; *.xlsx)|*.xls; *.xlsx"
        arFilters(5) = "|PowerPoint (*.ppt; *.pptx)|*.ppt; *.pptx"
        arFilters(6) = "|Text File (*.txt)|*.txt"
        arFilters(7) = "|TIFF (*.tif)|*.tif"



        Dim strLibCode, strFullPath, strFromFullName, strExt, strToFullName As String

        Try
            Select Case DocType
                Case 1

                    With frInLetter
                        .OpenFileDialog.Filter = arFilters(1) & arFilters(2) & arFilters(3) & arFilters(4) & arFilters(5) & arFilters(6) & arFilters(7)
                        ' The filter index is remembered per card type (FileTypeIn, FileTypeOut,
                        ' FileTypeInt) in the cyrania14 registry settings, with 1 as the default.
                        .OpenFileDialog.FilterIndex = GetSetting("cyrania14", "defaults", "FileTypeIn", 1)
                        ' C:\ is the starting folder until the first import saves ImportPath.
                        .OpenFileDialog.InitialDirectory = GetSetting("cyrania14", "defaults", "ImportPath", "C:\")
                        If .OpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            strLibCode = objDocLibCollection.LibName(.cmbDocLib.Text).Code
                            SaveSetting("cyrania14", "defaults", "ImportPath", System.IO.Path.GetDirectoryName(.OpenFileDialog.FileName))

                            Cursor.Current = Cursors.WaitCursor
                            ' Each selected file is handled in turn, so each one gets the next
                            ' free name after the previous copy.
                            For Each strFromFullName In .OpenFileDialog.FileNames
                                strExt = strFromFullName
                                ' strExt ends up holding the source name without its extension,
                                ' which becomes the version description.
                                strExt = System.IO.Path.GetFileNameWithoutExtension(strFromFullName)
                                strToFullName = fnGetNewFullPath(strLibCode, ID, DocType)
                                strFullPath = strToFullName & System.IO.Path.GetExtension(strFromFullName)
                                System.IO.File.Copy(strFromFullName, strFullPath, True)
                                subAddToDocVersion(strFullPath, strExt, DocType, "Import", modTraceLog.APPEND_EXISTING_DOC)
                            Next
                            ' The last file's description is passed on as the subject argument.
                            fnCreateLinkedDocsCollection(strLibCode, ID, DocType, strExt)
                            subButtons(DocType, fnCheckIntegrity(DocType))
                            ' subPermissionPanel then works out every control state again, now
                            ' that a main file may exist.
                            subPermissionPanel(ID, DocType, "")
                        End If

                    End With

                Case 2


                    With frOutletter
                        .OpenFileDialog.Filter = arFilters(1) & arFilters(2) & arFilters(3) & arFilters(4) & arFilters(5) & arFilters(6) & arFilters(7)
                        ' Out letters read their own filter index, FileTypeOut.
                        .OpenFileDialog.FilterIndex = GetSetting("cyrania14", "defaults", "FileTypeOut", 1)
                        .OpenFileDialog.InitialDirectory = GetSetting("cyrania14", "defaults", "ImportPath", "C:\")
                        If .OpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            strLibCode = objDocLibCollection.LibName(.cmbDocLib.Text).Code
                            SaveSetting("cyrania14", "defaults", "ImportPath", System.IO.Path.GetDirectoryName(.OpenFileDialog.FileName))

                            Cursor.Current = Cursors.WaitCursor
                            For Each strFromFullName In .OpenFileDialog.FileNames
                                strExt = strFromFullName
                                strExt = System.IO.Path.GetFileNameWithoutExtension(strFromFullName)
                                strToFullName = fnGetNewFullPath(strLibCode, ID, DocType)
                                strFullPath = strToFullName & System.IO.Path.GetExtension(strFromFullName)
                                System.IO.File.Copy(strFromFullName, strFullPath, True)
                                subAddToDocVersion(strFullPath, strExt, DocType, "Import", modTraceLog.APPEND_EXISTING_DOC)
                            Next

                            ' As for in-letters, the linked-docs collection, buttons and
                            ' permission panel are refreshed after the copies.
                            fnCreateLinkedDocsCollection(strLibCode, ID, DocType, strExt)
                            subButtons(DocType, fnCheckIntegrity(DocType))
                            subPermissionPanel(ID, DocType, "")

                        End If
                    End With

                Case 4


                    With frInternalDoc
                        .OpenFileDialog.Filter = arFilters(1) & arFilters(2) & arFilters(3) & arFilters(4) & arFilters(5) & arFilters(6) & arFilters(7)
                        ' Internal documents read their own filter index, FileTypeInt.
                        .OpenFileDialog.FilterIndex = GetSetting("cyrania14", "defaults", "FileTypeInt", 1)
                        .OpenFileDialog.InitialDirectory = GetSetting("cyrania14", "defaults", "ImportPath", "C:\")
                        If .OpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            strLibCode = objDocLibCollection.LibName(.cmbDocLib.Text).Code
                            SaveSetting("cyrania14", "defaults", "ImportPath", System.IO.Path.GetDirectoryName(.OpenFileDialog.FileName))

                            Cursor.Current = Cursors.WaitCursor
                            For Each strFromFullName In .OpenFileDialog.FileNames
                                strExt = strFromFullName
                                strExt = System.IO.Path.GetFileNameWithoutExtension(strFromFullName)
                                strToFullName = fnGetNewFullPath(strLibCode, ID, DocType)
                                strFullPath = strToFullName & System.IO.Path.GetExtension(strFromFullName)
                                System.IO.File.Copy(strFromFullName, strFullPath, True)
                                subAddToDocVersion(strFullPath, strExt, DocType, "Import", modTraceLog.APPEND_EXISTING_DOC)
                            Next
                            ' The collection, buttons and panel are refreshed once, after all
                            ' files have been copied.
                            fnCreateLinkedDocsCollection(strLibCode, ID, DocType, strExt)
                            subButtons(DocType, fnCheckIntegrity(DocType))
                            subPermissionPanel(ID, DocType, "")
                        End If
                    End With

            End Select

            Cursor.Current = Cursors.Default


        Catch ex As Exception

            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Cursor.Current = Cursors.Default

        End Try
    End Sub


    ''' <summary>
    ''' Shows a text box's contents modally in frZoom, optionally with extra text on a new line,
    ''' with the layout direction following RTL. Editing and the Update button are offered only when
    ''' the source box is not read-only, and the source box is kept in OldTextBox.
    ''' </summary>
    Public Function fnZoom(ByVal ctrl As System.Windows.Forms.TextBox, Optional ByVal MoreText As String = "")

        With frZoom
            .RightToLeftLayout = True

            If RTL Then
                .RightToLeft = RightToLeft.Yes
            Else
                .RightToLeft = RightToLeft.No
            End If

            If MoreText = "" Then
                .txtZoom.Text = ctrl.Text
            Else
                .txtZoom.Text = ctrl.Text & ControlChars.NewLine & MoreText

            End If
            .txtZoom.ReadOnly = ctrl.ReadOnly
            .btUpdate.Visible = Not ctrl.ReadOnly
            OldTextBox = ctrl

            frZoom.BringToFront()

            .ShowDialog()

        End With
    End Function
    ''' <summary>
    ''' Reads the card's LibCode from the table that subDocTypeValues selects; fnCopyDoc uses it to
    ''' find the source library.
    ''' </summary>
    Public Function fnGetCardDocLib(ByVal ID As Integer, ByVal DocType As Integer) As String
        subDocTypeValues(DocType)
        Dim strResult As String
        Dim strTable As String = dpTABLE_NAME
        strResult = fnLookup("libCode", strTable, "ID=" & ID)
        Return strResult


    End Function

    ''' <summary>
    ''' The folder column is named file for in-letters and project for the other types, whose file
    ''' column holds the reference instead.
    ''' </summary>
    Public Function fnGetCardFolder(ByVal ID As Integer, ByVal DocType As Integer) As String
        subDocTypeValues(DocType)
        Dim strResult As String
        Dim strTable As String = dpTABLE_NAME

        If DocType = 1 Then
            strResult = fnLookup("[file]", strTable, "ID=" & ID)
        Else
            strResult = fnLookup("[project]", strTable, "ID=" & ID)
        End If

        Return strResult


    End Function

    ''' <summary>
    ''' Converts text to a card ID, with non-numeric text giving 0. CInt rounds decimals, so 12.7
    ''' gives 13, and a number beyond the Integer range raises an overflow.
    ''' </summary>
    Public Function fnGetID(ByVal strID As String) As Integer
        If IsNumeric(strID) Then
            Return CInt(strID)
        Else
            Return 0

        End If
    End Function

    ''' <summary>
    ''' Reports whether the card's section has the target folder in tbSharedFolders. A lookup result
    ''' of 0 counts as not shared, so a card in section 0 is always reported as not shared.
    ''' </summary>
    Public Function fnIsFolderShared(ByVal ID As Integer, ByVal DocType As Integer, ByVal NewFolderID As Integer) As Boolean
        subDocTypeValues(DocType)
        Dim intsection As Integer
        Dim intSectionFolder As Integer

        Dim strTable As String = dpTABLE_NAME
        intsection = fnLookup("section", strTable, "ID=" & ID)
        intSectionFolder = fnLookup("SectionID", "tbSharedFolders", "SectionID=" & intsection & " AND FileID =" & NewFolderID)
        If intSectionFolder = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Copies a card's main and version files to NewID, optionally into another library and as
    ''' another type, renaming the stem and carrying each description over through
    ''' subUpdateDocVersion. For example, copying in-letter 125 to out letter 300 turns 125RRT1.docx
    ''' into 300RT1.docx. File.Copy is called without overwrite, so an existing target file ends in
    ''' the catch. After return, the dp* values are set for the new type.
    ''' </summary>
    Public Function fnCopyDoc(ByVal ID As Integer, ByVal DocType As Integer, ByVal NewID As Integer, Optional NewLibCode As String = "", Optional NewDocType As String = "")
        Dim OldLib, NewLib, CurExt, NewExt, CurName, NewName As String
        Dim strVerSubject As String

        Try

            OldLib = objDocLibCollection(fnGetCardDocLib(ID, DocType)).FullPath


            If NewLibCode = "" Then
                NewLib = OldLib
            Else
                NewLib = objDocLibCollection(NewLibCode).FullPath

            End If

            If NewDocType = "" Then
                ' NewDocType is a String here. The empty default falls back to DocType and is
                ' converted when passed to subDocTypeValues.
                NewDocType = DocType
            End If

            subDocTypeValues(DocType)
            CurExt = dpEXT

            subDocTypeValues(NewDocType)
            NewExt = dpEXT

            'Copy main doc
            CurName = Dir(OldLib & "\" & ID & CurExt & ".*")
            If CurName <> "" Then
                ' Replace swaps the ID-and-suffix prefix and keeps the T number and extension.
                NewName = Replace(CurName, ID & CurExt, NewID & NewExt)
                File.Copy(OldLib & "\" & CurName, NewLib & "\" & NewName)
                ' The description is read from objDocVersionsCollection, so the collection must
                ' hold the source card's files.
                strVerSubject = objDocVersionsCollection(CurName).Subject
                subUpdateDocVersion(NewName, strVerSubject)
            End If

            'Copy Versions
            CurName = Dir(OldLib & "\" & ID & CurExt & "T*.*")
            ' subUpdateDocVersion does not use Dir, so Dir() keeps walking the version list of the
            ' source card.
            Do Until CurName = ""
                NewName = Replace(CurName, ID & CurExt, NewID & NewExt)
                File.Copy(OldLib & "\" & CurName, NewLib & "\" & NewName)
                strVerSubject = objDocVersionsCollection(CurName).Subject
                subUpdateDocVersion(NewName, strVerSubject)
                CurName = Dir()
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Copies every keyword link of one card onto another by calling subAddKeywords for each row,
    ''' which also adds each keyword to the user's personal list. Each insert opens its own
    ''' connection, while the reader's connection stays open for the loop.
    ''' </summary>
    Public Sub subCopyKeywords(ByVal ID As Integer, ByVal DocType As Integer, NewID As Integer, ByVal NewDocType As Integer)
        Dim cnn As New SqlConnection(connStr)

        Try

            Dim strSql As String = "SELECT DocKeywordID FROM tbDocKeywords WHERE DocID=" & ID & " AND DocType=" & DocType
            Dim comm As New SqlCommand(strSql, cnn)

            Dim dreader As SqlDataReader
            cnn.Open()
            dreader = comm.ExecuteReader(CommandBehavior.CloseConnection)
            Dim KeywordID As Integer
            While dreader.Read
                KeywordID = dreader("DocKeywordID")
                subAddKeywords(NewID, NewDocType, KeywordID)
            End While
            cnn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Links one keyword to a card in tbDocKeywords, then adds it to the current user's personal
    ''' keywords.
    ''' </summary>
    Public Sub subAddKeywords(ByVal ID As Integer, ByVal DocType As Integer, ByVal KeywordID As Integer)
        Dim cnn As New SqlConnection(connStr)
        Dim strSql As String
        Try

            cnn.Open()
            strSql = "INSERT INTO tbDocKeywords(DocID,DocKeywordID,DocType) VALUES(" & ID & "," & KeywordID & "," & DocType & ")"

            Dim comm As New SqlCommand(strSql, cnn)
            comm.ExecuteNonQuery()
            cnn.Close()

            subAddToMykeywords(KeywordID) 'Add to personal keyword
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Failures here close the connection without any message, so a keyword link already saved is
    ''' kept even when the personal row is not added.
    ''' </summary>
    Private Sub subAddToMykeywords(ByVal KeywordID As Integer)
        Dim cnn As New SqlConnection(connStr)
        Dim strSql As String
        Try

            cnn.Open()
            strSql = "INSERT INTO tbPersonalKeywords(UserName,DocKeywordID) VALUES(@UserName," & KeywordID & ")"
            Dim comm As New SqlCommand(strSql, cnn)
            comm.Parameters.AddWithValue("@UserName", UserName)
            comm.ExecuteNonQuery()
            cnn.Close()

        Catch ex As Exception
            cnn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Removes one keyword link from one card; other cards using the same keyword are unaffected.
    ''' </summary>
    Public Sub subRemoveKeywords(ByVal ID As Integer, ByVal DocType As Integer, ByVal KeywordID As Integer)
        Dim cnn As New SqlConnection(connStr)
        Dim strSql As String
        Try

            cnn.Open()
            strSql = "DELETE FROM tbDocKeywords WHERE DocID=" & ID & " AND DocKeywordID=" & KeywordID & " AND DocType=" & DocType

            Dim comm As New SqlCommand(strSql, cnn)
            comm.ExecuteNonQuery()
            cnn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cnn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Fills the module-wide dp* values for a type. Table name, file suffix and date column are
    ''' fixed per type; ID, subject, folder, library name and header are read from that type's form.
    ''' The form values describe whatever card is on screen, not an ID passed by the caller. Any
    ''' other DocType leaves every value from the previous call in place.
    ''' </summary>
    Public Sub subDocTypeValues(ByVal DocType As Integer)
        Select Case DocType
            Case 1
                dpTABLE_NAME = "[in letters]"
                dpEXT = "RR"
                ' The date column is letter date for in-letters and date for the other two types.
                dpDate = "[letter date]"
                With frInLetter

                    dpID = .txtID.Text
                    dpSUBJECT = .txtSubject.Text
                    dpFOLDER = .txtFolder.Text
                    dpDOC_LIB_NAME = .cmbDocLib.Text
                    dpCARD_DESCRIPTION = .lblHeader.Text

                End With

            Case 2
                dpTABLE_NAME = "[out letters]"
                dpEXT = "R"
                dpDate = "[date]"

                With frOutletter
                    dpID = .txtID.Text
                    dpSUBJECT = .txtSubject.Text
                    dpFOLDER = .txtFolder.Text
                    dpDOC_LIB_NAME = .cmbDocLib.Text
                    dpCARD_DESCRIPTION = .lblHeader.Text

                End With

            Case 4
                dpTABLE_NAME = "[out letters nail]"
                dpEXT = "M"
                dpDate = "[date]"

                With frInternalDoc
                    dpID = .txtID.Text
                    dpSUBJECT = .txtSubject.Text
                    dpFOLDER = .txtFolder.Text
                    dpDOC_LIB_NAME = .cmbDocLib.Text
                    dpCARD_DESCRIPTION = .lblHeader.Text

                End With

        End Select
    End Sub

    ''' <summary>
    ''' Reads a card's subject, which in-letters store in subject and the other types in reference.
    ''' A missing row yields Nothing from ExecuteScalar, and an unknown DocType leaves no SQL to
    ''' run.
    ''' </summary>
    Public Function fnGetSubject(ByVal ID As Integer, ByVal DocType As Integer) As String
        Dim cnn As New SqlConnection(connStr)
        Dim strSql As String
        Select Case DocType
            Case 1
                strSql = "SELECT subject FROM [in letters]" & " WHERE ID=" & ID
            Case 2
                strSql = "SELECT reference FROM [out letters]" & " WHERE ID=" & ID
            Case 4
                strSql = "SELECT reference FROM [out letters nail]" & " WHERE ID=" & ID
        End Select
        cnn.Open()
        Dim comm As New SqlCommand(strSql, cnn)
        Dim strResult As String = comm.ExecuteScalar()
        cnn.Close()

        Return strResult
    End Function

    ''' <summary>
    ''' Returns the Active flag of the folder a card is filed in, looked up from the folder path
    ''' stored on the card row (file for in-letters, project for the others).
    ''' </summary>
    Public Function fnGetFolderStatus(ByVal ID As Integer, ByVal DocType As Integer) As Integer
        Dim cnn As New SqlConnection(connStr)
        Dim strSql As String
        Dim strFolder As String
        Select Case DocType
            Case 1
                strSql = "SELECT [file] FROM [in letters]" & " WHERE ID=" & ID
            Case 2
                strSql = "SELECT [project] FROM [out letters]" & " WHERE ID=" & ID
            Case 4
                strSql = "SELECT [project] FROM [out letters nail]" & " WHERE ID=" & ID
        End Select
        cnn.Open()
        Dim comm As New SqlCommand(strSql, cnn)
        strFolder = comm.ExecuteScalar()
        cnn.Close()
        Return objFolderCollection.FullPath(strFolder).Active
    End Function

    ''' <summary>
    ''' True means the card meets the keyword rule: always when bolKeywordsRequired is off,
    ''' otherwise only when tbDocKeywords has at least one link for it.
    ''' </summary>
    Public Function fnGetKeywordStatus(ByVal ID As Integer, ByVal DocType As Integer) As Boolean
        Dim intCount As Integer

        If bolKeywordsRequired = True Then
            Dim strWhere As String = "DocId=" & ID & " AND DocType=" & DocType
            intCount = fnCountRecords_2("tbDocKeywords", strWhere)

            If intCount = 0 Then
                Return False
            Else
                Return True
            End If

        Else
            Return True

        End If
    End Function
    ''' <summary>
    ''' Promotes a version to main document in place of the current main file. The lowest T file
    ''' (T1 while it exists) takes the main name with its own extension.
    ''' For example, 125RR.pdf with 125RRT1.docx becomes 125RR.docx, and 125RRT1.docx and its row
    ''' disappear while other versions keep their numbers. Returns False without changing anything
    ''' when the card has no versions.
    ''' </summary>
    Public Function fnCreateNewMainDoc(ByVal strFullDocName As String) As Boolean
        Dim sqlCmd As SqlCommand
        Dim cnn As New SqlConnection(connStr)

        Try

            ' For C:\lib\125RR.pdf the parts are 125RR.pdf, C:\lib and .pdf.
            Dim strDocName As String = System.IO.Path.GetFileName(strFullDocName)
            Dim strDocLibPath As String = System.IO.Path.GetDirectoryName(strFullDocName)
            Dim strOrgExt As String = System.IO.Path.GetExtension(strFullDocName)

            'Remove T1, T2, T3... files
            Dim strFoundVer As String = Dir(Replace(strFullDocName, strOrgExt, "T*.*"))
            ' Replacing the extension with T*.* turns the main path into the version pattern, here
            ' C:\lib\125RRT*.*. No match means there is nothing to promote.
            If strFoundVer = "" Then
                Return False
            End If
            ' Dir lists in the file system's order, which is not the names' order everywhere.
            Dim strNextVer As String = Dir()
            ' The loop keeps the smallest version number seen, so T1 beats T2 whatever the listing
            ' order.
            Do While strNextVer <> ""
                If fnGetDocVersionID(strNextVer) < fnGetDocVersionID(strFoundVer) Then strFoundVer = strNextVer
                strNextVer = Dir()
            Loop

            Dim strFoundFullName As String = strDocLibPath & "\" & strFoundVer
            Dim strFoundVerID As Integer = Val(Mid(strFoundVer, InStr(strFoundVer, "T") + 1))
            ' The outgoing main file's rows are removed first, so its description does not
            ' survive.
            Dim strSql As String = "DELETE  FROM [tbDocVersions] WHERE DocName LIKE @DocName"
            sqlCmd = New SqlCommand(strSql, cnn)
            sqlCmd.Parameters.AddWithValue("@DocName", strDocName)
            cnn.Open()
            sqlCmd.ExecuteNonQuery()
            cnn.Close()

            'Remove Empty Version Names
            strSql = "DELETE  FROM [tbDocVersions] WHERE VerDescription IS NULL"
            ' This delete covers the whole table, not just this card: every row without a
            ' description is removed.
            sqlCmd = New SqlCommand(strSql, cnn)
            cnn.Open()
            sqlCmd.ExecuteNonQuery()
            cnn.Close()

            Dim strVerFullName As String = strDocLibPath & "\" & strFoundVer
            'Get Found Extension and convert it to new Extension
            Dim strFoundVerExt As String = System.IO.Path.GetExtension(strVerFullName)
            ' If only 125RRT2.xlsx exists, the new main name becomes 125RR.xlsx.
            Dim strNewDocName As String = Replace(strDocName, strOrgExt, strFoundVerExt)

            ' The chosen version's row is renamed to the new main name, so its description becomes
            ' the main file's description.
            strSql = "UPDATE tbDocVersions SET DocName =@NewDocName WHERE DocName LIKE @FoundVer"
            sqlCmd = New SqlCommand(strSql, cnn)
            sqlCmd.Parameters.AddWithValue("@NewDocName", strNewDocName)
            sqlCmd.Parameters.AddWithValue("@FoundVer", strFoundVer)
            cnn.Open()
            sqlCmd.ExecuteNonQuery()
            cnn.Close()

            Dim strFullNewName As String
            ' Files change only after the database. The old main file is deleted, the version is
            ' copied to the main name, then the version is deleted. A failure here is reported and
            ' returns False with the rows already changed.
            strFullNewName = Replace(strFullDocName, strOrgExt, strFoundVerExt)

            'Delete Main Doc
            File.Delete(strFullDocName)

            'Update Ver ID to ID
            File.Copy(strVerFullName, strFullNewName, True)

            'Delete Ver
            File.Delete(strVerFullName)

            Return True

        Catch ex As Exception

            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try



    End Function


    ''' <summary>
    ''' Lists the names of the extra folders a card is filed in, taken from tbDocFolders, one per
    ''' line with a trailing newline. An empty string means none, and an exception returns Nothing.
    ''' </summary>
    Public Function fnGetExtraFolders(ByVal DocID As String, ByVal DocType As String) As String
        Try
            Dim cnn As New SqlConnection(connStr)
            Dim comm As New SqlCommand
            Dim strResult As String = ""
            Dim FolderID As Integer
            Dim myReader As SqlDataReader

            comm.CommandType = System.Data.CommandType.Text
            comm.CommandText = "SELECT FolderID FROM tbDocFolders  WHERE DocID=@DocID and doctype=@DocType"
            comm.Connection = cnn
            comm.Parameters.AddWithValue("@DocID", DocID)
            comm.Parameters.AddWithValue("@DocType", DocType)
            cnn.Open()

            myReader = comm.ExecuteReader(CommandBehavior.CloseConnection)
            While myReader.Read
                FolderID = myReader("FolderID")
                strResult = strResult & objFolderCollection(FolderID).FolderName & ControlChars.NewLine
            End While
            cnn.Close()
            Return strResult

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function
End Module
