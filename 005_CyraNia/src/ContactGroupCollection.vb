' Stores ContactGroup objects in the base list and also in a Hashtable keyed by GroupID. The
' default property finds a group by its integer ID, and Item finds it by list position. Add and
' Remove keep both stores in step, while ClearHash and the Item setter each touch only one of
' them.
Imports System.Collections

Public Class ContactGroupCollection
    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Public Sub Add(ByVal S As ContactGroup)
        List.Add(S)
        ' A GroupID that is already present throws here, after List.Add has stored the group.
        HT.Add(S.GroupID, S)
    End Sub

    Public Sub Remove(ByVal S As ContactGroup)
        List.Remove(S)
        HT.Remove(S.GroupID)
    End Sub

    Public Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property ID(ByVal S As Integer) As ContactGroup
        Get
            Dim obj As Object = HT(S)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, ContactGroup)
            End If
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As ContactGroup
        Get
            Dim obj As Object = List(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, ContactGroup)
            End If
        End Get
        Set(ByVal Value As ContactGroup)
            List(index) = Value
        End Set
    End Property
End Class
