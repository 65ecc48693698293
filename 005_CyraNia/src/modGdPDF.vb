' Turns scanned TIFF files into PDFs and stamps TIFF pages, using the GdPicture imaging and PDF
' classes. Each public routine first registers the six module-level license keys. It then shows
' the shared frMsg progress form over a calling form, switches to the wait cursor and does the
' image work inside a Try. The two plain converters add each TIFF page to a new PDF beside the
' source. The OCR converter hands the whole image to the imaging class's OCR-to-PDF calls, and the
' stamp routine draws a text line on every page and writes the TIFF back in place. The converters
' delete the source TIFF only once the PDF exists on disk, and then return its path.
Imports System.IO
Imports GdPicture10
Module modGdPDF
    ''' <summary>
    ''' License keys for the imaging, PDF and OCR features in two library generations; every entry
    ''' point registers all six before it creates any imaging object.
    ''' </summary>
    Private gdKeyTwain9 As String = "YOUR-GDPICTURE-TWAIN9-KEY"
    Private gdKeyPDF9 As String = "YOUR-GDPICTURE-PDF9-KEY"
    Private gdKeyOCR9 As String = "YOUR-GDPICTURE-OCR9-KEY"

    Private gdKeyTwain10 As String = "YOUR-GDPICTURE-TWAIN10-KEY"
    Private gdKeyPDF10 As String = "YOUR-GDPICTURE-PDF10-KEY"
    Private gdKeyOCR10 As String = "YOUR-GDPICTURE-OCR10-KEY"

    ''' <summary>
    ''' Builds a PDF next to ImageFullPath with one page per TIFF page and returns the PDF path, or
    ''' "" after a message box on any status failure. An empty path returns "" before any form or
    ''' license work.
    ''' </summary>
    Public Function fnGdTiff2Pdf(ImageFullPath As String) As String
        Dim strPdfName As String
        Dim strResult As String
        If ImageFullPath = "" Then Return ""


        Dim LicenseManager As New LicenseManager
        LicenseManager.RegisterKEY(gdKeyTwain9)
        LicenseManager.RegisterKEY(gdKeyTwain10)

        LicenseManager.RegisterKEY(gdKeyPDF9)
        LicenseManager.RegisterKEY(gdKeyPDF10)

        LicenseManager.RegisterKEY(gdKeyOCR9)
        LicenseManager.RegisterKEY(gdKeyOCR10)

        ' Shows the shared progress form over frScan with a numbered message from fnGetMsg;
        ' DoEvents lets it paint before the image work holds the UI thread.
        subStartForm(frMsg, frScan, False)
        frMsg.lblMsg.Text = fnGetMsg(88)
        Application.DoEvents()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try
            Using GdImaging As New GdPictureImaging
                Using myPdf As New GdPicturePDF
                    Dim gst As GdPictureStatus = GdPictureStatus.OK

                    ' Same folder and base name with the extension swapped: C:\scans\inv01.tif
                    ' gives C:\scans\inv01.pdf.
                    strPdfName = IO.Path.Combine(Path.GetDirectoryName(ImageFullPath), Path.GetFileNameWithoutExtension(ImageFullPath) & ".pdf")

                    GdImaging.TiffOpenMultiPageForWrite(False)

                    Dim imgTiff As Integer = GdImaging.CreateGdPictureImageFromFile(ImageFullPath)

                    ' A zero image handle means the load failed, and GetStat then holds the reason
                    ' shown to the user.
                    If imgTiff = 0 Then
                        MessageBox.Show(GdImaging.GetStat().ToString(), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GdImaging.ReleaseGdPictureImage(imgTiff)
                        strResult = ""
                    Else
                        myPdf.NewPDF()

                        ' Single-page images are added directly; for multi-page images the loop
                        ' below selects each frame in turn before adding it.
                        If GdImaging.TiffIsMultiPage(imgTiff) = False Then
                            myPdf.AddImageFromGdPictureImage(imgTiff, False, True)

                            ' The add call's outcome is read through GetStat; on failure the
                            ' document is closed and the image released before the branch ends.
                            If myPdf.GetStat <> GdPictureStatus.OK Then
                                MessageBox.Show(myPdf.GetStat().ToString(), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                myPdf.CloseDocument()
                                GdImaging.ReleaseGdPictureImage(imgTiff)
                                strResult = ""
                            Else
                                Application.DoEvents()

                                ' gst keeps the save status for the success test below; the later
                                ' GetStat call only feeds the message text.
                                gst = myPdf.SaveToFile(strPdfName)
                                If gst <> GdPictureStatus.OK Then
                                    MessageBox.Show(myPdf.GetStat().ToString(), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    strResult = ""

                                End If

                                myPdf.CloseDocument()
                                GdImaging.ReleaseGdPictureImage(imgTiff)

                                ' Success needs an OK save status and the PDF being on disk,
                                ' and this check overwrites the "" set above. The source
                                ' TIFF is deleted only here. Dir returns "" when no file matches.
                                If gst = GdPictureStatus.OK AndAlso Dir(strPdfName) <> "" Then
                                    Kill(ImageFullPath)
                                    strResult = strPdfName
                                Else
                                    strResult = ""
                                End If
                            End If
                        Else 'is multipage
                            ' blnPageFailed skips the save after a page error, because the loop
                            ' has already closed the document and released the image by then.
                            Dim blnPageFailed As Boolean = False
                            Dim numPages As Integer = GdImaging.TiffGetPageCount(imgTiff)
                            ' TIFF pages are numbered from 1, so a 3-page file selects pages 1, 2
                            ' and 3 and yields a 3-page PDF.
                            For currentPage As Integer = 1 To numPages
                                GdImaging.TiffSelectPage(imgTiff, currentPage)
                                myPdf.AddImageFromGdPictureImage(imgTiff, False, True)
                                If myPdf.GetStat <> GdPictureStatus.OK Then
                                    MessageBox.Show(myPdf.GetStat().ToString())
                                    myPdf.CloseDocument()
                                    GdImaging.ReleaseGdPictureImage(imgTiff)
                                    strResult = ""
                                    blnPageFailed = True
                                    Exit For
                                End If
                                ' Lets the progress form repaint between pages.
                                Application.DoEvents()
                            Next
                            If Not blnPageFailed Then
                                gst = myPdf.SaveToFile(strPdfName)
                                If gst <> GdPictureStatus.OK Then
                                    MessageBox.Show(myPdf.GetStat().ToString(), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                                myPdf.CloseDocument()
                                GdImaging.ReleaseGdPictureImage(imgTiff)
                                ' Same success test as the single-page branch: OK status and the
                                ' PDF found on disk before the TIFF is deleted.
                                If gst = GdPictureStatus.OK AndAlso Dir(strPdfName) <> "" Then
                                    Kill(ImageFullPath)
                                    strResult = strPdfName
                                Else
                                    strResult = ""

                                End If
                            End If
                        End If
                    End If

                End Using
            End Using
            frMsg.Dispose()
            ' The generic failure box follows whatever specific message an earlier step already
            ' showed.
            If strResult = "" Then
                MessageBox.Show("PDF creation failed", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return strResult
        Catch ex As Exception
            ' Any exception, including one from Kill or the path functions, ends here; the form is
            ' closed, the cursor restored, the message shown, and the function returns Nothing
            ' rather than a path.
            frMsg.Dispose()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Creates a searchable PDF beside the TIFF by OCR with the dictionary named in Dict. It
    ''' deletes the TIFF only when the status is OK and the PDF is found on disk, and returns the
    ''' PDF path or "".
    ''' </summary>
    Public Function fnGdTiff2PdfOcr(ImageFullPath As String, Dict As String) As String
        Dim strPdfName As String = IO.Path.Combine(Path.GetDirectoryName(ImageFullPath), Path.GetFileNameWithoutExtension(ImageFullPath) & ".pdf")
        Dim GstImg As GdPictureStatus = GdPictureStatus.OK
        ' GetSetting returns "" when the value is missing, which leaves "\OCR". With appPath
        ' "C:\CyraNia" the folder is "C:\CyraNia\OCR".
        Dim strTessDir As String = GetSetting("cyrania14", "locations", "AppPath") & "\OCR"

        Dim LicenseManager As New LicenseManager
        LicenseManager.RegisterKEY(gdKeyTwain9)
        LicenseManager.RegisterKEY(gdKeyTwain10)

        LicenseManager.RegisterKEY(gdKeyPDF9)
        LicenseManager.RegisterKEY(gdKeyPDF10)

        LicenseManager.RegisterKEY(gdKeyOCR9)
        LicenseManager.RegisterKEY(gdKeyOCR10)

        ' Same progress-form setup as the plain converter, with a different message number.
        subStartForm(frMsg, frScan, False)
        frMsg.lblMsg.Text = fnGetMsg(89)
        Application.DoEvents()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try
            Dim strResult As String
            Using GdImaging As New GdPictureImaging
                Dim imgTiff As Integer
                GdImaging.TiffOpenMultiPageForWrite(False)
                imgTiff = GdImaging.CreateGdPictureImageFromFile(ImageFullPath)
                ' 0 is the value of GdPictureStatus.OK, so this tests the load status rather than
                ' the handle, as the plain converters do.
                If GdImaging.GetStat = 0 Then
                    ' Multi-page images go through the call that handles every page itself, single
                    ' images through SaveAsPDFOCR; both take Dict and the folder strTessDir and
                    ' write to strPdfName.
                    If GdImaging.TiffIsMultiPage(imgTiff) = True Then
                        GdImaging.PdfOCRCreateFromMultipageTIFF(imgTiff, Dict, strTessDir, "", strPdfName, True, "A PDF/OCR by CyraNia", "-", "-", "-", "-")
                    Else
                        GdImaging.SaveAsPDFOCR(imgTiff, strPdfName, Dict, strTessDir, "", True, "A PDF/OCR by CyraNia", "-", "-", "-", "-")
                    End If

                    ' The status is read before ReleaseGdPictureImage, whose own status would
                    ' otherwise replace the OCR result.
                    GstImg = GdImaging.GetStat()
                    GdImaging.ReleaseGdPictureImage(imgTiff)

                    If GstImg = GdPictureStatus.OK Then
                        ' An OK status alone is not enough; the TIFF is kept unless the PDF is
                        ' actually present.
                        If Dir(strPdfName) <> "" Then
                            Kill(ImageFullPath)
                            strResult = strPdfName
                        Else
                            strResult = ""
                        End If
                    Else
                        MsgBox("Error: " & GstImg.ToString)
                        strResult = ""
                    End If
                Else
                    MsgBox("Can't open file: " & ImageFullPath)
                    strResult = ""
                End If


            End Using
            ' Both this path and the Catch put the cursor back and close the progress form.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            frMsg.Dispose()
            Return strResult

        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            frMsg.Dispose()
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Draws a stamp down each TIFF page and saves the result to a temp file, which is then copied
    ''' back over the original. The stamp holds the PDF name, today's date, the organisation name
    ''' and a page counter. PixelType 0 also reduces each page to 1 bit per pixel; any other value
    ''' keeps the pixel format.
    ''' </summary>
    Public Sub subAddStampToTif(ImageFullPath As String, PixelType As Integer)
        Dim IntI As Integer
        Dim GdInstance As New GdPictureImaging
        ' Organisation name taken through fnLookup from the employees row with ID '0000'.
        Dim StrOrgName As String = fnLookup("OrgName", "employees", "ID='0000'")
        ' DateValue drops the time part, so only the date goes into the stamp text.
        Dim dtDate As Date = DateValue(Now)
        ' Space-padded stamp: inv01.tif gives " inv01.pdf", four spaces, the date, four spaces,
        ' the name and four spaces, with the page counter appended per page.
        Dim strStamp As String = Space(1) & IO.Path.GetFileNameWithoutExtension(ImageFullPath) & ".pdf" _
            & Space(4) & dtDate _
            & Space(4) & StrOrgName & Space(4)
        Dim tempPath As String = Nothing
        ' doc holds the image handle; resetting it to 0 after release lets the Catch free it only
        ' while it is still held.
        Dim doc As Integer = 0

        Dim LicenseManager As New LicenseManager
        LicenseManager.RegisterKEY(gdKeyTwain9)
        LicenseManager.RegisterKEY(gdKeyTwain10)

        LicenseManager.RegisterKEY(gdKeyPDF9)
        LicenseManager.RegisterKEY(gdKeyPDF10)

        LicenseManager.RegisterKEY(gdKeyOCR9)
        LicenseManager.RegisterKEY(gdKeyOCR10)

        subStartForm(frMsg, frScan, False)

        frMsg.lblMsg.Text = fnGetMsg(90)
        Application.DoEvents()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try

            doc = GdInstance.CreateGdPictureImageFromFile(ImageFullPath)

            ' A 5-page file gets counters "1 / 5" through "5 / 5", while a single-page file gets
            ' "1/1" without spaces.
            If GdInstance.TiffIsMultiPage(doc) Then
                Dim numPages As Integer = GdInstance.TiffGetPageCount(doc)
                For IntI = 1 To numPages
                    GdInstance.TiffSelectPage(doc, IntI)

                    GdInstance.DrawRotatedText(doc, 90, strStamp & CType(IntI, String) & " / " & CType(numPages, String), 40, 15, 8, FontStyle.FontStyleRegular,
                                               Color.DimGray, "Arial", True)
                    If PixelType = 0 Then
                        ' The conversion runs after drawing, so the grey text is reduced along
                        ' with the page.
                        GdInstance.ConvertTo1Bpp(doc)
                    End If

                Next

                ' GetStat reports the most recent call, which is the last page's draw or
                ' conversion.
                If GdInstance.GetStat() = GdPictureStatus.OK Then
                    ' The temp copy keeps the original file name inside the system temp folder, so
                    ' the source file is not written while loaded.
                    tempPath = IO.Path.Combine(Path.GetTempPath(), IO.Path.GetFileName(ImageFullPath))
                    ' Every page is written back with LZW compression.
                    GdInstance.TiffSaveMultiPageToFile(doc, tempPath, TiffCompression.TiffCompressionLZW)
                    GdInstance.ReleaseGdPictureImage(doc)
                    doc = 0
                End If
            Else
                GdInstance.DrawRotatedText(doc, 90, strStamp & CType(1, String) & "/" & CType(1, String), 40, 15, 8, FontStyle.FontStyleRegular,
                                           Color.DimGray, "Arial", True)
                If PixelType = 0 Then
                    GdInstance.ConvertTo1Bpp(doc)
                End If

                If GdInstance.GetStat() = GdPictureStatus.OK Then
                    tempPath = IO.Path.Combine(Path.GetTempPath(), IO.Path.GetFileName(ImageFullPath))
                    GdInstance.SaveAsTIFF(doc, tempPath, TiffCompression.TiffCompressionLZW)
                    GdInstance.ReleaseGdPictureImage(doc)
                    doc = 0
                End If
            End If


            ' If the status check failed, tempPath is still Nothing and File.Copy throws. Control
            ' then goes to the Catch, which releases the still-held image.
            File.Copy(tempPath, ImageFullPath, True)
            ' The temp file is removed once its content has overwritten the original.
            Kill(tempPath)

            frMsg.Dispose()
            GdInstance.Dispose()

            System.Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Frees the image only when doc was not already released and reset to 0.
            If doc <> 0 Then GdInstance.ReleaseGdPictureImage(doc)
            GdInstance.Dispose()
            frMsg.Dispose()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same conversion, deletion and return rules as fnGdTiff2Pdf, differing only in showing the
    ''' progress form over frDocVersions instead of frScan.
    ''' </summary>
    Public Function fnConvertGdTiff2Pdf(ImageFullPath As String) As String
        Dim strPdfName As String
        Dim strResult As String
        If ImageFullPath = "" Then Return ""


        Dim LicenseManager As New LicenseManager
        LicenseManager.RegisterKEY(gdKeyTwain9)
        LicenseManager.RegisterKEY(gdKeyTwain10)

        LicenseManager.RegisterKEY(gdKeyPDF9)
        LicenseManager.RegisterKEY(gdKeyPDF10)

        LicenseManager.RegisterKEY(gdKeyOCR9)
        LicenseManager.RegisterKEY(gdKeyOCR10)

        ' The progress form is parented to frDocVersions here.
        subStartForm(frMsg, frDocVersions, False)
        frMsg.lblMsg.Text = fnGetMsg(88)
        Application.DoEvents()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try
            Using GdImaging As New GdPictureImaging
                Using myPdf As New GdPicturePDF
                    Dim gst As GdPictureStatus = GdPictureStatus.OK

                    strPdfName = IO.Path.Combine(Path.GetDirectoryName(ImageFullPath), Path.GetFileNameWithoutExtension(ImageFullPath) & ".pdf")

                    GdImaging.TiffOpenMultiPageForWrite(False)

                    Dim imgTiff As Integer = GdImaging.CreateGdPictureImageFromFile(ImageFullPath)

                    ' Zero handle means the load failed; GetStat supplies the shown reason.
                    If imgTiff = 0 Then
                        MessageBox.Show(GdImaging.GetStat().ToString(), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GdImaging.ReleaseGdPictureImage(imgTiff)
                        strResult = ""
                    Else
                        myPdf.NewPDF()

                        If GdImaging.TiffIsMultiPage(imgTiff) = False Then
                            myPdf.AddImageFromGdPictureImage(imgTiff, False, True)

                            If myPdf.GetStat <> GdPictureStatus.OK Then
                                MessageBox.Show(myPdf.GetStat().ToString(), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                myPdf.CloseDocument()
                                GdImaging.ReleaseGdPictureImage(imgTiff)
                                strResult = ""
                            Else
                                Application.DoEvents()

                                gst = myPdf.SaveToFile(strPdfName)
                                If gst <> GdPictureStatus.OK Then
                                    MessageBox.Show(myPdf.GetStat().ToString(), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    strResult = ""

                                End If

                                myPdf.CloseDocument()
                                GdImaging.ReleaseGdPictureImage(imgTiff)

                                ' Success needs an OK save status and the PDF being on disk.
                                ' The source TIFF is deleted only here.
                                If gst = GdPictureStatus.OK AndAlso Dir(strPdfName) <> "" Then
                                    Kill(ImageFullPath)
                                    strResult = strPdfName
                                Else
                                    strResult = ""
                                End If
                            End If
                        Else 'is multipage
                            ' Set by a failed page add, after which the document is already closed
                            ' and the image released.
                            Dim blnPageFailed As Boolean = False
                            Dim numPages As Integer = GdImaging.TiffGetPageCount(imgTiff)
                            ' Pages are selected from 1 to the page count, one PDF page each.
                            For currentPage As Integer = 1 To numPages
                                GdImaging.TiffSelectPage(imgTiff, currentPage)
                                myPdf.AddImageFromGdPictureImage(imgTiff, False, True)
                                If myPdf.GetStat <> GdPictureStatus.OK Then
                                    MessageBox.Show(myPdf.GetStat().ToString())
                                    myPdf.CloseDocument()
                                    GdImaging.ReleaseGdPictureImage(imgTiff)
                                    strResult = ""
                                    blnPageFailed = True
                                    Exit For
                                End If
                                Application.DoEvents()
                            Next
                            ' The save runs only when every page was added.
                            If Not blnPageFailed Then
                                gst = myPdf.SaveToFile(strPdfName)
                                If gst <> GdPictureStatus.OK Then
                                    MessageBox.Show(myPdf.GetStat().ToString(), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                                myPdf.CloseDocument()
                                GdImaging.ReleaseGdPictureImage(imgTiff)
                                ' The TIFF is deleted only when the save status is OK and the PDF
                                ' exists.
                                If gst = GdPictureStatus.OK AndAlso Dir(strPdfName) <> "" Then
                                    Kill(ImageFullPath)
                                    strResult = strPdfName
                                Else
                                    strResult = ""

                                End If
                            End If
                        End If
                    End If

                End Using
            End Using
            frMsg.Dispose()
            If strResult = "" Then
                MessageBox.Show("PDF creation failed", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return strResult
        Catch ex As Exception
            ' Exceptions return Nothing after closing the form, restoring the cursor and showing
            ' the message.
            frMsg.Dispose()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Module
