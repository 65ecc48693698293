''' <summary>
''' Stores user accounts as UserAccount values, both in a list and in one Hashtable reachable by
''' lowercased ID, full name or user name. UserAccount is a structure, so the list and the table
''' hold boxed copies and every lookup hands back a copy; changing a returned value's fields changes
''' nothing stored. The three string lookups read the same table, so each of them accepts any of the
''' three keys.
''' </summary>
Public Structure UserAccount
    Public ID As String
    Public UserName As String
    Public FName As String
    Public LName As String
    Public Section As Integer
    Public Active As Integer
    Public Title As String
    Public Role As String
    Public Email As String
    Public PW As String
    ''' <summary>
    ''' SecurityLevel is a String; the ribbon compares it with the number 1, which Visual Basic
    ''' settles by converting the string, so "1" matches.
    ''' </summary>
    Public SecurityLevel As String
    Public ReadOnly Property FullName() As String
        Get
            ' FName "A" and LName "B" give "A B", which Add stores as "a b"; an empty LName leaves
            ' a trailing space in the key.
            Return FName & " " & LName
        End Get

    End Property
End Structure

Public Class UserAcountCollection
    Inherits System.Collections.CollectionBase

    Private objUserIDHashTable As New System.Collections.Hashtable
    Public ReadOnly Property UserIDHashtable() As Hashtable
        Get
            Return objUserIDHashTable
        End Get
    End Property

    Public Sub Add(ByVal newUser As UserAccount)
        ' Three lowercased keys share one table; a second user with the same full name makes Add
        ' throw, and the keys added before it are taken out again, so the list stays as it was.
        Dim keys() As String = {newUser.ID.ToLower, newUser.FullName.ToLower, newUser.UserName.ToLower}
        ' added counts the keys stored so far, so Catch removes exactly those; a clash on the full
        ' name leaves added at 1, and only the ID key is removed.
        Dim added As Integer = 0
        Try
            For Each key As String In keys
                UserIDHashtable.Add(key, newUser)
                added += 1
            Next
        Catch
            For i As Integer = 0 To added - 1
                UserIDHashtable.Remove(keys(i))
            Next
            Throw
        End Try
        ' The list entry is added only after all three keys are stored.
        List.Add(newUser)

    End Sub
    Public Sub Remove(ByVal oldUser As UserAccount)
        ' List.Remove matches by Equals, which for this structure compares field values, so a copy
        ' with the same fields finds the stored entry.
        List.Remove(oldUser)
        UserIDHashtable.Remove(oldUser.ID.ToLower)
        UserIDHashtable.Remove(oldUser.FullName.ToLower)
        UserIDHashtable.Remove(oldUser.UserName.ToLower)

    End Sub
    Public Sub ClearHash()
        UserIDHashtable.Clear()
    End Sub
    Default Public ReadOnly Property UserName(ByVal strUserName As String) As UserAccount
        Get
            ' A missing key returns Nothing, which converts to a UserAccount with every field at
            ' its default instead of raising an error.
            Return UserIDHashtable(strUserName.ToLower)
        End Get
    End Property

    Public ReadOnly Property UserID(ByVal ID As String) As UserAccount
        Get

            Return UserIDHashtable(ID.ToLower)

        End Get
    End Property
    Public ReadOnly Property UserFullName(ByVal FullName As String) As UserAccount
        Get
            Return UserIDHashtable(FullName.ToLower)

        End Get
    End Property
    Public Overloads Property Item(ByVal index As Integer) As UserAccount
        Get
            Return List.Item(index)

        End Get
        Set(ByVal value As UserAccount)
            List.Item(index) = value
        End Set
    End Property
End Class
