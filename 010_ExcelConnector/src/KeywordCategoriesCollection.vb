' Holds KeywordCategories objects in an ordered list and in one Hashtable, where each is keyed
' both by its lowercased name and by its ID, so a category can be found by either.
Imports Microsoft.Office.Tools.Ribbon

Public Class KeywordCategoriesCollection
    Inherits System.Collections.CollectionBase

    Private objKeywordCategoriesHashTable As New System.Collections.Hashtable
    Public ReadOnly Property KeywordCategoriesHashtable() As Hashtable
        Get
            Return objKeywordCategoriesHashTable
        End Get
    End Property
    Public Sub Add(ByVal newKeywordCategory As KeywordCategories)
        List.Add(newKeywordCategory)
        ' The object is already in the list; if either Hashtable.Add throws on a duplicate key, it
        ' stays there, and the name key may stay too.
        KeywordCategoriesHashtable.Add(newKeywordCategory.Name.ToLower, newKeywordCategory)
        ' The ID is stored as is, with its own type, and Hashtable compares keys by type and
        ' value, so catID, which passes a String, finds it only when ID is itself a String.
        KeywordCategoriesHashtable.Add(newKeywordCategory.ID, newKeywordCategory)

    End Sub
    Public Sub Remove(ByVal oldKeywordCategory As KeywordCategories)
        List.Remove(oldKeywordCategory)
        KeywordCategoriesHashtable.Remove(oldKeywordCategory.Name.ToLower)
        KeywordCategoriesHashtable.Remove(oldKeywordCategory.ID)

    End Sub
    Public Sub ClearHash()
        KeywordCategoriesHashtable.Clear()
    End Sub
    Default Public ReadOnly Property CatName(ByVal strCatName As String) As KeywordCategories
        Get
            Return KeywordCategoriesHashtable(strCatName.ToLower)

        End Get
    End Property

    Public ReadOnly Property catID(ByVal strID As String) As KeywordCategories
        Get
            Return KeywordCategoriesHashtable(strID)
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As KeywordCategories
        Get
            Return List.Item(index)

        End Get
        Set(ByVal value As KeywordCategories)
            List.Item(index) = value
        End Set
    End Property
End Class
