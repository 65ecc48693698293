Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' The audit trail: one row of tbTraceLog per action. The action codes are those of
''' tbTraceActions.
''' </summary>
Module modTraceLog

    ''' <summary>
    ''' The codes have gaps: 19, 22 to 25, 27 and 28 have no constant here, so a new action takes
    ''' the number of its table row rather than the next free one.
    ''' </summary>
    Public Const CREATE_NEW_CARD As Integer = 1
    Public Const CREATE_NEW_DOC As Integer = 2
    Public Const SCAN_NEW_DOC As Integer = 3
    Public Const APPEND_EXISTING_DOC As Integer = 4
    Public Const SEND_EMAIL As Integer = 5
    Public Const OPEN_DOC As Integer = 6
    Public Const DELETE_DOC As Integer = 7
    Public Const CHANGE_KEYWORDS As Integer = 8
    Public Const BULK_IMPORT As Integer = 9
    Public Const DUPLICATE_CARD As Integer = 10
    Public Const DELETE_CARD As Integer = 11
    Public Const CHANGE_FOLDER As Integer = 12
    Public Const CHANGE_WRITER As Integer = 13
    Public Const CHANGE_RECEIVE_DATE As Integer = 14
    Public Const CHANGE_REFERENCE As Integer = 15
    Public Const CHANGE_SUBJECT As Integer = 16
    Public Const CHANGE_CLASSIFICATION As Integer = 17
    Public Const CHANGE_DOC_LIB As Integer = 18
    Public Const CHANGE_CARE_OF As Integer = 20
    Public Const CHANGE_DOC_DATE As Integer = 21
    Public Const CHANGE_VER_NAME As Integer = 26
    Public Const EXPORT_DOC As Integer = 29
    Public Const LOG_ON As Integer = 30
    Public Const LOG_OFF As Integer = 31

    ''' <summary>
    ''' Writes one trace row for the current user and computer. The file's dates are recorded when
    ''' txtFileName names an existing file.
    ''' </summary>
    Public Sub subAddTrace(ByVal intCardID As Integer, ByVal intActionID As Integer, ByVal txtFileName As String, ByVal intDocType As Integer,
                           ByVal txtDocSubject As String, ByVal txtOld As String, ByVal txtNew As String, ByVal txtMsg As String)
        ' Any failure, in the file check or the insert, is shown to the user in a message box and
        ' not rethrown, so the caller's save or filing goes on even when its trace row is lost.
        Try
            ' The three file dates stay empty unless a file exists; rows from subTraceChange pass
            ' no file name, so their date columns are empty text.
            Dim strDateCreated As String = ""
            Dim strDateLastModified As String = ""
            Dim strDateLastAccessed As String = ""
            ' In Visual Basic a Nothing string equals "", so a Nothing file name also skips
            ' File.Exists.
            If txtFileName <> "" AndAlso File.Exists(txtFileName) Then
                Dim fil As New FileInfo(txtFileName)
                ' The dates are stored as month-first text, unlike the yyyy-MM-dd that fnTraceDate
                ' produces; the "/" in the pattern becomes the current culture's date separator.
                strDateCreated = Format(fil.CreationTime, "MM/dd/yyyy")
                strDateLastModified = Format(fil.LastWriteTime, "MM/dd/yyyy")
                strDateLastAccessed = Format(fil.LastAccessTime, "MM/dd/yyyy")
            End If

            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand("INSERT INTO tbTraceLog(intActionID, intCardID, intDocType, varDate, varTime, txtUserName, txtUserID, txtComputerID, txtDocSubject, txtFileName, txtOld, txtNew, txtMsg, varDateCreated, varDateLastModified, varDateLastAccessed) " &
                                      "VALUES(@ActionID, @CardID, @DocType, @Date, @Time, @UserFullName, @UserName, @ComputerID, @DocSubject, @FileName, @Old, @New, @Msg, @DateCreated, @DateLastModified, @DateLastAccessed)", conn)
            With cmd.Parameters
                .AddWithValue("@ActionID", intActionID)
                .AddWithValue("@CardID", intCardID)
                .AddWithValue("@DocType", intDocType)
                ' The same moment goes in twice: @Date as a full DateTime and @Time as 24-hour
                ' text, read from Now a second time.
                .AddWithValue("@Date", Now)
                .AddWithValue("@Time", Format(Now, "HH:mm:ss"))
                ' Every If(value, "") turns a Nothing string into an empty one, so each text
                ' column gets a string; the full name comes from the account looked up by
                ' EmployeeID.
                .AddWithValue("@UserFullName", If(objUserAccounts.UserID(EmployeeID).FullName, ""))
                .AddWithValue("@UserName", If(UserName, ""))
                .AddWithValue("@ComputerID", My.Computer.Name)
                .AddWithValue("@DocSubject", If(txtDocSubject, ""))
                .AddWithValue("@FileName", If(txtFileName, ""))
                .AddWithValue("@Old", If(txtOld, ""))
                .AddWithValue("@New", If(txtNew, ""))
                .AddWithValue("@Msg", If(txtMsg, ""))
                .AddWithValue("@DateCreated", strDateCreated)
                .AddWithValue("@DateLastModified", strDateLastModified)
                .AddWithValue("@DateLastAccessed", strDateLastAccessed)
            End With
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Logo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Traces each card field that a save changed, against the values read when the card was
    ''' loaded (old…(CurrentDocType)). The writer is compared by name and the library by code.
    ''' </summary>
    Public Sub subTraceCard(ByVal ID As Integer, ByVal CurrentDocType As Integer, ByVal NewDocType As Integer, ByVal strVdate As String,
                            ByVal strWriterID As String, ByVal strNewSubject As String, ByVal strFolder As String, ByVal strClassification As String,
                            ByVal strLibCode As String, ByVal strNote As String, ByVal strReference As String, ByVal strCodDate As String,
                            ByVal strCareOf As String, ByVal strCareOfDate As String)
        ' Card type 1 takes the writer as given; for other types strWriterID is a user ID, turned
        ' into that account's FullName, e.g. "0001" becomes that user's full name, so it compares
        ' with the name loaded into oldWRITER.
        Dim strWriter As String = strWriterID
        If NewDocType <> 1 Then strWriter = objUserAccounts.UserID(strWriterID).FullName

        ' Old values are read at the loaded type, CurrentDocType, while rows are written with
        ' NewDocType; every row, whatever field it traces, carries the new subject as its subject.
        subTraceChange(ID, CHANGE_SUBJECT, NewDocType, strNewSubject, oldSUBJECT(CurrentDocType), strNewSubject)
        subTraceChange(ID, CHANGE_FOLDER, NewDocType, strNewSubject, oldFOLDER(CurrentDocType), strFolder)
        subTraceChange(ID, CHANGE_WRITER, NewDocType, strNewSubject, oldWRITER(CurrentDocType), strWriter)
        subTraceChange(ID, CHANGE_REFERENCE, NewDocType, strNewSubject, oldREF(CurrentDocType), strReference)
        subTraceChange(ID, CHANGE_CLASSIFICATION, NewDocType, strNewSubject, oldCLASSIFICATION(CurrentDocType), strClassification)
        ' The loaded library is kept as a name, so it is turned into its code through
        ' objDocLibCollection before comparing with strLibCode; a Nothing name is looked up as "".
        subTraceChange(ID, CHANGE_DOC_LIB, NewDocType, strNewSubject, objDocLibCollection.LibName(If(oldDOCLIB(CurrentDocType), "")).Code, strLibCode)
        ' Both sides of each date comparison end in yyyy-MM-dd, so a day loaded in the display
        ' form and saved in the stored form writes no row.
        subTraceChange(ID, CHANGE_DOC_DATE, NewDocType, strNewSubject, fnTraceDate(oldDATE(CurrentDocType)), strVdate)
        ' Receive date and care-of are traced only when the card was loaded as type 1, whatever
        ' NewDocType is.
        If CurrentDocType = 1 Then
            subTraceChange(ID, CHANGE_RECEIVE_DATE, NewDocType, strNewSubject, fnTraceDate(oldRECEIVED_DATE(CurrentDocType)), strCodDate)
            subTraceChange(ID, CHANGE_CARE_OF, NewDocType, strNewSubject, oldCARE_OF(CurrentDocType), strCareOf)
        End If
    End Sub

    ''' <summary>
    ''' Writes one row through subAddTrace when the values differ, with no file name and no message;
    ''' Nothing and "" count as equal, so a field going from Nothing to empty writes nothing.
    ''' </summary>
    Private Sub subTraceChange(ByVal ID As Integer, ByVal intActionID As Integer, ByVal intDocType As Integer, ByVal strSubject As String,
                               ByVal strOld As String, ByVal strNew As String)
        If If(strOld, "") <> If(strNew, "") Then
            subAddTrace(ID, intActionID, "", intDocType, strSubject, strOld, strNew, "")
        End If
    End Sub

    ''' <summary>
    ''' A date as the card shows it, in the yyyy-MM-dd form the save writes.
    ''' </summary>
    Private Function fnTraceDate(ByVal strDate As String) As String
        ' IsDate and CDate read the text by the current culture; text that is not a date, such as
        ' "" or a free note, comes back unchanged, with Nothing as "".
        If IsDate(strDate) Then Return Format(CDate(strDate), "yyyy-MM-dd") Else Return If(strDate, "")
    End Function

End Module
