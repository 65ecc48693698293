''' <summary>
''' Keeps KeyWord objects in the inherited list and indexes each one in a single Hashtable by its
''' lowercased keyword text and by its ID, which gives lookup by text regardless of case and lookup
''' by number.
''' </summary>
Public Class KeywordCollection
    Inherits System.Collections.CollectionBase

    Private objKeywordHashTable As New System.Collections.Hashtable
    Public ReadOnly Property KeywordHashtable() As Hashtable
        Get
            Return objKeywordHashTable
        End Get
    End Property
    Public Sub Add(ByVal newKeyword As KeyWord)
        ' The list entry comes first, so a duplicate key in either Hashtable.Add throws after the
        ' object is already listed.
        List.Add(newKeyword)

        KeywordHashtable.Add(newKeyword.Keyword.ToLower, newKeyword)
        KeywordHashtable.Add(newKeyword.ID, newKeyword)

    End Sub
    Public Sub Remove(ByVal oldKeyword As KeyWord)
        List.Remove(oldKeyword)
        KeywordHashtable.Remove(oldKeyword.Keyword.ToLower)
        KeywordHashtable.Remove(oldKeyword.ID)
    End Sub
    Public Sub ClearHash()
        KeywordHashtable.Clear()
    End Sub
    Default Public ReadOnly Property Keyword(ByVal strKeyword As String) As KeyWord
        Get
            Return KeywordHashtable(strKeyword.ToLower)
        End Get
    End Property

    ''' <summary>
    ''' An Integer key never equals a String key, so this finds only IDs stored as Integer and never
    ''' matches a keyword text.
    ''' </summary>
    Public ReadOnly Property KeywordID(ByVal intKeywordID As Integer) As KeyWord
        Get
            Return KeywordHashtable(intKeywordID)
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As KeyWord
        Get
            Return List.Item(index)

        End Get
        Set(ByVal value As KeyWord)
            List.Item(index) = value
        End Set
    End Property
End Class
