' Holds SendTo objects in the base list and in a Hashtable keyed by ID. The default property looks
' an entry up by integer ID, and Item looks it up by position. Add and Remove change both stores,
' while ClearHash changes only the table.
Imports System.Collections

Public Class SendToCollection
    Inherits CollectionBase

#Region "Object Code"

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Public Sub Add(ByVal S As SendTo)
        List.Add(S)
        ' A duplicate ID throws here, after the list already holds the entry.
        HT.Add(S.ID, S)
    End Sub

    Public Sub Remove(ByVal S As SendTo)
        List.Remove(S)
        HT.Remove(S.ID)
    End Sub

    Public Sub ClearHash()
        HT.Clear()
    End Sub

#End Region

    Default Public Overloads ReadOnly Property ID(ByVal S As Integer) As SendTo
        Get
            Dim obj As Object = HT(S)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, SendTo)
            End If
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As SendTo
        Get
            Dim obj As Object = List(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, SendTo)
            End If
        End Get
        Set(ByVal Value As SendTo)
            List(index) = Value
        End Set
    End Property
End Class
