' Holds Contact objects in the base list and in a Hashtable keyed by ID, so a contact can be
' reached by position or by ID. Add and Remove change both stores. The Item setter swaps the list
' slot and then re-keys the table. ClearHash empties only the table.
Imports System.Collections

Public Class ContactCollection
    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Public Sub Add(ByVal S As Contact)
        List.Add(S)
        HT.Add(S.ID, S)
    End Sub

    Public Sub Remove(ByVal S As Contact)
        List.Remove(S)
        HT.Remove(S.ID)
    End Sub

    Public Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property ID(ByVal S As Integer) As Contact
        Get
            Dim obj As Object = HT(S)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Contact)
            End If
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As Contact
        Get
            Dim obj As Object = List(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Contact)
            End If
        End Get
        Set(ByVal Value As Contact)
            Dim old As Contact = CType(List(index), Contact)
            List(index) = Value
            HT.Remove(old.ID)
            ' The old key is removed first, so swapping contact 12 for another contact 12 leaves
            ' key 12 on the new one. An ID already held by a different contact is overwritten, not
            ' rejected.
            HT(Value.ID) = Value
        End Set
    End Property

End Class
