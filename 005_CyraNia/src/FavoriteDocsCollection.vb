' Keeps FavoriteDoc objects in the base list and in a Hashtable keyed by FileName exactly as
' given, so file-name lookups are case-sensitive, unlike the lower-cased keys of the other
' collections. Add and Remove keep both stores in step, and ClearHash empties only the table.
Imports System.Collections
Public Class FavoriteDocsCollection

    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Public Sub Add(ByVal S As FavoriteDoc)
        List.Add(S)
        ' A duplicate FileName throws here, after the list already holds the document.
        HT.Add(S.FileName, S)
    End Sub

    Public Sub Remove(ByVal S As FavoriteDoc)
        List.Remove(S)
        HT.Remove(S.FileName)
    End Sub

    Public Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property FileName(ByVal S As String) As FavoriteDoc
        Get
            Dim obj As Object = HT(S)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, FavoriteDoc)
            End If
        End Get
    End Property

    ''' <summary>
    ''' This overload looks up the boxed integer in the same table, which Add fills only with
    ''' FileName keys.
    ''' </summary>
    Default Public Overloads ReadOnly Property FileName(ByVal S As Integer) As FavoriteDoc
        Get
            Dim obj As Object = HT(S)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, FavoriteDoc)
            End If
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As FavoriteDoc
        Get
            Dim obj As Object = List(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, FavoriteDoc)
            End If
        End Get
        Set(ByVal Value As FavoriteDoc)
            List(index) = Value
        End Set
    End Property

End Class
