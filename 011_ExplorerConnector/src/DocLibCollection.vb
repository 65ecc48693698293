Option Strict On
Option Explicit On

''' <summary>
''' Indexes each library by lowercased code and name in one table, so lookups ignore case.
''' </summary>
Public Class DocLibCollection

    Inherits CollectionBase
    Dim objDocLibHashTable As New Hashtable

    Public ReadOnly Property DocLibHashtable() As Hashtable
        Get
            Return objDocLibHashTable
        End Get
    End Property

    Sub Add(ByVal newDocLib As DocLib)
        List.Add(newDocLib)
        ' A repeated key throws after the list already holds the item; code "HR" with name "hr"
        ' both become "hr".
        DocLibHashtable.Add(newDocLib.Code.ToLower, newDocLib)
        DocLibHashtable.Add(newDocLib.Name.ToLower, newDocLib)
    End Sub

    Sub Remove(ByVal oldDocLib As DocLib)
        Me.List.Remove(oldDocLib)
        Me.DocLibHashtable.Remove(oldDocLib.Code.ToLower)
        Me.DocLibHashtable.Remove(oldDocLib.Name.ToLower)
    End Sub

    Default Public ReadOnly Property LibCode(ByVal Code As String) As DocLib
        Get
            Dim obj As Object = DocLibHashtable.Item(Code.ToLower)
            If obj Is Nothing Then Return Nothing
            Return DirectCast(obj, DocLib)
        End Get
    End Property

    Public ReadOnly Property LibName(ByVal Name As String) As DocLib
        Get
            Dim obj As Object = DocLibHashtable.Item(Name.ToLower)
            If obj Is Nothing Then Return Nothing
            Return DirectCast(obj, DocLib)
        End Get
    End Property


    Public Property Item(ByVal index As Integer) As DocLib
        Get
            Dim obj As Object = List.Item(index)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, DocLib)
        End Get
        Set(ByVal Value As DocLib)
            ' Changes only the list; the old keys still find the previous library.
            List.Item(index) = Value
        End Set
    End Property
End Class
