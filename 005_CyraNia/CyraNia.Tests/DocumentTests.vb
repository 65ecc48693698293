Imports System.Windows.Forms
Imports BitMiracle.LibTiff.Classic
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports Xunit

''' <summary>
''' One linked Corporate database and one started CyraNia for the documents of a card: a library
''' folder, a writer and a reviewer (the admin's workgroup) whom alerts reach, a Word
''' template with bookmarks, the scanner's feeder, the Outlook stand-in's mailbox, and an xdg-open
''' on the PATH that records what it is handed; all under one temporary folder.
''' </summary>
Public Class DocumentFixture
    Implements IDisposable

    Public ReadOnly strDb As String
    ''' <summary>
    ''' Each fixture gets its own folder under the temp path, named by the first 8 hex digits of a
    ''' new GUID, so runs do not share files; Dispose deletes the whole tree.
    ''' </summary>
    Public ReadOnly strWork As String = Path.Combine(Path.GetTempPath(), "cyrania-docs-" & Guid.NewGuid.ToString("N").Substring(0, 8))
    Public ReadOnly strLib As String = Path.Combine(strWork, "lib1")
    Public ReadOnly strFeeder As String = Path.Combine(strWork, "feeder")
    ''' <summary>
    ''' The recording opener appends each path it is handed to this file, and subWaitForOpener looks
    ''' for a full library path among its lines.
    ''' </summary>
    Public ReadOnly strOpened As String = Path.Combine(strWork, "opened.txt")
    Public ReadOnly frMain As CyraNia.frCyraNiaMain
    Private ReadOnly t As Thread

    ''' <summary>
    ''' The database is linked first because every later subExec needs strDb, and the program starts
    ''' last so that the library, users, template, opener and settings already exist when it runs.
    ''' </summary>
    Public Sub New()
        strDb = fnLinkNewDatabase()
        Directory.CreateDirectory(Path.Combine(strLib, "templates"))
        Directory.CreateDirectory(strFeeder)
        Directory.CreateDirectory(Path.Combine(strWork, "bin"))
        ' Points library Lib1 at the fixture's folder, so every document a test creates is written
        ' to strLib and fnFile can find it there.
        subExec(strDb, "UPDATE DocLib SET DocumentPath=@p0 WHERE LibCode='Lib1'", strLib)
        subExec(strDb, "INSERT INTO employees (ID,Fname,Lname,section,position,Email,title,role,UserName,SecurityLevel) VALUES ('0001','Dana','Writer',1,-1,'dana@example.org','Ms','Manager','dana',3)")
        subExec(strDb, "INSERT INTO employees (ID,Fname,Lname,section,position,Email,title,role,UserName,SecurityLevel) VALUES ('0002','Eli','Reviewer',1,-1,'eli@example.org','Mr','Auditor','eli',3)")
        ' Only the second employee gets a permission row on Lib1, which is what lets the alert
        ' test pick that user from the list of recipients.
        subExec(strDb, "INSERT INTO tbDocLibPermissions (LibCode,UserID) VALUES ('Lib1','0002')")
        ' The template row's TemplateDot names 2.dotx, the file created below in the library's
        ' templates folder, and its name is the text the Word test puts into cmbTemplate.
        subExec(strDb, "INSERT INTO Templates (ID,TemplateName,TemplateLib,Description,TemplateDot,strDateFormat) VALUES (2,'Letter',1,'Letter','2.dotx','Short')")
        Using doc As WordprocessingDocument = WordprocessingDocument.Create(Path.Combine(strLib, "templates", "2.dotx"), DocumentFormat.OpenXml.WordprocessingDocumentType.Template)
            ' The template body holds two empty bookmarks, bmSubject and bmWriter, one per
            ' paragraph; the Word test expects the card's values to land in them.
            doc.AddMainDocumentPart().Document = New W.Document(New W.Body(
                New W.Paragraph(New W.BookmarkStart() With {.Id = "1", .Name = "bmSubject"}, New W.BookmarkEnd() With {.Id = "1"}),
                New W.Paragraph(New W.BookmarkStart() With {.Id = "2", .Name = "bmWriter"}, New W.BookmarkEnd() With {.Id = "2"})))
        End Using
        subFakeOpener(strOpened)
        ' Both settings are saved before the program starts: scanned pages are taken from the
        ' feeder folder, and mail and tasks are written under strWork\Outlook, where fnOutlookItem
        ' looks for them.
        SaveSetting("cyrania14", "Scanner", "FeederFolder", strFeeder)
        SaveSetting("cyrania14", "Office", "OutlookFolder", Path.Combine(strWork, "Outlook"))
        frMain = fnStartCyraNia(strDb, t)
    End Sub

    ''' <summary>
    ''' The GdPicture setting goes back to "0" first, because a PDF scan test sets it to "1" and a
    ''' failed assertion would otherwise leave it set; the program is closed before its folder is
    ''' deleted.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        SaveSetting("cyrania14", "Titlebar", "GdPicture", "0")
        subClose(frMain, t)
        Directory.Delete(strWork, True)
    End Sub
