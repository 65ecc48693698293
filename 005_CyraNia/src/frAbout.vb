' Fills the About box with application, user, machine, SQL Server and edition details when the
' form loads. Most values come from saved settings under "cyrania14\locations" or from shared
' globals such as connStr, VER and EmployeeID. Two helpers query the server's catalog views for
' the database's files and collation. The edition text depends on VER, with an added suffix when a
' registry flag is set. The permissions button only appears for the Corporate edition.
Imports Microsoft.Win32
Public NotInheritable Class frAbout
    Private Sub frAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If any step fails, such as a missing account or registry key, load continues with the
        ' next statement and that label keeps its designer text.
        On Error Resume Next
        ' Runs before the edition Select below, which reads objSecurityLevelCollection in the
        ' Professional and Corporate cases.
        Call fnCreateSecurityLevelCollection()

        Dim ApplicationTitle As String
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", ApplicationTitle)

        lblConnStr.Text = connStr
        lblDBpath.Text = GetSetting("cyrania14", "locations", "MDF", "") & vbNewLine & GetSetting("cyrania14", "locations", "LDF", "")
        lblAppPath.Text = GetSetting("cyrania14", "locations", "AppPath", "")
        lblUser.Text = Environment.UserName & "  (" & Environment.UserName.GetHashCode.ToString & "-" & VER & ")"
        lblSQLservername.Text = GetSetting("cyrania14", "locations", "SQLServerMachineName", "")

        lblSqlVersion.Text = GetSetting("cyrania14", "locations", "SQLEdition", "") & " - " & GetSetting("cyrania14", "locations", "SQLProductVersion", "")

        lblComputer.Text = Environment.MachineName & "  (" & Environment.MachineName.GetHashCode.ToString & "-" & VER & ")"
        lblDbName.Text = GetSetting("cyrania14", "locations", "SQLServer", "")

        lblDbaseName.Text = fnGetDbaseName()

        ' Replaces the saved MDF/LDF paths set above with the files the server itself reports for
        ' this database.
        lblDBpath.Text = fnGetDBfiles(lblDbaseName.Text)

        lblCollation.Text = fnGetCollation(lblDbaseName.Text)

        Dim strEdition As String
        ' There is no Case Else, so any other VER leaves strEdition as Nothing and lblVer shows
        ' only the version number.
        Select Case VER
            Case 0 ' Reader
                strEdition = "CyraNia Reader"
                lblSecurity.Text = "Read Only"
                lblName.Text = objUserAccounts.UserID(EmployeeID).FullName
            Case 1 ' Express
                strEdition = "CyraNia Express"
                lblSecurity.Text = "Full Control"
                lblName.Visible = False
            Case 2 ' Professional
                strEdition = "CyraNia Professional"
                lblSecurity.Text = objSecurityLevelCollection.LevelID(intSecurityLevel).Name
                lblName.Text = objUserAccounts.UserID(EmployeeID).FullName
            Case 3 ' Corporate
                strEdition = "CyraNia Corporate"
                lblSecurity.Text = objSecurityLevelCollection.LevelID(intSecurityLevel).Name
                lblName.Text = objUserAccounts.UserID(EmployeeID).FullName & " - " & objSectionCollection(CStr(SectionID)).Name
                btPermissions.Visible = True
            Case 9 ' Express Free
                strEdition = "CyraNia Express Free"
                lblSecurity.Text = "Full Control"
                lblName.Visible = False
        End Select

        ' The "0000" account is always shown as Administrator with full control, whatever the
        ' edition.
        If EmployeeID = "0000" Then
            lblName.Text = "Administrator"
            lblSecurity.Text = "Full Control"
        End If

        Dim k As RegistryKey
        Dim v As Integer
        ' If a key in the chain is missing, OpenSubKey returns Nothing and the next OpenSubKey
        ' throws, so k stays Nothing and v falls back to 0 below.
        k = Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("dorrenex").OpenSubKey("cyrania14")
        If IsNothing(k) Then v = 0 Else v = k.GetValue("ts", 0)
        If v = 1 Then strEdition = strEdition & " (TS)"
        lblVer.Text = strEdition & " " & My.Application.Info.Version.ToString

        ' The memory totals are raw byte counts, one per line.
        lblOperatingSystem.Text = My.Computer.Info.OSFullName & vbCr & My.Computer.Info.OSVersion & vbCr & My.Computer.Info.TotalPhysicalMemory.ToString + vbCr + My.Computer.Info.AvailablePhysicalMemory.ToString

    End Sub

    ''' <summary>
    ''' Returns one line per physical file of the named database, such as "c:\data\x.mdf  (20 MB)".
    ''' sys.master_files counts size in 8 KB pages, so dividing by 128 gives MB with integer
    ''' truncation: 2560 pages becomes 20. Any error returns the exception text, which then appears
    ''' in the label.
    ''' </summary>
    Private Function fnGetDBfiles(ByVal strDBname As String) As String
        Dim cmd As System.Data.SqlClient.SqlCommand
        Dim objConnection As System.Data.SqlClient.SqlConnection
        Dim tmpConnStr As String = fnConnectionString("SQL")
        objConnection = New System.Data.SqlClient.SqlConnection(tmpConnStr)
        Try
            Dim Sql As String = "SELECT	Physical_Name ,mf.size/128 AS db_size " & _
                                " FROM sys.master_files mf" & _
                                " INNER Join sys.databases db ON db.database_id = mf.database_id where db.name=@name"
            objConnection.Open()
            cmd = New System.Data.SqlClient.SqlCommand(Sql, objConnection)
            ' A Nothing name becomes an empty string, which matches no database and yields an
            ' empty result.
            cmd.Parameters.AddWithValue("@name", If(strDBname, ""))
            cmd.ExecuteNonQuery()
            Dim strFileName As String = ""
            Dim dr As System.Data.SqlClient.SqlDataReader = cmd.ExecuteReader
            Dim str As String
            While dr.Read()
                str = dr.Item("Physical_Name").ToString.ToLower & "  (" & dr.Item("db_size").ToString & " MB)" & vbNewLine
                strFileName = strFileName & str
            End While
            dr.Close()
            objConnection.Close()
            Return strFileName
        Catch Ex As Exception
            objConnection.Close()
            Return Ex.Message
        End Try

    End Function
    ''' <summary>
    ''' Returns a language name derived from the database collation, the raw collation name when no
    ''' keyword matches, or "NA" on any error.
    ''' </summary>
    Private Function fnGetCollation(ByVal DbaseName As String) As String
        Dim tmpConnStr As String = fnConnectionString("SQL")
        Dim objConnection As System.Data.SqlClient.SqlConnection
        objConnection = New System.Data.SqlClient.SqlConnection(tmpConnStr)
        Try
            objConnection.Open()
            Dim sSql As String = "SELECT COLLATION_NAME FROM sys.Databases where Name=@name"
            Dim oCommand As New System.Data.SqlClient.SqlCommand(sSql, objConnection)
            oCommand.Parameters.AddWithValue("@name", If(DbaseName, ""))
            ' When no database matches, ExecuteScalar returns Nothing and ToString throws, so the
            ' Catch returns "NA".
            Dim tmpStr = oCommand.ExecuteScalar.ToString
            objConnection.Close()

            ' These checks run in order, so a later match replaces an earlier one. For example,
            ' "Cyrillic_General_CI_AS" gives "Russian" and "SQL_Latin1_General_CP1_CI_AS" gives
            ' "English".
            If tmpStr.ToLower Like "*hebrew*" Then tmpStr = "Hebrew"
            If tmpStr.ToLower Like "*arabic*" Then tmpStr = "Arabic"
            If tmpStr.ToLower Like "*french*" Then tmpStr = "French"
            If tmpStr.ToLower Like "*spanish*" Then tmpStr = "Spanish"
            If tmpStr.ToLower Like "*cyrillic*" Then tmpStr = "Russian"
            If tmpStr.ToLower Like "*chinese*" Then tmpStr = "Chinese"
            If tmpStr.ToLower Like "*latin*" Then tmpStr = "English"

            ' only relevant for English version
            Dim tmpCollation As String = fnLookup("Collation", "employees", "ID='" & "0000" & "'")
            ' For an English result, the Collation value stored on employee "0000" is shown
            ' instead when it differs, compared case-insensitively.
            If tmpStr = "English" Then
                If tmpCollation.ToLower <> tmpStr.ToLower Then tmpStr = tmpCollation
            End If

            objConnection.Close()
            Return tmpStr
        Catch Ex As Exception
            objConnection.Close()
            Return "NA"
        End Try
    End Function

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        Try
            ' Opens DownloadURL with the system's default handler. A failure is reported in a
            ' message box instead of closing the form.
            System.Diagnostics.Process.Start(DownloadURL)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    Private Sub btPermissions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPermissions.Click
        ' This button is only made visible in the Corporate case during load.
        subStartForm(frUserPermissions, Me, True)
    End Sub
End Class
