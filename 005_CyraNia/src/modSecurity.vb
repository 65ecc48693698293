Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.CallType
Imports Microsoft.VisualBasic.Conversion


Imports System.DirectoryServices
Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Wraps document-permission maintenance, database housekeeping and licence bookkeeping in routines
''' that read shared globals such as VER, connStr, intTimeOut and EmployeeID. Most permission
''' routines act only when VER is 3, and each opens its own SqlConnection to run one stored
''' procedure, showing any exception in a message box instead of rethrowing it. Activation works by
''' comparing Hash of a stored user ID with a stored key from the per-user settings. fnTSLicense
''' sets the module field TS, which SubUpdateLIC later reads, so fnTSLicense must run first for the
''' terminal-server description to be built.
''' </summary>
Module modSecurity                              'CyraNia-SecurityModule

 
#Region "Main Code Parts"
    'DocPermissions for a single document/card/...
    Public Function fnDocPermission(strFullPath As String, DocType As Integer) As Integer

        ' If VER is not 3, or the stored value matches none of the cases below, the function ends
        ' without Return and yields the Integer default 0.
        If VER = 3 Then
            'This is a simplyfied permission check of CyraNia Plus
            Dim strFilename As String = Path.GetFileNameWithoutExtension(strFullPath)
            ' The document ID is taken from the leading digits of the file name, so a file named
            ' 125.pdf gives 125, and a name with no leading digits gives 0.
            Dim DocID As Integer = CInt(Val(strFilename))

            ' The single quotes in EmployeeID are doubled because the condition is passed as
            ' literal SQL text.
            Dim strPermissionType As String = fnLookup("PermissionType", "tbDocPermissions", "DocID=" & DocID & " AND EmployeeID='" & Replace(EmployeeID, "'", "''") & "' AND DocType=" & DocType)

            ' The lookup returns text, so the cases are compared as strings: a missing row gives
            ' an empty string and maps to 2, the same as "-1".
            Select Case strPermissionType
                Case "" 'If there is no record then everyone has only read permissions
                    Return 2
                Case "0" 'No shared restrictions
                    Return 1
                Case "-1" 'Full permissions
                    Return 2
            End Select
        End If

    End Function


    'This routine checks which permissions the current card has, done for backup reasons only
    Public Sub subUpdateSharedFoldersOfCard(ID As Integer, DocType As Integer)

        ' Errors are reported to the user and swallowed, so the caller cannot tell whether the
        ' procedure ran.
        Try
            If VER = 3 Then

                ' No CommandTimeout is set here, unlike the reset routines, so the SqlCommand
                ' default applies.
                Using conn As New SqlConnection(connStr)
                    Dim cmd As New SqlCommand()
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.CommandText = "spDocPermissionsSharedFoldersCard"
                    cmd.Connection = conn
                    cmd.Parameters.AddWithValue("@DocID", ID)
                    cmd.Parameters.AddWithValue("@DocType", DocType)

                    conn.Open()
                    cmd.ExecuteNonQuery()
                    conn.Close()
                End Using
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    'Here the call is done to add doc security to a newly created card
    Public Sub subAddSecurityToNewCard(ID As Integer, DocType As Integer)

        Try
            If VER = 3 Then


                ' Adding security to a new card is the same stored-procedure call as updating an
                ' existing card's shared folders.
                subUpdateSharedFoldersOfCard(ID, DocType)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    'This routine deletes all permissions with a right click, done for backup reasons only
    Public Sub subRemoveAllPermissions()


        Try
            If VER = 3 Then
                Using conn As New SqlConnection(connStr)
                    Dim cmd As New SqlCommand()
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.CommandText = "spDocPermissionsRemoveAll"
                    cmd.Connection = conn
                    ' Timeouts come from the shared intTimeOut, because these whole-table
                    ' procedures can run longer than the default.
                    cmd.CommandTimeout = intTimeOut

                    conn.Open()
                    cmd.ExecuteNonQuery()
                    conn.Close()
                End Using
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub subResetSharedPermissions()
        Try
            If VER = 3 Then
                Using conn As New SqlConnection(connStr)
                    Dim cmd As New SqlCommand()
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.CommandText = "spDocPermissionsSharedFolders"
                    cmd.Connection = conn
                    cmd.CommandTimeout = intTimeOut

                    conn.Open()
                    cmd.ExecuteNonQuery()
                    conn.Close()
                End Using
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub subResetDocPermissions()
        Try
            If VER = 3 Then
                Using conn As New SqlConnection(connStr)
                    Dim cmd As New SqlCommand()
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.CommandText = "spDocPermissionsAdmin"
                    cmd.Connection = conn
                    cmd.CommandTimeout = intTimeOut

                    conn.Open()
                    cmd.ExecuteNonQuery()
                    conn.Close()
                End Using
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' No return type is declared, so the result is an Object. There is no error handling, so
    ''' connection or query exceptions reach the caller.
    ''' </summary>
    Public Function fnGetDbaseName()

        Dim strData As String
        Dim strSQL As String
        strSQL = "SELECT db_name()"

        Dim conn As New SqlConnection(connStr)
        Dim cmd As New SqlCommand()
        cmd.CommandType = CommandType.Text
        cmd.CommandText = strSQL
        cmd.Connection = conn
        cmd.CommandTimeout = intTimeOut

        conn.Open()
        ' ExecuteScalar returns the first column of the first row, here the name of the database
        ' that connStr points to.
        strData = cmd.ExecuteScalar
        conn.Close()

        fnGetDbaseName = strData


    End Function

    'for backup restore purposes ----------------------
    Public Sub subShrinkDbase()
        Try
            Dim conn As New SqlConnection(connStr)
            Dim cmd As New SqlCommand()

            cmd.CommandType = CommandType.Text
            ' The database name is inserted into the DBCC text unquoted, and a target percent of 0
            ' asks SQL Server to release as much free space as it can.
            cmd.CommandText = "DBCC SHRINKDATABASE (" & fnGetDbaseName() & ", 0); "
            cmd.Connection = conn
            cmd.CommandTimeout = intTimeOut

            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    'This routine will create a temp table for permissions of employee
    Public Sub xsubCreateTempPermissionTable()

        Dim cnADO As New SqlConnection(connStr)
        Dim cmdADO As New SqlCommand

        ' With this handler, any failing step shows its message and Resume Next continues with the
        ' following line. A DROP that fails because the table does not exist therefore still lets
        ' the CREATE run.
        On Error GoTo err_

        Dim strField As String
        Dim strSql As String
        ' The collation of employees.ID is read so the new EmployeeID column can be declared with
        ' the same collation.
        strSql = "Select COLLATION_NAME FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'employees'  AND COLUMN_NAME = 'ID'"

        cnADO.Open()

        cmdADO = New SqlCommand(strSql, cnADO)

        strField = cmdADO.ExecuteScalar()

        cmdADO.Dispose()
        cmdADO = Nothing

        strSql = " DROP TABLE [dbo].[tbDocPermissionsTemp]"
        cmdADO = New SqlCommand(strSql, cnADO)
        cmdADO.ExecuteNonQuery()
        cmdADO.Dispose()

        strSql = "CREATE TABLE [dbo].[tbDocPermissionsTemp](" &
                    "	[DocID] [int] NOT NULL," &
                    "	[EmployeeID] [nvarchar](50) COLLATE " & strField & " NOT NULL," &
                    "	[DocType] [tinyint] NOT NULL," &
                    "	[PermissionType] [smallint] NULL" &
                    ")"
        cmdADO = New SqlCommand(strSql, cnADO)
        cmdADO.ExecuteNonQuery()

        cmdADO.Dispose()
        cnADO.Close()

        Exit Sub
err_:
        MessageBox.Show(Err.Description, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Resume Next


    End Sub

    Public Sub subResetDocPermissionsPersonal()
        Try
            If VER = 3 Then
                Using conn As New SqlConnection(connStr)
                    Dim cmd As New SqlCommand()
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.CommandText = "spDocPermissionsPersonal"
                    cmd.Connection = conn


                    conn.Open()
                    cmd.ExecuteNonQuery()
                    conn.Close()
                End Using
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    'This routine will reset all permissions
    Public Sub subResetPermissions()

        Try
            ' If the worker is already running, the call is ignored rather than queued, so a
            ' second reset request during a run does nothing.
            If frCyraNiaMain.BackgroundWorker.IsBusy <> True Then
                frCyraNiaMain.BackgroundWorker.RunWorkerAsync()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Function Hash(ByVal text As String) As String
        Dim i As Long

        Dim mistrement As Object
        Dim CODI_FINAL As String

        mistrement = 1
        For i = 1 To Len(text)
            ' Each step multiplies the running value by the position and the character code, then
            ' takes the square root. For "A" this gives the square root of 1*1*65, about 8.06.
            mistrement = (mistrement * i * Asc(Mid(text, i, 1))) ^ (1 / 2)
        Next i

        ' Calling Rnd with a negative argument and then Randomize with a number makes the sequence
        ' repeatable, so the same text always yields the same eight characters.
        Rnd(-1)
        Randomize(mistrement)
        For i = 1 To 8
            ' Int(Rnd*256) Mod 9 gives 0 to 8, and adding the character code of "0" turns that
            ' into one of the digit characters "0" through "8".
            CODI_FINAL = CODI_FINAL & Chr(Int(Rnd * &H100) Mod &H9 + &H30)
        Next i

        Hash = CODI_FINAL
    End Function

    Public Function fnCheckActivationKey() As Boolean

        Dim Activationkey As String
        Dim UserID As String

        ' Both values come from the per-user VB settings store, and "NA" is the default that marks
        ' a missing entry.
        Activationkey = GetSetting("cyrania14", "Titlebar", "HASH", "NA")
        UserID = GetSetting("cyrania14", "Titlebar", "UserID", "NA")

        'If development version there is no key
        If VER = 9 Then
            ' When VER is 9, no key is checked and the result is always True.
            Return True

        ElseIf UserID = "NA" Then    'If no key stored local
            Return False

        ElseIf Activationkey = "NA" Then
            Return False

        ElseIf Hash(UserID) = Activationkey Then
            Return True

        Else
            Return False

        End If


    End Function

    'This routine determines the TS version, by checking the registry
    Dim TS As Integer


    Public Function fnTSLicense() As String

        Dim regSettings As RegistryKey
        Dim strDescription As String

        regSettings = Registry.LocalMachine.OpenSubKey("Software\dorrenex\cyrania14")

        If IsNothing(regSettings) Then
            TS = 0
        Else
            ' A missing subkey or value leaves TS at 0. The module field keeps this result for
            ' SubUpdateLIC.
            TS = regSettings.GetValue("ts", 0)
        End If

        If TS = 1 Then
            ' In terminal-server mode, the identifier is derived from the logged-on user instead
            ' of the computer, so users sharing one machine get separate identifiers.
            strDescription = Environment.UserName.GetHashCode().ToString & "-" & VER
        Else
            strDescription = My.Computer.Name.GetHashCode().ToString & "-" & VER
        End If

        fnTSLicense = strDescription

    End Function

    Public Sub subSetVersion()
        '3 = CyraNia
        '4 = CyraNia plus

        Dim strdummy0 As String
        Dim strdummy2 As String

        ' Only the first character of the stored Ver value is kept, with 1 as the default when
        ' nothing is stored.
        strdummy0 = Microsoft.VisualBasic.Left(GetSetting("cyrania14", "titlebar", "Ver", 1), 1)
        strdummy2 = strdummy0 & My.Computer.GetHashCode()
        ' The saved value is that first character followed by a hash of the My.Computer object.
        ' Reading back its first character leaves VER unchanged, for example "3" plus any suffix
        ' still gives 3.
        SaveSetting("cyrania14", "Titlebar", "Ver", strdummy2)
        VER = CInt(Left(GetSetting("cyrania14", "titlebar", "Ver", 1), 1))

    End Sub

    Public Sub SubUpdateLIC(ByVal ID As String, ByVal Type As Integer, strSectionName As String)

        Dim strSQL As String

        Dim conn As New SqlConnection(connStr)
        Dim cmd As New SqlCommand

        Dim strDomain As String
        Dim strLogIn As String
        Dim strDescription As String

        Dim strHash As String
        Dim strVersion As String

        'Update others----------------------------------
        'Documentracking

        strDomain = Replace(Environment.UserDomainName, "'", "''")

        Dim strUser As String
        Dim strGeneric As String

        strUser = Replace(Environment.UserName, "'", "''")

        strGeneric = " / "

        ' This assumes objUserAccounts returns an account for EmployeeID, because FullName is read
        ' from it without a check.
        Dim usrAcc As UserAccount = objUserAccounts.UserID(EmployeeID)

        strLogIn = strUser & strGeneric & Replace(usrAcc.FullName, "'", "''")

        strVersion = My.Application.Info.Version.ToString

        ' Type 0 keys the row by machine name, with the user appended in terminal-server mode. Any
        ' other Type keys the row by the given section name.
        If Type = 0 Then
            If TS = 1 Then
                strDescription = Replace(Environment.MachineName, "'", "''") & "_TS_" & strLogIn
            Else
                strDescription = Replace(Environment.MachineName, "'", "''")
            End If
        Else
            strDescription = Replace(strSectionName, "'", "''")
        End If


        ' The key is stored only if Hash(ID) matches the locally saved activation key; otherwise
        ' the SQL keyword NULL is written.
        If Hash(ID) = GetSetting("cyrania14", "titlebar", "HASH", "") Then
            strHash = Hash(ID).ToString
        Else
            strHash = "NULL"
        End If

        ' From here on, any failure in the count, the connection or the statement is skipped
        ' silently, so no row may be written and no message is shown.
        On Error Resume Next

        ' Description acts as the row key: a new description gets an INSERT, and an existing one
        ' has its ID, key, version, login and timestamp updated.
        If fnCountRecords_2("tbLic", "Description='" & strDescription & "'") = 0 Then
            strSQL = "INSERT INTO tbLic(ID,Description,Type,ActivationKey,Domain,LogInName, DPVersion ,LastLog) " &
                            " VALUES('" & Replace(ID, "'", "''") & "','" &
                            strDescription & "'," &
                            Type & "," &
                            strHash & ",'" &
                            strDomain & "','" &
                            strLogIn & "','" &
                            strVersion & "'," &
                            "getdate())"

        Else
            strSQL = "UPDATE tbLic SET " &
                            "ID='" & Replace(ID, "'", "''") & "', " &
                            "ActivationKey=" & strHash & ", " &
                            " DPVersion='" & strVersion & "', " &
                            " LogInName='" & strLogIn & "',LastLog=getdate() " &
                            "WHERE Description='" & strDescription & "'"
        End If


        conn.Open()

        cmd = New SqlCommand(strSQL, conn)
        ' ExecuteScalar is used only to run the INSERT or UPDATE, and its result is discarded.
        cmd.ExecuteScalar()
        conn.Close()


    End Sub

#End Region

End Module
