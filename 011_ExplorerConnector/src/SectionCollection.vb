' Holds sections in a list and in one hashtable keyed by lowercased name and by ID, so a section
' is found by position, by name in any case, or by ID. Remove takes the section from the list
' first, which throws if it is absent. ClearHash empties only the table, after which both keyed
' lookups return Nothing.
Option Strict On
Option Explicit On

Public Class SectionCollection

    Inherits CollectionBase
    Dim objHT As New Hashtable

    Public ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property


    Public Sub Add(ByVal NewSection As Section)
        List.Add(NewSection)
        HT.Add(NewSection.Name.ToLower, NewSection)
        HT.Add(NewSection.ID, NewSection)
    End Sub

    Public Sub Remove(ByVal oldSection As Section)
        List.Remove(oldSection)
        HT.Remove(oldSection.Name.ToLower)
        HT.Remove(oldSection.ID)
    End Sub

    Public Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public ReadOnly Property SectionID(ByVal ID As String) As Section
        Get
            ' The ID text is used as given, without lowercasing, so this lookup matches letter
            ' case exactly.
            Dim obj As Object = HT(ID)
            If obj Is Nothing Then Return Nothing
            Return DirectCast(obj, Section)
        End Get
    End Property

    Public ReadOnly Property SectionName(ByVal Name As String) As Section
        Get
            Dim obj As Object = HT(Name.ToLower)
            If obj Is Nothing Then Return Nothing
            Return DirectCast(obj, Section)
        End Get
    End Property

    Public Property Item(ByVal index As Integer) As Section
        Get
            Dim obj As Object = List.Item(index)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, Section)
        End Get
        Set(ByVal Value As Section)
            List.Item(index) = Value
        End Set
    End Property

End Class
