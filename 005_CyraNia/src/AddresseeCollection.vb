' Keeps Addressee objects in the base list for order and index access, and mirrors each one under
' its ID in a Hashtable for direct lookup. Add, Remove and the Item setter update both stores
' together. ClearHash empties only the table, so ID lookups then return Nothing while Count stays
' the same.
Imports System.Collections

Public Class AddresseeCollection
    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Public Sub Add(ByVal S As Addressee)
        List.Add(S)
        ' A duplicate ID throws here, after the list already holds the item.
        HT.Add(S.ID, S)
    End Sub

    Public Sub Remove(ByVal S As Addressee)
        List.Remove(S)
        HT.Remove(S.ID)
    End Sub

    Public Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property ID(ByVal S As Integer) As Addressee
        Get
            Dim obj As Object = HT(S)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Addressee)
            End If
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As Addressee
        Get
            Dim obj As Object = List(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Addressee)
            End If
        End Get
        Set(ByVal Value As Addressee)
            Dim old As Addressee = CType(List(index), Addressee)
            HT.Remove(old.ID)
            List(index) = Value
            HT(Value.ID) = Value
        End Set
    End Property
End Class
