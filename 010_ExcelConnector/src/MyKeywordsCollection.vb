''' <summary>
''' Keeps MyKeywords objects in a list and in a Hashtable keyed by lowercased keyword text. It has
''' two default Item overloads: a String argument looks up the table, and an Integer argument
''' indexes the list.
''' </summary>
Public Class MyKeywordsCollection
    Inherits System.Collections.CollectionBase

    Private objKeywordHashTable As New System.Collections.Hashtable
    Public ReadOnly Property KeywordHashtable() As Hashtable
        Get
            Return objKeywordHashTable
        End Get
    End Property
    Public Sub Add(ByVal newKeyword As MyKeywords)
        List.Add(newKeyword)

        ' A keyword that equals a stored one, ignoring case, makes Add throw after the object is
        ' already in the list.
        KeywordHashtable.Add(newKeyword.Keyword.ToLower, newKeyword)

    End Sub
    Public Sub Remove(ByVal oldKeyword As MyKeywords)
        List.Remove(oldKeyword)
        KeywordHashtable.Remove(oldKeyword.Keyword.ToLower)

    End Sub
    Public Sub ClearHash()
        KeywordHashtable.Clear()
    End Sub


    Default Public Overloads ReadOnly Property Item(ByVal strKeyword As String) As MyKeywords
        Get
            Return KeywordHashtable(strKeyword.ToLower)
        End Get
    End Property

    ''' <summary>
    ''' The overload is chosen by argument type, so coll(0) reads position 0 while coll("0") looks
    ''' for the keyword text "0".
    ''' </summary>
    Default Public Overloads Property Item(ByVal index As Integer) As MyKeywords
        Get
            Return List.Item(index)
        End Get
        Set(ByVal value As MyKeywords)
            List.Item(index) = value

        End Set
    End Property
End Class
