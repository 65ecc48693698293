''' <summary>
''' Keeps DocLib objects in the inherited ordered list and also indexes each one in one Hashtable
''' under its lowercased Code, Name and FullPath, so lookups ignore case. Add and the Item setter go
''' through AddKeys, which stores either all three keys or none. Remove and the setter take the keys
''' out again. ClearHash empties only the table and leaves the list, so name lookups then return
''' Nothing while index access still works. Because the three keys share one table, each lookup
''' property will find a library by any of its three values.
''' </summary>
Public Class DocLibCollection


   Inherits CollectionBase


   Private objHT As New Hashtable


   Public ReadOnly Property HT() As HashTable
      Get
         Return objHT
      End Get
   End Property


   Public Sub Add(ByVal newDocLib As DocLib)


      ' Code, Name and FullPath share one table, so each must differ, ignoring case, from the
      ' others and from every stored key, or Hashtable.Add throws ArgumentException with
      ' neither store changed.
      AddKeys(newDocLib)
      List.Add(newDocLib)

   End Sub


   ''' <summary>
   ''' Keys go in as Code, Name, FullPath; if Add throws at index i, the keys 0 to i-1 are removed
   ''' before rethrowing. For example, a new Code with an existing Name fails at i = 1 and takes out
   ''' only the Code key. A library whose Code equals its own Name, ignoring case, can never be
   ''' added.
   ''' </summary>
   Private Sub AddKeys(ByVal objDocLib As DocLib)
      Dim strKeys() As String = {objDocLib.Code.ToLower(), objDocLib.Name.ToLower(), objDocLib.FullPath.ToLower()}
      Dim i As Integer
      Try
         For i = 0 To strKeys.Length - 1
            HT.Add(strKeys(i), objDocLib)
         Next
      Catch
         For j As Integer = 0 To i - 1
            HT.Remove(strKeys(j))
         Next
         Throw
      End Try
   End Sub


   Public Sub Remove(ByVal oldDocLib As DocLib)


      List.Remove(oldDocLib)
      HT.Remove(oldDocLib.Code.ToLower())
      HT.Remove(oldDocLib.Name.ToLower())
      HT.Remove(oldDocLib.FullPath.ToLower())


   End Sub


   Public Sub ClearHash()
      ' Clear the hashTable
      HT.Clear()
   End Sub


   Default Public ReadOnly Property LibCode(ByVal Code As String) As DocLib
      Get
         Dim objDocLib As Object = HT(Code.ToLower())


         If objDocLib Is Nothing Then
            Return Nothing
         Else
            Return CType(objDocLib, DocLib)
         End If

      End Get

   End Property


   Public ReadOnly Property FullPath(ByVal strFullPath As String) As DocLib
      Get
         Dim objDocLib As Object = HT(strFullPath.ToLower())

         If objDocLib Is Nothing Then
            Return Nothing
         Else
            Return CType(objDocLib, DocLib)
         End If
      End Get
   End Property

   Public ReadOnly Property LibName(ByVal Name As String) As DocLib
      Get
         Dim objDocLib As Object = HT(Name.ToLower())

         If objDocLib Is Nothing Then
            Return Nothing
         Else
            Return CType(objDocLib, DocLib)
         End If
      End Get
   End Property

   Public Overloads Property Item(ByVal index As Integer) As DocLib
      Get

         Dim objDocLib As Object = List(index)

         If objDocLib Is Nothing Then
            Return Nothing
         Else
            Return CType(objDocLib, DocLib)
         End If

      End Get
      Set(ByVal Value As DocLib)


         ' Replaces the list entry and moves the HT keys from the previous library to the new one.
         Dim oldDocLib As DocLib = CType(List(index), DocLib)
         ' Old keys come out first so the new library may reuse any of them without a
         ' duplicate-key error.
         HT.Remove(oldDocLib.Code.ToLower())
         HT.Remove(oldDocLib.Name.ToLower())
         HT.Remove(oldDocLib.FullPath.ToLower())
         Try
            AddKeys(Value)
         Catch
            ' If the new keys clash with another entry, the old keys, just removed, are put back
            ' and the list entry is left unchanged.
            AddKeys(oldDocLib)
            Throw
         End Try
         List(index) = Value


      End Set
   End Property


End Class
