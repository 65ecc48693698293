''' <summary>
''' Keyed only by lowercase Keyword text, so that text must be unique ignoring case.
''' </summary>
Public Class MyKeywordsCollection
   Inherits CollectionBase

   Private objKeywordHashTable As New Hashtable

   Public ReadOnly Property KeywordHashtable() As Hashtable
      Get
         Return objKeywordHashTable
      End Get
   End Property


   ' Add one keyword
   Public Sub Add(ByVal newKeyword As MyKeywords)

      ' Add to the hashtable
      KeywordHashtable.Add(newKeyword.Keyword.ToLower(), newKeyword)

      ' Add to the list
      List.Add(newKeyword)

   End Sub


   Public Sub Remove(ByVal oldKeyword As MyKeywords)

      List.Remove(oldKeyword)
      KeywordHashtable.Remove(oldKeyword.Keyword.ToLower())

   End Sub

   ' Clear the hashtable

   Public Sub ClearHash()
      ' Clear the hashTable
      KeywordHashtable.Clear()
   End Sub


   ''' <summary>
   ''' Two default properties overloaded by argument type: coll("5") searches the table, coll(5)
   ''' indexes the list.
   ''' </summary>
   Default Public Overloads ReadOnly Property Item(ByVal strKeyword As String) As MyKeywords
      Get


         ' A Nothing argument throws on ToLower; an unknown keyword returns Nothing.
         Dim objKeyword As Object = KeywordHashtable(strKeyword.ToLower())

         If objKeyword Is Nothing Then
            Return Nothing
         Else
            Return CType(objKeyword, MyKeywords)
         End If

      End Get

   End Property

   ''' <summary>
   ''' The setter replaces the list entry and moves the table mapping to the new text.
   ''' </summary>
   Default Public Overloads Property Item(ByVal index As Integer) As MyKeywords
      Get
         ' Get an item from the list at the specified index
         Dim objKeyword As Object = List(index)

         If objKeyword Is Nothing Then
            Return Nothing
         Else
            Return CType(objKeyword, MyKeywords)
         End If
      End Get
      Set(ByVal Value As MyKeywords)

         Dim oldKeyword As MyKeywords = CType(List(index), MyKeywords)
         Dim newKey As String = Value.Keyword.ToLower()

         If oldKeyword.Keyword.ToLower() = newKey Then
            KeywordHashtable(newKey) = Value
         Else
            KeywordHashtable.Add(newKey, Value)
            KeywordHashtable.Remove(oldKeyword.Keyword.ToLower())
         End If

         ' Set the item in the list at the specified index
         List(index) = Value

      End Set
   End Property

End Class
