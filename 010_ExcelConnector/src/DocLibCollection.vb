''' <summary>
''' Keeps DocLib objects both in the inherited ordered list and in one Hashtable, where each object
''' is reachable by its lowercased code, name and full path. Add fills both stores and Remove clears
''' both. The three lookup properties all read the same table, so any of the three strings finds the
''' object whatever its case, through any of them. ClearHash empties only the table and leaves the
''' list as it is.
''' </summary>
Public Class DocLibCollection
    Inherits System.Collections.CollectionBase

    Private objHT As New System.Collections.Hashtable
    Public ReadOnly Property HT() As Hashtable
        Get
            Return objHT

        End Get
    End Property
    Public Sub Add(ByVal newDocLib As DocLib)
        ' A value equal to any key already stored, even from another field, makes Hashtable.Add
        ' throw; the keys added before it are taken out again and the list is left as it was.
        Dim strKeys() As String = {newDocLib.Code.ToLower, newDocLib.Name.ToLower, newDocLib.FullPath.ToLower}
        Dim i As Integer
        Try
            For i = 0 To strKeys.Length - 1
                HT.Add(strKeys(i), newDocLib)
            Next
        Catch
            For j As Integer = 0 To i - 1
                HT.Remove(strKeys(j))
            Next
            Throw
        End Try
        List.Add(newDocLib)
    End Sub
    Public Sub Remove(ByVal oldDocLib As DocLib)
        List.Remove(oldDocLib)
        HT.Remove(oldDocLib.Code.ToLower)
        HT.Remove(oldDocLib.Name.ToLower)
        HT.Remove(oldDocLib.FullPath.ToLower)

    End Sub

    Public Sub ClearHash()
        HT.Clear()
    End Sub
    Default Public ReadOnly Property LibCode(ByVal Code As String) As DocLib
        Get

            ' A key that is not stored gives Nothing, because indexing a Hashtable returns Nothing
            ' for a missing key.
            Return HT(Code.ToLower)

        End Get
    End Property

    Public ReadOnly Property FullPath(ByVal strFullPath As String) As DocLib
        Get

            Return HT(strFullPath.ToLower)

        End Get
    End Property
    Public ReadOnly Property LibName(ByVal Name As String) As DocLib
        Get
            Return HT(Name.ToLower)
        End Get
    End Property
    ''' <summary>
    ''' Setting an entry changes only the list; the table keeps its old keys and objects.
    ''' </summary>
    Public Overloads Property Item(ByVal index As Integer) As DocLib
        Get
            Return List.Item(index)

        End Get
        Set(ByVal value As DocLib)
            List.Item(index) = value
        End Set
    End Property
End Class
