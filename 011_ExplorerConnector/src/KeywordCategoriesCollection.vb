' Holds keyword categories in a list and in a hashtable keyed by lowercased name, so a category is
' found by index or by name in any letter case. The indexer takes the name, and Item takes the
' position.
Option Strict On
Option Explicit On
Public Class KeywordCategoriesCollection
    Inherits CollectionBase

    Dim objKeywordCategoriesHashTable As New Hashtable

    Public ReadOnly Property KeywordCategoriesHashtable() As Hashtable
        Get
            Return objKeywordCategoriesHashTable
        End Get
    End Property

    Public Sub Add(ByVal newKeywordCategory As KeywordCategories)
        ' Hashtable.Add throws on a repeated name before List.Add keeps the category.
        KeywordCategoriesHashtable.Add(newKeywordCategory.Name.ToLower, newKeywordCategory)
        List.Add(newKeywordCategory)
    End Sub

    ''' <summary>
    ''' List.Remove throws when the category is not held, which leaves its name key in place.
    ''' </summary>
    Public Sub Remove(ByVal oldKeywordCategory As KeywordCategories)
        List.Remove(oldKeywordCategory)
        KeywordCategoriesHashtable.Remove(oldKeywordCategory.Name.ToLower)
    End Sub
    Default Public ReadOnly Property CatName(ByVal strCatName As String) As KeywordCategories
        Get
            ' A name never added gives Nothing rather than an exception, since Hashtable.Item
            ' returns Nothing for a missing key.
            Dim obj As Object = KeywordCategoriesHashtable.Item(strCatName.ToLower)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, KeywordCategories)
        End Get
    End Property

    Public Property Item(ByVal index As Integer) As KeywordCategories
        Get
            Dim obj As Object = List.Item(index)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, KeywordCategories)
        End Get
        Set(ByVal Value As KeywordCategories)
            List.Item(index) = Value
        End Set
    End Property

End Class
