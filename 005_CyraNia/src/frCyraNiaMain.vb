' Runs the application's main window: on load it restores the language setting, checks that the
' SQL database answers, translates the menus, settles the activation key and the signed-in user
' for the current edition, then builds the shared lookup collections. Identity, edition and
' security level go into modPublic fields during the load and are read afterwards by fnMenuStatus,
' the employee lookups and the collection builders, so the steps in Load must keep their order.
' The toolbar handlers open the other forms through subStartForm, and several of them attach
' document forms to the folder search form when it is open. A BackgroundWorker runs the permission
' reset and database shrink off the UI thread and reports its start and result back on the UI
' thread.
Imports Microsoft.Win32
Imports System.Security
Imports System.ComponentModel
Imports System.Threading
Imports System.EventArgs

Public Class frCyraNiaMain

    ''' <summary>
    ''' The order of the steps matters: the locale must be set before the captions are looked up,
    ''' the connection string before any database call, and the user identity before fnMenuStatus
    ''' and the per-employee lookups.
    ''' </summary>
    Private Sub frCyraNiaMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strSQL As String
        Dim strLogonName As String
        Dim strLastFolder As String
        Dim iCount As Integer
        Dim strMSG As String
        ' Tells the Catch block whether the failure came before or after the menus were set by
        ' security level.
        Dim bolMenusSecured As Boolean = False

        Try

            'Locale is initially loaded from registry into Module Locale
            'read here into frcyraniamain. If it is empty default is English otherwise 
            'The Locale read from registry
            modPublic.Locale = GetSetting("cyrania14", "defaults", "Locale", "english")
            ' Both an empty value and "NA" fall back to english, the same as a missing registry
            ' value.
            If modPublic.Locale = String.Empty Then modPublic.Locale = "english"
            If modPublic.Locale = "NA" Then modPublic.Locale = "english"

            ' The application path is written to the registry on every start, whether or not it
            ' has changed.
            SaveSetting("cyrania14", "Locations", "AppPath", modPublic.appPath)
            subSetVersion()

            ' The connection string has to be built here, before fnCheckConnection tests it and
            ' before any fnLookup reads the database.
            modPublic.connStr = fnConnectionString("SQL")

            ' The window is placed exactly on the working area, and that size also becomes the
            ' minimum, so the user cannot shrink it below the screen's working area.
            Me.Width = modPublic.WorkingArea_W
            Me.Height = modPublic.WorkingArea_H
            Me.Top = modPublic.WorkingArea_Y
            Me.Left = modPublic.WorkingArea_X

            Me.MinimumSize = New System.Drawing.Size(modPublic.WorkingArea_W, modPublic.WorkingArea_H)
            Me.WindowState = FormWindowState.Maximized
            Me.MaximizeBox = False
            Me.Text = "CyraNia"
            ' In WinForms, RightToLeftLayout has an effect only once RightToLeft is Yes, so the
            ' mirrored layout applies only when RTL is True.
            Me.RightToLeftLayout = True
            If RTL = True Then Me.RightToLeft = RightToLeft.Yes
            ' Lowercasing the locale first makes any capitalisation of "Hebrew" in the registry
            ' pick the Hebrew logo.
            If modPublic.Locale.ToLower = "hebrew" Then
                Me.PictureBox1.Image = My.Resources.CyraNia_logo_heb
            End If

            ' check database is running if not Exit Document app
            If fnCheckConnection(modPublic.connStr) = False Then
                MessageBox.Show("SQL not found", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' ExitThread ends the message loop, and Exit Sub stops the load here so that
                ' nothing else touches the missing database.
                Application.ExitThread()
                Exit Sub
            End If

            'menu options display according to Module Version
            subMenuCaptions()
            'load captions and other system defined text
            subLoadCaptions()
            ' The organisation name comes from the employees row with ID '0000', the same ID given
            ' to the built-in admin in editions 1 and 9.
            modPublic.OrgName = fnLookup("OrgName", "employees", "ID='0000'")

            ' The logon name is stored in the registry and read back from there inside and after
            ' the loop, instead of being kept in this variable.
            strLogonName = fnTSLicense()
            SaveSetting("cyrania14", "Titlebar", "UserID", strLogonName)

            ' Each pass checks the activation key first and then settles the user by edition.
            ' Editions 1 and 9 always leave after one pass. Other editions leave after a
            ' successful login, go round again after a failed one, and end the application on
            ' Cancel.
            Do
                If fnCheckActivationKey() = False Then
                    subStartForm(frActivationKey, Me, True)
                    ' Cancel ends the application. No disposes the dialog and starts a new pass,
                    ' so the key is checked again. OK disposes the dialog and carries on to the
                    ' user setup.
                    If frActivationKey.DialogResult = Windows.Forms.DialogResult.Cancel Then
                        Application.ExitThread()
                        Exit Sub
                    ElseIf frActivationKey.DialogResult = Windows.Forms.DialogResult.No Then
                        frActivationKey.Dispose()
                        Continue Do
                    ElseIf frActivationKey.DialogResult = Windows.Forms.DialogResult.OK Then
                        frActivationKey.Dispose()
                    End If
                End If
                strLogonName = GetSetting("cyrania14", "Titlebar", "UserID", "")
                modSecurity.SubUpdateLIC(strLogonName, 0, "")
                ' VER picks how the user is set: 1 and 9 sign in as admin without a login form,
                ' and every other value shows the login dialog.
                Select Case modPublic.VER

                    Case 1
                        modPublic.UserName = "admin"
                        modPublic.EmployeeID = "0000"
                        modPublic.SectionID = 1
                        modPublic.intSecurityLevel = 0
                        Exit Do

                    Case 9
                        modPublic.UserName = "admin"
                        modPublic.EmployeeID = "0000"
                        modPublic.SectionID = 1
                        modPublic.intSecurityLevel = 0

                        ' Counts the document versions that have a non-empty DocName. If Ver9Count
                        ' were 500, then 500 rows would keep edition 9, while 501 rows would drop
                        ' to VER 0 with security level 1, the restricted menu set.
                        iCount = fnCountRecords_2("[tbDocVersions]", "DocName<>''")
                        If iCount > modPublic.Ver9Count Then
                            modPublic.VER = 0
                            modPublic.intSecurityLevel = 1

                            strMSG = "The free edition of CyraNia is limited to " & modPublic.Ver9Count & " records"
                            strMSG = strMSG & vbNewLine & "For upgrade information see our website"
                            MessageBox.Show(strMSG, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information)

                            ' Process.Start opens the upgrade page in the default browser after
                            ' the user has closed the message.
                            System.Diagnostics.Process.Start("http://www.vendor.example")
                        End If
                        Exit Do


                    Case Else
                        ' ShowDialog blocks until the login form closes, so DialogResult below
                        ' already holds the user's choice.
                        frLoginForm.ShowDialog()
                        If frLoginForm.DialogResult = Windows.Forms.DialogResult.OK Then
                            ' The account is looked up by the text shown in the user-name combo,
                            ' once for each of the four fields copied into modPublic.
                            modPublic.UserName = objUserAccounts.UserFullName(frLoginForm.cmbUserName.Text).UserName
                            modPublic.EmployeeID = objUserAccounts.UserFullName(frLoginForm.cmbUserName.Text).ID
                            modPublic.SectionID = objUserAccounts.UserFullName(frLoginForm.cmbUserName.Text).Section
                            modPublic.intSecurityLevel = objUserAccounts.UserFullName(frLoginForm.cmbUserName.Text).SecurityLevel

                            subAddTrace(0, LOG_ON, "", 0, "", "", "", "")
                            ' Edition 0 always lowers the account to security level 1, whatever
                            ' level is stored for that user.
                            If VER = 0 Then modPublic.intSecurityLevel = 1
                            frLoginForm.Dispose()
                            Exit Do
                        ElseIf frLoginForm.DialogResult = Windows.Forms.DialogResult.No Then
                            ' A failed login is logged and the form disposed, so the next pass of
                            ' the loop shows a fresh login form after checking the activation key
                            ' again.
                            subAddTrace(0, LOG_ON, "", 0, "", "", "", "Log on failed")
                            frLoginForm.Dispose()
                        Else
                            'if user cancels login exit application
                            If frLoginForm.DialogResult = DialogResult.Cancel Then
                                subAddTrace(0, LOG_ON, "", 0, "", "", "", "Log on canceled")
                                Application.ExitThread()
                                Exit Sub
                            End If
                            ' Any result other than OK, No or Cancel leaves the loop and keeps
                            ' whatever user fields were already set.
                            Exit Do
                        End If
                End Select
            Loop

            ' The logon name is read again after the loop and passed to SubUpdateLIC a second
            ' time, after the user has been chosen.
            strLogonName = GetSetting("cyrania14", "Titlebar", "UserID", "")
            modSecurity.SubUpdateLIC(strLogonName, 0, "")

            Cursor.Current = Cursors.WaitCursor
            'Load selected language
            SetNewCurrentLanguage()
            'menu options display according to security level
            fnMenuStatus()
            ' Everything after this point keeps the window open on failure, because the menus now
            ' match the user's security level.
            bolMenusSecured = True

            ' The four employee flags are read the same way: a value that is not numeric,
            ' including an empty one, gives 0, and a numeric value goes through CBool, so "0"
            ' gives False while "1" or "-1" gives True.
            strLastFolder = fnLookup("LastCabinet", "employees", "ID='" & modPublic.EmployeeID & "'")
            If IsNumeric(strLastFolder) = False Then
                modPublic.LastCabinetFlag = 0
            Else
                modPublic.LastCabinetFlag = CBool(strLastFolder)
            End If

            strLastFolder = fnLookup("LastFolder", "employees", "ID='" & modPublic.EmployeeID & "'")
            If IsNumeric(strLastFolder) = False Then
                modPublic.LastFolderFlag = 0
            Else
                modPublic.LastFolderFlag = CBool(strLastFolder)
            End If


            strLastFolder = fnLookup("LastDocType", "employees", "ID='" & modPublic.EmployeeID & "'")
            If IsNumeric(strLastFolder) = False Then
                modPublic.LastDocTypeFlag = 0
            Else
                modPublic.LastDocTypeFlag = CBool(strLastFolder)
            End If

            strLastFolder = fnLookup("ShowSubFolders", "employees", "ID='" & modPublic.EmployeeID & "'")
            If IsNumeric(strLastFolder) = False Then
                modPublic.ShowSubFoldersFlag = 0
            Else
                modPublic.ShowSubFoldersFlag = CBool(strLastFolder)
            End If

            strSQL = "SELECT * FROM  DocLib RIGHT OUTER JOIN tbDocLibPermissions ON DocLib.LibCode = tbDocLibPermissions.LibCode" _
                   & " WHERE tbDocLibPermissions.UserID ='" & modPublic.EmployeeID & "'"

            'DocLibCollection
            modCreateCollections.fnCreateDocLibCollection(modPublic.EmployeeID)

            'Users Collection
            modCreateCollections.fnCreateUsersCollection("")

            'Folders Collection
            modCreateCollections.fnCreateFolderCollection("")

            'Shared Folders Collection
            modCreateCollections.fnCreateSharedFolderCollection(modPublic.SectionID)

            'Sections(TALVENOR) Collection
            modCreateCollections.fnCreateSectionCollection("")

            ' templates Collection
            modCreateCollections.fnCreateTemplateCollection("")

            ' template lib   Collection
            modCreateCollections.fnCreateTemplateLibCollection("")

            'Keyword Collection
            modCreateCollections.fnCreateKeywordCollection()

            'Keywords Categories Collection
            modCreateCollections.fnCreateKeywordCategoriesCollection("")

            'Cabinets and Folders Collection
            modCreateCollections.fnCreateCabinetCollection("")

            ' The TALVENOR collection is built only when this setting reads -1; the default 0 skips
            ' it.
            If GetSetting("cyrania14", "titlebar", "talvenor", 0) = -1 Then
                modCreateCollections.fnCreateTALVENORCollection("")
            End If

            ' Only editions 2 and 3 take the KeywordRequired setting from the admin row '0000';
            ' every other edition turns the requirement off.
            If (modPublic.VER = 2 Or modPublic.VER = 3) Then
                modPublic.bolKeywordsRequired = fnLookup("KeywordRequired", "employees", "ID='0000'")
            Else
                modPublic.bolKeywordsRequired = False
            End If
            ' Adding keywords to the subject is always off at startup, whatever was set before.
            modPublic.bolAddKeywordsToSubject = False
            subUpdateRegistry()
            subTrancateAuditLog()


            ' When a start folder is configured, the search form is opened and given the start
            ' subject and writer before the folder is opened, so those fields are already filled
            ' when subOpenFolder runs.
            If modPublic.StartFolder <> "" Then
                'startup with default start searching folder
                subStartForm(frFoldersSearch, Me, False)
                frFoldersSearch.txtSubject.Text = modPublic.StartSubject
                frFoldersSearch.txtWriter.Text = modPublic.StartWriter
                subOpenFolder(modPublic.StartFolder)
            End If
            ' The version text replaces the plain "CyraNia" title once the load has succeeded.
            Me.Text = fnGetCyraNiaVersion()

            Cursor.Current = Cursors.Default
            Exit Sub

        Catch ex As Exception
            ' A failure after the menus are set by security level leaves the main window open with
            ' whatever collections were loaded before it; an earlier failure ends the application.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Cursors.Default
            If Not bolMenusSecured Then Application.ExitThread()
        End Try
    End Sub
    ''' <summary>
    ''' Each item's Tag holds a row ID in tbCaptions, and the column read is the lowercased locale
    ''' name; for example, locale "hebrew" with Tag 12 reads column hebrew where ID=12. The Tag is
    ''' joined into the filter without quotes, so Tags must be numeric. Only TS1's top-level items
    ''' and the Tools, Favorites and New Document dropdowns are translated.
    ''' </summary>
    Private Sub subMenuCaptions()
        Dim tsi As ToolStripItem
        Dim tsiSub As Object
        Dim tsiSub1 As Object
        Dim tsiSub2 As Object

        'if any new menu added please update the tbcaption into new on 1-3 lang files
        For Each tsi In TS1.Items
            tsi.Text = fnLookup(modPublic.Locale.ToLower, "tbCaptions", "ID=" & tsi.Tag)
        Next
        For Each tsiSub In tsTools.DropDownItems
            tsiSub.Text = fnLookup(modPublic.Locale.ToLower, "tbCaptions", "ID=" & tsiSub.Tag)
        Next
        For Each tsiSub1 In tsFavorites.DropDownItems
            tsiSub1.Text = fnLookup(modPublic.Locale.ToLower, "tbCaptions", "ID=" & tsiSub1.Tag)
        Next
        For Each tsiSub2 In tsNewDoc.DropDownItems
            tsiSub2.Text = fnLookup(modPublic.Locale.ToLower, "tbCaptions", "ID=" & tsiSub2.Tag)
        Next

    End Sub
    ''' <summary>
    ''' Shows or hides the admin menu items by modPublic.intSecurityLevel. Level 0 shows them all,
    ''' with Workgroups only in edition 3. Levels 1 and 2 hide everything except Defaults. Level 3
    ''' shows Cabinets and Contacts, plus the catalogue items outside edition 3. Any other level
    ''' changes nothing, and items a case does not set keep their earlier visibility.
    ''' </summary>
    Public Function fnMenuStatus() As Boolean

        Select Case modPublic.intSecurityLevel
            Case 0     ' administrator

                If modPublic.VER = 3 Then
                    tsWorkgroups.Visible = True
                Else
                    tsWorkgroups.Visible = False
                End If

                tsUserAccounts.Visible = True
                tsCabinetsAndFolders.Visible = True
                tsKeywords.Visible = True
                tsSimilarWords.Visible = True
                tsCalassifications.Visible = True
                tsDocLibraries.Visible = True
                tsDoctemplates.Visible = True
                tsImport.Visible = True
                tsDefaults.Visible = True

            ' Level 1 differs from level 2 only in also hiding New Document and showing Tools;
            ' level 2 leaves those two items as they were.
            Case 1
                tsNewDoc.Visible = False
                tsTools.Visible = True
                tsWorkgroups.Visible = False
                tsUserAccounts.Visible = False
                tsCabinetsAndFolders.Visible = False
                tsKeywords.Visible = False
                tsContacts.Visible = False
                tsSimilarWords.Visible = False
                tsCalassifications.Visible = False
                tsDocLibraries.Visible = False
                tsDoctemplates.Visible = False
                tsImport.Visible = False

                tsDefaults.Visible = True
                ToolStripSeparator1.Visible = False
                ToolStripSeparator2.Visible = False
                ToolStripSeparator3.Visible = False
                ToolStripSeparator4.Visible = False

            Case 2
                tsWorkgroups.Visible = False
                tsUserAccounts.Visible = False
                tsContacts.Visible = False
                tsCabinetsAndFolders.Visible = False
                tsKeywords.Visible = False
                tsContacts.Visible = False
                tsSimilarWords.Visible = False
                tsCalassifications.Visible = False
                tsDocLibraries.Visible = False
                tsDoctemplates.Visible = False
                tsImport.Visible = False
                tsDefaults.Visible = True
                ToolStripSeparator1.Visible = False
                ToolStripSeparator2.Visible = False
                ToolStripSeparator3.Visible = False
                ToolStripSeparator4.Visible = False

            Case 3     ' Normal user
                If VER = 3 Then
                    tsWorkgroups.Visible = False
                    tsUserAccounts.Visible = False
                    tsCabinetsAndFolders.Visible = True
                    tsKeywords.Visible = False
                    tsContacts.Visible = True
                    tsSimilarWords.Visible = False
                    tsCalassifications.Visible = False
                    tsDocLibraries.Visible = False
                    tsDoctemplates.Visible = False
                    tsImport.Visible = False
                    tsDefaults.Visible = True
                    ToolStripSeparator1.Visible = False
                    ToolStripSeparator2.Visible = False
                    ToolStripSeparator3.Visible = False
                    ToolStripSeparator4.Visible = False
                Else
                    tsWorkgroups.Visible = False
                    tsUserAccounts.Visible = False
                    tsCabinetsAndFolders.Visible = True
                    tsKeywords.Visible = True
                    tsContacts.Visible = True
                    tsSimilarWords.Visible = True
                    tsCalassifications.Visible = True
                    tsDocLibraries.Visible = True
                    tsDoctemplates.Visible = True
                    tsImport.Visible = False
                    tsDefaults.Visible = True
                    ToolStripSeparator1.Visible = False
                    ToolStripSeparator2.Visible = False
                    ToolStripSeparator3.Visible = False
                    ToolStripSeparator4.Visible = False
                End If
        End Select

        ' The result is True on every path, so callers cannot tell the levels apart from it.
        Return True
    End Function
    ''' <summary>
    ''' The variable just holds the default instance of the search form; the New Form it was first
    ''' given is replaced at once.
    ''' </summary>
    Private Sub tsSeachFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsSeachFolders.Click
        Try

            Dim clone As Form = New Form
            clone = frFoldersSearch
            subStartForm(clone, Me, False)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' While the folder search form is open this button does nothing; in that case the
    ''' incoming-letter form is opened through tsInLetter instead.
    ''' </summary>
    Private Sub tsIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsIN.Click
        If fnIsFormOpen("frFoldersSearch") = True Then Exit Sub
        Dim clone As Form = New Form
        clone = frInLetter
        subStartForm(clone, Me, False)
        clone.BringToFront()

    End Sub

    ''' <summary>
    ''' The user-accounts form is disposed after the call, so the next click gets a fresh default
    ''' instance.
    ''' </summary>
    Private Sub tsUserAccounts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUserAccounts.Click
        Try
            Dim clone As Form = New Form
            clone = frUsers
            subStartForm(clone, Me, True)
            clone.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tsCabinetsAndFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCabinetsAndFolders.Click
        Try
            Dim clone As Form = New Form
            clone = frCabinetsAndFolders
            subStartForm(clone, Me, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tsDocLibraries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDocLibraries.Click
        Try
            Dim clone As Form = New Form
            clone = frDocLib
            subStartForm(clone, Me, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub tsExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExit.Click
        Application.ExitThread()
    End Sub

    Private Sub tsInternal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsInternal.Click
        If fnIsFormOpen("frFoldersSearch") = True Then Exit Sub
        Dim clone As Form = New Form
        clone = frInternalDoc
        subStartForm(clone, Me, False)
    End Sub

    Private Sub ClassificationsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        subStartForm(frClassifications, Me, True)
    End Sub

    Private Sub msWorkgroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        subStartForm(frWorkgroups, Me, True)
    End Sub

    Private Sub KeywordsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        subStartForm(frKeywords, Me, True)
    End Sub

    ''' <summary>
    ''' AddOwnedForm keeps the templates form on top of this window and makes it minimise and close
    ''' with it, without blocking the main window.
    ''' </summary>
    Private Sub msDocTemplates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim clone As Form = New Form
            clone = frDocTemplates
            AddOwnedForm(clone)
            clone.Show()
            clone.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    Private Sub tsOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOut.Click
        If fnIsFormOpen("frFoldersSearch") = True Then Exit Sub
        Dim clone As Form = New Form
        clone = frOutletter
        subStartForm(clone, Me, False)
        clone.BringToFront()
    End Sub

    ''' <summary>
    ''' The search form is opened first so that it can act as the parent of the favourite-folders
    ''' form.
    ''' </summary>
    Private Sub tsFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFolders.Click
        Try
            subStartForm(frFoldersSearch, Me, False)
            Dim clone As Form = New Form
            clone = frFavoriteFolders
            subStartForm(clone, frFoldersSearch, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tsWorkgroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsWorkgroups.Click
        subStartForm(frWorkgroups, Me, True)
    End Sub

    Private Sub tsAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAbout.Click
        frAbout.ShowDialog()
    End Sub

    Private Sub tsDoctemplates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDoctemplates.Click
        subStartForm(frDocTemplates, Me, True)
    End Sub

    ''' <summary>
    ''' Favourite documents open under the search form when it is open, otherwise under the main
    ''' window.
    ''' </summary>
    Private Sub tsDocs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDocs.Click
        If fnIsFormOpen("frFoldersSearch") = True Then
            subStartForm(frFavoriteDocs, frFoldersSearch, False)
        Else
            subStartForm(frFavoriteDocs, Me, False)
        End If
    End Sub

    Private Sub tsKeywords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsKeywords.Click
        subStartForm(frKeywords, Me, True)
    End Sub

    Private Sub tsCalassifications_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCalassifications.Click
        subStartForm(frClassifications, Me, True)
    End Sub

    Private Sub tsDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDefaults.Click
        subStartForm(frPreferences, Me, True)
    End Sub

    ''' <summary>
    ''' With the search form open, an incoming letter that is already open is brought forward and
    ''' its New button is clicked to start a blank letter; otherwise the form opens under the search
    ''' form, or under the main window when no search form exists.
    ''' </summary>
    Private Sub tsInLetter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsInLetter.Click
        If fnIsFormOpen("frFoldersSearch") = True Then
            If fnIsFormOpen("frInletter") = True Then
                frInLetter.Activate()
                frInLetter.btNew.PerformClick()
            Else
                subStartForm(frInLetter, frFoldersSearch, False)
            End If
        Else
            subStartForm(frInLetter, Me, False)
        End If
    End Sub

    Private Sub btOutLetter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOutLetter.Click
        If fnIsFormOpen("frFoldersSearch") = True Then
            If fnIsFormOpen("frOutLetter") = True Then
                frOutletter.Activate()
                frOutletter.btNew.PerformClick()
            Else
                subStartForm(frOutletter, frFoldersSearch, False)
            End If
        Else
            subStartForm(frOutletter, Me, False)
        End If
    End Sub

    ''' <summary>
    ''' Here an open internal document is passed through subStartForm again and then focused before
    ''' New is clicked, unlike the letter handlers, which use Activate.
    ''' </summary>
    Private Sub btInternalDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btInternalDoc.Click
        If fnIsFormOpen("frFoldersSearch") = True Then
            If fnIsFormOpen("frInternalDoc") = True Then
                subStartForm(frInternalDoc, frFoldersSearch, False)
                frInternalDoc.Focus()
                frInternalDoc.btNew.PerformClick()
            Else
                subStartForm(frInternalDoc, frFoldersSearch, False)
            End If
        Else
            subStartForm(frInternalDoc, Me, False)
        End If
    End Sub

    Private Sub tsContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsContacts.Click
        subStartForm(frContacts, Me, False)
    End Sub

    Private Sub tsSimilarWords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsSimilarWords.Click
        subStartForm(frSimilarWords, Me, True)
    End Sub

    Private Sub tsImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsImport.Click
        subStartForm(frImport, Me, True)
    End Sub

    ''' <summary>
    ''' A new help form is created on each click and owned by the main window; HelpForm is given
    ''' this form's Name before Show.
    ''' </summary>
    Private Sub imgHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        Dim helpfile As frHelp
        helpfile = New frHelp
        helpfile.Owner = Me
        modPublic.HelpForm = Me.Name
        helpfile.Show()

    End Sub

    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' InitializeComponent must run first, because it creates the BackgroundWorker component.
    ''' WorkerReportsProgress must be True, or the ReportProgress call in DoWork throws
    ''' InvalidOperationException.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Set Background worker thread to enable cancel and reports progress.
        BackgroundWorker.WorkerReportsProgress = True
        BackgroundWorker.WorkerSupportsCancellation = True


    End Sub
    ''' <summary>
    ''' DoWork runs on a thread-pool thread. The 1 percent report only marks the start, and any
    ''' exception thrown by the work is handed to RunWorkerCompleted as e.Error instead of reaching
    ''' the UI.
    ''' </summary>
    Private Sub BackgroundWorker_DoWork(ByVal sender As Object, _
    ByVal e As DoWorkEventArgs) _
Handles BackgroundWorker.DoWork

        ' Set up the object that will do work in another Thread.
        Dim _worker As BackgroundWorker = CType(sender, BackgroundWorker)

        ' Report 1 percent started.
        _worker.ReportProgress(1)

        ' Do time consuming work here.
        e.Result = TimeConsumingOperation()
    End Sub

    ''' <summary>
    ''' Raised on the UI thread, so the cursor can be changed here; the percentage is ignored and
    ''' only signals that the work has begun.
    ''' </summary>
    Private Sub BackgroundWorker_ProgressChanged(ByVal sender As Object, _
    ByVal e As ProgressChangedEventArgs) _
Handles BackgroundWorker.ProgressChanged

        Beep()
        Cursor = Cursors.AppStarting

    End Sub

    ''' <summary>
    ''' Runs on the UI thread once DoWork ends. The result is checked in this order: a cancellation,
    ''' then an error, then success.
    ''' </summary>
    Private Sub BackgroundWorker_RunWorkerCompleted(ByVal sender As Object, _
    ByVal e As RunWorkerCompletedEventArgs) _
Handles BackgroundWorker.RunWorkerCompleted

        ' Determine if there was an error or user canceled the operation.
        ' The Error property will be filled in if operation caused an error.  
        If e.Cancelled Then
            MessageBox.Show("Operation was canceled")

        ElseIf Not (e.Error Is Nothing) Then
            Dim _msg As String = _
            String.Format("An error occurred: {0}", e.Error.Message)
            MessageBox.Show(_msg)
        Else

            Cursor = Cursors.Default
            Beep()
            Dim _msg As String = "Security update completed successfully"

            ' ServiceNotification shows the box on the active desktop even when no window of the
            ' application has focus.
            MessageBox.Show(_msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, _
            MessageBoxOptions.ServiceNotification)

        End If
    End Sub
    ''' <summary>
    ''' Called from DoWork, so these four database steps run off the UI thread and must not touch
    ''' controls. All permissions are removed first, then shared and document permissions are reset,
    ''' and the database is shrunk last. Returning Nothing from an Integer function gives 0, which
    ''' becomes e.Result.
    ''' </summary>
    Private Function TimeConsumingOperation() As Integer

        subRemoveAllPermissions()
        subResetSharedPermissions()
        subResetDocPermissions()
        subShrinkDbase()
        Return Nothing
    End Function


End Class
