' Scans pages from a TWAIN source through ImTwain into the image control and appends them to one
' TIFF file. It can then turn that file into a PDF and register it as a version of the current
' document. Loading reads the user's saved options from tbScanOptionsCyrania and checks whether
' TIFF versions exist; closing writes the options back through fnSaveScanParameters. A scan runs
' btScan_Click → fnScan → fnGetFullPath or the selected grid row for the target file, then
' fnSaveScan once per page, then fnDisplayLinkedDocs to rebuild the grid. Every step shares the
' module-level objDocVersionsCollection, objPageSizeCollection and objPixelTypeCollection and the
' current library, ID and document type.
Imports ImTwain80
Imports System.Data.SqlClient
Imports System.IO

Public Class frScan
    ''' <summary>
    ''' strFullPath holds the file of the version last selected in the grid;
    ''' dgDocVersions_SelectionChanged sets it and the grid double-click opens it, so it stays empty
    ''' until a row has been selected.
    ''' </summary>
    Dim strFullPath, strOmniSignPath As String

    ''' <summary>
    ''' One ImTwain instance serves the whole form: btScanner_Click changes its current source,
    ''' fnSetScanner reads it, and fnScan negotiates with it and closes it after each scan.
    ''' </summary>
    Private ctrlTwain As ImTwain = New ImTwain()
    ''' <summary>
    ''' Caption 126 is the placeholder shown in the version-name box; fnScan compares the box
    ''' against it to decide whether to generate a version name.
    ''' </summary>
    Private txtMsg As String = arCaptions(126)

#Region "   Form load "
    Private Sub frScan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            subGetLocaleLabel(Me)
            subGetPosition(Me)

            Me.ShowInTaskbar = False

            ' RTL
            lblNumberOfPages.Visible = False
            ' Mirrors Panel1 and the help image when the global RTL flag asks for right-to-left
            ' layout.
            fnMirrorCtrl(Panel1, imgHelp, RTL)

            ' fnSetScanner also enables or disables chkDuplex, so it must run before the saved row
            ' is read: the Duplex value is ANDed with chkDuplex.Enabled and is dropped when the
            ' source lacks the capability. It returns False when no source can be read, and then
            ' scanning stays disabled.
            If fnSetScanner() = False Then
                btScan.Enabled = False
            Else
                btScan.Enabled = True
            End If

            Me.Cursor = Cursors.WaitCursor

            ' Both collections must exist before the defaults and the saved row below index into
            ' them.
            fnCreatePixelTypeCollection()
            fnCreatePageSizeCollection()

            ' Hard-coded defaults come first. The saved row below overwrites them, so a user with
            ' no row in tbScanOptionsCyrania scans at 200 DPI with 30 pages max.
            cmbPageSize.Text = objPageSizeCollection(1).a
            txtHight.Text = CStr(objPageSizeCollection(1).ScanBottom)
            txtWidth.Text = CStr(objPageSizeCollection(1).ScanRight)

            cmbPixelType.Text = objPixelTypeCollection.ID(0).Description

            cmbRotation.Text = 0
            cmbResolution.Text = 200
            txtMaxPages.Text = 30
            txtWhiteTreshold.Text = 0.5

            chkAddToDoc.Checked = False
            dgDocVersions.Visible = False
            chkADF.Text = arCaptions(123) & vbNewLine & arCaptions(128)
            chkWhitPage.Text = "Skip blank pages" & vbNewLine & "Threshold % "

            Dim objSqlConnection As New SqlConnection(connStr)
            Dim objSqlCommand As SqlCommand
            Dim objSqlReader As SqlDataReader
            Dim strSql As String

            ' Every matching row is applied in turn, so if a user has several rows the last one
            ' read wins; with none, the defaults above stay.
            strSql = " SELECT* FROM tbScanOptionsCyrania WHERE UserID=@UserID"
            objSqlCommand = New SqlCommand(strSql, objSqlConnection)
            ' A null EmployeeID is sent as an empty string, so it matches only a row whose UserID
            ' is empty.
            objSqlCommand.Parameters.AddWithValue("@UserID", If(EmployeeID, ""))
            objSqlConnection.Open()
            objSqlReader = objSqlCommand.ExecuteReader(CommandBehavior.CloseConnection)
            While objSqlReader.Read
                cmbResolution.Text = objSqlReader.Item("DPI").ToString
                ' Pixel and PageSize hold the IDs that fnSaveScanParameters writes, and they are
                ' mapped back to display text through the two collections.
                cmbPixelType.Text = objPixelTypeCollection.ID((objSqlReader.Item("Pixel"))).Description
                cmbPageSize.Text = objPageSizeCollection(CInt(objSqlReader.Item("PageSize"))).a
                cmbRotation.Text = objSqlReader.Item("Rotation").ToString
                txtMaxPages.Text = objSqlReader.Item("MaxPages").ToString
                chkDuplex.Checked = CBool(objSqlReader.Item("Duplex")) AndAlso chkDuplex.Enabled
                chkADF.Checked = CBool(objSqlReader.Item("ADF"))
                chkPDF.Checked = CBool(objSqlReader.Item("Pdf"))
                chkStamp.Checked = CBool(objSqlReader.Item("Stamp"))
                chkWhitPage.Checked = CBool(objSqlReader.Item("WhitePage"))
                txtWhiteTreshold.Text = objSqlReader.Item("WhitePageTreshold").ToString
                chkUI.Checked = CBool(objSqlReader.Item("UI"))
                chkInvert.Checked = CBool(objSqlReader.Item("Invert"))
            End While
            objSqlConnection.Close()
            ' The PDF-dependent options are set directly from the loaded value, because
            ' chkPDF_CheckedChanged runs only when Checked actually changes during loading.
            chkOcr.Enabled = chkPDF.Checked
            chkStamp.Enabled = chkPDF.Checked
            cmbOCR.Enabled = chkPDF.Checked

            ' Refills width and height from the page size now selected, overwriting the values
            ' from collection entry 1 when the saved row chose another size.
            fnPagesize()

            fnCreateLinkedDocsCollection(txtCurrentLib, intCurrentID, intCurrentDocType, txtCurrentSubject)
            If objDocVersionsCollection.Count = 0 Then
                dgDocVersions.Visible = False
                chkAddToDoc.Visible = False
                txtVersionName.Text = txtCurrentSubject
            Else
                ' The grid is built and filled only to learn whether any TIFF version exists,
                ' because fnPopulateLinkedDocs adds rows for .tif files only. It is then emptied
                ' again and refilled when the user ticks chkAddToDoc.
                fnCreatedgDocVersions()
                fnPopulateLinkedDocs()
                ctrlImage8.Picture = Nothing
                dgDocVersions.Visible = False
                If dgDocVersions.Rows.Count = 0 Then
                    chkAddToDoc.Visible = False
                Else
                    chkAddToDoc.Visible = True
                End If
                dgDocVersions.Rows.Clear()

            End If
            ' Both branches end with the placeholder in the name box, replacing the subject set
            ' when there are no versions.
            txtVersionName.Text = arCaptions(126)
            ctrlImage8.Picture = Nothing

            ' Rebuilds the columns so the grid has them even when no versions exist.
            fnCreatedgDocVersions()

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' Any failure while loading leaves the form open with whatever state had been reached.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try

    End Sub
#End Region

#Region "   docversion grid "

    ''' <summary>
    ''' Rebuilds the version grid from the files on disk after a scan; a TIFF converted to PDF is
    ''' gone from it. The chosen version stays selected while it is listed.
    ''' </summary>
    Public Function fnDisplayLinkedDocs(ByVal AddToDoc As Boolean, ByVal PDF As Boolean) As Boolean

        fnCreateLinkedDocsCollection(txtCurrentLib, intCurrentID, intCurrentDocType, txtCurrentSubject)

        Dim objSelectedVerID As Object = Nothing
        ' Column 0 holds the VerID; it is saved before the rows are cleared so the same version
        ' can be reselected by integer comparison after the refill.
        If dgDocVersions.SelectedRows.Count > 0 Then objSelectedVerID = dgDocVersions.SelectedRows(0).Cells(0).Value
        dgDocVersions.Rows.Clear()
        fnPopulateLinkedDocs()
        dgDocVersions.ClearSelection()
        For Each row As DataGridViewRow In dgDocVersions.Rows
            If objSelectedVerID IsNot Nothing AndAlso CInt(row.Cells(0).Value) = CInt(objSelectedVerID) Then row.Selected = True
        Next
        If dgDocVersions.Rows.Count = 0 Then
            dgDocVersions.Visible = False
            chkAddToDoc.Visible = False
            chkAddToDoc.Checked = False
            txtVersionName.Text = txtCurrentSubject
        Else
            chkAddToDoc.Visible = True
            ' AddToDoc only controls whether the grid is shown; the checkbox stays visible
            ' whenever TIFF versions exist.
            If AddToDoc Then
                dgDocVersions.Visible = True
            Else
                dgDocVersions.Visible = False
            End If
        End If
        Return True
    End Function


    ''' <summary>
    ''' Rebuilds two columns: a narrow column 0 with a blank header that carries each row's VerID,
    ''' and column 1 with the subject under caption 88. Rows are sorted ascending on the VerID
    ''' column.
    ''' </summary>
    Public Function fnCreatedgDocVersions() As Boolean
        With dgDocVersions
            .Columns.Clear()

            Dim C0 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            .Columns.Insert(0, C0)
            .Columns(0).HeaderText = ""
            .Columns(0).SortMode = DataGridViewColumnSortMode.Automatic

            Dim C1 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            .Columns.Insert(1, C1)
            .Columns(1).HeaderText = arCaptions(88)

            .Columns(0).Width = 30


            .ResumeLayout()
            'colors
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersDefaultCellStyle.BackColor = Color.LightBlue

            .Sort(.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        End With
        Return True
    End Function

    ''' <summary>
    ''' Works in two passes over objDocVersionsCollection. The first adds one empty row per version
    ''' whose extension is exactly ".tif"; the second fills those rows from row 0 in the same order.
    ''' Row n therefore holds the nth TIFF version, and callers must clear the rows first. Versions
    ''' with other extensions, including ".TIF", are not listed.
    ''' </summary>
    Public Function fnPopulateLinkedDocs() As Boolean
        Try
            Dim DocVersion, SelectedDocVersion As DocVersion

            With dgDocVersions
                .SuspendLayout()

                Dim idx As Integer = 0
                For Each DocVersion In objDocVersionsCollection
                    If DocVersion.FileExtension = ".tif" Then
                        .Rows.Add()
                    End If
                Next
                idx = 0
                For Each SelectedDocVersion In objDocVersionsCollection
                    If SelectedDocVersion.FileExtension = ".tif" Then
                        ' The VerID is stored as an Integer so that fnScan and the selection
                        ' handler can pass it straight to objDocVersionsCollection.verID.
                        .Rows(idx).Cells(0).Value = CInt(SelectedDocVersion.VerID.ToString)
                        .Rows(idx).Cells(1).Value = SelectedDocVersion.Subject.ToString
                        idx += 1
                    End If
                Next
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

#End Region

#Region "    Select Scanner / Scan "

    ''' <summary>
    ''' Settings are saved on every close; bad text in the resolution, rotation or page fields is
    ''' reported and the form still closes.
    ''' </summary>
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Try
            fnSaveScanParameters()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        subSavePosition(Me)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the current source's product name and queries capability 4114; a successful query
    ''' enables duplex, otherwise duplex is disabled and unticked. It returns True even without
    ''' duplex and False only when reading the source throws, for example when no source is
    ''' available.
    ''' </summary>
    Public Function fnSetScanner() As Boolean
        Try
            Dim sN As Object = Nothing

            lblScanner.Text = ctrlTwain.CurrentSource.ProductName
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim bolCap As Boolean = ctrlTwain.GetCapability(4114, Nothing, sN)

            If bolCap = True Then
                chkDuplex.Enabled = True
            Else
                chkDuplex.Enabled = False
                chkDuplex.Checked = False
            End If

            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function

    Private Sub btScanner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btScanner.Click
        ' Lets the user choose a source, then refreshes the scanner label and the duplex checkbox
        ' for it.
        ctrlTwain.SelectScanner()
        fnSetScanner()
        Me.Focus()
    End Sub

    Private Sub btScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btScan.Click


        ' The combo shows descriptions, so the chosen text is mapped back to the pixel-type ID the
        ' source expects.
        Dim PixelType_ As Long = objPixelTypeCollection(cmbPixelType.Text).ID
        ' The ADF argument is fixed at True, and contrast and brightness at 50. Resolution text
        ' that is not numeric raises an error here before fnScan runs.
        fnScan(chkUI.Checked, cmbResolution.Text, CInt(PixelType_), True, CInt(txtMaxPages.Text), 50, 50)

        ' The grid and the name box are refreshed whether or not the scan succeeded.
        fnDisplayLinkedDocs(chkAddToDoc.Checked, chkPDF.Checked)
        txtVersionName.Text = txtMsg

        subButtons(intCurrentDocType, fnCheckIntegrity(intCurrentDocType))
        subPermissionPanel(intCurrentID, intCurrentDocType, "")


    End Sub

    ''' <summary>
    ''' Returns True only when at least one page was saved and the resulting file was registered as
    ''' a version. Any runtime error jumps to L1, shows the message and returns False.
    ''' </summary>
    Private Function fnScan(ByVal chkUI As Boolean, ByVal DPI As Integer, ByVal PixelType As Integer, ByVal bolADF As Boolean, ByVal intMaxPages As Integer, ByVal intContrast As Integer, ByVal intBrightness As Integer) As Boolean
        On Error GoTo L1
        lblNumberOfPages.Visible = False
        Dim handle As Long
        Dim i, TotalPages As Integer
        Dim FileName, strVer As String
        Dim Layout As ImTwain80.Layout

        ' A new scan gets a new file name from fnGetFullPath; adding to a document targets the
        ' selected version's existing file, and the pages are appended to it.
        If chkAddToDoc.Checked = False Then
            FileName = fnGetFullPath(txtCurrentLib, intCurrentID, intCurrentDocType)
        Else

            If dgDocVersions.SelectedRows.Count > 0 Then
                i = dgDocVersions.SelectedRows(0).Index
            Else
                fnMessageBox(fnGetMsg(69), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If

            ' The row's column 0 VerID is resolved through the collection to get the version's
            ' file path.
            Dim objDocVersion As DocVersion = objDocVersionsCollection.verID(CInt(dgDocVersions.Rows.Item(i).Cells(0).Value))
            FileName = objDocVersion.FullPath

        End If


        ctrlImage8.Refresh()
        lblNumberOfPages.Visible = False
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Duplex yields two images per sheet, so the page limit is doubled: 30 sheets allow 60
        ' images.
        If chkDuplex.Checked Then
            ctrlTwain.MaxPages = CInt(intMaxPages) * 2
        Else
            ctrlTwain.MaxPages = CInt(intMaxPages)
        End If

        Dim b As Boolean

        '================================= Scan attributes ===================================
        b = ctrlTwain.NegotiateCapability(4098, bolADF)
        b = ctrlTwain.NegotiateCapability(4103, bolADF)
        b = ctrlTwain.NegotiateCapability(257, PixelType)
        b = ctrlTwain.NegotiateCapability(4376, DPI)
        b = ctrlTwain.NegotiateCapability(4377, DPI)
        b = ctrlTwain.NegotiateCapability(4355, intContrast)
        b = ctrlTwain.NegotiateCapability(4353, intBrightness)

        b = ctrlTwain.NegotiateCapability(4115, chkDuplex.Checked)

        Layout = New ImTwain80.Layout()
        Layout.Frame.Left = 0
        Layout.Frame.Top = 0
        ' The width and height text is divided by 25.4 to give the frame size; for example, 210
        ' becomes about 8.27. Text that is not numeric raises an error and ends in the error
        ' handler.
        Layout.Frame.Right = CDbl(txtWidth.Text) / 25.4
        Layout.Frame.Bottom = CDbl(txtHight.Text) / 25.4
        ctrlTwain.NegotiateCapability(33026, Layout)

        '-------------------------------------------------------------------------------------



        ctrlImage8.AutoScale = 1

        ctrlTwain.TransferMode = 0

        ' Only the first ScanPage call uses the chkUI choice; later pages are requested with
        ' False. A zero handle means nothing came from the source, and the function returns False
        ' at once.
        handle = ctrlTwain.ScanPage(chkUI)
        If handle = 0 Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return False
        End If
        TotalPages = 0
        ' Append is always on, so every page, including the first, is added to the end of
        ' FileName.
        Dim bolAppend As Boolean = True

        ' Each page handle goes to the image control, is optionally inverted and is then saved.
        ' fnSaveScan returns 1 or 0, so TotalPages counts only the pages that were actually
        ' written. The loop ends when the source returns no more images, which MaxPages limits.
        Do Until handle = 0

            ctrlImage8.hDIB = handle
            If chkInvert.Checked Then ctrlImage8.Invert()
            i = fnSaveScan(FileName, 5, bolAppend)
            TotalPages = TotalPages + i
            handle = ctrlTwain.ScanPage(False)
        Loop


        ctrlTwain.CloseSource()

        lblNumberOfPages.Visible = True
        lblNumberOfPages.Text = arCaptions(127) & " = " & CStr(TotalPages)

        ' If no page was saved, nothing is converted or registered.
        If TotalPages = 0 Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return False
        End If

        If chkPDF.Checked Then
            ' When the registry flag is 0, fnImg2Pdf does the conversion with the stamp option.
            ' Otherwise the stamp is first drawn onto the TIFF and conversion runs with or without
            ' OCR. FileName takes the returned path, so the registered version is the PDF.
            If GetSetting("cyrania14", "titlebar", "GdPicture", 0) = 0 Then
                FileName = fnImg2Pdf(FileName, chkStamp.Checked)
            Else
                If chkStamp.Checked Then subAddStampToTif(FileName, PixelType)
                If chkOcr.Checked Then
                    Dim language = "eng"
                    ' Language names not listed here keep the default "eng".
                    Select Case cmbOCR.Text.ToLower
                        Case "english" : language = "eng"
                        Case "spanish" : language = "spa"
                        Case "french" : language = "fra"
                        Case "hebrew" : language = "heb"
                        Case "arabic" : language = "ara"
                        Case "polish" : language = "pol"
                        Case "german" : language = "deu"
                    End Select
                    FileName = fnGdTiff2PdfOcr(FileName, language)
                Else
                    FileName = fnGdTiff2Pdf(FileName)
                End If
            End If
        End If

        ' A name is generated when the box holds the placeholder, is blank or equals the current
        ' subject: it is the subject, "_" and the number fnGetVer reads from the file name. Any
        ' other text is used as typed, including a subject the selection handler placed there.
        If txtVersionName.Text = txtMsg Or _
            txtVersionName.Text = "" Or _
            txtVersionName.Text = txtCurrentSubject Then
            i = fnGetVer(Path.GetFileName(FileName))
            strVer = txtCurrentSubject & "_" & CStr(i)
        Else
            strVer = txtVersionName.Text
        End If

        ' Registers the file as a version, then rebuilds objDocVersionsCollection so that
        ' fnDisplayLinkedDocs sees the new entry.
        subAddToDocVersion(FileName, strVer, intCurrentDocType, "Scan", SCAN_NEW_DOC)
        fnCreateLinkedDocsCollection(txtCurrentLib, intCurrentID, intCurrentDocType, strVer)

        System.Windows.Forms.Cursor.Current = Cursors.Default
        Return True

L0:
        Exit Function
L1:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "CyraNia")
        Resume L0
    End Function

    ''' <summary>
    ''' The base name is the ID plus a suffix by document type: 1 → "RR", 2 → "R", 4 → "M", anything
    ''' else none. For ID 123 and type 2 that gives "123R". With no versions the result is
    ''' "&lt;library path&gt;\123R.tif". Otherwise the highest number fnGetVer finds among files
    ''' named "123RT*" is raised by one: a highest value of 3 gives "123RT4.tif", and no matching
    ''' file gives "123RT1.tif".
    ''' </summary>
    Private Function fnGetFullPath(ByVal CurrentLib As String, ByVal CurrentID As Integer, ByVal CurrentDocType As Integer) As String
        Dim str As String = CurrentID
        Dim Ver As Integer
        Dim NewVer As Integer
        Dim objDocLib As DocLib = objDocLibCollection(CurrentLib)

        Dim FullPath As String = objDocLib.FullPath
        Dim strVer As String

        Select Case CurrentDocType
            Case 1 : str = str & "RR"
            Case 2 : str = str & "R"
            Case 4 : str = str & "M"
        End Select


        If objDocVersionsCollection.Count = 0 Then
            Return FullPath & "\" & str & ".tif"
        End If

        ' Dir keeps its enumeration state between calls, so nothing else may call Dir while this
        ' loop runs.
        strVer = Dir(FullPath & "\" & str & "T" & "*.*")
        Ver = 0
        Do While strVer <> ""
            NewVer = fnGetVer(strVer)
            strVer = Dir()
            If NewVer > Ver Then Ver = NewVer
        Loop

        Return FullPath & "\" & str & "T" & CStr(Ver + 1) & ".tif"

    End Function

    ''' <summary>
    ''' Saves the image now held by the control to strFilename, appending when bolAppend is set,
    ''' after rotating it by the cmbRotation degrees times 100 with a black fill. It returns 1 for a
    ''' saved page. Any error, including rotation text that is not numeric, shows a message and
    ''' returns 0, so fnScan keeps scanning without counting the page.
    ''' </summary>
    Public Function fnSaveScan(ByVal strFilename As String, _
        ByVal intCompression As Long, _
        ByVal bolAppend As Boolean) As Integer

        On Error GoTo L1

        ctrlImage8.Compression = intCompression
        ctrlImage8.AppendImage = bolAppend
        ctrlImage8.Overwrite = 1
        ctrlImage8.Rotate(CInt(cmbRotation.Text) * 100, RGB(0, 0, 0))
        ctrlImage8.SaveAs(strFilename)
        ctrlImage8.Refresh()

        fnSaveScan = 1

L0:
        Exit Function
L1:
        Dim strErr As String = Err.Description & vbNewLine & "The file " & strFilename & " is open or permission denied"
        strErr = Err.Description & vbNewLine & fnGetMsg(70) & " " & strFilename & " " & fnGetMsg(71)
        fnMessageBox(strErr, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        fnSaveScan = 0
        Resume L0
    End Function
   
    Public Function fnSaveScanParameters()

        ' Stores the current choices as this user's row in tbScanOptionsCyrania, and, for page
        ' size 15, its width and height in tbScanSize.
        Dim objSqlConnection As New SqlConnection(connStr)

        ' The connection is opened outside Try, so a failed Open reaches btClose_Click directly;
        ' once it is open, Finally always closes it.
        objSqlConnection.Open()
        Try

            ' Resolution text that is not numeric throws here, before any SQL runs, so nothing is
            ' saved.
            Dim DPI As Integer = CInt(cmbResolution.Text)
            Dim PixelType As PixelType = objPixelTypeCollection(cmbPixelType.Text)
            Dim intPixelType As Integer = PixelType.ID
            Dim PageSize As PageSize = objPageSizeCollection.PageSize(cmbPageSize.Text)
            Dim Pagesize_ As Integer = PageSize.ID
            Dim strSql As String
            Dim strSqlCount, strSqlInsertValues, strSqlUpdateValues As String

            strSqlCount = "SELECT COUNT(*) FROM  (" & _
                            "SELECT UserID FROM tbScanOptionsCyrania WHERE UserID=@UserID" & _
                            ") AS TB1"

            strSqlInsertValues = "INSERT INTO tbScanOptionsCyrania(UserID) VALUES (@UserID)"

            ' Checkbox values are written with CInt, so a ticked box is stored as -1 and an
            ' unticked one as 0; the load reads them back with CBool, which treats any nonzero
            ' value as True.
            strSqlUpdateValues = "UPDATE [tbScanOptionsCyrania] SET " & _
                            "DPI=" & "" & CStr(DPI) & "" & _
                            ",Pixel=" & "" & CStr(intPixelType) & "" & _
                            ", PageSize=" & "" & CStr(Pagesize_) & "" & _
                            ",Rotation=@Rotation" & _
                            ", MaxPages=@MaxPages" & _
                            ", Duplex=" & CInt(chkDuplex.Checked) & "" & _
                            ", Pdf=" & CInt(chkPDF.Checked) & "" & _
                            ", Stamp=" & CInt(chkStamp.Checked) & "" & _
                            ", WhitePage=" & CInt(chkWhitPage.Checked) & "" & _
                            ", WhitePageTreshold=@WhitePageTreshold" & _
                            ", UI=" & CInt(chkUI.Checked) & "" & _
                            ", ADF=" & CInt(chkADF.Checked) & "" & _
                            ", Invert=" & CInt(chkInvert.Checked) & "" & _
                            " WHERE UserID=@UserID"

            Dim objSqlCommand As New SqlCommand(strSqlCount, objSqlConnection)
            objSqlCommand.Parameters.AddWithValue("@UserID", If(EmployeeID, ""))

            ' With an existing row only the UPDATE runs. Otherwise the INSERT and UPDATE go in one
            ' batch, so the new row receives every value at once.
            If objSqlCommand.ExecuteScalar > 0 Then
                strSql = strSqlUpdateValues
            Else
                strSql = strSqlInsertValues & ";" & strSqlUpdateValues
            End If


            objSqlCommand = New SqlCommand(strSql, objSqlConnection)
            objSqlCommand.Parameters.AddWithValue("@Rotation", cmbRotation.Text)
            objSqlCommand.Parameters.AddWithValue("@MaxPages", txtMaxPages.Text)
            objSqlCommand.Parameters.AddWithValue("@WhitePageTreshold", txtWhiteTreshold.Text)
            objSqlCommand.Parameters.AddWithValue("@UserID", If(EmployeeID, ""))
            objSqlCommand.ExecuteNonQuery()

            'For output measure
            PageSize = objPageSizeCollection.PageSize(cmbPageSize.Text)
            ' Only page size 15 has editable dimensions. Its new width and height are stored and
            ' the collection is rebuilt so later calls to fnPagesize read them.
            If PageSize.ID = 15 Then

                strSql = "UPDATE [tbScanSize] SET " & _
                                            "ScanRight=@ScanRight" & _
                                            ",ScanBottom=@ScanBottom" & _
                                            " WHERE ID=15"
                objSqlCommand = New SqlCommand(strSql, objSqlConnection)
                objSqlCommand.Parameters.AddWithValue("@ScanRight", CStr(txtWidth.Text))
                objSqlCommand.Parameters.AddWithValue("@ScanBottom", CStr(txtHight.Text))
                objSqlCommand.ExecuteNonQuery()
                fnCreatePageSizeCollection()

            End If

        Finally
            objSqlConnection.Close()
        End Try

        Return True

    End Function

#End Region

#Region "   Scan Parameters "

    Private Sub cmbResolution_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbResolution.DropDown
        ' Items are added on the first drop-down only: nine resolutions from 100 to 500 in steps
        ' of 50.
        If cmbResolution.Items.Count = 0 Then
            Dim i As Integer
            For i = 100 To 500 Step 50
                cmbResolution.Items.Add(i)
            Next
        End If
    End Sub

    Private Sub cmbPixelType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPixelType.DropDown
        Dim PixelType As PixelType
        If cmbPixelType.Items.Count = 0 Then
            For Each PixelType In objPixelTypeCollection
                cmbPixelType.Items.Add(PixelType.Description)
            Next
        End If
    End Sub

    Private Sub cmbRotation_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRotation.DropDown
        If cmbRotation.Items.Count = 0 Then
            Dim i As Integer

            ' Offers 0, 90, 180 and 270; fnSaveScan multiplies the chosen value by 100 when
            ' rotating.
            For i = 0 To 270 Step 90
                cmbRotation.Items.Add(i)
            Next
        End If
    End Sub

    Private Sub cmbPageSize_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPageSize.DropDown
        Dim PageSize As PageSize
        If cmbPageSize.Items.Count = 0 Then
            For Each PageSize In objPageSizeCollection
                cmbPageSize.Items.Add(PageSize.a)
            Next
        End If
    End Sub

    Private Sub cmbPageSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPageSize.SelectedIndexChanged
        fnPagesize()
    End Sub

    ''' <summary>
    ''' Copies the selected page size's stored height and width into the text boxes. Only the size
    ''' with ID 15 lets the user edit them.
    ''' </summary>
    Public Function fnPagesize() As Boolean

        txtHight.Text = CStr(objPageSizeCollection.PageSize(cmbPageSize.Text).ScanBottom)
        txtWidth.Text = CStr(objPageSizeCollection.PageSize(cmbPageSize.Text).ScanRight)
        If objPageSizeCollection.PageSize(cmbPageSize.Text).ID = 15 Then
            txtWidth.Enabled = True
            txtHight.Enabled = True
        Else
            txtWidth.Enabled = False
            txtHight.Enabled = False
        End If
        Return True
    End Function

#End Region


    Private Sub dgDocVersions_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDocVersions.DoubleClick
        subOpenFile(strFullPath, intCurrentDocType)
    End Sub

    ''' <summary>
    ''' Resolves the selected row's VerID to its version and records the path for double-click. For
    ''' a TIFF it previews the file and copies the version's subject into the name box.
    ''' </summary>
    Private Sub dgDocVersions_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDocVersions.SelectionChanged
        Try
            Dim rowIndex As Integer

            lblNumberOfPages.Visible = False

            If dgDocVersions.SelectedRows.Count > 0 Then
                ctrlImage8.AutoScale = 1
                rowIndex = dgDocVersions.SelectedRows(0).Index
                strFullPath = objDocVersionsCollection.verID(CInt(dgDocVersions.Rows.Item(rowIndex).Cells(0).Value)).FullPath

                If objDocVersionsCollection.verID(CInt(dgDocVersions.Rows.Item(rowIndex).Cells(0).Value)).FileExtension = ".tif" Then
                    ctrlImage8.Picture = strFullPath

                    ctrlImage8.RePaint()
                    ctrlImage8.MousePointer = 0
                    ctrlImage8.Visible = True
                    txtVersionName.Text = objDocVersionsCollection.verID(CInt(dgDocVersions.Rows.Item(rowIndex).Cells(0).Value)).Subject
                Else
                    ctrlImage8.RePaint()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub ctrlImage8_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctrlImage8.DblClick
        ' Opens whatever file the preview currently shows.
        subOpenFile(ctrlImage8.Picture, intCurrentDocType)
    End Sub

    ''' <summary>
    ''' Ticking refills the grid with no row selected, so the user must pick a version before
    ''' scanning; otherwise fnScan warns and stops. The name box is hidden, but the selection
    ''' handler still fills it and fnScan reads it. Unticking clears the preview.
    ''' </summary>
    Private Sub chkAddToDoc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddToDoc.CheckedChanged
        dgDocVersions.Rows.Clear()
        If chkAddToDoc.Checked Then

            fnPopulateLinkedDocs()
            dgDocVersions.ClearSelection()
            dgDocVersions.Visible = True
            txtVersionName.Visible = False
        Else
            dgDocVersions.Visible = False
            txtVersionName.Visible = True
            ctrlImage8.Picture = Nothing
        End If
    End Sub

    ''' <summary>
    ''' With chkWhitPage unticked the result is False without examining the image; otherwise
    ''' sglCriteria is compared with a running percentage of pixel values that are not 255.
    ''' </summary>
    Public Function fnWhitePage(ByVal sglCriteria As Single) As Boolean
        Dim intArray() As Byte
        Dim i As Long

        On Error Resume Next
        If chkWhitPage.Checked = True Then
            fnWhitePage = True
            Dim k As Long
            Dim j As Long
            Dim lngColumn As Long

            Dim SkipEdges As Long = 10
            Dim lngRow As Long = ctrlImage8.ImageHeight - SkipEdges
            k = UBound(intArray) - SkipEdges
            Dim TotalPixels As Long = lngRow * k
            Dim BlackPixels As Long = 0
            For j = SkipEdges To lngRow
                For lngColumn = SkipEdges To k
                    i = intArray(lngColumn)
                    If i <> 255 Then BlackPixels = BlackPixels + 1
                Next
                If BlackPixels / TotalPixels * 100 > sglCriteria Then
                    fnWhitePage = False
                    Exit Function
                End If
            Next
        Else
            fnWhitePage = False
            Exit Function
        End If


    End Function

    Private Sub txtVersionName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVersionName.Enter
        ' Clearing on entry means leaving the box without typing triggers the generated name
        ' below.
        txtVersionName.Text = ""
    End Sub

    Private Sub txtVersionName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVersionName.Leave
        ' The number comes from the file name fnGetFullPath would produce for the next scan. A
        ' blank box becomes the subject, "_" and that number, and single quotes in the result are
        ' doubled.
        Dim strDocPath As String = Path.GetFileName(fnGetFullPath(txtCurrentLib, intCurrentID, intCurrentDocType))
        If txtVersionName.Text = "" Then
            Dim txtVersionName1 As String = Replace(txtCurrentSubject & "_" & CStr(fnGetVer(strDocPath)), "'", "''")
            txtVersionName.Text = txtVersionName1
        End If
        txtVersionName.Text = Replace(txtVersionName.Text, "'", "''")
    End Sub


    Private Sub chkPDF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPDF.CheckedChanged
        chkOcr.Enabled = chkPDF.Checked
        chkStamp.Enabled = chkPDF.Checked
        cmbOCR.Enabled = chkPDF.Checked
    End Sub

    Private Sub chkOcr_CheckedChanged(sender As Object, e As EventArgs) Handles chkOcr.CheckedChanged
        ' The same registry flag chooses the conversion path in fnScan; when it is 0 an OCR tick
        ' is undone with a message.
        If GetSetting("cyrania14", "titlebar", "GdPicture", 0) = 0 Then
            chkOcr.Checked = False
            fnMessageBox("Not licensed on this computer", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub imgHelp_Click(sender As System.Object, e As System.EventArgs) Handles imgHelp.Click
        ' Records this form's name in HelpForm before showing the help form it owns.
        Dim frHelp = New frHelp : frHelp.Owner = Me : HelpForm = Me.Name : frHelp.Show()
    End Sub

    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btSign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
