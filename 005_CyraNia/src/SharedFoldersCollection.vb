' Stores SharedFolders objects in the base list and in a Hashtable keyed by FolderID. The default
' property reads the table, and Item reads the list by position. Add and Remove keep both stores
' in step, and ClearHash empties only the table.
Imports System.Collections

Public Class SharedFoldersCollection
    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Sub Add(ByVal newFolder As SharedFolders)
        List.Add(newFolder)
        HT.Add(newFolder.FolderID, newFolder)
    End Sub

    Sub Remove(ByVal oldFolder As SharedFolders)
        ' If the folder is not in the list, CollectionBase throws ArgumentException before its key
        ' is removed.
        List.Remove(oldFolder)
        HT.Remove(oldFolder.FolderID)
    End Sub

    Default Public Overloads ReadOnly Property FolderID(ByVal intFolderID As Integer) As SharedFolders
        Get
            Dim Obj As Object
            Obj = HT(intFolderID)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, SharedFolders)
        End Get
    End Property

    Sub ClearHash()
        HT.Clear()
    End Sub

    Public Overloads Property Item(ByVal index As Integer) As SharedFolders
        Get
            Dim Obj As Object = List(index)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, SharedFolders)
        End Get
        Set(ByVal Value As SharedFolders)
            List(index) = Value
        End Set
    End Property
End Class
