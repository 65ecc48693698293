' Localizes the forms: it picks a language from a registry setting, fills the shared arCaptions
' array from a database column named after that language, and copies those captions into controls
' whose Tag holds a numeric index. fnIsRTL sets the shared Locale that the caption and message
' queries use as a column name, so it must run before them. For right-to-left languages, fnRTL
' flips the search form's controls horizontally through fnMirrorCtrl. Other helpers switch the
' keyboard input language and the thread culture.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Globalization
Module modLocalization

    Public Function fnIsRTL() As Boolean
        ' Writes the shared Locale as a side effect, so a later subLoadCaptions or fnGetMsg reads
        ' from the column chosen here.
        Locale = GetSetting("cyrania14", "defaults", "Locale", "english")
        ' The test ignores case, so "Hebrew" and "ARABIC" both return True.
        If Locale.ToLower = "hebrew" Or Locale.ToLower = "arabic" Then Return True
        ' Only the exact value "NA" is reset, to english.
        If Locale = "NA" Then
            Locale = "english"
            Return False
        End If
        Return False
    End Function
    Public Sub subGetLocaleLabel(F As Form)
        Dim c As Control
        F.Text = OrgName
        ' Only direct children are visited, and nested controls keep their text. That is why the
        ' TabControl, TabPage and Panel variants below exist for containers. A control with Tag
        ' "12" gets arCaptions(12), and one with no numeric Tag is left as it is.
        For Each c In F.Controls
            If IsNumeric(c.Tag) Then c.Text = arCaptions(c.Tag)
        Next c
    End Sub
    Public Sub subGetLocaleTabControlLabel(T As TabControl)
        Dim c As Control

        For Each c In T.Controls
            If IsNumeric(c.Tag) Then c.Text = arCaptions(c.Tag)
        Next c
    End Sub
    Public Sub subGetLocaleTabPageLabel(T As TabPage)
        Dim c As Control
        For Each c In T.Controls
            If IsNumeric(c.Tag) Then c.Text = arCaptions(c.Tag)
        Next c
    End Sub

    Public Sub subGetLocalePanelLabel(P As Panel)
        Dim c As Control
        For Each c In P.Controls
            If IsNumeric(c.Tag) Then c.Text = arCaptions(c.Tag)
        Next c
    End Sub
    Public Function fnGetLocaleMsg(intTag As Integer) As String
        ' The lowercased Locale, the table tbMsg and an "ID=n" criterion are handed to fnLookup,
        ' which does the query.
        Return fnLookup(Locale.ToLower, "tbMsg", "ID=" & intTag)
    End Function

    Public Sub subLoadCaptions()
        Dim conn As New SqlConnection(connStr)
        Dim cmd As New SqlCommand()
        ' The lowercased Locale becomes a bracketed column name, with any "]" doubled so it cannot
        ' end the identifier early. For Locale "Hebrew" the query is SELECT ID, [hebrew] AS
        ' strCaption FROM tbCaptions.
        Dim sqlselect As String = "SELECT ID, [" & Locale.ToLower.Replace("]", "]]") & "] AS strCaption" & _
            " FROM tbCaptions"
        cmd = New SqlCommand(sqlselect, conn)
        ' Open sits outside the Try, so if it fails there is no connection for the Finally to
        ' close.
        conn.Open()
        Try

            ' read the result of sql
            Dim reader As SqlDataReader = cmd.ExecuteReader()

            ' loop until end of data, fetching into our arrays.
            Dim intKey As Integer
            While reader.Read()
                ' Each row's ID is used straight as the array index, so an ID outside arCaptions'
                ' bounds throws and the remaining rows stay unloaded.
                intKey = reader.Item("ID")
                ' A NULL caption becomes an empty string through DBNull.ToString, so the control
                ' shows blank text.
                arCaptions(intKey) = reader("strCaption").ToString()
            End While
            reader.Close()
        Finally
            conn.Close()
        End Try
    End Sub
    Public Function fnGetMsg(ID As Integer) As String
        ' Reassigns the shared connStr, which subLoadCaptions also reads.
        connStr = fnConnectionString("SQL")
        Dim conn As New SqlConnection(connStr)
        Dim cmd As New SqlCommand()
        ' Any error from here on is skipped. If Open or ExecuteScalar fails, strMsg keeps "NA".
        On Error Resume Next
        Dim strMsg As String = "NA"
        Dim sqlgetMsg As String = "SELECT  [" & Locale.ToLower.Replace("]", "]]") & "] FROM tbMessages WHERE ID=" & ID
        cmd = New SqlCommand(sqlgetMsg, conn)
        conn.Open()
        strMsg = cmd.ExecuteScalar
        ' No matching row makes ExecuteScalar return Nothing, which turns into a readable
        ' placeholder that includes the ID.
        If IsNothing(strMsg) Then strMsg = "No Message Found - ID=" & ID
        conn.Close()
        Return strMsg
    End Function

    Public Sub ReadCaptions()
        Try
            Dim myfiles As String
            myfiles = GetSetting("cyrania14", "locations", "AppPath", "na")
            ' The Access file is expected in the folder stored under the AppPath registry value,
            ' which falls back to "na" when the value is missing.
            Dim accessString As String = "provider = Microsoft.Jet.OLEDB.4.0; Data Source =" _
                    & myfiles & "\tbCaptions.mdb;"
            ' open the connection 
            Using conn As New System.Data.OleDb.OleDbConnection(accessString)
                Dim strLocale As String = GetSetting("cyrania14", "defaults", "Locale", "en-US")
                strLocale = "english"
                Dim sqlSelect As String = "SELECT ID, " & strLocale & " AS strCaption" & _
                    " FROM tbFolders"
                Dim cmd As New System.Data.OleDb.OleDbCommand(sqlSelect, conn)
                conn.Open()

                ' read the result of sql
                Dim reader As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader()

                ' loop until end of data, fetching into our arrays.
                Dim intKey As Integer
                While reader.Read()
                    intKey = reader.Item("ID")
                    ' Fills the same shared arCaptions array as subLoadCaptions, so whichever of
                    ' the two runs last decides the captions for any ID that both load.
                    arCaptions(intKey) = reader("strCaption").ToString()
                End While
                reader.Close()
                conn.Close()
            End Using
        Catch ex As Exception
            ' Errors are shown and not rethrown, so the caller carries on with whatever captions
            ' were loaded before the failure.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    '
    ' Mirror objects 
    '
    Public Sub fnMirrorCtrl(ctrlP As Control, ctrlC As Control, RTL As Boolean)
        ' Mirrors the child about the parent's vertical centre line and keeps its gap from the
        ' edge. With a parent width of 400 and a child at left 20, width 100, the new left is 400
        ' - 120 = 280, which leaves a gap of 20 on the right. A second call moves it back, since
        ' 400 - (100 + 280) = 20.
        Try
            If RTL = True Then
                Dim panelWidth = ctrlP.Width
                Dim ctrlCTop = ctrlC.Top
                Dim ctrlCWidth = ctrlC.Width
                Dim ctrlCLeft = ctrlC.Left

                ctrlC.Location = New Point(panelWidth - (ctrlCWidth + ctrlCLeft), ctrlCTop)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "CyraNia", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub subUpdateMirror(ctrlP As Control, ctrlC As Control, RTL As Boolean)
        ' Puts the child's right edge on the parent's right edge in the parent's own container
        ' coordinates, so the two are expected to be siblings. With a parent at left 50, width 300
        ' and a child of width 80, the child moves to left 270.
        Try
            If RTL = True Then
                Dim panelWidth = ctrlP.Width
                Dim ctrlCButWidth = ctrlC.Width
                Dim ctrlPLeft = ctrlP.Left
                Dim ctrlTop = ctrlC.Top
                ctrlC.Location = New Point(ctrlPLeft + panelWidth - ctrlCButWidth, ctrlTop)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "CyraNia", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the shared RTL flag is set. It returns True even when nothing changes, and
    ''' False only if an exception escapes.
    ''' </summary>
    Public Function fnRTL() As Boolean
        Try
            With frFoldersSearch
                If RTL = True Then
                    ' RightToLeftLayout has an effect only together with RightToLeft.Yes, which
                    ' the next line sets.
                    .RightToLeftLayout = True
                    .RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .TableLayoutPanelMain.RightToLeft = System.Windows.Forms.RightToLeft.Yes

                    ' Folder 
                    .TableLayoutFolders.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .Panel3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    ' Folder button
                    .Panel4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    ' Panel 5
                    .Panel5.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .tvFolders.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .SplitContainer.RightToLeft = System.Windows.Forms.RightToLeft.Yes

                    .SplitContainer.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .SplitContainer.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.Yes

                    ' Header 
                    .lblHeader.Anchor = AnchorStyles.Right
                    ' Translate labels
                    ' anchor to right
                    .lblToDate.Anchor = AnchorStyles.Right
                    .lblFromDate.Anchor = AnchorStyles.Right
                    .lblDocDate.Anchor = AnchorStyles.Right
                    '  
                    ' Buttons
                    '  Main screen
                    .btSearch.Anchor = AnchorStyles.Right
                    .btReset.Anchor = AnchorStyles.Right
                    .lbKeywords.Anchor = AnchorStyles.Right
                    .cmbKeyword.Anchor = AnchorStyles.Right

                    .lblKeywords.Anchor = AnchorStyles.Right
                    .DateTimeFrom.Anchor = AnchorStyles.Right
                    .DateTimeTo.Anchor = AnchorStyles.Right
                    .txtWriter.Anchor = AnchorStyles.Right
                    .lblWriter.Anchor = AnchorStyles.Right
                    .txtAddressee.Anchor = AnchorStyles.Right
                    .lblAddressee.Anchor = AnchorStyles.Right
                    .cmbCareOf.Anchor = AnchorStyles.Right
                    .lblCareOf.Anchor = AnchorStyles.Right

                    .btOpenCard.Anchor = AnchorStyles.Right
                    .btOpenDoc.Anchor = AnchorStyles.Right
                    .btMove.Anchor = AnchorStyles.Right
                    .btKeywords.Anchor = AnchorStyles.Right
                    .btExport.Anchor = AnchorStyles.Right
                    .btSendTo.Anchor = AnchorStyles.Right
                    .btClose.Anchor = AnchorStyles.Left
                    .btPrint.Anchor = AnchorStyles.Left
                    .btExportToExcel.Anchor = AnchorStyles.Right
                    .btCreateExcelReport.Anchor = AnchorStyles.Right
                    .chkShowSubfolders.Anchor = AnchorStyles.Right
                    .chkLocks.Anchor = AnchorStyles.Right


                    ' Groups
                    .gbDocType.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .gbSearchType.RightToLeft = System.Windows.Forms.RightToLeft.Yes

                    ' controls in the groupbox
                    .rbAll.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .rbIn.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .rbInternal.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .rbOut.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .rbPart.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .rbSimilar.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .rbWhole.RightToLeft = System.Windows.Forms.RightToLeft.Yes
                    .gbDocType.Anchor = AnchorStyles.Right
                    .gbSearchType.Anchor = AnchorStyles.Right

                    ' Panel4

                    .pbDefaults.Anchor = AnchorStyles.Left
                    .btFavorites.Anchor = AnchorStyles.Left
                    .imgHelp.Anchor = AnchorStyles.Left
                    .btClearSearch.Anchor = AnchorStyles.Left
                    .btSearchFolder.Anchor = AnchorStyles.Right

                    ' Panel 5
                    fnMirrorCtrl(.Panel5, .chkShowSubfolders, RTL)
                    fnMirrorCtrl(.Panel5, .chkLocks, RTL)

                    ' Panel 4
                    fnMirrorCtrl(.Panel4, .txtSearchFolder, RTL)
                    fnMirrorCtrl(.Panel4, .btClearSearch, RTL)
                    fnMirrorCtrl(.Panel4, .btSearchFolder, RTL)

                    ' Panel 2
                    fnMirrorCtrl(.Panel2, .lblHeader, RTL)
                    fnMirrorCtrl(.Panel2, .btSearch, RTL)
                    fnMirrorCtrl(.Panel2, .btReset, RTL)
                    fnMirrorCtrl(.Panel2, .lbKeywords, RTL)
                    fnMirrorCtrl(.Panel2, .gbSearchType, RTL)

                    ' Panel 2 - group
                    fnMirrorCtrl(.Panel2, .gbDocType, RTL)
                    ' The radio buttons are mirrored inside their group box, using the box's width
                    ' rather than the panel's.
                    fnMirrorCtrl(.gbDocType, .rbAll, RTL)
                    fnMirrorCtrl(.gbDocType, .rbIn, RTL)
                    fnMirrorCtrl(.gbDocType, .rbOut, RTL)
                    fnMirrorCtrl(.gbDocType, .rbInternal, RTL)
                    fnMirrorCtrl(.gbSearchType, .rbWhole, RTL)
                    fnMirrorCtrl(.gbSearchType, .rbSimilar, RTL)
                    fnMirrorCtrl(.gbSearchType, .rbPart, RTL)
                    ' Orphan controls 
                    fnMirrorCtrl(.Panel2, .cmbKeyword, RTL)

                    fnMirrorCtrl(.Panel2, .lblToDate, RTL)
                    fnMirrorCtrl(.Panel2, .lblFromDate, RTL)
                    fnMirrorCtrl(.Panel2, .lblDocDate, RTL)
                    fnMirrorCtrl(.Panel2, .DateTimeFrom, RTL)
                    fnMirrorCtrl(.Panel2, .DateTimeTo, RTL)
                    fnMirrorCtrl(.Panel2, .pbDefaults, RTL)
                    fnMirrorCtrl(.Panel2, .btFavorites, RTL)
                    fnMirrorCtrl(.Panel2, .imgHelp, RTL)
                    fnMirrorCtrl(.Panel2, .lblKeywords, RTL)
                    fnMirrorCtrl(.Panel2, .txtWriter, RTL)
                    fnMirrorCtrl(.Panel2, .txtAddressee, RTL)
                    fnMirrorCtrl(.Panel2, .cmbCareOf, RTL)
                    fnMirrorCtrl(.Panel2, .lblWriter, RTL)
                    fnMirrorCtrl(.Panel2, .lblAddressee, RTL)
                    fnMirrorCtrl(.Panel2, .lblCareOf, RTL)
                    ' mirror panel right buttons 
                    fnMirrorCtrl(.Panel1, .btSendTo, RTL)
                    fnMirrorCtrl(.Panel1, .btPrint, RTL)
                    fnMirrorCtrl(.Panel1, .btClose, RTL)

                    ' panel 1

                    fnMirrorCtrl(.Panel1, .btExport, RTL)
                    fnMirrorCtrl(.Panel1, .btKeywords, RTL)
                    fnMirrorCtrl(.Panel1, .btMove, RTL)
                    fnMirrorCtrl(.Panel1, .btOpenDoc, RTL)
                    fnMirrorCtrl(.Panel1, .btOpenCard, RTL)
                    fnMirrorCtrl(.Panel1, .btExportToExcel, RTL)
                    fnMirrorCtrl(.Panel1, .btCreateExcelReport, RTL)

                End If
            End With
            Return True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "CyraNia", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ' ****************************************************************************
    ' *** Set the current language
    Public Sub SetNewCurrentLanguage()
        ' The default value ends in vbCr because each installed name gets vbCr appended before the
        ' comparison. A stored setting must therefore include that trailing carriage return to
        ' match.
        Dim newCurrentLng As String, InputLanguageLine As String
        'Get the new current language from the registry settings
        newCurrentLng = GetSetting("cyrania14", "defaults", "Keyboard", InputLanguage.DefaultInputLanguage.Culture.EnglishName & vbCr)
        'Get the list of installed input languages
        Dim objInputLanguage As InputLanguage
        For Each objInputLanguage In InputLanguage.InstalledInputLanguages
            'Now compare them with the one we are going to add
            InputLanguageLine = objInputLanguage.Culture.EnglishName & vbCr
            ' The match ignores case. If nothing matches, the current input language stays as it
            ' was, and if several match, the last one in the list wins.
            If InputLanguageLine.ToLower = newCurrentLng.ToLower Then
                'Activate the language in the list
                InputLanguage.CurrentInputLanguage = objInputLanguage
            End If
        Next
    End Sub
    Sub SetCurrentLanguage(strNewCurrentLng As String)
        Dim currentInputLang As String
        For Each objInputLanguage As InputLanguage In InputLanguage.InstalledInputLanguages
            'Now compare them with the one we are going to add
            currentInputLang = objInputLanguage.Culture.TwoLetterISOLanguageName
            ' Compares two-letter ISO codes such as "he". Several installed layouts can share one
            ' code, and the last of them is the one left active.
            If currentInputLang.ToLower = strNewCurrentLng.ToLower Then
                'Activate the language in the list
                InputLanguage.CurrentInputLanguage = objInputLanguage
            End If
        Next
    End Sub

    Public Function fnSetDateTime(strDateFormat As String, strLocale As String) As String
        Dim strlowDoducltureName As String
        strlowDoducltureName = My.Application.Culture.Name
        ' An unknown culture name throws here, before the thread culture is touched.
        Dim newCulture As New CultureInfo(strLocale)
        ' Changes the culture of the calling thread for all formatting and resource lookups that
        ' come after, not only for this call.
        Thread.CurrentThread.CurrentCulture = newCulture
        Thread.CurrentThread.CurrentUICulture = newCulture

        Dim tempDate = Date.Now.Date
        ' Returns today's date at midnight, formatted with the new culture. A "/" in the format is
        ' replaced with that culture's date separator.
        Return tempDate.ToString(strDateFormat, newCulture)
    End Function
End Module
