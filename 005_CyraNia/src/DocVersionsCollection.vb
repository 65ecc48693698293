' Holds DocVersion objects in the base list and files each one twice in a single Hashtable, under
' its lower-cased FileName and under its VerID. The default property finds a version by file name
' regardless of letter case, and verID finds it by number. Add and Remove handle both keys, while
' the Item setter changes only the list.
Imports System.Collections

Public Class DocVersionsCollection
    Inherits CollectionBase

    Private objHT As New Hashtable

    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Sub Add(ByVal newVer As DocVersion)
        List.Add(newVer)
        ' A file name that is already keyed throws here, after the list holds the version, and the
        ' VerID key is then never added.
        HT.Add(newVer.FileName.ToLower(), newVer)
        HT.Add(newVer.VerID, newVer)
    End Sub

    Sub Remove(ByVal oldVer As DocVersion)
        List.Remove(oldVer)
        HT.Remove(oldVer.FileName.ToLower())
        HT.Remove(oldVer.VerID)
    End Sub

    Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property FileName(ByVal strFileName As String) As DocVersion
        Get
            Dim Obj As Object
            Obj = HT(strFileName.ToLower())
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, DocVersion)
        End Get
    End Property

    Public ReadOnly Property verID(ByVal intVerID As Integer) As DocVersion
        Get
            Dim Obj As Object
            Obj = HT(intVerID)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, DocVersion)
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As DocVersion
        Get
            Dim Obj As Object = List(index)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, DocVersion)
        End Get
        Set(ByVal Value As DocVersion)
            List(index) = Value
        End Set
    End Property
End Class
