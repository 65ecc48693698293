' Holds template libraries in an ordered list and indexes each one in a single Hashtable by its
' boxed Integer LibID and its lowercased LibDescription. Add and Remove update both stores. LibID
' and LibDescription look up by key, while Item reads the list by position.
Option Strict On
Option Explicit On
Imports System
Imports System.Collections
Imports Microsoft.VisualBasic

Public Class TemplateLibCollection
    Inherits CollectionBase

    Private objHT As New Hashtable

    Public Sub New()
        MyBase.New()
    End Sub

    Public ReadOnly Property HT() As Hashtable
        Get
            Return (objHT)
        End Get
    End Property

    Public Sub Add(ByVal S As TemplateLib)
        List.Add(S)
        HT.Add(S.LibID, S)
        ' A description already used as a key makes Hashtable.Add throw ArgumentException here,
        ' after the library has already been put in the list.
        HT.Add(S.LibDescription.ToLower, S)
    End Sub

    Public Sub Remove(ByVal S As TemplateLib)
        List.Remove(S)
        HT.Remove(S.LibID)
        HT.Remove(S.LibDescription.ToLower)
    End Sub

    Public Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public ReadOnly Property LibID(ByVal S As Integer) As TemplateLib
        Get
            Dim obj As Object = HT(S)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, TemplateLib)
            End If
        End Get
    End Property

    Public ReadOnly Property LibDescription(ByVal S As String) As TemplateLib
        Get
            ' Lowercasing here matches how the keys were stored, so the lookup ignores case. A
            ' Nothing argument throws, and an unknown description returns Nothing.
            Dim obj As Object = HT(S.ToLower)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, TemplateLib)
            End If
        End Get
    End Property


    Public Property Item(ByVal index As Integer) As TemplateLib
        Get
            Dim obj As Object = List.Item(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, TemplateLib)
            End If
        End Get
        Set(ByVal Value As TemplateLib)
            ' Replaces the list entry only; the table still maps the old library's keys.
            List.Item(index) = Value
        End Set
    End Property


End Class
