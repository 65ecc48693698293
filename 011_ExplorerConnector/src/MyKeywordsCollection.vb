' Holds keywords in a list and in a hashtable keyed by the lowercased word, with two default
' indexers: a String argument looks up the word in any letter case, and an Integer argument reads
' the list position.
Option Strict On
Option Explicit On

Public Class MyKeywordsCollection

    Inherits CollectionBase
    Dim objKeywordHashTable As New Hashtable

    Public ReadOnly Property KeywordHashtable() As Hashtable
        Get
            Return objKeywordHashTable
        End Get
    End Property

    Public Sub Add(ByVal newKeyword As MyKeywords)
        ' Keys are lowercased words, so a word repeated in any case throws before List.Add keeps
        ' it.
        KeywordHashtable.Add(newKeyword.Keyword.ToLower, newKeyword)
        List.Add(newKeyword)
    End Sub

    Public Sub Remove(ByVal oldKeyword As MyKeywords)
        ' Throws if the keyword is not held, before its key leaves the table.
        List.Remove(oldKeyword)
        KeywordHashtable.Remove(oldKeyword.Keyword.ToLower)
    End Sub

    Default Public ReadOnly Property Item(ByVal strKeyword As String) As MyKeywords
        Get
            Dim obj As Object = KeywordHashtable.Item(strKeyword.ToLower)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, MyKeywords)
        End Get
    End Property


    ''' <summary>
    ''' The overload is chosen by argument type, so coll(0) reads the first item and coll("0") looks
    ''' up the word "0".
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As MyKeywords
        Get
            Dim obj As Object = List.Item(index)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, MyKeywords)
        End Get
        Set(ByVal Value As MyKeywords)
            List.Item(index) = Value
        End Set
    End Property
End Class
