' Keeps SimilarWord objects in an ordered list that is reached only by position through the
' default Item property. Nothing here is keyed, so finding a word by value means scanning the
' list.
Imports System.Collections

Public Class SimilarWordsCollection
    Inherits CollectionBase

    Private objHT As New Hashtable

    Sub Add(ByVal S As SimilarWord)
        List.Add(S)
    End Sub

    Sub Remove(ByVal S As SimilarWord)
        List.Remove(S)
    End Sub

    Default Public Overloads Property Item(ByVal index As Integer) As SimilarWord
        Get
            Dim obj As Object = List(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, SimilarWord)
            End If
        End Get
        Set(ByVal Value As SimilarWord)
            List(index) = Value
        End Set
    End Property
End Class
