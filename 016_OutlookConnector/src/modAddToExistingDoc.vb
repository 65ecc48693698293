' Files the current Outlook mail item under an existing card whose ID is in one of three letter
' tables. fnLocateCard shows what each table holds for an ID, and fnOpStatus reacts to the option
' the user picks. fnAddToExistingCard then saves the item into the card's library, either as the
' base file or as the next "T" version, records it, and marks or closes the item. fnFindDocLib
' maps the card type to a table and a library path, and returns "-" on failure, which the caller
' treats as a stop. The connection is opened for the save steps, closed, then reopened only for
' the trace log.
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms

Module modAddToExistingDoc

    Function fnLocateCard(ByVal CardID As String) As Boolean
        Try
            Dim strTemp As String
            ' Single quotes are doubled so the ID can sit inside the quoted SQL literal that each
            ' lookup builds.
            Dim strCardID As String = Replace(CardID, "'", "''")
            With frMain
                ' The add button starts disabled; fnOpStatus turns it back on only when the user
                ' checks an enabled option.
                .btAddToExistinCard.Enabled = False
                strTemp = fnLookup("subject", "[in letters]", "ID = '" & strCardID & "'")
                ' A result of "NA" from fnLookup is taken as no row for this ID; each of the three
                ' tables is checked the same way, and only a type that was found gets an enabled
                ' option and filled labels.
                If strTemp = "NA" Then
                    .opIn.Enabled = False
                    .lblInFolder.Text = ""
                    .lblInSubject.Text = ""
                Else
                    .lblInSubject.Text = strTemp
                    .lblInFolder.Text = fnLookup("[file]", "[in letters]", "ID = '" & strCardID & "'")
                    .opIn.Enabled = True
                End If

                strTemp = fnLookup("reference", "[out letters]", "ID = '" & strCardID & "'")
                If strTemp = "NA" Then
                    .opOut.Enabled = False
                    .lblOutFolder.Text = ""
                    .lblOutSubject.Text = ""
                Else
                    .lblOutSubject.Text = strTemp
                    .lblOutFolder.Text = fnLookup("project", "[out letters]", "ID = '" & strCardID & "'")
                    .opOut.Enabled = True
                End If

                strTemp = fnLookup("reference", "[out letters nail]", "ID = '" & strCardID & "'")
                If strTemp = "NA" Then
                    .opInternal.Enabled = False
                    .lblInternalFolder.Text = ""
                    .lblInternalSubject.Text = ""
                Else
                    .lblInternalSubject.Text = strTemp
                    .lblInternalFolder.Text = fnLookup("project", "[out letters nail]", "ID = '" & strCardID & "'")
                    .opInternal.Enabled = True
                End If

                ' All options are unchecked so that a choice left from an earlier ID cannot carry
                ' over.
                .opOut.Checked = False
                .opIn.Checked = False
                .opInternal.Checked = False
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia14", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Colours a radio button and its two labels by whether it is checked. A checked option enables
    ''' the add button, but an empty label then disables it again, so an option for a type with no
    ''' row cannot leave the button on.
    ''' </summary>
    Function fnOpStatus(ByVal R As RadioButton, ByVal L1 As Label, ByVal L2 As Label)
        If R.Checked Then
            R.ForeColor = Color.Red
            L1.ForeColor = Color.Red
            L2.ForeColor = Color.Red
            frMain.btAddToExistinCard.Enabled = True
        Else
            R.ForeColor = Color.Black
            L1.ForeColor = Color.Blue
            L2.ForeColor = Color.Blue
        End If

        If L1.Text = "" Or L2.Text = "" Then frMain.btAddToExistinCard.Enabled = False
    End Function


    'Func: fnFindDocLib
    'find Library full path by Card ID, Card type
    Public Function fnFindDocLib(ByVal ID As String, ByVal CardType As Integer) As String
        Try
            Dim strTemp As String
            Dim LibCode As String
            Dim strCardID As String = Replace(ID, "'", "''")

            ' Card type 4 reads [out letters nail], 2 reads [out letters] and 1 reads [in
            ' letters]; the LibCode found is the key into objDocLibCollection.
            Select Case CardType
                Case 4
                    strTemp = fnLookup("LibCode", "[out letters nail]", "id = '" & strCardID & "'")
                Case 2
                    strTemp = fnLookup("LibCode", "[out letters]", "id = '" & strCardID & "'")
                Case 1
                    strTemp = fnLookup("LibCode", "[in letters]", "id = '" & strCardID & "'")
            End Select

            LibCode = strTemp
            fnFindDocLib = CStr(objDocLibCollection(LibCode).FullPath)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia14", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' "-" is the failure marker that fnAddToExistingCard checks before doing anything
            ' else.
            fnFindDocLib = "-"
        End Try
    End Function


    ''' <summary>
    ''' Returns the short type name INT, OUT or IN on success; after an error it shows a message and
    ''' returns Nothing.
    ''' </summary>
    Function fnAddToExistingCard(ByVal cardID As String, ByVal CardType As Integer) As String
        Dim strMyTargetLib As String
        Dim connection As New System.Data.SqlClient.SqlConnection(connStr)
        Dim myExtension As String
        Dim myTargetFormat As Microsoft.Office.Interop.Outlook.OlSaveAsType

        Dim strFile As String
        Dim incr As Integer, intPos As Integer, strMaxRev As Integer
        ' Apostrophes are dropped from the subject, not doubled, before it goes to subAddVersion.
        Dim strSubject As String = Replace$(frMain.txtSubject.Text, "'", "")
        Dim doctype, doctype1 As String

        Try
            strMyTargetLib = fnFindDocLib(cardID, CardType)
            If strMyTargetLib = "-" Then Exit Function

            ' The doctype letters become the file-name suffix and doctype1 becomes the subject
            ' tag: for ID 123 and type 2, the base name is 123R in the library folder and the tag
            ' is OUT_123.
            Select Case CardType
                Case 4
                    doctype = "M"
                    doctype1 = "INT"
                Case 2
                    doctype = "R"
                    doctype1 = "OUT"
                Case 1
                    doctype = "RR"
                    doctype1 = "IN"
            End Select

            If frMain.rbHTML.Checked Then
                myExtension = ".html"
                myTargetFormat = Microsoft.Office.Interop.Outlook.OlSaveAsType.olHTML
            ElseIf frMain.rbMSG.Checked Then
                myExtension = ".msg"
                myTargetFormat = Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSGUnicode
            ElseIf frMain.rbTXT.Checked Then
                myExtension = ".txt"
                myTargetFormat = Microsoft.Office.Interop.Outlook.OlSaveAsType.olTXT
            End If

            Dim docname As String = strMyTargetLib & "\" & cardID & doctype

            ' Open the Documents connection.
            connection.Open()

            ' This pattern matches only the base file with any extension, such as 123R.msg, and
            ' not its T versions.
            strFile = Dir(docname & ".*", vbNormal)

            ' This path names the card's base file: the trace log records it and subSendAlert links
            ' it and the "T" versions beside it. With no base file yet, the file saved below is it.
            strTargetFullPath = strMyTargetLib & "\" & strFile
            If strFile = "" Then
                objSafeMailItem.SaveAs(docname & myExtension, myTargetFormat)
                strTargetFullPath = docname & myExtension
                If frMain.chkAddToTask.Checked Then Call fnAddToOutlookTasks(docname & myExtension)
                Call fnAddAttachments(strMyTargetLib, CInt(cardID), CardType, False, 1, connection)
            Else

                strFile = Dir(strMyTargetLib & "\" & cardID & doctype & "T" & "*.*", vbNormal)
                If strFile = "" Then
                    objSafeMailItem.SaveAs(docname & "T" & 1 & myExtension, myTargetFormat)
                    If frMain.chkAddToTask.Checked Then
                        Call fnAddToOutlookTasks(docname & "T" & 1 & myExtension)
                    End If

                    Call subAddVersion(cardID & doctype & "T" & 1 & myExtension, strSubject, 1, connection)

                    Call fnAddAttachments(strMyTargetLib, CInt(cardID), CardType, False, 2, connection)

                Else
                    ' The first T in the name marks the version, since the ID is numeric and the
                    ' M, R and RR suffixes hold no T. Val reads the digits after it, so
                    ' 123RT12.msg gives 12.
                    incr = InStr(strFile, "T")
                    intPos = CInt(Val(Mid(strFile, incr + 1)))
                    strMaxRev = intPos
                    ' Dir() walks the remaining matches and returns an empty name at the end,
                    ' which Val turns into 0, so it never raises the maximum. With 123RT1.msg and
                    ' 123RT3.msg present, the item is saved as 123RT4.
                    While strFile <> ""
                        strFile = Dir()
                        incr = InStr(strFile, "T")
                        intPos = CInt(Val(Mid(strFile, incr + 1)))
                        If intPos > strMaxRev Then strMaxRev = intPos
                    End While

                    objSafeMailItem.SaveAs(docname & "T" & CStr(strMaxRev + 1) & myExtension, myTargetFormat)

                    If frMain.chkAddToTask.Checked Then
                        Call fnAddToOutlookTasks(docname & "T" & (strMaxRev + 1) & myExtension)
                    End If
                    Call subAddVersion(cardID & doctype & "T" & CStr(strMaxRev + 1) & myExtension, strSubject, 1, connection)
                    ' The number passed to fnAddAttachments is one past the new version: 1 for the
                    ' base file, 2 for T1, and here 5 after saving T4.
                    Call fnAddAttachments(strMyTargetLib, CInt(cardID), CardType, False, strMaxRev + 2, connection)

                End If
            End If

            connection.Close()

            ' When SendStatus is set the item is closed and its changes discarded; otherwise it is
            ' marked for deletion and gets the type and ID tag in its subject, added only once.
            If SendStatus Then
                objSafeMailItem.Close(Microsoft.Office.Interop.Outlook.OlInspectorClose.olDiscard)
            Else
                objSafeMailItem.RemoteStatus = Microsoft.Office.Interop.Outlook.OlRemoteStatus.olMarkedForDelete
                If InStr(objSafeMailItem.Subject, doctype1 & "_" & cardID) = 0 Then
                    objSafeMailItem.Subject = objSafeMailItem.Subject + Space(1) + "(" + doctype1 + "_" + cardID + ")"
                End If
            End If

            ' The connection was closed after the save steps, so it is reopened just for the trace
            ' entry, with code 2 and the path set above.
            connection.Open()
            Call fnAddToTraceLog(connection, 2, CInt(cardID), CardType, "", strTargetFullPath)
            connection.Close()

            fnAddToExistingCard = doctype1

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia14", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            connection.Dispose()
        End Try

    End Function

End Module
