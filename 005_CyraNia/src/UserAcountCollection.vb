' Defines a user record as a value type, plus a collection that keeps users in a list and indexes
' them in one Hashtable by lowercased ID, full name and user name. Because UserAccount is a
' Structure, the list and the table hold boxed copies. Every getter returns a fresh copy, so
' changing a returned user does not change the stored one.
Option Strict On
Option Explicit On
Imports System
Imports System.Collections
Imports Microsoft.VisualBasic

Public Structure UserAccount
    Dim ID As String
    Dim UserName As String
    Dim FName As String
    Dim LName As String
    Public ReadOnly Property FullName() As String
        Get
            ' When both names are Nothing, this gives a single space.
            Return FName & " " & LName
        End Get
    End Property
    Dim Section As Integer
    Dim Active As Integer
    Dim Title As String
    Dim Role As String
    Dim Email As String
    Dim PW As String
    Dim SecurityLevel As String
End Structure
Public Class UserAcountCollection
    Inherits CollectionBase

    Private objUserIDHashTable As New Hashtable
    Public Sub New()
        MyBase.New()
    End Sub

    Public ReadOnly Property UserIDHashtable() As Hashtable
        Get
            Return (objUserIDHashTable)
        End Get
    End Property

    Public Sub Add(ByVal newUser As UserAccount)

        subAddKeys(UserIDHashtable, newUser, newUser.ID.ToLower, newUser.FullName.ToLower, newUser.UserName.ToLower)
        List.Add(newUser)
    End Sub
    Public Sub Remove(ByVal oldUser As UserAccount)
        ' List.Remove matches by value, so it removes the first stored user whose fields all equal
        ' oldUser's.
        List.Remove(oldUser)
        UserIDHashtable.Remove(oldUser.ID.ToLower)
        UserIDHashtable.Remove(oldUser.FullName.ToLower)
        UserIDHashtable.Remove(oldUser.UserName.ToLower)
    End Sub 'Remove

    Public Sub ClearHash()
        UserIDHashtable.Clear()
    End Sub

    Default Public ReadOnly Property UserName(ByVal strUserName As String) As UserAccount
        Get
            Dim obj As Object = UserIDHashtable(strUserName.ToLower())
            If obj Is Nothing Then
                ' For a Structure, Nothing is the default value. A miss therefore yields a
                ' UserAccount with Nothing strings and zero integers rather than a null, and it
                ' can be recognised only by its fields.
                Return Nothing
            Else
                Return CType(obj, UserAccount)
            End If
        End Get
    End Property
    Public ReadOnly Property UserID(ByVal ID As String) As UserAccount
        Get
            ' All three lookup properties search the same table, so an ID, a full name or a user
            ' name can be found through any of them.
            Dim obj As Object = UserIDHashtable(ID.ToLower)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, UserAccount)
            End If
        End Get
    End Property
    Public ReadOnly Property UserFullName(ByVal FullName As String) As UserAccount
        Get
            Dim obj As Object = UserIDHashtable(FullName.ToLower)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, UserAccount)
            End If
        End Get
    End Property

    Public Property Item(ByVal index As Integer) As UserAccount
        Get
            Dim obj As Object = List.Item(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, UserAccount)
            End If
        End Get
        Set(ByVal Value As UserAccount)
            List.Item(index) = Value
        End Set
    End Property


End Class
