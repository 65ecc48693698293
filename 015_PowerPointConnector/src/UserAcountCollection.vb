''' <summary>
''' Each Add boxes the UserAccount separately for the list and for each of the three keys, so every
''' entry is an independent copy.
''' </summary>
Public Class UserAcountCollection
   Inherits CollectionBase

   Private objUserIDHashTable As New Hashtable

   Public ReadOnly Property UserIDHashtable() As Hashtable
      Get
         Return objUserIDHashTable
      End Get
   End Property


   Public Sub Add(ByVal newUser As UserAccount)

      ' Add to the hashtable
      ' ID, FullName and UserName share the table lowercased; two users with the same full name,
      ' or a UserName equal to an ID, make Add throw, and the keys added before it are taken out
      ' again, so the list stays as it was.
      Dim keys() As String = {newUser.ID.ToLower(), newUser.FullName.ToLower(), newUser.UserName.ToLower()}
      Dim added As Integer = 0
      Try
         For Each key As String In keys
            UserIDHashtable.Add(key, newUser)
            added += 1
         Next
      Catch
         For i As Integer = 0 To added - 1
            UserIDHashtable.Remove(keys(i))
         Next
         Throw
      End Try

      ' Add to the list
      List.Add(newUser)

   End Sub


   Public Sub Remove(ByVal oldUser As UserAccount)

      ' Matching uses ValueType.Equals, field by field, so any equal copy is found; an absent one
      ' throws before the keys are removed.
      List.Remove(oldUser)
      UserIDHashtable.Remove(oldUser.ID.ToLower())
      UserIDHashtable.Remove(oldUser.FullName.ToLower())
      UserIDHashtable.Remove(oldUser.UserName.ToLower())

   End Sub

   ' Clear the hashtable

   Public Sub ClearHash()
      ' Clear the hashTable
      UserIDHashtable.Clear()
   End Sub


   ''' <summary>
   ''' Nothing from a Structure property is a default UserAccount with empty fields, not a null
   ''' reference, so a miss shows as ID being Nothing.
   ''' </summary>
   Default Public Overloads ReadOnly Property UserName(ByVal strUserName As String) As UserAccount
      Get


         Dim objUserNam As Object = UserIDHashtable(strUserName.ToLower())

         If objUserNam Is Nothing Then
            Return Nothing
         Else
            Return CType(objUserNam, UserAccount)
         End If

      End Get

   End Property

   ''' <summary>
   ''' Any of the three keys matches, so UserID, UserName and UserFullName are interchangeable.
   ''' </summary>
   Public ReadOnly Property UserID(ByVal ID As String) As UserAccount
      Get
         Dim objUserID As Object = UserIDHashtable(ID.ToLower())

         If objUserID Is Nothing Then
            Return Nothing
         Else
            Return CType(objUserID, UserAccount)
         End If
      End Get
   End Property

   Public ReadOnly Property UserFullName(ByVal FullName As String) As UserAccount
      Get
         Dim objUserRef As Object = UserIDHashtable(FullName.ToLower)

         If objUserRef Is Nothing Then
            Return Nothing
         Else
            Return CType(objUserRef, UserAccount)
         End If
      End Get
   End Property


   ''' <summary>
   ''' The setter replaces the list copy only; keyed lookups still return the earlier account.
   ''' </summary>
   Public Overloads Property Item(ByVal index As Integer) As UserAccount
      Get
         ' Get an item from the list at the specified index
         Dim objUser As Object = List(index)

         If objUser Is Nothing Then
            Return Nothing
         Else
            Return CType(objUser, UserAccount)
         End If
      End Get
      Set(ByVal Value As UserAccount)

         ' Set the item in the list at the specified index
         List(index) = Value

      End Set
   End Property

End Class
