' Keeps folders in a list for index order and in one hashtable keyed both by folder ID and by
' lowercased folder name, so a folder can be found by position, ID or name. Cabinet lookups scan
' the list instead, since the table holds no cabinet keys. ClearHash empties only the table.
Option Strict On
Option Explicit On

Imports System.Collections.Generic


Public Class FolderCollection

    Inherits CollectionBase
    Dim objHT As New Hashtable

    Public ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property


    Public Sub Add(ByVal S As Folders)
        List.Add(S)
        HT.Add(S.FolderID, S)
        HT.Add(S.FolderName.ToLower, S)
    End Sub

    ''' <summary>
    ''' List.Remove throws if the folder is not in the list, so its keys then stay; removing a key
    ''' that is absent does nothing.
    ''' </summary>
    Public Sub Remove(ByVal S As Folders)
        List.Remove(S)
        HT.Remove(S.FolderID)
        HT.Remove(S.FolderName.ToLower)
    End Sub

    ''' <summary>
    ''' After this, FolderID and FullPath return Nothing for every folder, while Item and CabinetID
    ''' still read the list.
    ''' </summary>
    Public Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public ReadOnly Property FolderID(ByVal S As Integer) As Folders
        Get
            Dim obj As Object = objHT.Item(S)
            If obj Is Nothing Then Return Nothing
            Return DirectCast(obj, Folders)
        End Get
    End Property

    Public ReadOnly Property FullPath(ByVal S As String) As Folders
        Get
            Dim obj As Object = objHT.Item(S.ToLower)
            If obj Is Nothing Then Return Nothing
            Return DirectCast(obj, Folders)
        End Get
    End Property

    Public ReadOnly Property CabinetID(ByVal S As String) As Folders
        Get
            ' The table holds no cabinet keys, so the first folder of this cabinet is found in the
            ' list, ignoring letter case.
            For Each obj As Folders In List
                If String.Compare(obj.CabinetID, S, True) = 0 Then Return obj
            Next
            Return Nothing
        End Get
    End Property

    Public Property Item(ByVal index As Integer) As Folders
        Get
            Dim obj As Object = List.Item(index)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, Folders)
        End Get
        Set(ByVal Value As Folders)
            List.Item(index) = Value
        End Set
    End Property

End Class
