''' <summary>
''' Shows an RTF help topic for the form named in HelpForm. The topic comes from a language
''' subfolder chosen by Locale, and some forms get a variant picked by intNewUpdate or ActiveCard.
''' Load builds the path and keeps it in strfullHelpFile, and the print button hands that path to
''' the shell. Load must therefore run before printing.
''' </summary>
Public Class frHelp
    ''' <summary>
    ''' Full path of the topic shown in txtHelp; the load handler sets it and the print handler
    ''' reads it.
    ''' </summary>
    Public strfullHelpFile As String

    Private Sub frHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A failed lookup or LoadFile does not raise an error; the form opens with an empty text
        ' box.
        On Error Resume Next
        Dim strfile As String
        ' Default English folder, kept for any locale not matched below; AppPath falls back to
        ' "NA" when the setting is absent.
        Dim stHelp = System.IO.Path.Combine(GetSetting("cyrania14", "locations", "AppPath", "NA"), "help")
        Me.TopMost = True
        Me.Left = 10
        Me.Top = 60
        Me.Height = 600
        Me.Width = 600
        Me.Text = "How to.."
        'decide which language
        Select Case Locale.ToLower
            ' Locale is lowercased first, so "French" maps to help\fr under the app path.
            Case "english"
                stHelp = System.IO.Path.Combine(GetSetting("cyrania14", "locations", "AppPath", "NA"), "help")
            Case "hebrew"
                stHelp = System.IO.Path.Combine(GetSetting("cyrania14", "locations", "AppPath", "NA"), "help\heb")
            Case "arabic"
                stHelp = System.IO.Path.Combine(GetSetting("cyrania14", "locations", "AppPath", "NA"), "help\arb")
            Case "french"
                stHelp = System.IO.Path.Combine(GetSetting("cyrania14", "locations", "AppPath", "NA"), "help\fr")
            Case "german"
                stHelp = System.IO.Path.Combine(GetSetting("cyrania14", "locations", "AppPath", "NA"), "help\ger")
            Case "spanish"
                stHelp = System.IO.Path.Combine(GetSetting("cyrania14", "locations", "AppPath", "NA"), "help\spn")
            Case "italian"
                stHelp = System.IO.Path.Combine(GetSetting("cyrania14", "locations", "AppPath", "NA"), "help\itl")
            Case "dutch"
                stHelp = System.IO.Path.Combine(GetSetting("cyrania14", "locations", "AppPath", "NA"), "help\dut")
            Case "russian"
                stHelp = System.IO.Path.Combine(GetSetting("cyrania14", "locations", "AppPath", "NA"), "help\rus")
        End Select
        'custom help files
        If HelpForm = "frDocTemplateUpdate" Then
            'new document type
            Select Case intNewUpdate
                ' HelpForm is changed in place; for example, intNewUpdate 1 gives
                ' frDocTemplateUpdate_update.rtf, and values outside 0 to 3 add no suffix.
                Case 0
                    HelpForm = HelpForm + "_new"
                Case 1
                    HelpForm = HelpForm + "_update"
                Case 2
                    HelpForm = HelpForm + "_duplicate"
                Case 3
                    HelpForm = HelpForm + "_import"
            End Select
        End If
        If HelpForm = "frKeywordsSelect" Then
            'what action
            Select Case ActiveCard
                ' Cards 1, 2 and 4, and any card other than 7 or 8, use the base topic name.
                Case 1, 2, 4
                    'keep as is.. help is per index card
                    HelpForm = HelpForm
                Case 7
                    'bulk edit
                    HelpForm = HelpForm + "_bulk"
                Case 8
                    'import
                    HelpForm = HelpForm + "_import"
            End Select
        End If
        strfile = HelpForm + ".rtf"
        ' When the localized topic is missing, the same file name is loaded from the base help
        ' folder instead.
        If Not System.IO.File.Exists(System.IO.Path.Combine(stHelp, strfile)) Then
            'if file does not exist.., show the general help file 
            stHelp = System.IO.Path.Combine(GetSetting("cyrania14", "locations", "AppPath", "NA"), "help")
        End If
        strfullHelpFile = System.IO.Path.Combine(stHelp, strfile)
        Me.txtHelp.LoadFile(strfullHelpFile)

    End Sub

    Private Sub btPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrint.Click
        Try
            ' The file is marked read-only before the shell opens it in its associated program, so
            ' that program cannot save over the topic.
            SetAttr(strfullHelpFile, FileAttribute.ReadOnly)
            System.Diagnostics.Process.Start(strfullHelpFile)
            Me.Close()
        Catch eX As Exception
            ' Any failure keeps the help form open and shows the exception text.
            MessageBox.Show(eX.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btPrint_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPrint.MouseHover
        ToolTip.SetToolTip(btPrint, "Open in Word, select printer and print this topic")
    End Sub
End Class
