''' <summary>
''' Stores a comma-free keyword text (whatever fnParseKeywords or the caller supplies) in the
''' Keywords column of one of three letter tables: "[in letters]", "[out letters]" or "[out letters
''' nail]". subAddParsedKeywords writes one given list to one row, and only when
''' bolAddKeywordsToSubject is True. subAddKeywordsToTable rebuilds the column for every row of all
''' three tables, calling fnParseKeywords per ID. It reads IDs on one connection while writing on a
''' second, because an open reader keeps its connection busy.
''' </summary>
Module modKeywords

    Public Sub subAddParsedKeywords(ByVal ID As Integer, ByVal DocType As Integer, ByVal strKeywordsList As String)
        ' When the global flag is False the call returns before any connection is created, so
        ' nothing is written.
        If bolAddKeywordsToSubject = False Then Exit Sub
        Dim dbConn As New SqlClient.SqlConnection(connStr)
        Dim dbComm As SqlClient.SqlCommand
        Dim strSQL As String
        Dim strTable As String 'letters names

        ' The table is chosen from DocType, for example enumDocType.Out targets "[out letters]";
        ' only these three values set strTable.
        Select Case DocType
            Case enumDocType.In
                strTable = "[in letters]"
            Case enumDocType.Out
                strTable = "[out letters]"
            Case enumDocType.OutNail
                strTable = "[out letters nail]"
        End Select

        ' ID is an Integer, so its text can only be digits and a sign, while the keyword text goes
        ' through a parameter.
        strSQL = "UPDATE " & strTable & "SET Keywords=@Keywords WHERE id=" & ID.ToString
        Try
            dbConn.Open()
            dbComm = New SqlClient.SqlCommand(strSQL, dbConn)
            ' A Nothing list is stored as an empty string, so the parameter always carries a
            ' value.
            dbComm.Parameters.AddWithValue("@Keywords", If(strKeywordsList, String.Empty))
            dbComm.ExecuteNonQuery()
        Finally
            ' Runs whether or not the update throws; any exception still reaches the caller after
            ' the connection is closed.
            dbConn.Close()
        End Try
    End Sub

    Public Sub subAddKeywordsToTable()
        Dim strSQL As String
        Dim dbConn As New SqlClient.SqlConnection(connStr)
        Dim dbConn2 As New SqlClient.SqlConnection(connStr)
        Dim dbComm As SqlClient.SqlCommand
        Dim dbComm2 As SqlClient.SqlCommand
        Dim drConn As SqlClient.SqlDataReader
        Dim strList As String
        Dim strUpdateSQL As String

        ' The three passes are identical except for the table name and the DocType handed to
        ' fnParseKeywords.
        Try
            'in
            strSQL = "SELECT ID FROM [in letters]"
            Cursor.Current = Cursors.WaitCursor
            dbComm = New SqlClient.SqlCommand(strSQL, dbConn)
            dbConn.Open()
            ' CloseConnection ties dbConn's lifetime to the reader, and the reader keeps dbConn
            ' busy, so each update uses dbConn2, opened and closed once per row.
            drConn = dbComm.ExecuteReader(CommandBehavior.CloseConnection)

            Do While drConn.Read
                strList = fnParseKeywords(drConn("ID"), enumDocType.In)
                strUpdateSQL = "UPDATE [in letters] SET Keywords=@Keywords WHERE id=" & drConn("ID").ToString
                dbConn2.Open()
                dbComm2 = New SqlClient.SqlCommand(strUpdateSQL, dbConn2)
                dbComm2.Parameters.AddWithValue("@Keywords", If(strList, String.Empty))
                dbComm2.ExecuteNonQuery()
                dbConn2.Close()
            Loop
            ' Closing dbConn ends this pass's reader, so the same connection object can be
            ' reopened for the next table.
            dbConn.Close()
            Cursor.Current = Cursors.Default
            'out
            strSQL = "SELECT ID FROM [out letters]"
            Cursor.Current = Cursors.WaitCursor
            dbComm = New SqlClient.SqlCommand(strSQL, dbConn)
            dbConn.Open()
            drConn = dbComm.ExecuteReader(CommandBehavior.CloseConnection)

            Do While drConn.Read
                strList = fnParseKeywords(drConn("ID"), enumDocType.Out)
                strUpdateSQL = "UPDATE [out letters] SET Keywords=@Keywords WHERE id=" & drConn("ID").ToString
                dbConn2.Open()
                dbComm2 = New SqlClient.SqlCommand(strUpdateSQL, dbConn2)
                dbComm2.Parameters.AddWithValue("@Keywords", If(strList, String.Empty))
                dbComm2.ExecuteNonQuery()
                dbConn2.Close()
            Loop
            dbConn.Close()
            Cursor.Current = Cursors.Default
            'out nail
            strSQL = "SELECT ID FROM [out letters nail]"
            Cursor.Current = Cursors.WaitCursor
            dbComm = New SqlClient.SqlCommand(strSQL, dbConn)
            dbConn.Open()
            drConn = dbComm.ExecuteReader(CommandBehavior.CloseConnection)

            Do While drConn.Read
                strList = fnParseKeywords(drConn("ID"), enumDocType.OutNail)
                strUpdateSQL = "UPDATE [out letters nail] SET Keywords=@Keywords WHERE id=" & drConn("ID").ToString
                dbConn2.Open()
                dbComm2 = New SqlClient.SqlCommand(strUpdateSQL, dbConn2)
                dbComm2.Parameters.AddWithValue("@Keywords", If(strList, String.Empty))
                dbComm2.ExecuteNonQuery()
                dbConn2.Close()
            Loop
            dbConn.Close()
            Cursor.Current = Cursors.Default
        Finally
            ' Also reached on failure: closes whichever reader and connections are still open and
            ' restores the normal cursor before the exception propagates.
            If drConn IsNot Nothing Then drConn.Close()
            dbConn2.Close()
            dbConn.Close()
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Module
