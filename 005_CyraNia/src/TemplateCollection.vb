' Keeps templates in an ordered list and also indexes each one in a single Hashtable under three
' keys: its ID, its lowercased file name and its lowercased description. Add and Remove update
' both stores together. Lookups by key go through the table, and Item reads the list by position.
Option Strict On
Option Explicit On
Imports System
Imports System.Collections
Imports Microsoft.VisualBasic

Public Class TemplateCollection
    Inherits CollectionBase

    ''' <summary>
    ''' One table holds all three key kinds. Boxed Integer IDs never equal string keys, but a file
    ''' name and a description that lowercase to the same text clash.
    ''' </summary>
    Private objHT As New Hashtable

    Public Sub New()
        MyBase.New()
    End Sub

    Public ReadOnly Property HT() As Hashtable
        Get
            Return (objHT)
        End Get
    End Property

    Public Sub Add(ByVal S As Template)
        List.Add(S)
        ' Hashtable.Add throws on a key that is already present, and by then the template is
        ' already in the list.
        HT.Add(S.ID, S)
        HT.Add(S.FileName.ToLower, S)
        HT.Add(S.Description.ToLower, S)
    End Sub

    Public Sub Remove(ByVal S As Template)
        List.Remove(S)
        HT.Remove(S.ID)
        HT.Remove(S.FileName.ToLower)
        HT.Remove(S.Description.ToLower)
    End Sub

    ''' <summary>
    ''' Empties only the lookup table; the list keeps its items.
    ''' </summary>
    Public Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public ReadOnly Property ID(ByVal S As Integer) As Template
        Get
            Dim obj As Object = HT(S)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Template)
            End If
        End Get
    End Property
    Public ReadOnly Property FileName(ByVal S As String) As Template
        Get
            Dim obj As Object = HT(S.ToLower)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Template)
            End If
        End Get
    End Property
    Public ReadOnly Property Description(ByVal S As String) As Template
        Get
            Dim obj As Object = HT(S.ToLower)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Template)
            End If
        End Get
    End Property

    Public Property Item(ByVal index As Integer) As Template
        Get
            Dim obj As Object = List.Item(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, Template)
            End If
        End Get
        Set(ByVal Value As Template)
            ' Replaces the list entry only; the table still maps the old template's keys.
            List.Item(index) = Value
        End Set
    End Property


End Class
