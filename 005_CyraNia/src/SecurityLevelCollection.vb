' Keeps SecurityLevel objects in the base list and in one Hashtable under two keys each, the
' lower-cased Name and the ID. The default property finds a level by name regardless of letter
' case, LevelID finds it by number, and Item finds it by position. Add and Remove maintain the
' list and keys together, and ClearHash empties only the table.
Imports System.Collections

Public Class SecurityLevelCollection
    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Sub Add(ByVal newLevel As SecurityLevel)
        List.Add(newLevel)
        ' Name is keyed before ID, so a duplicate name throws with the level already in the list
        ' and its ID key never added.
        HT.Add(newLevel.Name.ToLower(), newLevel)
        HT.Add(newLevel.ID, newLevel)
    End Sub

    Sub Remove(ByVal oldLevel As SecurityLevel)
        List.Remove(oldLevel)
        HT.Remove(oldLevel.Name.ToLower())
        HT.Remove(oldLevel.ID)
    End Sub

    Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property LevelName(ByVal strLevelName As String) As SecurityLevel
        Get
            Dim Obj As Object
            Obj = HT(strLevelName.ToLower())
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, SecurityLevel)
        End Get
    End Property

    Public ReadOnly Property LevelID(ByVal intLevelID As Integer) As SecurityLevel
        Get
            Dim Obj As Object
            Obj = HT(intLevelID)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, SecurityLevel)
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As SecurityLevel
        Get
            Dim Obj As Object = List(index)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, SecurityLevel)
        End Get
        Set(ByVal Value As SecurityLevel)
            List(index) = Value
        End Set
    End Property
End Class
