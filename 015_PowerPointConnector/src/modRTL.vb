' Moves form controls to mirrored horizontal positions for right-to-left languages. fnMirrorTab
' passes each control on frMain's tab pages, PanelOut and GroupBox1 to fnMirrorCtrl, together with
' the container it sits in. The MirrorStatus flag makes this happen only once. fnMirrorCtrl
' reflects a control across its container's width, while subUpdateMirror right-aligns one control
' with another. Both keep Top unchanged and do nothing when RTL is False.
Imports System.Windows.Forms
Module modRTL
    Public Function fnMirrorTab()
        'Move the objects on the Tab page to Right to Left
        If MirrorStatus = False Then
            With frMain
                ' Suspending layout lets all the moves below be applied in one layout pass.
                .SuspendLayout() 'reduces flashing
                fnMirrorCtrl(.TabPage1, .lblSubject, RTL)
                fnMirrorCtrl(.TabPage1, .txtSubject, RTL)
                fnMirrorCtrl(.TabPage1, .chkOutDoc, RTL)
                fnMirrorCtrl(.PanelOut, .lblAddress, RTL)
                fnMirrorCtrl(.PanelOut, .lblFullName, RTL)
                fnMirrorCtrl(.PanelOut, .lblEmail, RTL)
                fnMirrorCtrl(.PanelOut, .txtAddress, RTL)
                fnMirrorCtrl(.PanelOut, .txtFullName, RTL)
                fnMirrorCtrl(.PanelOut, .txtEmail, RTL)
                fnMirrorCtrl(.TabPage1, .lblFolder, RTL)
                fnMirrorCtrl(.TabPage1, .txtFolder, RTL)
                fnMirrorCtrl(.TabPage1, .btFolder, RTL)
                fnMirrorCtrl(.TabPage1, .lblDocLib, RTL)
                fnMirrorCtrl(.TabPage1, .cmbDocLib, RTL)
                fnMirrorCtrl(.TabPage1, .chkAddToTask, RTL)
                fnMirrorCtrl(.TabPage1, .lblTaskDate, RTL)
                fnMirrorCtrl(.TabPage1, .dtTaskDate, RTL)
                fnMirrorCtrl(.TabPage1, .lblWriter, RTL)
                fnMirrorCtrl(.TabPage1, .cmbWriter, RTL)
                fnMirrorCtrl(.TabPage2, .cmbKeyWordCategories, RTL)
                fnMirrorCtrl(.TabPage2, .lstKeywords, RTL)
                fnMirrorCtrl(.TabPage2, .lstDocKeywords, RTL)
                fnMirrorCtrl(.TabPage2, .lblDocKeywords, RTL)
                fnMirrorCtrl(.TabPage2, .lblKeyWordCategories, RTL)
                fnMirrorCtrl(.TabPage2, .btAdd, RTL)
                fnMirrorCtrl(.TabPage2, .btRemove, RTL)
                fnMirrorCtrl(.TabPage2, .txtSearchKeyword, RTL)
                fnMirrorCtrl(.TabPage2, .btSearchKeywords, RTL)
                fnMirrorCtrl(.TabPage2, .btDeleteSearchKeywords, RTL)
                fnMirrorCtrl(.TabPage3, .btAddToExistinCard, RTL)
                fnMirrorCtrl(.TabPage3, .txtCardID, RTL)
                fnMirrorCtrl(.TabPage3, .btCardID, RTL)
                fnMirrorCtrl(.TabPage3, .lblCardID, RTL)
                fnMirrorCtrl(.GroupBox1, .opOut, RTL)
                fnMirrorCtrl(.GroupBox1, .opInternal, RTL)
                fnMirrorCtrl(.GroupBox1, .opIn, RTL)
                fnMirrorCtrl(.GroupBox1, .lblOutSubject, RTL)
                fnMirrorCtrl(.GroupBox1, .lblInSubject, RTL)
                fnMirrorCtrl(.GroupBox1, .lblInternalSubject, RTL)
                fnMirrorCtrl(.GroupBox1, .lblOutFolder, RTL)
                fnMirrorCtrl(.GroupBox1, .lblInFolder, RTL)
                fnMirrorCtrl(.GroupBox1, .lblInternalFolder, RTL)
                .ResumeLayout()
                MirrorStatus = True
            End With
        End If
    End Function
    Public Sub fnMirrorCtrl(ctrlP As Control, ctrlC As Control, RTL As Boolean)
        ' --------------------------------------------------------------------------------
        ' Procedure: fnMirrorCtrl
        ' Purpose  : This mirrors the objcets for righ to left languages
        ' --------------------------------------------------------------------------------
        Dim i As Integer
        Dim PW As Integer
        Dim CT As Integer
        Dim CW As Integer
        Dim CL As Integer

        Try
            ' With RTL False the control is left where it is.
            If Not RTL Then Exit Sub
            PW = ctrlP.Width
            CT = ctrlC.Top
            CW = ctrlC.Width
            CL = ctrlC.Left
            ' The new left is container width minus (control width plus old left). With width 400,
            ' left 20 and control width 100, the new left is 280, keeping a 20-pixel gap on the
            ' right side. Applying it again gives 20.
            ctrlC.Location = New Point(PW - (CW + CL), CT)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub subUpdateMirror(ctrlP As Control, ctrlC As Control, RTL As Boolean)
        ' --------------------------------------------------------------------------------
        ' Procedure: subUpdateMirror
        ' Purpose  : creates mirror images for right to left languages
        ' --------------------------------------------------------------------------------
        Dim i As Integer
        Dim PW As Integer
        Dim CT As Integer
        Dim CW As Integer
        Dim CL As Integer
        Dim UseL1 As Boolean
        Dim TABCAP As Integer

        Try
            If Not RTL Then Exit Sub
            PW = ctrlP.Width
            CW = ctrlC.Width
            CL = ctrlP.Left
            CT = ctrlC.Top
            ' This puts ctrlC's right edge at ctrlP's right edge: with ctrlP left 50, width 200
            ' and ctrlC width 80, the new left is 170. Each Left is measured in its own container,
            ' so the edges line up only when both controls share one. Repeated calls give the same
            ' position.
            ctrlC.Location = New Point(CL + PW - CW, CT)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Module
