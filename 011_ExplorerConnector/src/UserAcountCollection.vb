' Keeps user accounts in a list and in one hashtable keyed by ID and by full name, both
' case-sensitive, so a user is found by position, ID or name. AddKeys enters both keys or neither,
' and Add and the Item setter call it before touching the list, so a key clash leaves the list
' unchanged.
Option Strict On
Option Explicit On

Public Class UserAcountCollection

    Inherits CollectionBase
    Dim objUserIDHashTable As New Hashtable

    Public ReadOnly Property UserIDHashtable() As Hashtable
        Get
            Return objUserIDHashTable
        End Get
    End Property

    Public Sub Add(ByVal newUser As UserAccount)
        AddKeys(newUser)
        List.Add(newUser)
    End Sub

    Private Sub AddKeys(ByVal entry As UserAccount)
        UserIDHashtable.Add(entry.ID, entry)
        Try
            UserIDHashtable.Add(entry.FullName, entry)
        Catch
            UserIDHashtable.Remove(entry.ID)
            Throw
        End Try
    End Sub

    Public Sub Remove(ByVal oldUser As UserAccount)
        List.Remove(oldUser)
        ' Hashtable.Remove throws on a null key, so a user without an ID skips that step; FullName
        ' is never Nothing.
        If oldUser.ID IsNot Nothing Then UserIDHashtable.Remove(oldUser.ID)
        UserIDHashtable.Remove(oldUser.FullName)
    End Sub

    Default Public ReadOnly Property UserID(ByVal ID As String) As UserAccount
        Get
            Dim obj As Object = UserIDHashtable.Item(ID)
            ' For a missing key the structure's default comes back, with ID Nothing and Active 0,
            ' rather than Nothing.
            If obj Is Nothing Then Return Nothing
            Return CType(obj, UserAccount)
        End Get
    End Property

    Public ReadOnly Property UserFullName(ByVal FullName As String) As UserAccount
        Get
            Dim obj As Object = UserIDHashtable.Item(FullName)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, UserAccount)
        End Get
    End Property

    Public Property Item(ByVal index As Integer) As UserAccount
        Get
            Dim obj As Object = List.Item(index)
            If obj Is Nothing Then Return Nothing
            Return CType(obj, UserAccount)
        End Get
        Set(ByVal Value As UserAccount)
            ' Moves the keys from the previous user to the new one, then changes the list.
            Dim oldUser As UserAccount = CType(List.Item(index), UserAccount)
            If oldUser.ID IsNot Nothing Then UserIDHashtable.Remove(oldUser.ID)
            UserIDHashtable.Remove(oldUser.FullName)
            Try
                AddKeys(Value)
            Catch
                ' Puts the previous user's keys back before rethrowing, and the list slot still
                ' holds that user.
                AddKeys(oldUser)
                Throw
            End Try
            List.Item(index) = Value
        End Set
    End Property

End Class
