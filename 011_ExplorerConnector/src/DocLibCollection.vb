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
        ' Keys go in first, so a repeated key throws before the list holds the item; code "HR"
        ' with name "hr" both become "hr", so such a library throws too.
        AddKeys(newDocLib)
        List.Add(newDocLib)
    End Sub

    Private Sub AddKeys(ByVal entry As DocLib)
        Dim codeKey As String = entry.Code.ToLower
        objDocLibHashTable.Add(codeKey, entry)
        Try
            objDocLibHashTable.Add(entry.Name.ToLower, entry)
        Catch
            objDocLibHashTable.Remove(codeKey)
            Throw
        End Try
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
            ' Moves the keys from the previous library to the new one, then changes the list.
            Dim oldDocLib As DocLib = CType(List.Item(index), DocLib)
            DocLibHashtable.Remove(oldDocLib.Code.ToLower)
            DocLibHashtable.Remove(oldDocLib.Name.ToLower)
            Try
                AddKeys(Value)
            Catch
                AddKeys(oldDocLib)
                Throw
            End Try
            List.Item(index) = Value
        End Set
    End Property
End Class
