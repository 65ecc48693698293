' Stores FavoriteFolder objects in the base list and in a Hashtable keyed by FolderID. The default
' property reads the table, and Item reads the list by position. Add and Remove change both
' stores, while ClearHash and the Item setter each change only one.
Imports System.Collections

Public Class FavoriteFoldersCollection
    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Public Sub Add(ByVal S As FavoriteFolder)
        List.Add(S)
        ' A FolderID that is already present throws here, leaving the folder in the list without a
        ' key.
        HT.Add(S.FolderID, S)
    End Sub

    Public Sub Remove(ByVal S As FavoriteFolder)
        List.Remove(S)
        HT.Remove(S.FolderID)
    End Sub

    Public Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property FolderID(ByVal S As Integer) As FavoriteFolder
        Get
            Dim obj As Object = HT(S)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, FavoriteFolder)
            End If
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As FavoriteFolder
        Get
            Dim obj As Object = List(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, FavoriteFolder)
            End If
        End Get
        Set(ByVal Value As FavoriteFolder)
            List(index) = Value
        End Set
    End Property
End Class
