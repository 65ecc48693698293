''' <summary>
''' Loads caption texts for the saved locale from the tbCaptionConnectors table into the shared
''' arCaptions array, indexed by each row's ID. It then writes those captions onto frMain controls
''' whose Tag holds a caption ID. subSetupForm resets the form to its start state and calls
''' subSetCaptions, so subLoadCaptions must run first or the lookups find no text. The last two
''' methods pick a keyboard input language, either from a saved setting or from a two-letter
''' language code.
''' </summary>
Module modCaptions

    Public Sub subLoadCaptions()
        Dim cmdCaption As SqlClient.SqlCommand
        Dim cnCaption As New SqlClient.SqlConnection(fnConnectionString("SQL"))
        Dim rsCaption As SqlClient.SqlDataReader

        Dim iID As Integer
        Dim strSQL As String

        cmdCaption = New SqlClient.SqlCommand

        'Get current locale
        Locale = GetSetting("cyrania14", "defaults", "Locale", "english")
        ' A stored locale of "NA" falls back to the english column.
        If Locale = "NA" Then Locale = "english"

        ' The locale names a column, so it is lower-cased and bracket-quoted, with any "]"
        ' doubled; "English" becomes [english].
        strSQL = "SELECT ID, " & _
        "[" & Locale.ToLower.Replace("]", "]]") & "]" & " AS strCaption " & _
        "FROM tbCaptionConnectors"

        cmdCaption = New SqlClient.SqlCommand(strSQL, cnCaption)
        cnCaption.Open()
        Try
            rsCaption = cmdCaption.ExecuteReader()
            Do While rsCaption.Read()

                ' Each ID is used directly as an index, so every ID in the table must lie within
                ' arCaptions' bounds.
                iID = CInt(rsCaption.Item("ID"))
                arCaptions(iID) = rsCaption.Item("strCaption").ToString

            Loop

        Finally
            ' The reader is closed before its connection.
            If rsCaption IsNot Nothing Then rsCaption.Close()
            cnCaption.Close()
        End Try
    End Sub

    Public Sub subSetCaptions()
        With frMain
            Dim ctlControl As Control
            For Each ctlControl In .Controls
                ' For Each visits only direct children, hence one loop per container. An empty Tag
                ' is skipped, and any other Tag must convert to an integer; Tag "30" shows
                ' arCaptions(30).
                If CStr(ctlControl.Tag) <> "" Then
                    ctlControl.Text = arCaptions(CInt(ctlControl.Tag))
                End If
            Next
            For Each ctlControl In .TabControl1.Controls
                If CStr(ctlControl.Tag) <> "" Then
                    ctlControl.Text = arCaptions(CInt(ctlControl.Tag))
                End If
            Next
            For Each ctlControl In .TabPage1.Controls
                If CStr(ctlControl.Tag) <> "" Then
                    ctlControl.Text = arCaptions(CInt(ctlControl.Tag))
                End If
            Next
            For Each ctlControl In .TabPage2.Controls
                If CStr(ctlControl.Tag) <> "" Then
                    ctlControl.Text = arCaptions(CInt(ctlControl.Tag))
                End If
            Next
            For Each ctlControl In .TabPage3.Controls
                If CStr(ctlControl.Tag) <> "" Then
                    ctlControl.Text = arCaptions(CInt(ctlControl.Tag))
                End If
            Next
            For Each ctlControl In .PanelOut.Controls
                If CStr(ctlControl.Tag) <> "" Then
                    ctlControl.Text = arCaptions(CInt(ctlControl.Tag))
                End If
            Next
            For Each ctlControl In .GroupBox1.Controls
                If CStr(ctlControl.Tag) <> "" Then
                    ctlControl.Text = arCaptions(CInt(ctlControl.Tag))
                End If
            Next


        End With
    End Sub

    Public Sub subSetupForm()

        With frMain

            .TabControl1.SelectedTab = .TabPage1
            .lstDocKeywords.Items.Clear()
            .chkAddToTask.Checked = False
            .opIn.Checked = False
            .opInternal.Checked = False
            .opOut.Checked = False
            .txtCardID.Text = ""
            .btAddToExistinCard.Enabled = False
            ' The third tab disables the add button; the form comes back on the first tab.
            .btAddToCyraNia.Enabled = True
            ' The header's caption ID goes into its Tag before subSetCaptions runs, so its text
            ' follows the mail type: 32 for type 4, 30 for type 2. Other types leave the checkbox
            ' and the Tag unchanged.
            Select Case MailType
                Case 4
                    frMain.chkOutDoc.Checked = False
                    frMain.lblHeader.Tag = 32
                Case 2
                    'Outgoing message by default
                    frMain.chkOutDoc.Checked = True
                    frMain.lblHeader.Tag = 30
                Case Else
            End Select
            subSetCaptions()
            .LabelVersion.Text = My.Application.Info.Version.ToString
        End With
    End Sub

    Public Sub SetNewCurrentLanguage()
        Dim strHelp As String
        Dim strLenDefaultInputLanguage As String
        ' When no setting is stored, the default is the default input language's English name plus
        ' vbCr. Each installed name also gets vbCr, so both sides compare in the same form without
        ' regard to case; if several match, the last one wins.
        strLenDefaultInputLanguage = GetSetting("cyrania14", "defaults", "Keyboard",
            (InputLanguage.DefaultInputLanguage.Culture.EnglishName & vbCr))
        For Each item As InputLanguage In InputLanguage.InstalledInputLanguages
            strHelp = item.Culture.EnglishName + vbCr
            If strHelp.ToLower = strLenDefaultInputLanguage.ToLower Then
                InputLanguage.CurrentInputLanguage = item
            End If
        Next
    End Sub
    Public Sub SetCurrentLanguage(strNewCurrentLng As String)
        Dim strHelp As String
        For Each item As System.Windows.Forms.InputLanguage In System.Windows.Forms.InputLanguage.InstalledInputLanguages
            ' Languages are matched by two-letter ISO code without regard to case, so "EN" selects
            ' an English layout; with no match the current language stays as it is.
            strHelp = item.Culture.TwoLetterISOLanguageName
            If strHelp.ToLower = strNewCurrentLng.ToLower Then
                System.Windows.Forms.InputLanguage.CurrentInputLanguage = item
            End If
        Next
    End Sub
End Module
