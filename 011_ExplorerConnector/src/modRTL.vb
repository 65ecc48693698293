Module modRTL

    ''' <summary>
    ''' Mirrors the controls of frExplorerConnector inside their containers when RTL is set;
    ''' mirroring is its own inverse, so a second call with RTL set puts every control back.
    ''' </summary>
    Public Function fnMirrorTab()

        ' Tabcontrol Explorer Connector
        ' --------------------------------------------------------------------------------

        With frExplorerConnector

            ' Layout is held until all controls have moved, so the form lays out once. Each first
            ' argument below must be the direct parent of the control, since Left is measured
            ' inside the parent.
            .SuspendLayout()

            ' Tab Metadata
            fnMirrorCtrl(.TabPage1, .lblSubject, RTL)
            fnMirrorCtrl(.TabPage1, .txtSubject, RTL)
            fnMirrorCtrl(.Panel1, .lblcabinet, RTL)
            fnMirrorCtrl(.Panel1, .txtCabinet, RTL)
            fnMirrorCtrl(.Panel1, .lblFolder, RTL)
            fnMirrorCtrl(.Panel1, .txtFolder, RTL)
            fnMirrorCtrl(.Panel1, .btFolder, RTL)
            fnMirrorCtrl(.TabPage1, .lblDocLib, RTL)
            fnMirrorCtrl(.TabPage1, .cmbDocLib, RTL)
            fnMirrorCtrl(.TabPage1, .chkAddToTask, RTL)
            fnMirrorCtrl(.TabPage1, .chkZip, RTL)
            fnMirrorCtrl(.TabPage1, .lblTaskDate, RTL)
            fnMirrorCtrl(.TabPage1, .dtTaskDate, RTL)
            fnMirrorCtrl(.TabPage1, .lblFileSize, RTL)
            fnMirrorCtrl(.TabPage1, .GroupBox2, RTL)
            fnMirrorCtrl(.TabPage1, .lblWriter, RTL)
            fnMirrorCtrl(.TabPage1, .cmbWriter, RTL)

            ' Tab Keywords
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

            ' Tab Regist card 4
            fnMirrorCtrl(.TabPage3, .btAddToExistinCard, RTL)
            fnMirrorCtrl(.TabPage3, .chkZip1, RTL)
            fnMirrorCtrl(.TabPage3, .txtCardID, RTL)
            fnMirrorCtrl(.TabPage3, .lblCardID, RTL)
            fnMirrorCtrl(.TabPage3, .btCardID, RTL)

            ' Groupbox select doctype
            fnMirrorCtrl(.GroupBox1, .opOut, RTL)
            fnMirrorCtrl(.GroupBox1, .opInternal, RTL)
            fnMirrorCtrl(.GroupBox1, .opIn, RTL)
            fnMirrorCtrl(.GroupBox1, .lblOutSubject, RTL)
            fnMirrorCtrl(.GroupBox1, .lblInSubject, RTL)
            fnMirrorCtrl(.GroupBox1, .lblInternalSubject, RTL)
            fnMirrorCtrl(.GroupBox1, .lblOutFolder, RTL)
            fnMirrorCtrl(.GroupBox1, .lblInFolder, RTL)
            fnMirrorCtrl(.GroupBox1, .lblInternalFolder, RTL)

            ' Groupbox Db Database comp level
            fnMirrorCtrl(.GroupBox2, .rbFast, RTL)
            fnMirrorCtrl(.GroupBox2, .rbOptimal, RTL)
            fnMirrorCtrl(.GroupBox2, .rbNoZip, RTL)



            .ResumeLayout()

        End With

    End Function
    ' -------------------------------------------------------------------------------
    ' make the controls RTL if necessary
    ' -------------------------------------------------------------------------------


    Public Sub fnMirrorCtrl(ByVal ctrlP As Control, ByVal ctrlC As Control, ByVal RTL As Boolean)

        ' x new location of ctrlC
        ' y--> ctrlc.top
        ' wc -->ctrlC.width
        ' xc --> ctrlC.left
        ' -----------------------------------------------------------------
        ' The new left coordinate should be:
        '     Xo + x = Xo + 2Xo -xc - wc = Xo - Xo - xc + Xo + Xo - wc = Xo - (xc + wc)
        ' --------------------------------------------------------------------------------
        ' PLEASE SET THE CONTROL CONTAINER'S LOCATION TO (0,0) !

        Dim x As Integer, y As Integer
        Dim wp As Integer, wc As Integer
        Dim xc As Integer

        Try
            If Not RTL Then
                Exit Sub
            End If

            wp = ctrlP.Width
            y = ctrlC.Top
            wc = ctrlC.Width
            xc = ctrlC.Left
            ' Gives ctrlC the same gap to the right edge of ctrlP as it had to the left edge.
            ' Example: parent width 400, control left 10 and width 100 give left 290; applied
            ' again, 400 - (100 + 290) gives 10 back.
            x = wp - (wc + xc)
            ctrlC.Location = New System.Drawing.Point(x, y)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub


    ' --------------------------------------------------------------------------------


    Public Sub subUpdateMirror(ByVal ctrlP As Control, ByVal ctrlC As Control, ByVal RTL As Boolean)

        ' call fnMirrorCtrl if the parent size has been changed 

        ' x new location of ctrlC
        ' y--> ctrlc.top
        ' xo--> ctrlp.left
        ' wo -->ctrlp.width
        ' xc --> ctrlC.left
        ' --------------------------------------------------------------------------------
        ' The new left coordinate should be:
        '     Xo + x = Xo + 2Xo -xc - wc = Xo - Xo - xc + Xo + Xo - wc = Xo - (xc + wc)
        ' --------------------------------------------------------------------------------
        ' PLEASE SET THE CONTROL CONTAINER'S LOCATION TO (0,0) !

        Dim x As Integer, y As Integer, xc As Integer
        Dim wp As Integer, wc As Integer

        Try
            If Not RTL Then
                Exit Sub
            End If

            wp = ctrlP.Width
            wc = ctrlC.Width
            xc = ctrlP.Left
            y = ctrlC.Top
            ' Puts the right edge of ctrlC on the right edge of ctrlP whatever its old position,
            ' so the old margin is lost and a second call does not undo the first. ctrlP.Left is
            ' measured in the parent's own container, which is why the parent has to sit at (0,0).
            ' Example: parent left 0 and width 400 with control width 100 give left 300.
            x = xc + wp - wc
            ctrlC.Location = New System.Drawing.Point(x, y)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub


End Module
