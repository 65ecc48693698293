' Produces and stores the comma-separated keyword names of a letter. fnParseKeywords gets a
' document's keyword IDs from the spParseKeywords14 stored procedure and maps each one to its name
' through objKeywords. subAddParsedKeywords writes such a list into the Keywords column of the
' letter table chosen by DocType. It writes only when the AddKeywordsToSubject value read through
' fnLookup converts to True.
Imports System.Windows.Forms
Imports System.Data.SqlClient

Module modKeywords

    Public Sub subAddParsedKeywords(ByVal ID As Integer, ByVal DocType As Integer, ByVal strKeywordsList As String)
        ' --------------------------------------------------------------------------------
        ' Procedure: subAddParsedKeywords
        ' Purpose  : stores the keywords list in the letter's record
        ' --------------------------------------------------------------------------------
        If Not CBool(fnLookup("AddKeywordsToSubject", "employees", "ID" & "='" & "0000" & "'")) Then Exit Sub
        Dim cn As New SqlConnection(connStr)
        Dim cmd As SqlCommand
        Dim strResult As String
        Dim strLetterTable As String
        Dim strSQL As String
        ' Only DocType values 1, 2 and 4 select a table. Any other value leaves no table name, so
        ' the statement fails at ExecuteNonQuery and the exception reaches the caller after
        ' Finally closes the connection.
        Select Case DocType
            Case 1
                strLetterTable = "[in letters]"
            Case 2
                strLetterTable = "[out letters]"
            Case 4
                strLetterTable = "[out letters nail]"
        End Select

        strSQL = "UPDATE " & strLetterTable & "SET Keywords=@Keywords WHERE id=" & ID.ToString
        strResult = strSQL
        ' Open sits outside the Try, so a failed open passes straight to the caller.
        cn.Open()
        Try
            cmd = New SqlCommand(strResult, cn)
            ' A Nothing list is stored as an empty string.
            cmd.Parameters.AddWithValue("@Keywords", If(strKeywordsList, ""))
            cmd.ExecuteNonQuery()
        Finally
            cn.Close()
        End Try

    End Sub
    Public Function fnParseKeywords(ByVal ID As Integer, ByVal DocType As Integer) As String
        ' --------------------------------------------------------------------------------
        ' Procedure: fnParseKeywords
        ' Purpose  : parses keyword IDs from cabinet, returns the names of the keywords as a comma separated list
        '            This is used in conjuntion with  OCR
        ' --------------------------------------------------------------------------------
        Try
            Using cn As New SqlConnection(connStr)
                Dim cmd As New SqlCommand
                Dim DocKeywordID As Integer
                Dim strKeywordsList As String = ""
                Dim myReader As SqlDataReader
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "spParseKeywords14"
                cmd.Connection = cn
                ' Create the parameters
                cmd.Parameters.AddWithValue("@ID", ID)
                cmd.Parameters.AddWithValue("@DocType", DocType)
                cn.Open()
                'execute the sproc
                myReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                While myReader.Read
                    DocKeywordID = myReader("DocKeywordID")

                    ' Each ID is resolved to its name through objKeywords, and every name is
                    ' followed by ", ".
                    strKeywordsList = strKeywordsList & objKeywords.KeywordID(DocKeywordID).Keyword & ", "
                End While

                cn.Close()

                ' The trailing ", " is cut off: rows for "Tax" and "Invoice" build "Tax, Invoice,
                ' " and return "Tax, Invoice". No rows returns "".
                If Not strKeywordsList = "" Then
                    fnParseKeywords = Left(strKeywordsList, Len(strKeywordsList) - 2)
                Else
                    fnParseKeywords = strKeywordsList
                End If
            End Using

        Catch ex As Exception
            ' After an error the function returns Nothing rather than "".
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Module
