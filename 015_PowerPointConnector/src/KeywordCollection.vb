''' <summary>
''' Same pattern, keyed by lowercase Keyword text and by ID.
''' </summary>
Public Class KeywordCollection
   Inherits CollectionBase

   Private objKeywordHashTable As New Hashtable

   Public ReadOnly Property KeywordHashtable() As Hashtable
      Get
         Return objKeywordHashTable
      End Get
   End Property


   ' Add one keyword
   Public Sub Add(ByVal newKeyword As KeyWord)

      ' Add to the hashtable
      KeywordHashtable.Add(newKeyword.Keyword.ToLower(), newKeyword)
      ' Text and ID share the table; a repeat of either throws ArgumentException before the list
      ' add.
      Try
         KeywordHashtable.Add(newKeyword.ID, newKeyword)
      Catch
         KeywordHashtable.Remove(newKeyword.Keyword.ToLower())
         Throw
      End Try

      ' Add to the list
      List.Add(newKeyword)

   End Sub


   Public Sub Remove(ByVal oldKeyword As KeyWord)

      ' Throws if the keyword is not in the list, before any key is removed.
      List.Remove(oldKeyword)
      KeywordHashtable.Remove(oldKeyword.Keyword.ToLower())
      KeywordHashtable.Remove(oldKeyword.ID)


   End Sub

   ' Clear the hashtable

   Public Sub ClearHash()
      ' Clear the hashTable
      KeywordHashtable.Clear()
   End Sub


   Default Public ReadOnly Property Keyword(ByVal strKeyword As String) As KeyWord
      Get


         Dim objKeyword As Object = KeywordHashtable(strKeyword.ToLower())

         If objKeyword Is Nothing Then
            Return Nothing
         Else
            Return CType(objKeyword, KeyWord)
         End If

      End Get

   End Property

   ''' <summary>
   ''' The argument is boxed as Int32 and finds entries only where ID was stored as Int32; a
   ''' Hashtable never equates Int32 with Long or String keys.
   ''' </summary>
   Public ReadOnly Property KeywordID(ByVal intKeywordID As Integer) As KeyWord
      Get
         Dim objKeyword As Object = KeywordHashtable(intKeywordID)

         If objKeyword Is Nothing Then
            Return Nothing
         Else
            Return CType(objKeyword, KeyWord)
         End If
      End Get
   End Property


   ''' <summary>
   ''' The setter replaces the keyword in both the list and the table.
   ''' </summary>
   Public Overloads Property Item(ByVal index As Integer) As KeyWord
      Get
         ' Get an item from the list at the specified index
         Dim objKeyword As Object = List(index)

         If objKeyword Is Nothing Then
            Return Nothing
         Else
            Return CType(objKeyword, KeyWord)
         End If
      End Get
      Set(ByVal Value As KeyWord)

         Dim objOld As KeyWord = CType(List(index), KeyWord)
         KeywordHashtable.Remove(objOld.Keyword.ToLower())
         KeywordHashtable.Remove(objOld.ID)

         ' Set the item in the list at the specified index
         List(index) = Value

         KeywordHashtable(Value.Keyword.ToLower()) = Value
         KeywordHashtable(Value.ID) = Value

      End Set
   End Property

End Class
