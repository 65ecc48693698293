' Three collections each pair the base list with their own Hashtable. Keyword categories and
' keywords are keyed by lower-cased text and by ID, while personal keywords are keyed only by
' lower-cased text. Text lookups lower-case the argument, so they ignore letter case, but the ID
' lookups pass their argument through unchanged. In each class Add writes the table before the
' list, so a failed key leaves the list untouched. Remove takes the item out of the list first,
' and ClearHash empties only the table.
Imports System.Collections

Public Class KeywordCategoriesCollection
    Inherits CollectionBase

    Private objKeywordCategoriesHashTable As New Hashtable
    ReadOnly Property KeywordCategoriesHashtable() As Hashtable
        Get
            Return objKeywordCategoriesHashTable
        End Get
    End Property

    Sub Add(ByVal newKeywordCategory As KeywordCategories)
        ' The name key goes in first, so a duplicate ID throws after the name key is taken out
        ' again, and the list does not hold the category.
        subAddKeys(KeywordCategoriesHashtable, newKeywordCategory, newKeywordCategory.Name.ToLower(), newKeywordCategory.ID)
        List.Add(newKeywordCategory)
    End Sub

    Sub Remove(ByVal oldKeywordCategory As KeywordCategories)
        ' CollectionBase throws ArgumentException when the category is not in the list, so in that
        ' case neither key is removed.
        List.Remove(oldKeywordCategory)
        KeywordCategoriesHashtable.Remove(oldKeywordCategory.Name.ToLower())
        KeywordCategoriesHashtable.Remove(oldKeywordCategory.ID)
    End Sub

    Sub ClearHash()
        KeywordCategoriesHashtable.Clear()
    End Sub

    Default Public Overloads ReadOnly Property CatName(ByVal strCatName As String) As KeywordCategories
        Get
            Dim Obj As Object
            Obj = KeywordCategoriesHashtable(strCatName.ToLower())
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, KeywordCategories)
        End Get
    End Property

    Public ReadOnly Property catID(ByVal strID As String) As KeywordCategories
        Get
            Dim Obj As Object
            ' The string is used as given, without lower-casing, so it matches only a key equal to
            ' that exact string, which may be a category's lower-cased name as well as an ID.
            Obj = KeywordCategoriesHashtable(strID)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, KeywordCategories)
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As KeywordCategories
        Get
            Dim Obj As Object = List(index)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, KeywordCategories)
        End Get
        Set(ByVal Value As KeywordCategories)
            List(index) = Value
        End Set
    End Property
End Class

Public Class KeywordCollection
    Inherits CollectionBase

    Private objKeywordHashTable As New Hashtable
    ReadOnly Property KeywordHashtable() As Hashtable
        Get
            Return objKeywordHashTable
        End Get
    End Property

    Sub Add(ByVal newKeyword As KeyWord)
        ' This follows the same order as the category collection: both keys go in before the list
        ' takes the keyword, so any exception there leaves the list unchanged.
        subAddKeys(KeywordHashtable, newKeyword, newKeyword.Keyword.ToLower(), newKeyword.ID)
        List.Add(newKeyword)
    End Sub

    Sub Remove(ByVal oldKeyword As KeyWord)
        List.Remove(oldKeyword)
        KeywordHashtable.Remove(oldKeyword.Keyword.ToLower())
        KeywordHashtable.Remove(oldKeyword.ID)
    End Sub

    Sub ClearHash()
        KeywordHashtable.Clear()
    End Sub

    Default Public Overloads ReadOnly Property Keyword(ByVal strKeyword As String) As KeyWord
        Get
            Dim Obj As Object
            Obj = KeywordHashtable(strKeyword.ToLower())
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, KeyWord)
        End Get
    End Property

    ''' <summary>
    ''' The integer is boxed and compared with the ID keys, and a text key never equals it.
    ''' </summary>
    Public ReadOnly Property KeywordID(ByVal intKeywordID As Integer) As KeyWord
        Get
            Dim Obj As Object
            Obj = KeywordHashtable(intKeywordID)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, KeyWord)
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As KeyWord
        Get
            Dim Obj As Object = List(index)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, KeyWord)
        End Get
        Set(ByVal Value As KeyWord)
            List(index) = Value
        End Set
    End Property

End Class

Public Class MyKeywordsCollection
    Inherits CollectionBase

    Private objKeywordHashTable As New Hashtable
    ReadOnly Property KeywordHashtable() As Hashtable
        Get
            Return objKeywordHashTable
        End Get
    End Property

    Sub Add(ByVal newKeyword As MyKeywords)
        ' Only the lower-cased keyword is keyed, and this happens before the list changes, so
        ' adding "Tax" when "tax" is present throws and the list stays as it was.
        KeywordHashtable.Add(newKeyword.Keyword.ToLower(), newKeyword)
        List.Add(newKeyword)
    End Sub

    Sub Remove(ByVal oldKeyword As MyKeywords)
        List.Remove(oldKeyword)
        KeywordHashtable.Remove(oldKeyword.Keyword.ToLower())
    End Sub

    Sub ClearHash()
        KeywordHashtable.Clear()
    End Sub

    ''' <summary>
    ''' Two default overloads share the name Item: a String argument goes through the table, and an
    ''' Integer goes through the list by position.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal strKeyword As String) As MyKeywords
        Get
            Dim Obj As Object
            Obj = KeywordHashtable(strKeyword.ToLower())
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, MyKeywords)
        End Get
    End Property

    Default Public Overloads Property Item(ByVal index As Integer) As MyKeywords
        Get
            Dim Obj As Object = List(index)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, MyKeywords)
        End Get
        Set(ByVal Value As MyKeywords)
            List(index) = Value
        End Set
    End Property

End Class
