''' <summary>
''' Builds a comma-separated keyword text for a document and writes such text into the Keywords
''' column of that document's table. fnParseKeywords reads keyword IDs from spParseKeywords14 and
''' maps each one through objKeywords. subAddParsedKeywords stores a given list, but only when
''' AddKeywordsToSubject is set in the employees row with ID '0000'.
''' </summary>
Module modKeywords


    Public Sub subAddParsedKeywords(ByVal ID As Integer, ByVal DocType As Integer, ByVal strKeywordsList As String)

        ' fuegt die parsed KorrespondenzKeywordIDs in die Datenbank als Liste von IDs ein.
        ' daz ist damit wir bei Suche die Volltext indexierung nutzen können

        '9.1.25 nicht mehr in Dokumetenmodule aufrufen sondern im Databasemodul

        Dim conn As SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand
        Dim strCmd As String
        Dim strTable As String

        ' in jalvizo wird keine Info aus die Tabelle employees dazu geholt - deswegen return
        If Not CBool(fnLookup("AddKeywordsToSubject", "employees", "ID='0000'")) Then
            Exit Sub
        End If

        conn = New SqlClient.SqlConnection(connStr)


        ' DocType 1, 2 or 4 picks the table. Any other value leaves strTable Nothing, and the
        ' failing UPDATE reaches the caller because no Catch is present.
        Select Case DocType
            Case 1
                strTable = "[in letters]"
            Case 2
                strTable = "[out letters]"
            Case 4
                strTable = "[out letters nail]"
        End Select

        ' The closing bracket of the table name ends the identifier, so SET may follow without a
        ' space.
        strCmd = "UPDATE " & strTable & "SET Keywords=@Keywords WHERE id=" & ID.ToString

        conn.Open()
        Try
            cmd = New SqlClient.SqlCommand(strCmd, conn)
            cmd.Parameters.AddWithValue("@Keywords", If(strKeywordsList, ""))
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Rows whose keywords are Tax and Rent give "Tax, Rent" once the trailing ", " is cut. No rows
    ''' give "", and an error shows a message and returns Nothing.
    ''' </summary>
    Public Function fnParseKeywords(ByVal ID As Integer, ByVal DocType As Integer) As String


        Dim conn As SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim KeywordID As Integer
        Dim strKeywordID As String

        Try
            conn = New SqlClient.SqlConnection(connStr)


            cmd = New SqlClient.SqlCommand
            strKeywordID = ""
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "spParseKeywords14"
            cmd.Connection = conn
            cmd.Parameters.AddWithValue("@ID", ID)
            cmd.Parameters.AddWithValue("@DocType", DocType)

            conn.Open()

            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While dr.Read()
                KeywordID = CInt(dr("DocKeywordID"))
                strKeywordID = strKeywordID & objKeywords.KeywordID(KeywordID).Keyword & ", "
            End While

            conn.Close()

            If strKeywordID <> "" Then
                fnParseKeywords = Left(strKeywordID, Len(strKeywordID) - 2)
            Else
                fnParseKeywords = strKeywordID
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If conn IsNot Nothing Then conn.Close()
        End Try

    End Function

End Module