End Class

' The documents of a card: Word, Excel and PowerPoint documents, import, scan, opening, the version
' list, the versions manager, mail, alerts and tasks (see DocumentFixture).
Public Class DocumentTests
    Implements IClassFixture(Of DocumentFixture)

    ''' <summary>
    ''' xUnit builds a new DocumentTests for every test but shares one fixture, so the database,
    ''' library and running program persist from test to test.
    ''' </summary>
    Private ReadOnly fx As DocumentFixture

    Public Sub New(ByVal fixture As DocumentFixture)
        fx = fixture
        ' Messages left over from an earlier test are dropped here, since subCloseCard requires
        ' the list to be empty at the end of each test.
        strOtherMessages.Clear()
    End Sub

    ''' <summary>A new card of the main window's New Document menu, with this subject.</summary>
    Private Function fnNewCard(Of T As Form)(ByVal strMenuItem As String, ByVal strSubject As String) As T
        subClick(fx.frMain, strMenuItem)
        Dim f As T = fnWaitForForm(Of T)()
        ' Focusing the subject box, typing, then focusing the reference box does what a user does
        ' when tabbing out, all on the form's own thread.
        subOnForm(f, Sub()
                         fnControl(f, "txtSubject").Focus()
                         fnControl(f, "txtSubject").Text = strSubject
                         fnControl(f, "txtRef").Focus()
                     End Sub)
        ' A non-empty txtID shows the card got its number; every document name below begins with
        ' it.
        Assert.NotEqual("", fnControl(f, "txtID").Text)
        Return f
    End Function

    Private Function fnNewOutLetter(ByVal strSubject As String) As CyraNia.frOutletter
        Return fnNewCard(Of CyraNia.frOutletter)("btOutLetter", strSubject)
    End Function

    ''' <summary>Closes the card at the end of a job, during which no message came up.</summary>
    Private Sub subCloseCard(ByVal f As Form)
        subClick(f, "btClose")
        subWaitClosed(f)
        ' Any message box that came up during the test ends up in strOtherMessages, so an empty
        ' list means the job ran with no unexpected message.
        Assert.Empty(strOtherMessages)
    End Sub

    Private Function fnFile(ByVal strName As String) As String
        Return Path.Combine(fx.strLib, strName)
    End Function

    Private Function fnPdf(ByVal strName As String) As PdfSharp.Pdf.PdfDocument
        Return PdfSharp.Pdf.IO.PdfReader.Open(fnFile(strName), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
    End Function

    Private Function fnDescription(ByVal strDocName As String) As String
        ' tbDocVersions holds one row per file, keyed by DocName, the file's name without its
        ' folder; fnScalar passes the name as @p0.
        Return CStr(fnScalar(fx.strDb, "SELECT VerDescription FROM tbDocVersions WHERE DocName=@p0", strDocName))
    End Function

    ''' <summary>Waits until tbDocVersions describes the file so.</summary>
    Private Sub subWaitForVersion(ByVal strDocName As String, ByVal strDescription As String)
        ' The program saves versions in the background, so this polls until the description
        ' matches instead of reading the row once.
        subWaitUntil(Function() fnDescription(strDocName) = strDescription, "The version " & strDocName & " " & strDescription)
    End Sub

    ''' <summary>Waits until the desktop's opener (the recording xdg-open) is handed the library's file.</summary>
    Private Sub subWaitForOpener(ByVal strName As String)
        subWaitUntil(Function() File.ReadAllLines(fx.strOpened).Contains(fnFile(strName)), "The opener with " & strName)
    End Sub

    ''' <summary>Files to import, written into the test's folder.</summary>
    Private Function fnSourceFiles() As String()
        ' Import names versions after the source files, so notes.txt is described as "notes" and
        ' page.tif as "page"; the tests check for exactly those words.
        Dim strText As String = Path.Combine(fx.strWork, "notes.txt")
        File.WriteAllText(strText, "Notes of the meeting")
        Dim strImage As String = Path.Combine(fx.strWork, "page.tif")
        ' The bitmap is never drawn on, so page.tif is a blank 200 x 100 TIFF; the tests only care
        ' that it is a second file with a different extension.
        Using bmp As New Drawing.Bitmap(200, 100)
            bmp.Save(strImage, Drawing.Imaging.ImageFormat.Tiff)
        End Using
        Return {strText, strImage}
    End Function

    ''' <summary>Imports the files into the card; the last one becomes this version.</summary>
    Private Sub subImport(ByVal card As Form, ByVal strLastDoc As String, ByVal strLastDescription As String, ByVal ParamArray strFiles() As String)
        subClick(card, "btImport")
        ' Every path is handed to the open-file dialog at once; the program stores them in order,
        ' the first as the main document (R) and each later one as RT1, RT2 and so on.
        subAnswerFileDialog(strFiles)
        subWaitForVersion(strLastDoc, strLastDescription)
    End Sub

    Private Sub subSelectVersion(ByVal dg As DataGridView, ByVal intVerID As Integer)
        subOnForm(dg.FindForm, Sub()
                                   ' The row is found by the version number in column 0, and First
                                   ' throws if no row has that number.
                                   Dim row As DataGridViewRow = dg.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = intVerID)
                                   ' Both the current cell and the selection are moved to the row,
                                   ' so code that reads either one finds the chosen version.
                                   dg.ClearSelection()
                                   dg.CurrentCell = row.Cells(1)
                                   row.Selected = True
                               End Sub)
    End Sub

    ''' <summary>Waits for the item of this subject that the Outlook stand-in writes into a mailbox folder.</summary>
    Private Function fnOutlookItem(ByVal strFolder As String, ByVal strSubject As String) As MimeKit.MimeMessage
        Dim item As MimeKit.MimeMessage = Nothing
        subWaitUntil(Function()
                         ' Each poll reloads every .eml file of the mailbox folder and keeps the
                         ' first whose subject matches exactly; the captured item is returned once
                         ' the loop stops.
                         item = Directory.GetFiles(Path.Combine(fx.strWork, "Outlook", "Mailbox", strFolder), "*.eml").Select(Function(f) MimeKit.MimeMessage.Load(f)).FirstOrDefault(Function(m) m.Subject = strSubject)
                         Return item IsNot Nothing
                     End Function, "The Outlook item " & strSubject)
        Return item
    End Function

    ''' <summary>A new out letter with this subject, and its scan dialog with so many pages in the feeder.</summary>
    Private Function fnOpenScan(ByVal strSubject As String, ByVal intPages As Integer, ByRef card As CyraNia.frOutletter, ByRef strID As String) As CyraNia.frScan
        card = fnNewOutLetter(strSubject)
        strID = card.txtID.Text
        ' Files from an earlier scan test are removed first, so the feeder holds exactly intPages
        ' pages.
        For Each strOld As String In Directory.GetFiles(fx.strFeeder)
            File.Delete(strOld)
        Next
        For i As Integer = 1 To intPages
            Using bmp As New Drawing.Bitmap(850, 1100)
                Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                    g.Clear(Drawing.Color.White)
                    ' The black bar is 40 pixels tall on page 1 and 80 on page 2, so every page is
                    ' different.
                    g.FillRectangle(Drawing.Brushes.Black, 100, 200, 600, 40 * i)
                End Using
                ' 850 x 1100 pixels at 100 dpi is an 8.5 x 11 inch page.
                bmp.SetResolution(100, 100)
                bmp.Save(Path.Combine(fx.strFeeder, "p" & i & ".png"), Drawing.Imaging.ImageFormat.Png)
            End Using
        Next
        subClick(card, "btScan")
        Return fnWaitForForm(Of CyraNia.frScan)()
    End Function

    <Fact>
    Public Sub WordDocumentFromATemplateTakesTheCardsValues()
        Dim card As CyraNia.frOutletter = fnNewOutLetter("Contract with Acme")
        Dim strID As String = card.txtID.Text
        subOnForm(card, Sub() card.cmbTemplate.Text = "Letter")
        subClick(card, "btWord")
        ' An out letter's main document is the card number plus R and the file's extension, and
        ' its description is the card's subject.
        subWaitForVersion(strID & "R.docx", "Contract with Acme")

        ' The user saves the document Word shows: its bookmarks hold the card's subject and writer.
        CyraNia.modPublic.oWord.ActiveDocument.Save()
        Using doc As WordprocessingDocument = WordprocessingDocument.Open(fnFile(strID & "R.docx"), False)
            ' InnerText joins the paragraphs with no separator, so the expected text is the
            ' subject followed at once by the writer's first and last names and a trailing space.
            Assert.Equal("Contract with AcmeDana Writer ", doc.MainDocumentPart.Document.Body.InnerText)
        End Using
        subCloseCard(card)
    End Sub

    <Fact>
    Public Sub ExcelAndPowerPointDocumentsOfAnInternalDocument()
        Dim card As CyraNia.frInternalDoc = fnNewCard(Of CyraNia.frInternalDoc)("btInternalDoc", "Budget")
        Dim strID As String = card.txtID.Text
        subClick(card, "btPowerpoint")
        ' An internal document's main file ends in M instead of R; the first document, here the
        ' PowerPoint one, takes that name.
        subWaitForVersion(strID & "M.pptx", "Budget")

        ' The card has a document now: the next one is a version, under a subject the user gives.
        subClick(card, "btExcel")
        subAnswerInputBox("Budget sheet")
        ' Once a main document exists, the next one becomes version 1 (MT1) and takes its
        ' description from the input box instead of the subject.
        subWaitForVersion(strID & "MT1.xlsx", "Budget sheet")
        Assert.True(File.Exists(fnFile(strID & "M.pptx")))
        Assert.True(File.Exists(fnFile(strID & "MT1.xlsx")))
        subCloseCard(card)
    End Sub

    <Fact>
    Public Sub ImportedFilesBecomeVersions()
        Dim card As CyraNia.frOutletter = fnNewOutLetter("Imported papers")
        Dim strID As String = card.txtID.Text
        ' With two files, notes.txt becomes R.txt and page.tif becomes RT1.tif; waiting for the
        ' last one means both are stored.
        subImport(card, strID & "RT1.tif", "page", fnSourceFiles())
        Assert.Equal("notes", fnDescription(strID & "R.txt"))
        Assert.Equal("Notes of the meeting", File.ReadAllText(fnFile(strID & "R.txt")))
        ' The folder of the last import is kept as the default import path; both source files were
        ' written to strWork.
        Assert.Equal(fx.strWork, GetSetting("cyrania14", "defaults", "ImportPath"))
        subCloseCard(card)
    End Sub

    <Fact>
    Public Sub ScanAppendsInvertedRotatedPagesToAGroup4Tiff()
        Dim card As CyraNia.frOutletter = Nothing, strID As String = Nothing
        Dim frScan As CyraNia.frScan = fnOpenScan("Scanned letter", 2, card, strID)
        subOnForm(frScan, Sub()
                              ' The page sizes are listed when the list drops down.
                              frScan.cmbPageSize.DroppedDown = True
                              frScan.cmbPageSize.SelectedItem = "A5 Profile"
                              frScan.cmbPageSize.DroppedDown = False
                              frScan.cmbResolution.Text = "100"
                              frScan.cmbRotation.Text = "90"
                              frScan.chkInvert.Checked = True
                              frScan.chkPDF.Checked = False
                          End Sub)
        subClick(frScan, "btScan")
        ' A first scan with PDF off stores a TIFF as the main document, described as the subject,
        ' an underscore and the card number.
        subWaitForVersion(strID & "R.tif", "Scanned letter_" & strID)

        ' The pages are appended to the chosen version.
        subOnForm(frScan, Sub() frScan.chkAddToDoc.Checked = True)
        ' Version 0 is the main document, so the second run appends its two feeder pages to R.tif:
        ' 2 + 2 = 4 directories.
        subSelectVersion(frScan.dgDocVersions, 0)
        subClick(frScan, "btScan")
        Dim intPages As Integer
        ' The file is reopened on every poll because the program is still writing it between
        ' checks.
        subWaitUntil(Function()
                         Using tif As Tiff = Tiff.Open(fnFile(strID & "R.tif"), "r")
                             intPages = tif.NumberOfDirectories
                         End Using
                         Return intPages = 4
                     End Function, "Four pages")
        Using tif As Tiff = Tiff.Open(fnFile(strID & "R.tif"), "r")
            ' A5 (148 x 210 mm) at 100 dpi, turned a quarter: 827 x 583 pixels, white paper black.
            Assert.Equal(Compression.CCITTFAX4, CType(tif.GetField(TiffTag.COMPRESSION)(0).ToInt(), Compression))
            ' 210 mm / 25.4 x 100 dpi = 826.8, which rounds to 827, and 148 mm gives 582.7, which
            ' rounds to 583; after the 90 degree turn the long side is the width.
            Assert.Equal(827, tif.GetField(TiffTag.IMAGEWIDTH)(0).ToInt())
            Assert.Equal(583, tif.GetField(TiffTag.IMAGELENGTH)(0).ToInt())
            Dim line(tif.ScanlineSize() - 1) As Byte
            tif.ReadScanline(line, 0)
            ' The first byte of row 0 holds its first eight pixels, and 255 means every one of
            ' those bits is set.
            Assert.Equal(CByte(255), line(0))
        End Using

        ' Closing keeps the user's scan options.
        subClick(frScan, "btClose")
        subWaitClosed(frScan)
        ' The options are stored as one row per user in tbScanOptionsCyrania; the four values are
        ' joined with spaces into one string so a single comparison checks them all.
        Assert.Equal("100 3 90 -1", fnScalar(fx.strDb, "SELECT CAST(DPI AS nvarchar) + ' ' + CAST(PageSize AS nvarchar) + ' ' + CAST(Rotation AS nvarchar) + ' ' + CAST(Invert AS nvarchar) FROM tbScanOptionsCyrania WHERE UserID='0000'"))
        subCloseCard(card)
    End Sub

    <Fact>
    Public Sub ScanToPdfByTheToolkitAndByGdPictureWithOcr()
        Dim card As CyraNia.frOutletter = Nothing, strID As String = Nothing
        Dim frScan As CyraNia.frScan = fnOpenScan("Scanned invoice", 2, card, strID)
        subOnForm(frScan, Sub()
                              frScan.cmbResolution.Text = "100"
                              frScan.chkPDF.Checked = True
                              frScan.chkStamp.Checked = True
                          End Sub)
        subClick(frScan, "btScan")
        subWaitForVersion(strID & "R.pdf", "Scanned invoice_" & strID)
        ' With PDF on, the PDF is the only file stored; no TIFF is left in the library.
        Assert.False(File.Exists(fnFile(strID & "R.tif")))
        Using pdf As PdfSharp.Pdf.PdfDocument = fnPdf(strID & "R.pdf")
            Assert.Equal(2, pdf.PageCount)
        End Using

        ' The setting takes effect on the next scan without reopening the dialog; that scan
        ' becomes version 1 of the card and is described with "_1".
        SaveSetting("cyrania14", "Titlebar", "GdPicture", "1")
        subOnForm(frScan, Sub()
                              frScan.chkStamp.Checked = False
                              frScan.chkOcr.Checked = True
                          End Sub)
        subClick(frScan, "btScan")
        subWaitForVersion(strID & "RT1.pdf", "Scanned invoice_1")
        Using pdf As PdfSharp.Pdf.PdfDocument = fnPdf(strID & "RT1.pdf")
            Assert.Equal(2, pdf.PageCount)
            ' The title is how this test tells the two PDF paths apart.
            Assert.Equal("A PDF/OCR by CyraNia", pdf.Info.Title)
        End Using
        SaveSetting("cyrania14", "Titlebar", "GdPicture", "0")
        subClick(frScan, "btClose")
        subWaitClosed(frScan)
        subCloseCard(card)
    End Sub

    <Fact>
    Public Sub AnEmptyFeederScansNothing()
        Dim card As CyraNia.frOutletter = Nothing, strID As String = Nothing
        Dim frScan As CyraNia.frScan = fnOpenScan("Nothing to scan", 0, card, strID)
        ' With no pages in the feeder, the scan must do nothing and leave the button enabled for
        ' another try.
        subClick(frScan, "btScan")
        subOnForm(frScan, Sub() Assert.True(frScan.btScan.Enabled))
        subClick(frScan, "btClose")
        subWaitClosed(frScan)
        ' The LIKE pattern, card number plus R%, finds the main document and every version in the
        ' table, just as the R* file pattern does in the folder.
        Assert.Empty(Directory.GetFiles(fx.strLib, strID & "R*"))
        Assert.Equal(0, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM tbDocVersions WHERE DocName LIKE @p0", strID & "R%")))
        subCloseCard(card)
    End Sub

    <Fact>
    Public Sub OpeningTheOnlyDocumentHandsItToTheOpener()
        Dim card As CyraNia.frOutletter = fnNewOutLetter("One document")
        Dim strID As String = card.txtID.Text
        subImport(card, strID & "R.txt", "notes", fnSourceFiles()(0))
        ' With only one document, Open goes straight to the opener, without the version list the
        ' next test opens.
        subClick(card, "btOpenDoc")
        subWaitForOpener(strID & "R.txt")
        Assert.Equal(1, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM tbFavoriteDocs WHERE FileName=@p0", strID & "R.txt")))
        ' The open is also logged as one tbTraceLog row with action ID 6 for this card.
        Assert.Equal(1, CInt(fnScalar(fx.strDb, "SELECT COUNT(*) FROM tbTraceLog WHERE intActionID=6 AND intCardID=@p0", CInt(strID))))
        subCloseCard(card)
    End Sub

    <Fact>
    Public Sub VersionListOpensRenamesDeletesAndMails()
        Dim card As CyraNia.frOutletter = fnNewOutLetter("Three versions")
        Dim strID As String = card.txtID.Text
        Dim strFiles() As String = fnSourceFiles()
        ' notes.txt is imported twice, so the three versions are R.txt, RT1.tif and RT2.txt,
        ' numbered 0, 1 and 2 in the list.
        subImport(card, strID & "RT2.txt", "notes", strFiles(0), strFiles(1), strFiles(0))
        subClick(card, "btOpenDoc")
        Dim frList As CyraNia.frLinkedDocs = fnWaitForForm(Of CyraNia.frLinkedDocs)()

        subSelectVersion(frList.dgDocVersions, 2)
        subClick(frList, "btOpenDoc")
        subWaitForOpener(strID & "RT2.txt")

        subSelectVersion(frList.dgDocVersions, 1)
        subClick(frList, "btRename")
        subAnswerInputBox("Signed page")
        subWaitForVersion(strID & "RT1.tif", "Signed page")

        ' Deleting the main document puts version 1 in its place.
        subSelectVersion(frList.dgDocVersions, 0)
        subClick(frList, "btDelete")
        fnAnswerMessageBox("Yes")
        subWaitUntil(Function() File.Exists(fnFile(strID & "R.tif")), "Version 1 as the main document")
        Assert.False(File.Exists(fnFile(strID & "R.txt")))
        Assert.False(File.Exists(fnFile(strID & "RT1.tif")))
        Assert.True(File.Exists(fnFile(strID & "RT2.txt")))
        Assert.Equal("Signed page", fnDescription(strID & "R.tif"))

        subSelectVersion(frList.dgDocVersions, 2)
        subClick(frList, "btSend")
        Dim mail As MimeKit.MimeMessage = fnOutlookItem("Drafts", "notes")
        ' The attachment carries the version's description plus its extension, notes.txt, and not
        ' the library name RT2.txt.
        Assert.Equal({"notes.txt"}, mail.Attachments.Select(Function(a) a.ContentDisposition.FileName).ToArray())
        subClick(frList, "btClose")
        subWaitClosed(frList)
        subCloseCard(card)
    End Sub

    <Fact>
    Public Sub VersionsManagerMakesPdfAndZipVersions()
        Dim card As CyraNia.frOutletter = fnNewOutLetter("Versions")
        Dim strID As String = card.txtID.Text
        Dim strFiles() As String = fnSourceFiles()
        ' This time the TIFF is imported first, so it is the main document R.tif ("page") and the
        ' text file is RT1.txt ("notes").
        subImport(card, strID & "RT1.txt", "notes", strFiles(1), strFiles(0))
        subClick(card, "btRevisions")
        Dim frVersions As CyraNia.frDocVersions = fnWaitForForm(Of CyraNia.frDocVersions)()

        ' A TIFF becomes a PDF through GdPicture, a text through Word's export.
        subSelectVersion(frVersions.dgDocVersions, 0)
        subOnForm(frVersions, Sub() frVersions.chkPdf.Checked = True)
        subClick(frVersions, "btNewVersion")
        ' A new version is numbered after the highest one so far, and its description is the
        ' source's description plus an underscore and that number: page_2 and notes_3.
        subWaitForVersion(strID & "RT2.pdf", "page_2")
        subSelectVersion(frVersions.dgDocVersions, 1)
        subOnForm(frVersions, Sub() frVersions.chkPdf.Checked = True)
        subClick(frVersions, "btNewVersion")
        subWaitForVersion(strID & "RT3.pdf", "notes_3")
        Assert.StartsWith("%PDF", File.ReadAllText(fnFile(strID & "RT3.pdf")))

        subClick(frVersions, "btZip")
        ' The zip replaces every file of the card, so the wait ends when the only R* file left is
        ' R.zip.
        subWaitUntil(Function() Directory.GetFiles(fx.strLib, strID & "R*").Length = 1, "The zip")
        Using zip As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(fnFile(strID & "R.zip"))
            ' Entries are named by description plus extension, and they are sorted in ordinal
            ' order so the result does not depend on the order they were written in.
            Assert.Equal({"notes.txt", "notes_3.pdf", "page.tif", "page_2.pdf"}, zip.Entries.Select(Function(z) z.FullName).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())
        End Using
        subClick(frVersions, "btClose")
        subWaitClosed(frVersions)
        subCloseCard(card)
    End Sub

    <Fact>
    Public Sub MailTakesTheCardsDocumentsToItsAddressees()
        Dim card As CyraNia.frOutletter = fnNewOutLetter("Offer for Acme")
        Dim strID As String = card.txtID.Text
        subOnForm(card, Sub()
                            card.txtAddressee.Focus()
                            card.txtAddressee.Text = "Acme Ltd"
                            card.txtEmail.Focus()
                            card.txtEmail.Text = "orders@acme.example"
                            card.txtRef.Focus()
                        End Sub)
        subImport(card, strID & "RT1.tif", "page", fnSourceFiles())
        subClick(card, "btSendMail")
        Dim mail As MimeKit.MimeMessage = fnOutlookItem("Drafts", "Offer for Acme")
        Assert.Equal("orders@acme.example", mail.To.Mailboxes.Single().Address)
        ' The mail carries every document of the card, each under its description; the names are
        ' sorted because the order of attachments is not fixed.
        Assert.Equal({"notes.txt", "page.tif"}, mail.Attachments.Select(Function(a) a.ContentDisposition.FileName).OrderBy(Function(s) s).ToArray())
        subCloseCard(card)
    End Sub

    <Fact>
    Public Sub AlertAndTaskForTheCard()
        Dim card As CyraNia.frOutletter = fnNewOutLetter("Please review")
        Dim strID As String = card.txtID.Text
        subImport(card, strID & "R.txt", "notes", fnSourceFiles()(0))
        subClick(card, "btAlert")
        Dim frAlerts As CyraNia.frAlerts = fnWaitForForm(Of CyraNia.frAlerts)()
        subOnForm(frAlerts, Sub()
                                frAlerts.TabControl.SelectedTab = frAlerts.TabPage2
                                ' The recipient is the employee given the Lib1 permission in the
                                ' fixture; the mail must go to that employee's address in the
                                ' employees table.
                                frAlerts.lstUsers.SetSelected(frAlerts.lstUsers.Items.IndexOf("Eli Reviewer"), True)
                                frAlerts.txtMsg.Text = "See the notes"
                            End Sub)
        subClick(frAlerts, "btSendAlert")
        Dim mail As MimeKit.MimeMessage = fnOutlookItem("Drafts", "Please review")
        Assert.Equal("eli@example.org", mail.To.Mailboxes.Single().Address)
        ' The alert's HTML links to the main document's file and uses the card's subject as the
        ' link text.
        Assert.Contains(strID & "R.txt'>Please review</a>", mail.HtmlBody)
        Assert.Contains("See the notes", mail.HtmlBody)

        subOnForm(frAlerts, Sub()
                                frAlerts.TabControl.SelectedTab = frAlerts.TabPage1
                                frAlerts.txtAlertMsg.Text = "Answer Acme"
                            End Sub)
        subClick(frAlerts, "btCreateTask")
        ' Creating the task shows a message, which is answered here so it is not counted in
        ' strOtherMessages.
        fnAnswerMessageBox()
        Dim task As MimeKit.MimeMessage = fnOutlookItem("Tasks", "Please review")
        Assert.Contains("Answer Acme", task.TextBody)
        ' The task is written into the Tasks folder under the card's subject, and its text names
        ' both the message and the main document's file.
        Assert.Contains(strID & "R.txt", task.TextBody)
        subClick(frAlerts, "btClose")
        subWaitClosed(frAlerts)
        subCloseCard(card)
    End Sub

End Class
