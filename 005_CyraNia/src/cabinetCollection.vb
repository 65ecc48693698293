' Holds Cabinets objects in the base list and in a Hashtable keyed only by lower-cased
' CabinetName. CabinetName and CabinetDescription both look up the lower-cased argument among
' those name keys, so they return the same cabinet for the same string. Add, Remove and the Item
' setter keep the list and table matched, and ClearHash empties only the table.
Imports System.Collections

Public Class cabinetCollection
    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Public Sub Add(ByVal S As Cabinets)
        List.Add(S)
        HT.Add(S.CabinetName.ToLower(), S)
    End Sub

    Public Sub Remove(ByVal S As Cabinets)
        List.Remove(S)
        HT.Remove(S.CabinetName.ToLower())
    End Sub

    Public Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property CabinetName(ByVal S As String) As Cabinets
        Get
            Dim obj As Object = objHT(S.ToLower)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Cabinets)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property CabinetDescription(ByVal S As String) As Cabinets
        Get
            Dim obj As Object = objHT(S.ToLower)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Cabinets)
            End If
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As Cabinets
        Get
            Dim obj As Object = List(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Cabinets)
            End If
        End Get
        Set(ByVal Value As Cabinets)
            ' The replaced cabinet's name key goes, and the new cabinet's is added.
            HT.Remove(CType(List(index), Cabinets).CabinetName.ToLower())
            List(index) = Value
            ' The old key was removed first, so putting "Archive" back at its own slot succeeds. A
            ' name already held by another cabinet throws here, after the slot has already
            ' changed.
            HT.Add(Value.CabinetName.ToLower(), Value)
        End Set
    End Property
End Class
