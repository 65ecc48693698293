' Localises the form's captions and switches the keyboard input language. subLoadCaptions must run
' before subSetCaptions. It fills arCaptions, keyed by each row's ID, from the tbCaptionConnectors
' column named by the saved locale. subSetCaptions then gives each tagged control the caption
' whose ID matches its Tag. The two language routines pick an installed input language by English
' culture name or by two-letter ISO code.
Imports System.Data.SqlClient

Module modCaptions

    Public Sub subLoadCaptions()
        Dim connection As New SqlClient.SqlConnection(fnConnectionString("SQL"))
        Dim command As New SqlClient.SqlCommand
        Dim stSQL As String
        Dim intID As Integer
        Dim myReader As SqlClient.SqlDataReader

        ' The locale comes from the per-user VB application settings. A missing value yields
        ' "english", and a stored "NA" is mapped to "english" as well.
        Locale = GetSetting("cyrania14", "defaults", "Locale", "english")
        If Locale = "NA" Then Locale = "english"

        ' The locale names a column of tbCaptionConnectors. Doubling "]" keeps the value inside
        ' the bracketed identifier. A missing column still throws to the caller, after the
        ' reader and connection are closed.
        stSQL = "SELECT ID, [" & Replace(Locale.ToLower, "]", "]]") & "] AS strCaption FROM tbCaptionConnectors"
        command = New SqlClient.SqlCommand(stSQL, connection)
        Try
            connection.Open()
            myReader = command.ExecuteReader()
            While myReader.Read()
                ' Each ID is used directly as an array index, so every ID in the table must fall
                ' within the bounds of arCaptions.
                intID = myReader.Item("ID")
                arCaptions(intID) = myReader.Item("strCaption").ToString
            End While
        Finally
            If myReader IsNot Nothing Then myReader.Close()
            connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Only direct children of the form and of the listed containers are visited. Controls nested
    ''' deeper, or placed in other containers, keep their design-time text. Each non-empty Tag must
    ''' convert to a valid arCaptions index.
    ''' </summary>
    Public Sub subSetCaptions()

        '<----  frExplorerConnector  ---->
        For Each ctrl As Control In frExplorerConnector.Controls
            If CStr(ctrl.Tag) <> "" Then
                ctrl.Text = arCaptions(ctrl.Tag)
            End If
        Next

        '<-------  frExplor TabControl1 ---->
        For Each ctrl As Control In frExplorerConnector.TabControl1.Controls
            If CStr(ctrl.Tag) <> "" Then
                ctrl.Text = arCaptions(ctrl.Tag)
            End If
        Next
        For Each ctrl As Control In frExplorerConnector.TabPage1.Controls
            If CStr(ctrl.Tag) <> "" Then
                ctrl.Text = arCaptions(ctrl.Tag)
            End If
        Next

        For Each ctrl As Control In frExplorerConnector.TabPage2.Controls
            If CStr(ctrl.Tag) <> "" Then
                ctrl.Text = arCaptions(ctrl.Tag)
            End If
        Next

        For Each ctrl As Control In frExplorerConnector.TabPage3.Controls
            If CStr(ctrl.Tag) <> "" Then
                ctrl.Text = arCaptions(ctrl.Tag)
            End If
        Next

        For Each ctrl As Control In frExplorerConnector.Panel1.Controls
            If CStr(ctrl.Tag) <> "" Then
                ctrl.Text = arCaptions(ctrl.Tag)
            End If
        Next

        For Each ctrl As Control In frExplorerConnector.GroupBox1.Controls
            If CStr(ctrl.Tag) <> "" Then
                ctrl.Text = arCaptions(ctrl.Tag)
            End If
        Next
    End Sub

    Public Sub SetNewCurrentLanguage()
        Dim strNewKeyboard, strCulture As String
        ' Both the default and each candidate name carry a trailing vbCr, so a saved setting must
        ' include it to match. The comparison ignores case. With no match, the current input
        ' language stays; with several matches, the last one wins.
        strNewKeyboard = GetSetting("cyrania14", "defaults", "Keyboard", InputLanguage.DefaultInputLanguage.Culture.EnglishName & vbCr)
        For Each LN As InputLanguage In InputLanguage.InstalledInputLanguages
            strCulture = LN.Culture.EnglishName & vbCr
            If strCulture.ToLower = strNewKeyboard.ToLower Then
                InputLanguage.CurrentInputLanguage = LN
            End If
        Next
    End Sub


    Public Sub SetCurrentLanguage(ByVal strNewCurrentLng As String)
        Dim strCulture As String
        ' Matches on the two-letter code, so "en" matches every installed English layout. The last
        ' match in the installed list wins.
        For Each LN As InputLanguage In InputLanguage.InstalledInputLanguages
            strCulture = LN.Culture.TwoLetterISOLanguageName
            If strCulture.ToLower = strNewCurrentLng.ToLower Then
                InputLanguage.CurrentInputLanguage = LN
            End If
        Next
    End Sub

End Module
