' Drives Word, Excel and PowerPoint through COM to create library documents from templates, open
' or create templates, and turn files into PDF. The load functions attach to a running instance of
' each application or start one, and store it in the module-level objects oWord, oExcel,
' oPowerpoint and oOutlook. Word and Excel document creation reads field values from an open form
' into the shared bm table and saves the new file under the path fnGetNewFullPath gives. It then
' writes each value into the matching Word bookmark or Excel cell and records the file through
' subAddToDocVersion and fnCreateLinkedDocsCollection. subLoadBookMark must run before the table
' is filled, since it sets the names and clears values left from the previous document. PDF output
' either saves through Word or prints to a PostScript file that a separate converter object turns
' into PDF.
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop

Partial Module modOffice

    ''' <summary>
    ''' Shared value table: row i holds a placeholder name in column 1 and the text to put there in
    ''' column 2. Only rows 1 to 32 are used; row 0, column 0 and rows above 32 stay empty. The
    ''' create functions fill column 2 by fixed row number (row 6 is the subject) and read row 6
    ''' back when recording the version.
    ''' </summary>
    Private bm(50, 2) As String
    ''' <summary>
    ''' Upper bound of every loop over bm; rows above it are never named, cleared or written.
    ''' </summary>
    Private intActiveBookmarks As Integer = 32
    ''' <summary>
    ''' Single space appended to the writer, classification and reference values.
    ''' </summary>
    Private S As String = " "

    ''' <summary>
    ''' Sets the 32 placeholder names and empties their values. The Word and Excel create functions
    ''' call it first, so a value set for one document does not carry over into the next document
    ''' that leaves that row unset. For example, the addressee rows of an outgoing letter would
    ''' otherwise carry into a later internal document.
    ''' </summary>
    Sub subLoadBookMark()

        bm(1, 1) = "bmClassification" 'ok
        bm(2, 1) = "bmDate" 'ok
        bm(3, 1) = "bmRef" 'ok
        bm(4, 1) = "bmFullAddress" 'ok
        bm(5, 1) = "bmAddress" 'ok
        bm(6, 1) = "bmSubject" 'ok
        bm(7, 1) = "bmFullPath" 'ok
        bm(8, 1) = "bmWriter" 'ok
        bm(9, 1) = "bmTitle" 'ok
        bm(10, 1) = "bmPosition" 'ok
        bm(11, 1) = "bmFname" 'ok
        bm(12, 1) = "bmLname" 'ok
        bm(13, 1) = "bmHeader" 'ok
        bm(14, 1) = "bmLogo" 'ok
        bm(15, 1) = "bmKeyWords" 'ok
        bm(16, 1) = "bmCabinet" 'ok
        bm(17, 1) = "bmFolder" 'ok
        bm(18, 1) = "bmFileName" 'ok
        bm(19, 1) = "bmID"
        bm(20, 1) = "bmDocRev" 'ok
        bm(21, 1) = "bmText1" 'ok
        bm(22, 1) = "bmText2" 'ok
        bm(23, 1) = "bmText3" 'ok
        bm(24, 1) = "bmText4" 'ok
        bm(25, 1) = "bmText5" 'ok
        bm(26, 1) = "bmText6" 'ok
        bm(27, 1) = "bmText7" 'ok
        bm(28, 1) = "bmText8" 'ok
        bm(29, 1) = "bmText9" 'ok
        bm(30, 1) = "bmText10" 'ok
        bm(31, 1) = "bmNote" 'ok
        bm(32, 1) = "bmBody" 'ok

        For i As Integer = 1 To intActiveBookmarks
            bm(i, 2) = String.Empty
        Next

    End Sub
    ''' <summary>
    ''' Replaces the first cell whose whole content equals strBookmark with txt, ignoring case,
    ''' searching row by row after the active cell. When no cell matches, Find returns Nothing and
    ''' Activate raises an error, which On Error Resume Next turns into a nonzero Err.Number, so the
    ''' write is skipped.
    ''' </summary>
    Function fnExcelBookmark(ByVal strBookmark As String, ByVal txt As String) As Boolean


        On Error Resume Next

        oExcel.Cells.Find(strBookmark, oExcel.ActiveCell, , Excel.XlLookAt.xlWhole, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext, False, , False).Activate()

        If Err.Number = 0 Then
            oExcel.ActiveCell.FormulaR1C1 = txt
            ' Reselecting A1 makes the next call's search start after A1 again rather than after
            ' the cell just written.
            oExcel.Range("A1").Select()
            Exit Function
        End If

        Exit Function
    End Function
    ''' <summary>
    ''' Writes txt into the active document's bookmark of that name; a name the template lacks is
    ''' skipped.
    ''' </summary>
    Function fnWordBookmark(ByVal strBookmark As String, ByVal txt As String) As Boolean
        ' A failed write is skipped and the next line still returns True, so True only reports
        ' that the name existed.
        On Error Resume Next
        With oWord.ActiveDocument.Bookmarks
            If .Exists(strBookmark) Then
                .Item(strBookmark).Range.Text = txt
                Return True
            End If
        End With
        Return False
    End Function
    ''' <summary>
    ''' Turns placeholder text into bookmarks. It looks for each of the 32 names in each story of
    ''' the active document, such as the main text or headers, and adds a bookmark of that name over
    ''' the first match in that story.
    ''' </summary>
    Sub subCreateBookMarks()
        subLoadBookMark()

        Dim i As Integer
        For Each mystoryrange As Microsoft.Office.Interop.Word.Range In oWord.ActiveDocument.StoryRanges
            For i = 1 To intActiveBookmarks
                ' Find.Execute shrinks the range to the text it found, so the story is fetched
                ' again by its type before each search; otherwise the next name would be searched
                ' only inside the previous match.
                mystoryrange = oWord.ActiveDocument.StoryRanges(mystoryrange.StoryType)
                If mystoryrange.Find.Execute(FindText:=bm(i, 1)) Then
                    ' The bookmark is placed on the selection's range, which is why the found text
                    ' is selected first.
                    mystoryrange.Select()
                    With oWord.ActiveDocument.Bookmarks
                        .Add(Name:=bm(i, 1), Range:=oWord.Selection.Range)
                        .DefaultSorting = WdBookmarkSortBy.wdSortByName
                    End With
                End If
            Next
        Next mystoryrange

    End Sub


    ''' <summary>
    ''' GetObject with no path returns the running Word instance; when none runs it raises an error
    ''' and a new instance is started instead. Either way oWord is set for the other functions, and
    ''' it may be a session the user already had open.
    ''' </summary>
    Function fnLoadWord() As Boolean

        On Error Resume Next
        oWord = GetObject(, "Word.Application")

        If Err.Number <> 0 Then
            oWord = CreateObject("Word.Application", "")
            Exit Function
        End If


    End Function
    ''' <summary>
    ''' Same attach-or-start pattern as fnLoadWord, storing Excel in oExcel.
    ''' </summary>
    Function fnLoadExcel() As Boolean
        On Error Resume Next
        oExcel = GetObject(, "Excel.Application")

        If Err.Number <> 0 Then
            oExcel = CreateObject("Excel.Application", "")
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Same attach-or-start pattern, storing PowerPoint in oPowerpoint.
    ''' </summary>
    Function fnLoadPowerpoint() As Boolean
        On Error Resume Next
        oPowerpoint = GetObject(, "Powerpoint.Application")

        If Err.Number <> 0 Then
            oPowerpoint = CreateObject("Powerpoint.Application", "")
        End If
    End Function

    ''' <summary>
    ''' Same attach-or-start pattern, storing Outlook in oOutlook.
    ''' </summary>
    Function fnLoadOutlook() As Boolean
        On Error Resume Next
        oOutlook = GetObject(, "Outlook.Application")

        If Err.Number <> 0 Then
            oOutlook = CreateObject("Outlook.Application", "")
        End If
    End Function

    ''' <summary>
    ''' Creates a new Word document for record ID, either blank (TemplateID 1) or from the template
    ''' file named by TemplateID. It fills the document's bookmarks from the form that matches
    ''' CardType, shows Word and records the file. Card type 4 reads frInternalDoc and card type 2
    ''' reads frOutletter; for other types no form value is read. Returns False when the user
    ''' cancels the subject prompt or any step throws.
    ''' </summary>
    Public Function fnCrateWordDoc(ByVal ID As Int32, ByVal CardType As Integer, ByVal TemplateID As Integer, ByVal LibCode As String) As Boolean

        Try
            Dim objLib As DocLib = objDocLibCollection(LibCode)
            Dim strLibPath As String = objLib.FullPath

            Dim myOriginalFullPath As String

            ' Screen updates stay off while the document is built and are turned back on after the
            ' bookmarks are written.
            oWord.ScreenUpdating = False

            Dim strSubject As String
            Dim SubjectPrompt As String
            Dim StrOrigSubject As String
            Dim myTemplate As Template
            subLoadBookMark()

            Select Case CardType
                Case 4
                    With frInternalDoc
                        myOriginalFullPath = fnGetNewFullPath(LibCode, ID, CardType)

                        strSubject = .txtSubject.Text
                        ' A file in the library folder named with the ID, then M, then any
                        ' extension means a document already exists for this record. In that case
                        ' the user is asked for a subject through message 5, with the form's
                        ' subject as the default.
                        StrOrigSubject = strSubject
                        'Check if document exist

                        If Dir(strLibPath & "\" & ID & "M.*", FileAttribute.Normal) <> "" Then
                            SubjectPrompt = fnGetMsg(5)
                            StrOrigSubject = InputBox(SubjectPrompt, "CyraNia", strSubject)

                            ' An empty answer, from Cancel or a cleared box, returns False before
                            ' any file is made.
                            If StrOrigSubject = "" Then
                                fnCrateWordDoc = False
                                Exit Function
                            End If
                        End If

                        Cursor.Current = Cursors.WaitCursor


                        bm(8, 2) = .cmbWriter.Text & S
                        bm(1, 2) = .cmbClassification.Text & S

                        myTemplate = objTemplateCollection(TemplateID)


                        If myTemplate.strDateFormat = "Short" Then
                            ' Format "d" is the current culture's short date pattern and "D" the
                            ' long one; templates whose strDateFormat is "Short" get the first,
                            ' all others the second.
                            bm(2, 2) = Format(.txtDate.Value, "d")
                        Else
                            bm(2, 2) = Format(.txtDate.Value, "D")
                        End If
                        bm(3, 2) = .txtRef.Text & S
                        bm(6, 2) = StrOrigSubject
                        ' The writer's account is looked up by the name in the writer box, once
                        ' each for title, role, first name and last name.
                        bm(9, 2) = objUserAccounts.UserFullName(.cmbWriter.Text).Title
                        bm(10, 2) = objUserAccounts.UserFullName(.cmbWriter.Text).Role
                        bm(11, 2) = objUserAccounts.UserFullName(.cmbWriter.Text).FName
                        bm(12, 2) = objUserAccounts.UserFullName(.cmbWriter.Text).LName
                        ' The cabinet ID comes from the folder entry looked up by the folder box
                        ' text.
                        bm(16, 2) = objFolderCollection.FullPath(.txtFolder.Text).CabinetID
                        bm(17, 2) = .txtFolder.Text
                        bm(19, 2) = .txtID.Text
                        ' fnGetTrailingNumber reads the digits at the end of the new path. A path ending in 3
                        ' gives 3; one ending in a letter gives 0.
                        bm(20, 2) = fnGetTrailingNumber(myOriginalFullPath)
                        bm(31, 2) = .txtNote.Text
                        bm(32, 2) = String.Empty  'Card Body

                    End With


                ' Same fill as card type 4 but from frOutletter, checking for an existing file
                ' named with the ID followed by R, and also setting the two address rows.
                Case 2
                    With frOutletter

                        myOriginalFullPath = fnGetNewFullPath(LibCode, ID, CardType)
                        strSubject = .txtSubject.Text
                        StrOrigSubject = strSubject
                        'Check if document exist

                        If Dir(strLibPath & "\" & ID & "R.*", FileAttribute.Normal) <> "" Then
                            SubjectPrompt = fnGetMsg(5)
                            StrOrigSubject = InputBox(SubjectPrompt, "CyraNia", strSubject)

                            If StrOrigSubject = "" Then
                                fnCrateWordDoc = False
                                Exit Function
                            End If
                        End If
                        Cursor.Current = Cursors.WaitCursor

                        bm(8, 2) = .cmbWriter.Text & S
                        bm(1, 2) = .cmbClassification.Text & S

                        myTemplate = objTemplateCollection(TemplateID)

                        If myTemplate.strDateFormat = "Short" Then
                            bm(2, 2) = Format(.txtDate.Value, "d")
                        Else
                            bm(2, 2) = Format(.txtDate.Value, "D")
                        End If
                        bm(3, 2) = .txtRef.Text & S
                        bm(6, 2) = StrOrigSubject
                        bm(9, 2) = objUserAccounts.UserFullName(.cmbWriter.Text).Title
                        bm(10, 2) = objUserAccounts.UserFullName(.cmbWriter.Text).Role
                        bm(11, 2) = objUserAccounts.UserFullName(.cmbWriter.Text).FName
                        bm(12, 2) = objUserAccounts.UserFullName(.cmbWriter.Text).LName
                        ' Row 4 holds addressee and address on two lines; row 5 holds the
                        ' addressee alone.
                        bm(4, 2) = .txtAddressee.Text & vbCrLf & .txtAddress.Text
                        bm(5, 2) = .txtAddressee.Text
                        bm(16, 2) = objFolderCollection.FullPath(.txtFolder.Text).CabinetID
                        bm(17, 2) = .txtFolder.Text
                        bm(19, 2) = .txtID.Text
                        bm(20, 2) = fnGetTrailingNumber(myOriginalFullPath)
                        bm(31, 2) = .txtNote.Text
                        bm(32, 2) = String.Empty

                    End With


            End Select

            ' A blank document has no bookmarks, so only the template branch below runs the
            ' bookmark-writing loop.
            If TemplateID = 1 Then

                oWord.Documents.Add()
                oWord.ActiveDocument.SaveAs(myOriginalFullPath)

                ' Dir with a trailing * finds the file as saved, including any extension Word
                ' added. For example, a path ending in 105M2 saved as 105M2.docx gives 105M2.docx,
                ' and the full path is rebuilt from the library folder and that name.
                Dim strOrigDirName As String = Dir(myOriginalFullPath & "*", FileAttribute.Normal)

                myOriginalFullPath = strLibPath & "\" & strOrigDirName
                bm(7, 2) = myOriginalFullPath


                bm(14, 2) = "CyraNia"
                bm(15, 2) = fnParseKeywords(ID, CardType)
            Else

                ' Templates are always read from the templates folder of library lib1, whatever
                ' LibCode is. The file is picked by name, so TemplateID 7 matches the first 7.*
                ' that Dir returns.
                objLib = objDocLibCollection("lib1")
                Dim templates As String = objLib.FullPath & "\templates"
                Dim strOrigDirName As String = Dir(templates & "\" & TemplateID & ".*", FileAttribute.Normal)

                ' Documents.Add with a template path creates a new unsaved document based on it
                ' and leaves the template file as it is.
                oWord.Documents.Add(System.IO.Path.Combine(templates, strOrigDirName))

                ' A protected template is unprotected before the bookmark texts are written into
                ' it.
                If oWord.ActiveDocument.ProtectionType <> WdProtectionType.wdNoProtection Then
                    oWord.ActiveDocument.Unprotect()
                End If

                oWord.ActiveDocument.SaveAs(myOriginalFullPath)

                strOrigDirName = Dir(myOriginalFullPath & "*", FileAttribute.Normal)
                myOriginalFullPath = strLibPath & "\" & strOrigDirName

                bm(7, 2) = myOriginalFullPath

                bm(18, 2) = strOrigDirName
                bm(14, 2) = "CyraNia"
                bm(15, 2) = fnParseKeywords(ID, CardType)

                ' Rows 21 to 30 come from the TXT_1 to TXT_10 fields of the record, read from the
                ' table that matches the card type.
                bm(21, 2) = fnGetMoreText(ID, CardType, "TXT_1")
                bm(22, 2) = fnGetMoreText(ID, CardType, "TXT_2")
                bm(23, 2) = fnGetMoreText(ID, CardType, "TXT_3")
                bm(24, 2) = fnGetMoreText(ID, CardType, "TXT_4")
                bm(25, 2) = fnGetMoreText(ID, CardType, "TXT_5")
                bm(26, 2) = fnGetMoreText(ID, CardType, "TXT_6")
                bm(27, 2) = fnGetMoreText(ID, CardType, "TXT_7")
                bm(28, 2) = fnGetMoreText(ID, CardType, "TXT_8")
                bm(29, 2) = fnGetMoreText(ID, CardType, "TXT_9")
                bm(30, 2) = fnGetMoreText(ID, CardType, "TXT_10")

                ' fnWordBookmark skips names the template lacks, so a template may hold any subset
                ' of the 32 bookmarks.
                For i As Integer = 1 To intActiveBookmarks
                    fnWordBookmark(bm(i, 1), bm(i, 2))
                Next
            End If

            oWord.ScreenUpdating = True
            oWord.ActiveWindow.SplitVertical = 100
            oWord.ActiveWindow.ActivePane.VerticalPercentScrolled = 0
            oWord.ActiveWindow.ActivePane.View.Zoom.PageFit = WdPageFit.wdPageFitNone
            oWord.ActiveWindow.ActivePane.View.Type = WdViewType.wdPrintView
            Cursor.Current = Cursors.Default

            oWord.WindowState = WdWindowState.wdWindowStateMinimize
            oWord.Visible = True
            oWord.WindowState = WdWindowState.wdWindowStateMaximize

            ' bm(6, 2) holds the subject confirmed at the prompt, or the form's subject when no
            ' existing file was found.
            subAddToDocVersion(myOriginalFullPath, bm(6, 2), CardType, "New version", CREATE_NEW_DOC)

            fnCreateLinkedDocsCollection(LibCode, ID, CardType, bm(6, 2))
            Return True
        Catch ex As Exception
            Call MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Quit closes the whole Word instance in oWord, including documents of a session
            ' fnLoadWord attached to.
            oWord.Quit()
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Reads one field of record ID from the table for the card type: 2 uses [out letters] and 4
    ''' uses [out letters nail]; for other types tblName stays Nothing. The criteria string is ID=
    ''' followed by the number, e.g. ID=105.
    ''' </summary>
    Private Function fnGetMoreText(ByVal ID As Integer, ByVal DocType As Integer, ByVal strFieldname As String) As String

        Dim tblName As String

        Select Case DocType
            Case 2 : tblName = "[out letters]"
            Case 4 : tblName = "[out letters nail]"
        End Select


        Return fnLookup(strFieldname, tblName, "ID=" & ID)
    End Function

    ''' <summary>
    ''' Counts digits back from the end of strPath, stopping at the first non-digit or at the start,
    ''' and converts that tail with Val. For x\105M12, n reaches 2, Substring gives 12 and the
    ''' result is 12; the digits before the M are not reached. The Double is turned into text when
    ''' stored in bm.
    ''' </summary>
    Private Function fnGetTrailingNumber(ByVal strPath As String) As Double
        Dim n As Integer = 0
        ' AndAlso stops before indexing once n equals the length, so an all-digit path is read
        ' whole; 42 gives 42.
        Do While n < strPath.Length AndAlso strPath(strPath.Length - 1 - n) >= "0"c AndAlso strPath(strPath.Length - 1 - n) <= "9"c
            n += 1
        Loop
        Return Val(strPath.Substring(strPath.Length - n))
    End Function


    ''' <summary>
    ''' Creates a new workbook for record ID from a blank workbook or a template, replaces
    ''' placeholder cells with values from frInternalDoc, shows Excel and records the file. The form
    ''' and the M-suffix existence check are used whatever CardType is; CardType only passes through
    ''' to the path, text, keyword and version calls.
    ''' </summary>
    Public Function fnCrateExcelDoc(ByVal ID As Int32, ByVal CardType As Integer, ByVal TemplateID As Int32, ByVal LibCode As String) As Boolean

        Try

            Dim strSubject As String
            Dim SubjectPrompt As String
            Dim StrOrigSubject As String

            Cursor.Current = Cursors.WaitCursor

            Dim objLib As DocLib = objDocLibCollection(LibCode)
            Dim strLibPath As String = objLib.FullPath

            subLoadBookMark()

            With frInternalDoc
                Dim myOriginalFullPath As String = fnGetNewFullPath(LibCode, ID, CardType)

                strSubject = .txtSubject.Text
                StrOrigSubject = strSubject
                'Check if document exist

                If Dir(strLibPath & "\" & ID & "M.*", FileAttribute.Normal) <> "" Then
                    SubjectPrompt = fnGetMsg(5)
                    StrOrigSubject = InputBox(SubjectPrompt, "CyraNia", strSubject)

                    If StrOrigSubject = "" Then
                        fnCrateExcelDoc = False
                        Exit Function
                    End If
                End If

                If TemplateID = 1 Then
                    oExcel.Workbooks.Add()
                    ' The workbook is saved before the placeholder cells are written.
                    oExcel.ActiveWorkbook.SaveAs(myOriginalFullPath)

                Else
                    objLib = objDocLibCollection("lib1")
                    Dim templates As String = objLib.FullPath & "\templates"
                    Dim strOrigDirName As String = Dir(templates & "\" & TemplateID & ".*", FileAttribute.Normal)
                    oExcel.Workbooks.Open(templates & "\" & strOrigDirName)
                    oExcel.ActiveWorkbook.SaveAs(myOriginalFullPath)
                End If

                bm(8, 2) = .cmbWriter.Text & S
                bm(1, 2) = .cmbClassification.Text & S

                Dim myTemplate As Template = objTemplateCollection(TemplateID)

                If myTemplate.strDateFormat = "Short" Then
                    bm(2, 2) = Format(.txtDate.Value, "d")
                Else
                    bm(2, 2) = Format(.txtDate.Value, "D")
                End If

                bm(3, 2) = .txtRef.Text & S
                bm(6, 2) = StrOrigSubject
                bm(9, 2) = objUserAccounts.UserFullName(.cmbWriter.Text).Title
                bm(10, 2) = objUserAccounts.UserFullName(.cmbWriter.Text).Role
                bm(11, 2) = objUserAccounts.UserFullName(.cmbWriter.Text).FName
                bm(12, 2) = objUserAccounts.UserFullName(.cmbWriter.Text).LName
                bm(16, 2) = objFolderCollection.FullPath(.txtFolder.Text).CabinetID
                bm(17, 2) = .txtFolder.Text
                bm(19, 2) = .txtID.Text
                ' The trailing number is taken before the Dir lookup below, while the path still
                ' ends as fnGetNewFullPath gave it. After the lookup the path would end in an
                ' extension such as .xlsx and give 0.
                bm(20, 2) = fnGetTrailingNumber(myOriginalFullPath)
                bm(31, 2) = .txtNote.Text
                bm(32, 2) = String.Empty

                Dim strDirName As String = Dir(myOriginalFullPath & "*", FileAttribute.Normal)
                myOriginalFullPath = strLibPath & "\" & strDirName

                bm(7, 2) = myOriginalFullPath
                bm(18, 2) = strDirName
                bm(14, 2) = "CyraNia"
                bm(15, 2) = fnParseKeywords(ID, CardType)

                ' Each name is searched in the active sheet; a name with no matching cell leaves
                ' the sheet as it is.
                For iLoop As Integer = 1 To intActiveBookmarks
                    fnExcelBookmark(bm(iLoop, 1), bm(iLoop, 2))
                Next

                oExcel.Application.WindowState = Excel.XlWindowState.xlMinimized
                oExcel.Application.Visible = True
                oExcel.Application.WindowState = Excel.XlWindowState.xlMaximized

                ' StrOrigSubject here holds the same subject as bm(6, 2).
                subAddToDocVersion(myOriginalFullPath, StrOrigSubject, CardType, "New version", CREATE_NEW_DOC)
                fnCreateLinkedDocsCollection(LibCode, ID, CardType, StrOrigSubject)

            End With

            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception

            Call MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Quit closes the whole Excel instance in oExcel.
            oExcel.Quit()
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Creates a presentation for record ID from a blank one or a template, shows PowerPoint and
    ''' records the file. No placeholders are filled, so subLoadBookMark is not called and bm is not
    ''' touched. The existing-file check looks for the ID followed by M, as in the Excel function.
    ''' </summary>
    Public Function fnCratePowerpoint(ByVal ID As Int32, ByVal CardType As Integer, ByVal TemplateID As Int32, ByVal LibCode As String) As Boolean

        Try

            Dim strSubject As String
            Dim SubjectPrompt As String
            Dim StrOrigSubject As String

            Cursor.Current = Cursors.WaitCursor

            Dim strLibPath As String = objDocLibCollection(LibCode).FullPath

            With frInternalDoc

                Dim myOriginalFullPath As String = fnGetNewFullPath(LibCode, ID, CardType)

                strSubject = .txtSubject.Text
                StrOrigSubject = strSubject

                'Check if document exist

                If Dir(strLibPath & "\" & ID & "M.*", FileAttribute.Normal) <> "" Then
                    SubjectPrompt = fnGetMsg(5)
                    StrOrigSubject = InputBox(SubjectPrompt, "CyraNia", strSubject)

                    If StrOrigSubject = "" Then
                        fnCratePowerpoint = False
                        Exit Function
                    End If
                End If

                If TemplateID = 1 Then
                    oPowerpoint.Presentations.Add()
                    oPowerpoint.ActivePresentation.SaveAs(myOriginalFullPath)
                Else
                    Dim objLib As DocLib = objDocLibCollection("lib1")
                    Dim templates As String = objLib.FullPath & "\templates"
                    Dim strOrigDirName As String = Dir(templates & "\" & TemplateID & ".*", FileAttribute.Normal)

                    oPowerpoint.Presentations.Open(templates & "\" & strOrigDirName)
                    ' The template branch names the presentation file type explicitly; the blank
                    ' branch uses the default of SaveAs.
                    oPowerpoint.ActivePresentation.SaveAs(myOriginalFullPath, PowerPoint.PpSaveAsFileType.ppSaveAsPresentation)
                End If

                oPowerpoint.WindowState = PowerPoint.PpWindowState.ppWindowMinimized
                oPowerpoint.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                oPowerpoint.WindowState = PowerPoint.PpWindowState.ppWindowMaximized

                ' Dir finds the saved name with the extension PowerPoint gave it, and the path
                ' passed on is rebuilt from the library folder and that name.
                Dim strOrigDirName2 = Dir(myOriginalFullPath & "*", FileAttribute.Normal)
                myOriginalFullPath = strLibPath & "\" & strOrigDirName2

                subAddToDocVersion(myOriginalFullPath, StrOrigSubject, CardType, "New Version", CREATE_NEW_DOC)
                fnCreateLinkedDocsCollection(LibCode, ID, CardType, StrOrigSubject)

            End With

            Cursor.Current = Cursors.Default
            Return True

        Catch ex As Exception
            fnMessageBox(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            oPowerpoint.Quit()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Opens an existing template file for editing in the application that matches its extension. A
    ''' missing file shows message 6 and returns False. An extension matching none of the cases
    ''' opens nothing and still returns True.
    ''' </summary>
    Public Function fnOpenTemplate(ByVal strFullPath As String) As Boolean
        Try

            If Not System.IO.File.Exists(strFullPath) Then
                fnMessageBox(fnGetMsg(6), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                fnOpenTemplate = False
                Exit Function
            End If


            Dim strExtention As String = System.IO.Path.GetExtension(strFullPath)

            Select Case strExtention

                Case ".xlt", ".xltx"
                    fnLoadExcel()
                    oExcel.Application.Visible = True


                    ' The tenth argument, Editable, set to True opens the template file itself for
                    ' editing instead of a new workbook based on it.
                    oExcel.Workbooks.Open(strFullPath, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, True, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing)

                    oExcel.Application.WindowState = Excel.XlWindowState.xlMinimized
                    oExcel.Application.Visible = True
                    oExcel.Application.WindowState = Excel.XlWindowState.xlMaximized

                Case ".dot", ".dotx"
                    fnLoadWord()
                    ' Documents.Open, unlike Documents.Add, opens the template file itself, so
                    ' edits change the template.
                    oWord.Documents.Open(strFullPath)

                    oWord.WindowState = WdWindowState.wdWindowStateMinimize
                    oWord.Application.Visible = True
                    oWord.WindowState = WdWindowState.wdWindowStateMaximize

                Case ".pot", ".potx"

                    fnLoadPowerpoint()
                    oPowerpoint.Presentations.Open(strFullPath)

                    oPowerpoint.WindowState = PowerPoint.PpWindowState.ppWindowMinimized
                    oPowerpoint.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                    oPowerpoint.WindowState = PowerPoint.PpWindowState.ppWindowMaximized

            End Select


            Return True
        Catch ex As Exception

            Call MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Creates and saves a new empty template at strFullPath, which is given without an extension,
    ''' in the application chosen by ext. It leaves the template open and maximized and returns the
    ''' path with the saved file's extension. An ext matching no case returns Nothing, as does any
    ''' error after its message.
    ''' </summary>
    Public Function fnCreateTemplate(ByVal strFullPath As String, ByVal ext As String) As String
        Try

            Dim strNewPath As String = ""


            Select Case ext

                Case ".xlt", ".xltx"
                    fnLoadExcel()
                    oExcel.Workbooks.Add()
                    oExcel.ActiveWorkbook.SaveAs(strFullPath, Microsoft.Office.Interop.Excel.XlFileFormat.xlTemplate)
                    oExcel.Application.Visible = True
                    oExcel.Application.WindowState = Excel.XlWindowState.xlMaximized

                    ' For example, if strFullPath ends in templates\7 and the file was saved as
                    ' 7.xltx, Dir returns 7.xltx, GetExtension gives .xltx, and the result ends in
                    ' templates\7.xltx.
                    strNewPath = strFullPath & System.IO.Path.GetExtension(Dir(strFullPath & ".*", FileAttribute.Normal))
                    Return strNewPath

                Case ".dot", ".dotx"

                    fnLoadWord()
                    oWord.Documents.Add()
                    ' ext only picks the application; the extension on disk comes from the
                    ' template save format, which is why it is read back with Dir.
                    oWord.ActiveDocument.SaveAs(strFullPath, WdSaveFormat.wdFormatTemplate)
                    oWord.Application.Visible = True
                    oWord.WindowState = WdWindowState.wdWindowStateMaximize


                    strNewPath = strFullPath & System.IO.Path.GetExtension(Dir(strFullPath & ".*", FileAttribute.Normal))
                    Return strNewPath
                Case ".pot", ".potx"
                    fnLoadPowerpoint()
                    oPowerpoint.Presentations.Add()
                    oPowerpoint.ActivePresentation.SaveAs(strFullPath, PowerPoint.PpSaveAsFileType.ppSaveAsTemplate)
                    oPowerpoint.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
                    oPowerpoint.WindowState = PowerPoint.PpWindowState.ppWindowMaximized

                    strNewPath = strFullPath & System.IO.Path.GetExtension(Dir(strFullPath & ".*", FileAttribute.Normal))
                    Return strNewPath
            End Select

        Catch ex As Exception

            Call MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Converts a file Word can open to PDF through Word's own save and returns the PDF path.
    ''' strNewFullPath supplies the folder and name, and its extension is dropped. The Excel and
    ''' PowerPoint case does nothing, and other extensions match no case, so for them no file is
    ''' written. Errors return an empty string.
    ''' </summary>
    Public Function fnCovertOfficeToPDF(ByVal strFullPath As String, ByVal strNewFullPath As String) As String
        Try

            Dim strExtention As String = System.IO.Path.GetExtension(strFullPath)

            Select Case strExtention
                Case ".doc", ".docx", ".txt", ".log"
                    fnLoadWord()
                    Dim oPdfDoc As Word.Document = oWord.Documents.Open(strFullPath)
                    ' The extension is stripped here, and the return at the end adds .pdf to this
                    ' name; C:\out\a.docx becomes C:\out\a.
                    strNewFullPath = System.IO.Path.GetDirectoryName(strNewFullPath) & "\" & System.IO.Path.GetFileNameWithoutExtension(strNewFullPath)
                    oWord.ActiveDocument.SaveAs(strNewFullPath, WdSaveFormat.wdFormatPDF)

                    oWord.Visible = False
                    oWord.WindowState = WdWindowState.wdWindowStateMinimize
                    ' Only the converted document is closed. Word is quit only when no document is
                    ' left in it, so a session the user already had open before fnLoadWord
                    ' attached to it keeps its work.
                    oPdfDoc.Close(WdSaveOptions.wdDoNotSaveChanges)
                    If oWord.Documents.Count = 0 Then
                        oWord.Quit(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)
                    Else
                        oWord.Visible = True
                    End If
                Case ".xls", ".xlsx", ".pot", ".potx"

            End Select

            ' In the Word case this turns C:\out\a into C:\out\a.pdf. For other extensions
            ' strNewFullPath still has its own extension, so C:\out\a.xlsx comes back as
            ' C:\out\a.xlsx.pdf.
            strNewFullPath = System.IO.Path.GetDirectoryName(strNewFullPath) & "\" & System.IO.Path.GetFileName(strNewFullPath) & ".pdf"

            Return strNewFullPath

        Catch ex As Exception

            Call MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Converts strInputFile to a PDF with the same name in the same folder through fnConvertToPDF,
    ''' and on success deletes the input and returns the PDF path. A False conversion returns the
    ''' input path unchanged. A True one with no PDF beside the input returns an empty string and
    ''' keeps the input.
    ''' </summary>
    Function fnPrintPDF(ByVal strInputFile As String) As String
        Cursor.Current = Cursors.WaitCursor
        Dim strExtension As String = System.IO.Path.GetExtension(strInputFile)

        Dim strFolder As String = System.IO.Path.GetDirectoryName(strInputFile)
        Dim strFileName As String = System.IO.Path.GetFileNameWithoutExtension(strInputFile)
        Dim strOutputFile As String

        ' The Boolean result is stored as the text True or False, which CBool reads back.
        Dim myPDF As String = fnConvertToPDF(strFolder, strFileName, strExtension)

        If Not CBool(myPDF) Then
            fnPrintPDF = strInputFile
        Else
            strOutputFile = IO.Path.ChangeExtension(strInputFile, ".pdf")

            If System.IO.File.Exists(strOutputFile) Then
                ' The source is deleted only after the PDF is seen to exist.
                Kill(strInputFile)
            Else
                strOutputFile = ""
            End If

            fnPrintPDF = strOutputFile
        End If

        Cursor.Current = Cursors.Default

    End Function

    ''' <summary>
    ''' Prints the file to a PostScript file in the temp folder through the printer the code names,
    ''' using a newly created Office instance for the extension. It then hands that file to a
    ''' converter COM object that writes strFileName as PDF into strPath. Returns True once the
    ''' converter step has run. Returns False when the Office version rejects the format, the Word
    ''' document cannot be opened, or an error reaches the handler.
    ''' </summary>
    Function fnConvertToPDF(ByVal strPath As String, ByVal strFileName As String, ByVal strExtention As String) As Boolean

        On Error GoTo Error_Handler

        fnConvertToPDF = False

        Dim strFullInputPath As String = strPath & "\" & strFileName & strExtention

        Dim XCreate As Object
        Dim X As Object
        Dim oapp As Excel.Application = Nothing
        Dim objppt As PowerPoint.Application = Nothing
        XCreate = CreateObject("doc_Creator.Application")
        ' The temporary PostScript path joins the converter's temp folder with a new GUID and .ps,
        ' so each call uses its own file.
        Dim strOutputFile As String = XCreate.GetTempDirectory & XCreate.NewGUID & ".ps"

        With XCreate

            .DocumentOutputFormat = "PDF"
            .DocumentOutputName = strFileName

            .DocumentOutputFolder = strPath & "\"

            Select Case strExtention

                Case ".xls", ".xlsx", ".xlsm", ".xlsb"

                    Dim WB As Excel.Workbook
                    oapp = CreateObject("Excel.Application")

                    ' Val reads the leading number of the version text, so 11.0 gives 11. Below
                    ' 12, only .xls goes on; the other extensions show a message and return False.
                    If Val(oapp.Version) < 12 And strExtention <> ".xls" Then
                        MsgBox("Office does not support this format" & vbCrLf & strFileName & strExtention, MsgBoxStyle.Exclamation, "CyraNia")
                        oapp.Quit()
                        oapp = Nothing
                        Exit Function
                    End If

                    ' Alerts are turned off so no dialog stops the automated print.
                    oapp.DisplayAlerts = False
                    WB = oapp.Workbooks.Open(strFullInputPath, 0, True)
                    WB.Activate()
                    ' The arguments ask for no preview, the named printer, printing to a file, and
                    ' the temp .ps as that file's name.
                    WB.PrintOut(, , , False, "Neevia docCreator", True, 0, strOutputFile)
                    ' Marking the workbook as saved lets Close run without a save prompt.
                    WB.Saved = True
                    WB.Close()
                    oapp.Quit()
                    oapp = Nothing

                Case ".doc", ".docx", ".docm", ".txt", ".rtf", ".log"
                    Dim wapp As Word.Application
                    Dim wdoc As Word.Document
                    Dim wdDialog As Word.Dialog
                    wapp = CreateObject("Word.Application")
                    wapp.DisplayAlerts = WdAlertLevel.wdAlertsNone

                    ' From here to the end of the function, errors are skipped instead of jumping
                    ' to Error_Handler. Failures in this Word branch and in the docCreator steps
                    ' below never reach the handler.
                    On Error Resume Next
                    ' Opened without conversion prompts and read-only.
                    wdoc = wapp.Documents.Open(strFullInputPath, False, True)
                    If Err.Number <> 0 Then
                        wdoc.Close(False)
                        wapp.Quit(False)
                        wapp = Nothing
                        Exit Function
                    End If

                    If Val(wapp.Version) < 12 And (strExtention = ".docx" Or strExtention = ".docm") Then
                        MsgBox("Office does not support this format" & vbCrLf & strFileName & strExtention, MsgBoxStyle.Exclamation, "CyraNia")
                        wdoc.Close(False)
                        wapp.Quit(False)
                        wapp = Nothing
                        Exit Function
                    End If

                    ' The printer is set through the print setup dialog with DoNotSetAsSysDefault
                    ' set, so the system default printer is not changed.
                    wdDialog = wapp.Dialogs(Microsoft.Office.Interop.Word.WdWordDialog.wdDialogFilePrintSetup)
                    wdDialog.Printer = "Neevia docCreator"
                    wdDialog.DoNotSetAsSysDefault = 1
                    wdDialog.Execute()

                    ' Background is False so printing finishes before the document is closed; the
                    ' fourth argument is the output file and the eleventh, True, prints to that
                    ' file.
                    wdoc.PrintOut(False, , , strOutputFile, , , , , , , True)
                    wdoc.Close(False)
                    wapp.Quit(False)
                    wapp = Nothing

                Case ".ppt", ".pptx", ".pptm"

                    Dim objpr As PowerPoint.Presentation

                    objppt = CreateObject("PowerPoint.Application")


                    If Val(objppt.Version) < 12 And strExtention <> ".ppt" Then
                        MsgBox("Office does not support this format" & vbCrLf & strFileName & strExtention, MsgBoxStyle.Exclamation, "CyraNia")
                        objppt.Quit()
                        objppt = Nothing
                        Exit Function
                    End If


                    ' Opened read-only and without a window.
                    objpr = objppt.Presentations.Open(strFullInputPath, True, WithWindow:=False)

                    ' Background printing is off so the file is complete before Close.
                    objpr.PrintOptions.PrintInBackground = False
                    objpr.PrintOptions.PrintColorType = Microsoft.Office.Interop.PowerPoint.PpPrintColorType.ppPrintColor
                    objpr.PrintOptions.ActivePrinter = "Neevia docCreator"
                    ' One copy of slides 0 to 9999 is printed to the temp file, covering every
                    ' slide of a presentation up to that count.
                    objpr.PrintOut(0, 9999, strOutputFile, 1, False)
                    objpr.Close()
                    objppt.Quit()
                    objppt = Nothing


                ' A .jpg matches a case with no steps, as does an extension that matches no case
                ' at all.
                Case ".jpg"

            End Select
        End With

        XCreate.UseSystemFonts = 1

        Call XCreate.SetInputDocument(strOutputFile)

        ' CREATE runs the conversion; a nonzero result only shows a message, and the function
        ' still deletes the temp file and returns True.
        X = XCreate.CREATE

        If X <> 0 Then
            MsgBox("Conversion error", MsgBoxStyle.Critical, "CyraNia")
        End If

        ' The temp .ps file is deleted through the converter object once the PDF step is done.
        XCreate.FileDelete(strOutputFile)
        XCreate = Nothing

        fnConvertToPDF = True

Error_Handler_Exit:
        Exit Function
' Reached from errors before the Word branch, in the Excel and PowerPoint branches, and in the
' final converter steps when the Word branch did not run. Error 429 gets its own message. Any
' Excel or PowerPoint instance this call created is quit and the temp file removed; strOutputFile
' is Nothing if the converter object could not be created, so nothing is deleted then. Resume
' jumps to the exit label, so the function returns False.
Error_Handler:
        If Err.Number = 429 Then
            MsgBox("error" & vbCrLf & "The document was duplicated", MsgBoxStyle.Critical, "CyraNia")
        Else
            MsgBox(Err.Description & " " & Str(Err), MsgBoxStyle.Critical, "CyraNia")
        End If
        If Not oapp Is Nothing Then oapp.Quit()
        If Not objppt Is Nothing Then objppt.Quit()
        If Not String.IsNullOrEmpty(strOutputFile) Then System.IO.File.Delete(strOutputFile)
        Resume Error_Handler_Exit

    End Function


    ''' <summary>
    ''' Returns the Version text of the Word instance that fnLoadWord attached to or started.
    ''' </summary>
    Function fnGetWordVersion() As String

        fnLoadWord()
        Dim strVersion As String = oWord.Version
        ' Closes Word only when it holds no documents, so a session the user had open keeps its
        ' work.
        If oWord.Documents.Count = 0 Then oWord.Quit()
        Return strVersion

    End Function
End Module
