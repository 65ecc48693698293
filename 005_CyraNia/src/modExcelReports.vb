' Exports the rows of the folder-search grid to a new Excel workbook. Row 1 of the sheet gets the
' folder path, row 2 gets caption headers, and each grid row then adds one sheet row filled from a
' database lookup on its ID and document type. The workbook is saved under a timestamped name in a
' SearchFolders directory, Excel is shut down and its COM objects are released, and the saved file
' is then opened. Any error is shown in a message box.
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports System.IO

Module modExcelReports

    Public Sub subExportSearchFolders()
        Try
            Dim cmdDB As SqlCommand
            Dim conDB As SqlConnection
            Dim docType As Integer
            Dim xFileName As String
            Dim objIDs As Integer
            Dim i As Integer
            Dim objMissing As Object = Type.Missing
            Dim dbReader As SqlDataReader
            Dim DBSqlCMD As String
            Dim withinFolder As String
            Dim objBook As Microsoft.Office.Interop.Excel.Workbook
            Dim objSheet As Microsoft.Office.Interop.Excel._Worksheet
            Dim row As DataGridViewRow
            Cursor.Current = Cursors.WaitCursor
            ' fnLoadExcel is called first because the oExcel instance it works with is needed to
            ' add the workbook.
            fnLoadExcel()
            objBook = oExcel.Workbooks.Add(objMissing)
            objSheet = objBook.Sheets(1)
            objSheet.Cells(1, 1).Value = frFoldersSearch.lblFolderFullPath.Text
            objSheet.Cells(2, 1).Value = arCaptions(198)
            objSheet.Cells(2, 2).Value = arCaptions(139)
            objSheet.Cells(2, 3).Value = arCaptions(149)
            objSheet.Cells(2, 4).Value = arCaptions(148)
            objSheet.Cells(2, 5).Value = arCaptions(15)
            objSheet.Cells(2, 6).Value = arCaptions(142)
            objSheet.Cells(2, 7).Value = arCaptions(143)
            objSheet.Cells(2, 8).Value = arCaptions(189)
            objSheet.Cells(2, 9).Value = arCaptions(141)
            objSheet.Cells(2, 10).Value = arCaptions(131)

            conDB = New SqlConnection(connStr)
            ' Data starts at row 3 because row 1 holds the folder path and row 2 holds the
            ' headers.
            i = 3
            Try
                For Each row In frFoldersSearch.dgView.Rows
                    ' The grid must keep the record ID in column 0 and the document type in column
                    ' 7.
                    objIDs = row.Cells(0).Value
                    docType = row.Cells(7).Value

                    ' Only types 1, 2 and 4 set a query and a folder caption. Any other value
                    ' reuses the previous row's query, or leaves it Nothing on the first row.
                    Select Case docType
                        Case 1 'incoming letters
                            DBSqlCMD = "SELECT * FROM [in letters] WHERE ID=" & objIDs & ""
                            withinFolder = arCaptions(1)
                        Case 2 'outgoing letters
                            DBSqlCMD = "SELECT * FROM [out letters] WHERE ID=" & objIDs & ""
                            withinFolder = arCaptions(2)
                        Case 4 'notes & memos
                            DBSqlCMD = "SELECT * FROM [out letters nail] WHERE ID=" & objIDs & ""
                            withinFolder = arCaptions(3)
                    End Select

                    ' The connection is opened and closed again for each grid row.
                    conDB.Open()
                    cmdDB = New SqlCommand(DBSqlCMD, conDB)
                    dbReader = cmdDB.ExecuteReader()
                    While dbReader.Read()
                        objSheet.Cells(i, 1) = dbReader("ID")
                        ' Incoming letters store the writer as text and fill subject, reference
                        ' and file. The other types resolve the writer to a full name through
                        ' objUserAccounts and put reference, file and project in columns 4, 9 and
                        ' 10.
                        If docType = 1 Then
                            objSheet.Cells(i, 2) = dbReader("writer")
                            objSheet.Cells(i, 3) = dbReader("letter date")
                            objSheet.Cells(i, 4) = dbReader("subject")
                            objSheet.Cells(i, 9) = dbReader("reference")
                            objSheet.Cells(i, 10) = dbReader("file")
                        Else
                            objSheet.Cells(i, 2) = objUserAccounts.UserID(dbReader("writer")).FullName
                            objSheet.Cells(i, 3) = dbReader("date")
                            objSheet.Cells(i, 4) = dbReader("reference")
                            objSheet.Cells(i, 9) = dbReader("file")
                            objSheet.Cells(i, 10) = dbReader("project")

                        End If

                        objSheet.Cells(i, 5) = fnParseKeywords(objIDs, docType)
                        objSheet.Cells(i, 6) = dbReader("comments")
                        objSheet.Cells(i, 7) = objDocLibCollection(dbReader("LibCode")).Name
                        objSheet.Cells(i, 8) = withinFolder
                    End While
                    dbReader = Nothing
                    conDB.Close()
                    ' The row counter moves once per grid row, so several reader rows for one ID
                    ' would overwrite the same sheet row.
                    i += 1
                Next

                ' The export folder sits under the path of the library with code "lib1" and is
                ' created if it is missing.
                Dim sFolder As String = Path.Combine(objDocLibCollection("lib1").FullPath, "SearchFolders")
                If Not Directory.Exists(sFolder) Then
                    Directory.CreateDirectory(sFolder)
                End If
                ' The name has no extension, so Excel's default .xlsx is assumed when the file is
                ' opened at the end.
                xFileName = Path.Combine(sFolder, Format((Now), "dd_MM_yyyy_HH_mm_ss")).ToString
                objSheet.SaveAs(xFileName)
            Catch
                conDB.Close()
                objBook.Close(False)
                oExcel.Quit()
                releaseObject(oExcel)
                releaseObject(objBook)
                releaseObject(objSheet)
                Throw
            End Try
            objBook.Close()
            oExcel.Quit()
            Cursor.Current = Cursors.Default

            releaseObject(oExcel)
            releaseObject(objBook)
            releaseObject(objSheet)
            ' Opens the saved workbook with the program associated with .xlsx.
            Process.Start(xFileName + ".xlsx")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Module
