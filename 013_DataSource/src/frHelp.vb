''' <summary>
''' Loads a rich-text help file into txtHelp when the form opens, choosing the file and window size
''' from OSVersion and VER.
''' </summary>
Public Class frHelp
    Private Sub frHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failure, such as a missing help file, is skipped, so the form still opens, possibly
        ' with empty text.
        On Error Resume Next
        Dim Path As String
        TopMost = True
        Me.Text = "How to.."

        ' Without a saved AppPath setting, the default "NA" gives the relative folder NA\help.
        Path = System.IO.Path.Combine(GetSetting(RegSection, "locations", "AppPath", "NA"), "help")
        If OSVersion < 6.0 Then
            Select Case VER
                Case 1, 9
                    Me.Height = 360
                    Me.Width = 560
                    txtHelp.LoadFile(Path & "\DSxp1" & ".rtf")
                Case 0, 2, 3, 4, 5, 6, 7, 8
                    Me.Height = 360
                    Me.Width = 560
                    txtHelp.LoadFile(Path & "\DS2" & ".rtf")
            End Select
        Else
            Select Case VER
                Case 1, 9
                    ' Only OSVersion 6.0 or above with VER 1 or 9 gets the taller 560 height.
                    Me.Height = 560
                    Me.Width = 560
                    txtHelp.LoadFile(Path & "\DS1" & ".rtf")
                Case 0, 2, 3, 4, 5, 6, 7, 8
                    Me.Height = 360
                    Me.Width = 560
                    txtHelp.LoadFile(Path & "\DS2" & ".rtf")
            End Select
        End If
    End Sub

End Class
