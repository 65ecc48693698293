' Keeps InLetters objects in the base list and in a Hashtable keyed by their ID. The default
' property finds a letter by integer ID, and Item finds it by position. Add and Remove keep both
' stores in step, and ClearHash empties only the table.
Imports System.Collections

Public Class InLettersCollection
    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Sub Add(ByVal newID As InLetters)
        List.Add(newID)
        ' A duplicate ID throws here, after the list already holds the letter.
        HT.Add(newID.ID, newID)
    End Sub

    Sub Remove(ByVal oldID As InLetters)
        List.Remove(oldID)
        HT.Remove(oldID.ID)
    End Sub

    Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property LetterID(ByVal intLetterID As Integer) As InLetters
        Get
            Dim Obj As Object
            Obj = objHT(intLetterID)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, InLetters)
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As InLetters
        Get
            Dim Obj As Object = List(index)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, InLetters)
        End Get
        Set(ByVal Value As InLetters)
            List(index) = Value
        End Set
    End Property
End Class
