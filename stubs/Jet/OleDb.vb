' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0) that DataSource reads Access files
' through: Mono's System.Data.OleDb is not implemented. A VB project that links this file (with no
' Namespace, it lands in the project's root namespace) has its OleDbConnection, OleDbCommand and
' OleDbDataReader, and its OleDb.OleDbCommand and the like, bound here instead of to System.Data.OleDb.
' The Access file named by the connection's Data Source is a plain text file: each table starts with a
' line "[table]", then a line of its column names and a line a row, the fields separated by tabs; an
' empty field is NULL, and a field written as a date (yyyy-MM-dd, with or without HH:mm[:ss]) is a Date,
' as in Jet's Date/Time columns. A command runs "SELECT * | column, ... FROM table" on it.
Friend Module OleDb

    Public Class OleDbConnection
        Private ReadOnly strFile As String
        Friend Tables As Dictionary(Of String, List(Of String()))

        Public Sub New(ByVal connectionString As String)
            For Each strPart As String In connectionString.Split(";"c)
                If strPart.Contains("=") AndAlso strPart.Split("="c)(0).Trim.ToLower = "data source" Then
                    strFile = strPart.Substring(strPart.IndexOf("="c) + 1).Trim
                End If
            Next
        End Sub

        Public Sub Open()
            Tables = New Dictionary(Of String, List(Of String()))(StringComparer.OrdinalIgnoreCase)
            Dim lstRows As List(Of String()) = Nothing
            For Each strLine As String In IO.File.ReadAllLines(strFile)
                If strLine.StartsWith("[") AndAlso strLine.TrimEnd.EndsWith("]") Then
                    lstRows = New List(Of String())
                    Tables(strLine.Trim.Trim("["c, "]"c)) = lstRows
                ElseIf lstRows IsNot Nothing AndAlso strLine.Trim <> "" Then
                    lstRows.Add(strLine.Split(ControlChars.Tab))
                End If
            Next
        End Sub

        Public Sub Close()
            Tables = Nothing
        End Sub
    End Class

    Public Class OleDbCommand
        Public CommandText As String
        Public Connection As OleDbConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(CommandText,
                "^\s*select\s+(.+?)\s+from\s+\[?([^\]]+?)\]?\s*;?\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New InvalidOperationException("Syntax error in query expression '" & CommandText & "'.")
            If Connection Is Nothing OrElse Connection.Tables Is Nothing Then Throw New InvalidOperationException("ExecuteReader requires an open connection.")
            Dim strTable As String = m.Groups(2).Value.Trim
            If Not Connection.Tables.ContainsKey(strTable) Then
                Throw New InvalidOperationException("The Microsoft Jet database engine cannot find the input table or query '" & strTable & "'.")
            End If
            Dim lstRows As List(Of String()) = Connection.Tables(strTable)
            Dim strColumns() As String = If(lstRows.Count = 0, New String() {}, lstRows(0))
            If m.Groups(1).Value.Trim <> "*" Then
                strColumns = m.Groups(1).Value.Split(","c).Select(Function(c) c.Trim.Trim("["c, "]"c)).ToArray
                For Each strColumn As String In strColumns
                    If Not lstRows(0).Contains(strColumn, StringComparer.OrdinalIgnoreCase) Then
                        Throw New InvalidOperationException("No value given for one or more required parameters: " & strColumn & ".")
                    End If
                Next
            End If
            Return New OleDbDataReader(lstRows, strColumns)
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly lstRows As List(Of String())
        Private ReadOnly strColumns() As String
        Private intRow As Integer = 0

        Friend Sub New(ByVal rows As List(Of String()), ByVal columns() As String)
            lstRows = rows
            strColumns = columns
        End Sub

        Public Function Read() As Boolean
            intRow += 1
            Return intRow < lstRows.Count
        End Function

        ''' <summary>The field of the current row under this column (NULL for an empty field, a Date for a date).</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                If Not strColumns.Contains(name, StringComparer.OrdinalIgnoreCase) Then Throw New IndexOutOfRangeException(name)
                Dim i As Integer = Array.FindIndex(lstRows(0), Function(c) String.Equals(c, name, StringComparison.OrdinalIgnoreCase))
                Dim strRow() As String = lstRows(intRow)
                If i >= strRow.Length OrElse strRow(i) = "" Then Return DBNull.Value
                Dim datField As Date
                If Date.TryParseExact(strRow(i), {"yyyy-MM-dd", "yyyy-MM-dd HH:mm", "yyyy-MM-dd HH:mm:ss"}, Globalization.CultureInfo.InvariantCulture,
                                      Globalization.DateTimeStyles.None, datField) Then Return datField
                Return strRow(i)
            End Get
        End Property

        Public Sub Close()
        End Sub
    End Class

End Module
