Imports System.Collections

''' <summary>
''' Each library is reachable through three lowercased string keys held in one table: Code, Name and
''' FullPath.
''' </summary>
Public Class DocLibCollection
    Inherits CollectionBase

    Private objHT As New Hashtable

    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Sub Add(ByVal newDocLib As DocLib)
        ' All three keys share the table, so a Code equal to any Name or FullPath, even of the
        ' same library, makes a later Add throw; the keys added before it are taken out again and
        ' the list is left as it was.
        subAddKeys(HT, newDocLib, newDocLib.Code.ToLower(), newDocLib.Name.ToLower(), newDocLib.FullPath.ToLower())
        List.Add(newDocLib)
    End Sub

    Sub Remove(ByVal oldDocLib As DocLib)
        ' Throws before touching the table if the library is not in the list.
        List.Remove(oldDocLib)
        HT.Remove(oldDocLib.Code.ToLower())
        HT.Remove(oldDocLib.Name.ToLower())
        HT.Remove(oldDocLib.FullPath.ToLower())
    End Sub

    Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property LibCode(ByVal Code As String) As DocLib
        Get
            Dim obj As Object = HT(Code.ToLower)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, DocLib)
            End If
        End Get
    End Property

    Public ReadOnly Property FullPath(ByVal strFullPath As String) As DocLib
        Get
            Dim Obj As Object
            Obj = HT(strFullPath.ToLower)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, DocLib)
        End Get
    End Property

    Public ReadOnly Property LibName(ByVal Name As String) As DocLib
        Get
            Dim Obj As Object
            Obj = HT(Name.ToLower)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, DocLib)
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As DocLib
        Get
            Dim Obj As Object = List(index)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, DocLib)
        End Get
        Set(ByVal Value As DocLib)
            List(index) = Value
        End Set
    End Property
End Class
