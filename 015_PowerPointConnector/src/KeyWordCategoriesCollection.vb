''' <summary>
''' Holds categories in the inherited list and in a table keyed by lowercase Name and by ID as
''' given.
''' </summary>
Public Class KeywordCategoriesCollection
   Inherits CollectionBase

   Private objKeywordCategoriesHashTable As New Hashtable

   Public ReadOnly Property KeywordCategoriesHashtable() As Hashtable
      Get
         Return objKeywordCategoriesHashTable
      End Get
   End Property


   Public Sub Add(ByVal newKeywordCategory As KeywordCategories)

      ' Add to the hashtable
      Dim strNameKey As String = newKeywordCategory.Name.ToLower()
      KeywordCategoriesHashtable.Add(strNameKey, newKeywordCategory)
      ' ID is stored unchanged, not lowercased; a repeated Name or ID makes Hashtable.Add throw
      ' and the category is kept in neither the table nor the list.
      Try
         KeywordCategoriesHashtable.Add(newKeywordCategory.ID, newKeywordCategory)
      Catch
         KeywordCategoriesHashtable.Remove(strNameKey)
         Throw
      End Try

      ' Add to the list
      List.Add(newKeywordCategory)


   End Sub


   Public Sub Remove(ByVal oldKeywordCategory As KeywordCategories)

      ' Throws if the category is not in the list, leaving both keys in place.
      List.Remove(oldKeywordCategory)
      KeywordCategoriesHashtable.Remove(oldKeywordCategory.Name.ToLower())
      KeywordCategoriesHashtable.Remove(oldKeywordCategory.ID)

   End Sub

   ' Clear the hashtable

   Public Sub ClearHash()
      ' Clear the hashTable
      KeywordCategoriesHashtable.Clear()
   End Sub


   ''' <summary>
   ''' An unknown name returns Nothing; because the table is shared, a string equal to a stored ID
   ''' also matches.
   ''' </summary>
   Default Public ReadOnly Property CatName(ByVal strCatName As String) As KeywordCategories
      Get


         Dim objKeywordCategories As Object = KeywordCategoriesHashtable(strCatName.ToLower())

         If objKeywordCategories Is Nothing Then
            Return Nothing
         Else
            Return CType(objKeywordCategories, KeywordCategories)
         End If

      End Get

   End Property

   ''' <summary>
   ''' No lowercasing here, and a Hashtable key matches only if equal in type and case, so an ID
   ''' stored as a number is never found by this String lookup.
   ''' </summary>
   Public ReadOnly Property catID(ByVal strID As String) As KeywordCategories
      Get
         Dim objKeywordCategories As Object = KeywordCategoriesHashtable(strID)

         If objKeywordCategories Is Nothing Then
            Return Nothing
         Else
            Return CType(objKeywordCategories, KeywordCategories)
         End If
      End Get
   End Property

   ''' <summary>
   ''' The setter replaces the list entry and moves the table keys from the old category to the new.
   ''' </summary>
   Public Overloads Property Item(ByVal index As Integer) As KeywordCategories
      Get
         ' Get an item from the list at the specified index
         Dim objKeywordCategory As Object = List(index)

         If objKeywordCategory Is Nothing Then
            Return Nothing
         Else
            Return CType(objKeywordCategory, KeywordCategories)
         End If
      End Get
      Set(ByVal Value As KeywordCategories)

         Dim objOldCategory As KeywordCategories = CType(List(index), KeywordCategories)
         KeywordCategoriesHashtable.Remove(objOldCategory.Name.ToLower())
         KeywordCategoriesHashtable.Remove(objOldCategory.ID)
         KeywordCategoriesHashtable(Value.Name.ToLower()) = Value
         KeywordCategoriesHashtable(Value.ID) = Value

         ' Set the item in the list at the specified index
         List(index) = Value

      End Set
   End Property

End Class
