' Holds TALVENOR objects in the base list and keys each one twice in a single Hashtable, by ID and
' by lower-cased Description. The default property finds an item by integer ID, Description finds
' it by text regardless of letter case, and Item finds it by position. Add and Remove handle the
' list and both keys, while the Item setter and ClearHash each change only one store.
Imports System.Collections

Public Class TALVENORCollection
    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Public Sub Add(ByVal S As TALVENOR)
        List.Add(S)
        HT.Add(S.ID, S)
        ' A Description that is already keyed, in any letter case, throws here after the list and
        ' the ID key already hold the item.
        HT.Add(S.Description.ToLower(), S)
    End Sub

    Public Sub Remove(ByVal S As TALVENOR)
        List.Remove(S)
        HT.Remove(S.ID)
        HT.Remove(S.Description.ToLower())
    End Sub

    Public Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property ID(ByVal S As Integer) As TALVENOR
        Get
            Dim obj As Object = objHT(S)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, TALVENOR)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Description(ByVal S As String) As TALVENOR
        Get
            Dim obj As Object = objHT(S.ToLower)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, TALVENOR)
            End If
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As TALVENOR
        Get
            Dim obj As Object = List(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, TALVENOR)
            End If
        End Get
        Set(ByVal Value As TALVENOR)
            List(index) = Value
        End Set
    End Property
End Class
