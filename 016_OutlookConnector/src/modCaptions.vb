' Loads translated captions from the database into arCaptions and applies them to the main form,
' then resets the form for the current mail item. subLoadCaptions must run before subSetCaptions,
' because each control's Tag is used as the index into arCaptions. subSetupForm clears the form's
' fields, chooses which controls show by MailType, and then calls subSetCaptions. The two language
' routines switch the active keyboard input language to an installed one whose name matches.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Module modCaptions
    Public Sub subLoadCaptions()
        Dim connection As New SqlConnection(fnConnectionString("SQL"))
        Dim command As New SqlCommand()
        Dim CommandText As String
        Dim DataReader As SqlDataReader
        Dim recId As Integer
        ' The locale comes from the registry settings for cyrania14. Both a missing value and
        ' "NA" fall back to english.
        Locale = GetSetting("cyrania14", "defaults", "Locale", "english")
        If Locale = "NA" Then Locale = "english"
        ' The locale names a column of tbCaptionConnectors, so it is lowercased and any ] is
        ' doubled to keep it inside the bracketed name; with the default, the query reads the
        ' english column as strCaption.
        CommandText = "SELECT ID, [" & Locale.ToLower().Replace("]", "]]") & "] AS strCaption FROM tbCaptionConnectors"
        command = New SqlCommand(CommandText, connection)
        DataReader = Nothing
        Try
            connection.Open()
            DataReader = command.ExecuteReader()
            While (DataReader.Read())
                ' Each row's ID becomes the array index, so if an ID appears twice, the last row
                ' read keeps its caption.
                recId = DataReader("ID")
                arCaptions(recId) = DataReader("strCaption").ToString
            End While
        Finally
            If DataReader IsNot Nothing Then DataReader.Close()
            connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Only the direct children of these six containers are scanned; a control gets a caption only
    ''' when its Tag is non-empty, and that tag picks the arCaptions entry.
    ''' </summary>
    Public Sub subSetCaptions()
        For Each ctrl As Control In frMain.Controls
            If CStr(ctrl.Tag) <> "" Then ctrl.Text = arCaptions(ctrl.Tag)
        Next
        For Each ctrl As Control In frMain.TabControl1.Controls
            If CStr(ctrl.Tag) <> "" Then ctrl.Text = arCaptions(ctrl.Tag)
        Next
        For Each ctrl As Control In frMain.TabPage1.Controls
            If CStr(ctrl.Tag) <> "" Then ctrl.Text = arCaptions(ctrl.Tag)
        Next
        For Each ctrl As Control In frMain.TabPage2.Controls
            If CStr(ctrl.Tag) <> "" Then ctrl.Text = arCaptions(ctrl.Tag)
        Next
        For Each ctrl As Control In frMain.TabPage3.Controls
            If CStr(ctrl.Tag) <> "" Then ctrl.Text = arCaptions(ctrl.Tag)
        Next
        For Each ctrl As Control In frMain.GroupBox1.Controls
            If CStr(ctrl.Tag) <> "" Then ctrl.Text = arCaptions(ctrl.Tag)
        Next
    End Sub


    ''' <summary>
    ''' MailType 3 checks the post item for attachments and any other type checks the mail item; the
    ''' attachment list stays disabled whenever SendStatus is set.
    ''' </summary>
    Public Sub subSetupForm()
        With frMain
            Select Case MailType
                Case 3
                    If objSafePostItem.Attachments.Count > 0 Then
                        .chkAttachments.Enabled = True
                        .lstAttachments.Enabled = True
                        .chkEmail.Enabled = True
                    Else
                        .chkAttachments.Enabled = False
                        .lstAttachments.Enabled = False
                        .chkEmail.Enabled = False
                    End If
                Case Else
                    If objSafeMailItem.Attachments.Count > 0 Then
                        .chkAttachments.Enabled = True
                        .lstAttachments.Enabled = True
                        .chkEmail.Enabled = True
                    Else
                        .chkAttachments.Enabled = False
                        .lstAttachments.Enabled = False
                        .chkEmail.Enabled = False
                    End If
            End Select

            If SendStatus = True Then
                .lstAttachments.Enabled = False
            End If

            ' The form goes back to the first tab with keywords, checkboxes, options and card ID
            ' cleared, and the add button stays off until an option is chosen again.
            .TabControl1.SelectedTab = .TabPage1
            .lstDocKeywords.Items.Clear()
            .chkAttachments.Checked = False
            .chkAddToTask.Checked = False
            .opIn.Checked = False
            .opInternal.Checked = False
            .opOut.Checked = False
            .txtCardID.Text = ""
            .btAddToExistinCard.Enabled = False

            ' Type 1 shows the sender and date fields, while type 2 shows the writer instead;
            ' other types keep the previous visibility and header tag. The tag is set before
            ' subSetCaptions runs, so the caption looked up matches the type.
            Select Case MailType
                Case 1
                    .lblHeader.Tag = 31
                    .chkAttachments.Visible = True
                    .chkEmail.Visible = True
                    .lblWriter.Visible = False
                    .cmbWriter.Visible = False
                    .dtEmail.Visible = True
                    .dtReceived.Visible = True
                    .lblMailDate.Visible = True
                    .lblReceivedDate.Visible = True
                    .lblSender.Visible = True
                    .txtSender.Visible = True
                    .lblCareOf.Visible = True
                    .cmbCareOf.Visible = True
                Case 2
                    .lblHeader.Tag = 30
                    .chkAttachments.Visible = False
                    .chkEmail.Visible = False
                    .lblWriter.Visible = True
                    .cmbWriter.Visible = True
                    .dtEmail.Visible = False
                    .dtReceived.Visible = False
                    .lblMailDate.Visible = False
                    .lblReceivedDate.Visible = False
                    .lblSender.Visible = False
                    .txtSender.Visible = False
                    .lblCareOf.Visible = False
                    .cmbCareOf.Visible = False
            End Select

            subSetCaptions()
            subSetHeader()
            .LabelVersion.Text = My.Application.Info.Version.ToString
        End With
    End Sub

    ' Set the current language
    Public Sub SetNewCurrentLanguage()
        Dim strNewCurrentLng As String, strLngItem As String
        ' The default is the system default input language's English name with vbCr appended,
        ' built the same way as each installed name below. The comparison ignores case, and when
        ' nothing matches the current language is left unchanged.
        strNewCurrentLng = GetSetting("cyrania14", "defaults", "Keyboard", InputLanguage.DefaultInputLanguage.Culture.EnglishName & vbCr)
        ' Set the current language
        For Each IL As InputLanguage In InputLanguage.InstalledInputLanguages
            strLngItem = IL.Culture.EnglishName & vbCr
            If strLngItem.ToLower = strNewCurrentLng.ToLower Then
                InputLanguage.CurrentInputLanguage = IL
            End If
        Next
    End Sub

    ''' <summary>
    ''' Matching is by two-letter ISO code, so "EN" fits any English layout; when several installed
    ''' languages share the code, the last one in the list is the one left current.
    ''' </summary>
    Public Sub SetCurrentLanguage(ByVal strNewCurrentLng As String)
        Dim strLngItem As String
        ' Set the current language
        For Each IL As InputLanguage In InputLanguage.InstalledInputLanguages
            strLngItem = IL.Culture.TwoLetterISOLanguageName
            If strLngItem.ToLower = strNewCurrentLng.ToLower Then
                InputLanguage.CurrentInputLanguage = IL
            End If
        Next
    End Sub


End Module
