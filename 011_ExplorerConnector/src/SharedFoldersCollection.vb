' Holds shared folders in a list and in a hashtable keyed only by folder ID, so the indexer finds
' a folder by ID and Item by position; there is no name lookup. ClearHash empties the table but
' leaves the list.
Option Strict On
Option Explicit On

Public Class SharedFoldersCollection

    Inherits CollectionBase
    Dim objHT As New Hashtable

    Public ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property


    Public Sub Add(ByVal newFolder As SharedFolders)
        List.Add(newFolder)
        HT.Add(newFolder.FolderID, newFolder)
    End Sub

    Public Sub Remove(ByVal oldFolder As SharedFolders)
        ' Throws if the folder is absent, leaving its ID key.
        List.Remove(oldFolder)
        HT.Remove(oldFolder.FolderID)
    End Sub

    Default Public ReadOnly Property FolderID(ByVal intFolderID As Integer) As SharedFolders
        Get
            ' A missing ID gives Nothing instead of an exception.
            Dim obj As Object = HT.Item(intFolderID)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, SharedFolders)
        End Get
    End Property

    Public Sub ClearHash()
        HT.Clear()
    End Sub

    Public Property Item(ByVal index As Integer) As SharedFolders
        Get
            Dim obj As Object = List.Item(index)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, SharedFolders)
        End Get
        Set(ByVal Value As SharedFolders)
            List.Item(index) = Value
        End Set
    End Property

End Class
