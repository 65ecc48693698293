Imports System.Windows.Forms

Module modRTL
    ''' <summary>
    ''' Mirrors the filing form's tab pages once for a right-to-left language: each control is
    ''' reflected across the middle of the page (or group box) that holds it. MirrorStatus keeps a
    ''' second call from putting them back.
    ''' </summary>
    Public Function fnMirrorTab()
        If MirrorStatus = False Then
            With frMain
                .SuspendLayout()
                For Each ctrlP As Control In New Control() {.TabPage1, .TabPage2, .TabPage3, .TabPage4, .GroupBox1}
                    For Each ctrlC As Control In ctrlP.Controls
                        fnMirrorCtrl(ctrlP, ctrlC, RTL)
                    Next
                Next
                .ResumeLayout()
                MirrorStatus = True
            End With
        End If
    End Function

    ''' <summary>
    ''' Reflects ctrlC across the middle of its container ctrlP; nothing moves when RTL is False.
    ''' </summary>
    Public Sub fnMirrorCtrl(ByVal ctrlP As Control, ByVal ctrlC As Control, ByVal RTL As Boolean)
        If Not RTL Then Exit Sub
        ctrlC.Location = New Point(ctrlP.Width - (ctrlC.Width + ctrlC.Left), ctrlC.Top)
    End Sub

    ''' <summary>
    ''' Right-aligns ctrlC with the right edge of ctrlP, its neighbour in the same container.
    ''' </summary>
    Public Sub subUpdateMirror(ByVal ctrlP As Control, ByVal ctrlC As Control, ByVal RTL As Boolean)
        If Not RTL Then Exit Sub
        ctrlC.Location = New Point(ctrlP.Left + ctrlP.Width - ctrlC.Width, ctrlC.Top)
    End Sub
End Module
