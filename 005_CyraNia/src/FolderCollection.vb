' Holds Folders objects in the base list and keys each one twice in one Hashtable, by FolderID and
' by lower-cased FolderName. FolderID and FullPath read the table, CabinetID scans the list, and
' Item works by position. Add and Remove keep the list and both keys together. ClearHash leaves
' the list in place, so CabinetID and Item still find folders after it runs.
Imports System.Collections

Public Class FolderCollection
    Inherits CollectionBase

#Region "Object Code"

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Public Sub Add(ByVal S As Folders)
        List.Add(S)
        HT.Add(S.FolderID, S)
        ' The name key is added second, so a duplicate name throws after the list and the ID key
        ' already hold the folder.
        HT.Add(S.FolderName.ToLower(), S)
    End Sub

    Public Sub Remove(ByVal S As Folders)
        List.Remove(S)
        HT.Remove(S.FolderID)
        HT.Remove(S.FolderName.ToLower())
    End Sub

    Public Sub ClearHash()
        HT.Clear()
    End Sub

#End Region

    Default Public Overloads ReadOnly Property FolderID(ByVal S As Integer) As Folders
        Get
            Dim obj As Object = objHT(S)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Folders)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property FullPath(ByVal S As String) As Folders
        Get
            ' The argument is lower-cased and matched against the FolderName keys that Add stores,
            ' so FullPath("Reports") finds a folder named "reports".
            Dim obj As Object = objHT(S.ToLower)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Folders)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property CabinetID(ByVal S As String) As Folders
        Get
            ' The table holds no cabinet keys, so the first folder of this cabinet is found in the
            ' list, ignoring letter case.
            For Each obj As Folders In List
                If String.Compare(obj.CabinetID, S, True) = 0 Then Return obj
            Next
            Return Nothing
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As Folders
        Get
            Dim obj As Object = List(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Folders)
            End If
        End Get
        Set(ByVal Value As Folders)
            List(index) = Value
        End Set
    End Property
End Class
