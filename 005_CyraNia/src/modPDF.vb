''' <summary>
''' Converts an image file to PDF through a COM toolkit object, deleting the source image and
''' returning the new PDF path on success, or an empty string on failure. With stamping on, fnStamp
''' rewrites that PDF in place. It adds a header made of the organization name (passed through
''' fnReverseText), today's date, the file name and page numbering.
''' </summary>
Module modPDF
    Public Function fnImg2Pdf(ByVal strInputFile As String, ByVal bolStamp As Boolean) As String
        On Error GoTo PDFError
        ' Empty input returns before the wait cursor is set, so there is no cursor to restore.
        If strInputFile = "" Then Return ""
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strExt As String = IO.Path.GetExtension(strInputFile)
        ' The PDF goes beside the input with only the extension changed, so scan.tif becomes
        ' scan.pdf in the same folder.
        Dim strOutputFile As String = IO.Path.ChangeExtension(strInputFile, ".pdf")
        Dim obj = CreateObject("APToolkit.Object")
        Dim rv As Long = obj.TIFFToPDF(strInputFile, strOutputFile)
        obj = Nothing
        Dim errMessage As String = ""
        If rv = 1 Then
            obj = Nothing
            If Dir(strOutputFile, FileAttribute.Normal) <> "" Then Kill(strInputFile)
            If bolStamp Then Call fnStamp(strOutputFile)
            Return strOutputFile
        Else
            ' Any other code leaves the message empty, so the box shows only the number and a
            ' dash.
            Select Case rv
                Case -998
                    errMessage = "PDF driver is not registered"
                Case -997
                    errMessage = "PDF driver is not registered"
                Case 99
                    errMessage = "Unable to open input file"
                Case 97
                    errMessage = "Invalid TIF file"
            End Select
            MessageBox.Show(rv & " - " & errMessage, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
' Both the failure branch and the error handler end here, so callers must treat an empty string as
' failure.
PDFExit:
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Return ""
PDFError:
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MessageBox.Show(Err.Description, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume PDFExit
    End Function
    Public Function fnStamp(ByVal strOutput As String) As Boolean
        Dim rv As Long
        'stamp the pdf file
        Dim DateStr As String
        Dim FileStr As String
        Dim FontName As String
        Dim FontSize As String
        Dim HeaderText As String
        Dim HeaderWPageNr As String
        Dim PgCount As String
        Dim PDFpgCount As String
        Dim pdf = CreateObject("APToolkit.Object")
        PgCount = pdf.NumPages(strOutput)
        FileStr = IO.Path.GetFileName(strOutput)
        ' Output goes to memory because the input file is also the final destination; both files
        ' are closed before SaveMemoryToDisk overwrites it.
        rv = pdf.OpenOutputFile("memory")
        rv = pdf.OpenInputFile(strOutput)
        'sets font name and font size
        FontName = "Arial"
        FontSize = "8"
        pdf.SetHeaderFont(FontName, FontSize)
        pdf.SetHeaderTextBackground(0)
        pdf.SetHeaderRotation(0)
        DateStr = CStr(DateValue(Now))
        Dim cabName As String = modTools.fnLookup("OrgName", "employees", "ID='0000'")
        Dim strPrefix As String = fnReverseText(cabName) & Space(4) & DateStr & Space(4) & FileStr & Space(4)
        HeaderText = strPrefix & "Page %p of " & PgCount
        PDFpgCount = pdf.GetHeaderTextWidth(HeaderText)
        HeaderWPageNr = CStr(10)
        pdf.SetHeaderWPgNbr(HeaderWPageNr, 10, strPrefix & " %p / " & PgCount, 1)
        'copyform
        rv = pdf.copyform(0, 0)
        pdf.ClearHeaderInfo()
        rv = pdf.CloseOutputFile()
        rv = pdf.closeInputFile
        rv = pdf.SaveMemoryToDisk(strOutput)
        pdf = Nothing
        Return True
    End Function
    Public Function fnReverseText(ByRef txt) As String
        txt = CStr(txt)
        'empty text
        If Len(txt) = 0 Then Return ""
        'test if the text is Arabic
        'the text is Arabic so the letters will be reversed
        If Asc(txt) < 128 Then 'ignore non Arabic text
            Return txt
        Else
            Dim newtext As String = ""
            ' Only the first character is tested above, so a string starting with a code of 128 or
            ' more is reversed whole: c1 c2 c3 becomes c3 c2 c1.
            For i As Long = Len(txt) To 1 Step -1
                newtext = newtext & Mid(txt, i, 1)
            Next
            Return newtext
        End If
    End Function
End Module
