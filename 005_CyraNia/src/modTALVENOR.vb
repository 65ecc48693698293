' Runs a side panel, frTALVENOR, that shows extra fields of an "[out letters nail]" row, and
' exports selected rows of that table to an Excel workbook. Both the panel and the export turn the
' stored lookup numbers (supplier, budget, major and minor domain, initiator) into text by looking
' them up as keys in objTALVENORCollection and taking Description. subResetCmbo fills the panel's
' five combo boxes from the same collection, split by each entry's Type. Showing and filling the
' panel both depend on the same "talvenor" setting; the export reads the grid selection of
' frFoldersSearch.
Imports System.IO
Imports Microsoft.Office.Interop

Module modTALVENOR

    Public Sub subOpenTALVENOR(ByVal F As Form)
        ' The panel opens only when the "talvenor" setting under "titlebar" holds -1. The default of 0
        ' keeps it hidden, and subPopulateTALVENORCard checks the same setting.
        If GetSetting("cyrania14", "titlebar", "talvenor", 0) = -1 Then
            subStartForm(frTALVENOR, F, False)
            subManageTalvenorForm(F)
        End If
    End Sub

    ''' <summary>
    ''' Docks frTALVENOR to the left of F with a 10-pixel gap, matching F's height and top. For example,
    ''' F.Left=500 and frTALVENOR.Width=300 give frTALVENOR.Left=190.
    ''' </summary>
    Public Sub subManageTalvenorForm(F As Form)
        With F
            frTALVENOR.Height = .Height
            frTALVENOR.Top = .Top
            frTALVENOR.Left = .Left - frTALVENOR.Width - 10
        End With
    End Sub

    ''' <summary>
    ''' Writes one worksheet row per selected row of frFoldersSearch.dgView, saves the workbook
    ''' under the first document library, then opens it. Any error is shown in a message box instead
    ''' of being thrown.
    ''' </summary>
    Public Sub subExportToExcel()
        Try
            Dim strXlsFileName As String
            Dim strSQL As String
            Dim intID, intStartRow As Integer
            Dim missing As Object = System.Reflection.Missing.Value
            Dim dbComm As SqlClient.SqlCommand
            Dim dbConn As SqlClient.SqlConnection
            Dim drConn As SqlClient.SqlDataReader

            Cursor.Current = Cursors.WaitCursor
            fnLoadExcel()
            Dim WB As Excel.Workbook = oExcel.Workbooks.Add(missing)
            Dim WS As Excel.Worksheet
            WS = WB.Sheets(1)

            ' Row 1 holds fourteen headers, in the same order as the columns written for each
            ' record below.
            WS.Cells(1, 1).Value = "מס' שוטף"
            WS.Cells(1, 2).Value = "תאריך"
            WS.Cells(1, 3).Value = "הנדון"
            WS.Cells(1, 4).Value = "מילות מפתח"
            WS.Cells(1, 5).Value = "הערות"
            WS.Cells(1, 6).Value = "ספק"
            WS.Cells(1, 7).Value = "תקציב"
            WS.Cells(1, 8).Value = "תחום ראשי"
            WS.Cells(1, 9).Value = "תחום משני"
            WS.Cells(1, 10).Value = "יוזם"
            WS.Cells(1, 11).Value = "סכום חשבונית"
            WS.Cells(1, 12).Value = "עלות תחזוקה"
            WS.Cells(1, 13).Value = "שער דולר"
            WS.Cells(1, 14).Value = "יציאה משרות"

            dbConn = New SqlClient.SqlConnection(connStr)

            ' Data starts under the header and advances once per selected grid row, so the third
            ' selected row lands on worksheet row 4.
            intStartRow = 2
            Try
                For Each row As DataGridViewRow In frFoldersSearch.dgView.SelectedRows
                    ' The first grid cell is taken as the record ID; being an Integer, it goes
                    ' into the SQL text as a plain number.
                    intID = row.Cells(0).Value
                    strSQL = "SELECT * FROM [out letters nail] WHERE ID=" & intID
                    dbConn.Open()
                    dbComm = New SqlClient.SqlCommand(strSQL, dbConn)
                    drConn = dbComm.ExecuteReader()

                    Do While drConn.Read()
                        WS.Cells(intStartRow, 1) = drConn("ID")
                        WS.Cells(intStartRow, 2) = drConn("date")
                        WS.Cells(intStartRow, 3) = drConn("reference")
                        ' Keywords are built again through fnParseKeywords rather than read from
                        ' the row's Keywords column.
                        WS.Cells(intStartRow, 4) = fnParseKeywords(intID, 4)
                        WS.Cells(intStartRow, 5) = drConn("comments")
                        ' A null lookup column becomes an empty cell. Non-null values are used as keys
                        ' into objTALVENORCollection, and their Description is written.
                        If IsDBNull(drConn("intSupplier")) = True Then
                            WS.Cells(intStartRow, 6) = ""
                        Else
                            WS.Cells(intStartRow, 6) = objTALVENORCollection(drConn("intSupplier")).Description
                        End If
                        If IsDBNull(drConn("intBudget")) = True Then
                            WS.Cells(intStartRow, 7) = ""
                        Else
                            WS.Cells(intStartRow, 7) = objTALVENORCollection(drConn("intBudget")).Description
                        End If
                        If IsDBNull(drConn("intMajor")) = True Then
                            WS.Cells(intStartRow, 8) = ""
                        Else
                            WS.Cells(intStartRow, 8) = objTALVENORCollection(drConn("intMajor")).Description
                        End If
                        If IsDBNull(drConn("intMinor")) = True Then
                            WS.Cells(intStartRow, 9) = ""
                        Else
                            WS.Cells(intStartRow, 9) = objTALVENORCollection(drConn("intMinor")).Description
                        End If
                        If IsDBNull(drConn("intInitiator")) = True Then
                            WS.Cells(intStartRow, 10) = ""
                        Else
                            WS.Cells(intStartRow, 10) = objTALVENORCollection(drConn("intInitiator")).Description
                        End If
                        WS.Cells(intStartRow, 11) = drConn("intInvoiceSum")
                        WS.Cells(intStartRow, 12) = drConn("intCost")
                        WS.Cells(intStartRow, 13) = drConn("intUSDRate")
                        WS.Cells(intStartRow, 14) = drConn("varComissionDate")
                    Loop
                    ' The reader is not closed itself; closing dbConn ends it, which lets the next
                    ' selected row reopen the connection.
                    drConn = Nothing
                    dbConn.Close()

                    intStartRow += 1
                Next

                ' Files go to a TALVENOR_Excel folder under lib1's FullPath, created on first use.
                ' The name is the current time down to the second, so two exports within the same
                ' second get the same name.
                Dim strFilePath As String = Path.Combine(objDocLibCollection("lib1").FullPath, "TALVENOR_Excel")
                If (Directory.Exists(strFilePath) = False) Then Directory.CreateDirectory(strFilePath)
                strXlsFileName = (Path.Combine(strFilePath, Format(Now, "dd_MM_yyyy_HH_mm_ss"))).ToString()

                ' Process.Start below opens this name with ".xlsx" appended, so it relies on
                ' SaveAs adding that extension.
                WS.SaveAs(strXlsFileName)
            Catch
                dbConn.Close()
                WB.Close(False)
                oExcel.Quit()
                releaseObject(oExcel)
                releaseObject(WB)
                releaseObject(WS)
                Throw
            End Try
            ' Success path: the same cleanup as the failure path, done after saving and before the
            ' file is opened.
            WB.Close()
            oExcel.Quit()
            Cursor.Current = Cursors.Default

            releaseObject(oExcel)
            releaseObject(WB)
            releaseObject(WS)

            ' Opens the saved file with whatever application the shell associates with .xlsx.
            Process.Start(strXlsFileName & ".xlsx")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Drops this process's reference to a COM object so Excel can exit; a failure to release is
    ''' swallowed. GC.Collect runs in every case to finalise leftover wrappers.
    ''' </summary>
    Public Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the panel's fields from the "[out letters nail]" row whose ID is in txtCardID, under
    ''' the same setting that opens the panel.
    ''' </summary>
    Public Sub subPopulateTALVENORCard()
        Try
            If GetSetting("cyrania14", "titlebar", "talvenor", 0) = -1 Then
                Dim SC As SqlClient.SqlCommand
                Dim SCon As SqlClient.SqlConnection
                Dim DR As SqlClient.SqlDataReader
                Dim strSQL As String

                SCon = New SqlClient.SqlConnection(connStr)
                SC = New SqlClient.SqlCommand

                With frTALVENOR
                    ' An empty ID box becomes "0" so the parameter always has a value. When no row
                    ' matches, the loop body never runs and every control keeps its previous text.
                    If .txtCardID.Text = String.Empty Then .txtCardID.Text = 0
                    ' Layout is suspended while up to nine controls change and resumed once after
                    ' the reader is done.
                    .SuspendLayout()

                    strSQL = "SELECT intSupplier,intBudget,intMajor,intMinor,intInitiator,intInvoiceSum,intCost,intUSDRate,varComissionDate FROM [out letters nail] WHERE ID=@ID"
                    SC = New SqlClient.SqlCommand(strSQL, SCon)
                    SC.Parameters.AddWithValue("@ID", .txtCardID.Text)
                    SCon.Open()
                    DR = SC.ExecuteReader(CommandBehavior.CloseConnection)

                    Do While DR.Read()
                        ' The lookup goes by key alone, so an entry marked inactive still shows
                        ' its Description here even though subResetCmbo leaves it out of the
                        ' lists.
                        If IsDBNull(DR("intSupplier")) = True Then
                            .cmbSupplier.Text = ""
                        Else
                            .cmbSupplier.Text = objTALVENORCollection(DR("intSupplier")).Description
                        End If

                        If IsDBNull(DR("intBudget")) = True Then
                            .cmbBudget.Text = ""
                        Else
                            .cmbBudget.Text = objTALVENORCollection(DR("intBudget")).Description
                        End If

                        If IsDBNull(DR("intMajor")) = True Then
                            .cmbFirstDomain.Text = ""
                        Else
                            .cmbFirstDomain.Text = objTALVENORCollection(DR("intMajor")).Description
                        End If

                        If IsDBNull(DR("intMinor")) = True Then
                            .cmbSecondDomain.Text = ""
                        Else
                            .cmbSecondDomain.Text = objTALVENORCollection(DR("intMinor")).Description
                        End If

                        If IsDBNull(DR("intInitiator")) = True Then
                            .cmbInitiator.Text = ""
                        Else
                            .cmbInitiator.Text = objTALVENORCollection(DR("intInitiator")).Description
                        End If

                        If IsDBNull(DR("intInvoiceSum")) = True Then
                            .txtInvoiceSum.Text = ""
                        Else
                            ' Always two decimals: 1234.5 shows as "1,234.50".
                            .txtInvoiceSum.Text = Format(DR("intInvoiceSum"), "###,##0.00")
                        End If

                        If IsDBNull(DR("intCost")) = True Then
                            .txtMaintennance.Text = ""
                        Else
                            ' Up to two decimals, dropped when zero: 1234 shows as "1,234" and 0.5
                            ' as "0.5".
                            .txtMaintennance.Text = Format(DR("intCost"), "###,##0.##")
                        End If

                        If IsDBNull(DR("intUSDRate")) = True Then
                            .txtDolarRate.Text = ""
                        Else
                            ' Always three decimals: 3.5 shows as "3.500".
                            .txtDolarRate.Text = Format(DR("intUSDRate"), "###,##0.000")
                        End If

                        If IsDBNull(DR("varComissionDate")) = True Then
                            .txtExpirayDate.Text = ""
                        Else
                            ' Only the month and four-digit year are shown; the day is dropped.
                            .txtExpirayDate.Text = Format(DR("varComissionDate"), "MM/yyyy")
                        End If

                    Loop
                    DR = Nothing
                    SCon.Close()

                    .ResumeLayout()
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the five combo lists from objTALVENORCollection in collection order. Only active
    ''' entries are added, and Type 1 to 5 each feed one list. Entries of any other Type, or
    ''' inactive ones, appear in none.
    ''' </summary>
    Public Sub subResetCmbo()
        With frTALVENOR
            .SuspendLayout()
            ' The lists are cleared first, so repeated calls do not add the same descriptions
            ' twice.
            .cmbSupplier.Items.Clear()
            .cmbBudget.Items.Clear()
            .cmbFirstDomain.Items.Clear()
            .cmbSecondDomain.Items.Clear()
            .cmbInitiator.Items.Clear()

            For Each newTalvenor As TALVENOR In objTALVENORCollection
                If newTalvenor.Active = True Then
                    If newTalvenor.Type = 1 Then .cmbSupplier.Items.Add(newTalvenor.Description)
                    If newTalvenor.Type = 2 Then .cmbBudget.Items.Add(newTalvenor.Description)
                    If newTalvenor.Type = 3 Then .cmbFirstDomain.Items.Add(newTalvenor.Description)
                    If newTalvenor.Type = 4 Then .cmbSecondDomain.Items.Add(newTalvenor.Description)
                    If newTalvenor.Type = 5 Then .cmbInitiator.Items.Add(newTalvenor.Description)
                End If
            Next
            .ResumeLayout()
        End With
    End Sub

End Module
