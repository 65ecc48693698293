' Holds keywords in a list and in one hashtable keyed by both the lowercased word and the ID, so
' the indexer finds a keyword by word in any case and KeywordID finds it by ID. Add enters both
' keys before the list, and Remove takes the item from the list before dropping both keys.
' ClearHash empties only the table, after which keyed lookups return Nothing while Item still
' reads the list.
Option Strict On
Option Explicit On


Public Class KeywordCollection

    Inherits CollectionBase
    Dim objKeywordHashTable As New Hashtable

    Public ReadOnly Property KeywordHashtable() As Hashtable
        Get
            Return objKeywordHashTable
        End Get
    End Property

    Public Sub Add(ByVal newKeyword As KeyWord)
        ' The lowercased word and the ID share one table, so either repeated key throws before the
        ' list holds the keyword, and a word key already added is taken out again.
        KeywordHashtable.Add(newKeyword.Keyword.ToLower, newKeyword)
        Try
            KeywordHashtable.Add(newKeyword.ID, newKeyword)
        Catch
            KeywordHashtable.Remove(newKeyword.Keyword.ToLower)
            Throw
        End Try
        List.Add(newKeyword)
    End Sub

    Public Sub Remove(ByVal oldKeyword As KeyWord)
        ' Throws if the keyword is not in the list, before either key is removed.
        List.Remove(oldKeyword)
        KeywordHashtable.Remove(oldKeyword.Keyword.ToLower)
        KeywordHashtable.Remove(oldKeyword.ID)
    End Sub

    Public Sub ClearHash()
        KeywordHashtable.Clear()
    End Sub

    Default Public ReadOnly Property Keyword(ByVal strKeyword As String) As KeyWord
        Get
            Dim obj As Object = KeywordHashtable.Item(strKeyword.ToLower)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, KeyWord)
        End Get
    End Property

    Public ReadOnly Property KeywordID(ByVal intKeywordID As Integer) As KeyWord
        Get
            ' A missing ID yields Nothing, not an exception.
            Dim obj As Object = KeywordHashtable.Item(intKeywordID)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, KeyWord)
        End Get
    End Property

    Public Property Item(ByVal index As Integer) As KeyWord
        Get
            Dim obj As Object = List.Item(index)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, KeyWord)
        End Get
        Set(ByVal Value As KeyWord)
            List.Item(index) = Value
        End Set
    End Property
End Class
