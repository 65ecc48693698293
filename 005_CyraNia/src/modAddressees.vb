Imports System.Data
Imports System.Data.SqlClient

Module modAddressees
    '
    Public Sub subPopulateAddressesListBox(ByVal CardID As Integer)
        Try
            ' Starts as Nothing so the Finally block can tell whether ExecuteReader ever returned
            ' a reader.
            Dim sqlr As SqlDataReader = Nothing
            Dim sqlCmd As SqlCommand
            Dim sqlConn As SqlConnection
            Dim tmpAddressee As Addressee
            Dim tmpCmd As String
            '
            tmpCmd = "Select * FROM [addressee] WHERE LetterID=" & CardID
            '
            frOutletter.lbAddressees.Items.Clear()
            ' One Addressee instance is created once and overwritten by each row, and only its
            ' Name and ID go into the list item; Email and FullAddress are read but not shown.
            tmpAddressee = New Addressee
            '
            sqlConn = New SqlConnection(connStr)
            ' The query text holds CardID as a number, so CardID 7 selects only rows whose
            ' LetterID is 7.
            sqlCmd = New SqlCommand(tmpCmd, sqlConn)
            '
            Try
                ' If Open throws, the Finally block still runs with sqlr still Nothing, and the
                ' outer Catch then shows the message.
                sqlConn.Open()
                '
                sqlr = sqlCmd.ExecuteReader(CommandBehavior.CloseConnection)
                '
                Do While sqlr.Read = True
                    '
                    tmpAddressee.ID = sqlr.Item("ID")

                    ' A NULL column becomes an empty string, because assigning DBNull to a String
                    ' field would throw.
                    If IsDBNull(sqlr.Item("addressee")) = True Then
                        tmpAddressee.Name = ""
                    Else
                        tmpAddressee.Name = sqlr.Item("addressee")
                    End If
                    '
                    If IsDBNull(sqlr.Item("email")) = True Then
                        tmpAddressee.Email = ""
                    Else
                        tmpAddressee.Email = sqlr.Item("email")
                    End If
                    '
                    If IsDBNull(sqlr.Item("FullAddress")) = True Then
                        tmpAddressee.FullAddress = ""
                    Else
                        tmpAddressee.FullAddress = sqlr.Item("FullAddress")
                    End If
                    '
                    frOutletter.lbAddressees.Items.Add(New MyList(tmpAddressee.Name, tmpAddressee.ID))
                Loop
                '
            Finally
                ' Because the reader was opened with CloseConnection, closing it also closes the
                ' connection.
                If sqlr IsNot Nothing Then sqlr.Close()
                ' This close covers the case where no reader was created; closing an already
                ' closed connection does not throw.
                sqlConn.Close()
            End Try
        Catch ex As Exception
            ' Any failure shows the message and leaves the rows already added in the list, so the
            ' list may be partly filled.
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '
End Module
