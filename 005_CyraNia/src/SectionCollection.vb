' Stores Section objects in the base list and keys each one in a single Hashtable by lower-cased
' Name and by ID. SectionName lower-cases its argument before the lookup, while the default
' SectionID uses its string as given. Add and Remove keep the list and both keys together, while
' the Item setter and ClearHash each change only one store.
Imports System.Collections

Public Class SectionCollection
    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Sub Add(ByVal NewSection As Section)
        List.Add(NewSection)
        HT.Add(NewSection.Name.ToLower(), NewSection)
        HT.Add(NewSection.ID, NewSection)
    End Sub

    Sub Remove(ByVal oldSection As Section)
        List.Remove(oldSection)
        HT.Remove(oldSection.Name.ToLower())
        HT.Remove(oldSection.ID)
    End Sub

    Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property SectionID(ByVal ID As String) As Section
        Get
            Dim Obj As Object
            ' The string is not lower-cased, so it matches only a key exactly equal to it, which
            ' may be a lower-cased section name as well as an ID.
            Obj = HT(ID)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, Section)
        End Get
    End Property

    Public ReadOnly Property SectionName(ByVal Name As String) As Section
        Get
            Dim Obj As Object
            Obj = HT(Name.ToLower)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, Section)
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As Section
        Get
            Dim Obj As Object = List(index)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, Section)
        End Get
        Set(ByVal Value As Section)
            List(index) = Value
        End Set
    End Property

End Class
