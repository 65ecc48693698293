' Attaches the current source document to an existing letter record in one of three tables:
' incoming letters, outgoing letters or internal outgoing letters. The card type selects the
' table: 1 for incoming, 2 for outgoing and 4 for internal. fnLocateCard looks an ID up in all
' three tables and fills the form's options and labels. fnOpStatus then enables the add button
' only for a checked option whose two labels are filled. fnAddToExistingCard finds the card's
' library folder through fnFindDocLib, picks a free file name, copies or zips the source there,
' and records it through fnAddToDocVersion and the trace log. The data-access methods show errors
' in a message box rather than throwing them.
Imports System.Data.SqlClient
Imports System.IO
Module modAddToExistingDoc

    ''' <summary>
    ''' Checks the ID against all three tables, with single quotes doubled in the literal. When
    ''' fnFind returns "NA", that option is disabled and its labels are blanked. Otherwise the
    ''' subject or reference fills one label and the folder or project fills the other. Each match
    ''' costs two fnFind calls on the same query, one per column.
    ''' </summary>
    Public Function fnLocateCard(ByVal CardID As String) As Boolean
        Dim stSQL, strResult, stSQLOut, stSQLOutNl As String
        stSQL = "SELECT subject,[file] FROM [in letters] " & _
                "WHERE ID = '" & Replace(CardID, "'", "''") & "'"
        stSQLOut = "SELECT reference,[project] FROM [out letters] " & _
                   "WHERE ID = '" & Replace(CardID, "'", "''") & "'"
        stSQLOutNl = "SELECT reference,[project] FROM [out letters nail] " & _
                     "WHERE ID = '" & Replace(CardID, "'", "''") & "'"

        Try
            With frExplorerConnector
                ' The add button starts disabled and all options end unchecked, so the user must
                ' pick an option again, through fnOpStatus, before adding.
                .btAddToExistinCard.Enabled = False
                strResult = fnFind(stSQL, "subject")
                If strResult = "NA" Then
                    .opIn.Enabled = False
                    .lblInFolder.Text = ""
                    .lblInSubject.Text = ""
                Else
                    .lblInSubject.Text = strResult
                    .lblInFolder.Text = fnFind(stSQL, "file")
                    .opIn.Enabled = True
                End If

                strResult = fnFind(stSQLOut, "reference")
                If strResult = "NA" Then
                    .opOut.Enabled = False
                    .lblOutFolder.Text = ""
                    .lblOutSubject.Text = ""
                Else
                    .lblOutSubject.Text = strResult
                    .lblOutFolder.Text = fnFind(stSQLOut, "project")
                    .opOut.Enabled = True
                End If

                strResult = fnFind(stSQLOutNl, "reference")
                If strResult = "NA" Then
                    .opInternal.Enabled = False
                    .lblInternalFolder.Text = ""
                    .lblInternalSubject.Text = ""
                Else
                    .lblInternalSubject.Text = strResult
                    .lblInternalFolder.Text = fnFind(stSQLOutNl, "project")
                    .opInternal.Enabled = True
                End If

                .opOut.Checked = False
                .opIn.Checked = False
                .opInternal.Checked = False
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Called per option. A checked option turns red and enables the add button, but an unchecked
    ''' one never disables the button by itself.
    ''' </summary>
    Public Function fnOpStatus(ByVal R As RadioButton, ByVal L1 As Label, ByVal L2 As Label)
        If R.Checked = True Then
            R.ForeColor = Color.Red
            L1.ForeColor = Color.Red
            L2.ForeColor = Color.Red
            frExplorerConnector.btAddToExistinCard.Enabled = True
        Else
            R.ForeColor = Color.Black
            L1.ForeColor = Color.Blue
            L2.ForeColor = Color.Blue
        End If
        ' This check runs last and overrides the first. With a blank folder or subject label, the
        ' button stays off even for a checked option.
        If L1.Text = "" Or L2.Text = "" Then
            frExplorerConnector.btAddToExistinCard.Enabled = False
        End If
    End Function

    ''' <summary>
    ''' The LibCode read from the chosen table is the key into objDocLibs. Any failure, such as a
    ''' code missing from objDocLibs, shows a message and returns "-".
    ''' </summary>
    Public Function fnFindDocLib(ByVal ID As String, ByVal CardType As Integer) As String
        Dim stSQL, strFolderCode, strDocLibPath As String
        Try
            Select Case CardType
                Case 4
                    stSQL = "SELECT LibCode FROM [out letters nail] " & _
                            " WHERE [out letters nail].id='" & Replace(ID, "'", "''") & "'"
                Case 2
                    stSQL = "SELECT LibCode " & _
                            " FROM [out letters] " & _
                    " WHERE [out letters].id='" & Replace(ID, "'", "''") & "'"
                Case 1
                    stSQL = "SELECT LibCode " & _
                            " FROM [in letters] " & _
                    " WHERE [in letters].id='" & Replace(ID, "'", "''") & "'"
            End Select
            strFolderCode = fnFind(stSQL, "LibCode")
            strDocLibPath = objDocLibs(strFolderCode).FullPath
            Return strDocLibPath
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return "-"
        End Try
    End Function

    Public Function fnAddToExistingCard(ByVal ID As String, ByVal CardType As Integer) As Boolean
        Dim DestinationDoc As String
        Dim strDocLibPath, strExistinCardID, strFilePath, strFileName As String
        Dim strDocExtension, strSourceDocLibPath As String
        Dim connection As New SqlClient.SqlConnection(connStr)
        Dim intMax As Integer

        Dim intInStr, intCurrentXX As Integer
        Dim intCurrent As Integer
        Try
            strSourceDocLibPath = ""
            strDocLibPath = fnFindDocLib(ID, CardType)
            ' A "-" failure result from fnFindDocLib normally ends the call here as well.
            If Not My.Computer.FileSystem.DirectoryExists(strDocLibPath) Then
                MessageBox.Show("Target directory not found", "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' A compressed folder is stored as .zip. A single file keeps the extension of
            ' strDocFullPath, which may be empty.
            If bolCompressFolder Then
                strDocExtension = ".zip"
            Else
                strDocExtension = Path.GetExtension(strDocFullPath)
            End If

            ' The suffix after the ID marks the card type in file names: M for 4, R for 2, RR for
            ' 1.
            Select Case CardType
                Case 4
                    strExistinCardID = "M"
                Case 2
                    strExistinCardID = "R"
                Case 1
                    strExistinCardID = "RR"
            End Select

            ' The first copy for a card has no T number; for example, ID 123 with type 2 gives
            ' 123R.pdf. Later copies become 123RT1.pdf, 123RT2.pdf and so on.
            strFilePath = Dir(strDocLibPath & "\" & ID & strExistinCardID & ".*", vbNormal)
            If strFilePath = "" Then
                ' The .xxx placeholder applies only to the first copy. Numbered copies of a source
                ' without an extension get no extension.
                If strDocExtension = "" Then
                    strDocExtension = ".xxx"
                End If
                DestinationDoc = strDocLibPath & "\" & Trim(ID) & strExistinCardID & strDocExtension
                strSourceDocLibPath = Path.GetFileName(strDocFullPath)
            Else
                strFilePath = Dir(strDocLibPath & "\" & ID & strExistinCardID & "T*.*", vbNormal)
                If strFilePath = "" Then
                    DestinationDoc = strDocLibPath & "\" & Trim(ID) & strExistinCardID & "T1" & strDocExtension
                    strSourceDocLibPath = Path.GetFileName(strDocFullPath)
                Else
                    ' The number is read with Val from the text after the first T in the name, so
                    ' 123RT3.pdf gives 3.
                    intInStr = InStr(strFilePath, "T", vbBinaryCompare)
                    intMax = Val(Mid(strFilePath, intInStr + 1))
                    intCurrent = intMax
                    ' Dir() returns the remaining matches in no guaranteed order, so the loop
                    ' keeps the maximum. The last pass sees an empty name, which parses to 0 and
                    ' leaves the maximum alone. As a result, DestinationDoc is set even when only
                    ' one T file exists. Example: 123RT1.pdf and 123RT3.pdf give 123RT4.pdf.
                    While strFilePath <> ""
                        strFilePath = Dir()
                        intInStr = InStr(strFilePath, "T", vbBinaryCompare)
                        intCurrentXX = Val(Mid(strFilePath, intInStr + 1))
                        If intCurrentXX > intCurrent Then intCurrent = intCurrentXX
                        DestinationDoc = strDocLibPath & "\" & Trim(ID) & strExistinCardID & "T" & (intCurrent + 1) & strDocExtension
                        strSourceDocLibPath = Path.GetFileName(strDocFullPath)
                    End While
                End If
            End If

            If frExplorerConnector.chkZip.Checked Then
                'Destination doc should have zip as extension
                If strDocExtension = "" Then DestinationDoc &= ".zip" Else DestinationDoc = Replace(DestinationDoc, strDocExtension, ".zip")
                If bolCompressFolder Then
                    Call fnZipDirectory(strDocFullPath, DestinationDoc, fnCompLevel)
                Else
                    ' fnZipFile also receives the source's bare file name, which each naming
                    ' branch above sets.
                    Call fnZipFile(strDocFullPath, DestinationDoc, strSourceDocLibPath)
                End If
            Else
                ' CopyFile without an overwrite argument throws if the destination already exists.
                My.Computer.FileSystem.CopyFile(strDocFullPath, DestinationDoc)
            End If


            ' Only the bare file name, not the library path, is recorded as the version's document
            ' name.
            strFileName = Path.GetFileName(DestinationDoc)
            Call fnAddToDocVersion(strFileName)

            ' The connection is opened only for the trace log entry. The Finally block closes it
            ' again on any error path.
            connection.Open()
            Call fnAddToTraceLog(connection, 2, ID, 4, strDocFullPath, DestinationDoc)
            connection.Close()

            If frExplorerConnector.chkAddToTask.Checked Then
                Call fnAddToOutlookTasks(DestinationDoc)
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts one version row named after the stored file and described by the form's subject
    ''' text, with both values sent as parameters. Errors are shown but not rethrown, so
    ''' fnAddToExistingCard still returns True when this insert fails.
    ''' </summary>
    Public Function fnAddToDocVersion(ByVal DocName As String)
        Dim connection As New SqlClient.SqlConnection(connStr)
        Dim command As New SqlClient.SqlCommand
        Dim stSQL As String
        Try
            connection.Open()
            stSQL = "INSERT INTO tbDocVersions(DocName,VerDescription) VALUES(@DocName,@VerDescription)"
            command = New SqlClient.SqlCommand(stSQL, connection)
            command.Parameters.AddWithValue("@DocName", DocName)
            command.Parameters.AddWithValue("@VerDescription", frExplorerConnector.txtSubject.Text)
            command.ExecuteScalar()
            connection.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            command.Dispose()
            connection.Close()
        End Try
    End Function

End Module
