' Works with the directory over LDAP. GetDirectoryEntry makes a secure-bound root entry, and
' ListAllADComputers searches from it for entries of class user, showing each account name in a
' message box. ValidateActiveDirectoryLogin binds instead to the current Windows domain with the
' current user name and a given password, and reports whether a one-level search under that entry
' succeeds.
Imports System.IO
Imports Microsoft.Win32
Imports System.DirectoryServices.ActiveDirectory
Imports System.DirectoryServices

Module modAD
    '
    Dim MyDomain As Domain
    '
    Function GetDirectoryEntry() As DirectoryEntry
        '
        Dim oDE As DirectoryEntry = New DirectoryEntry("LDAP://directory.example")
        oDE.AuthenticationType = AuthenticationTypes.Secure
        '
        Return oDE
    End Function
    '
    Function ListAllADComputers() As Collection
        '
        Dim oDE As DirectoryEntry = GetDirectoryEntry()
        Dim sResult As SearchResult
        Dim colComputers As New Collection
        Dim oDSearcher As DirectorySearcher = New DirectorySearcher(oDE)
        oDSearcher.Filter = "(&(objectclass=user))"
        oDSearcher.PropertiesToLoad.Add("SAMAccountName")
        '
        For Each sResult In oDSearcher.FindAll
            ' Entries that lack SAMAccountName have a count of zero, so this check keeps the (0)
            ' index from failing on them.
            If sResult.Properties("SAMAccountName").Count > 0 Then
                MsgBox(sResult.Properties("SAMAccountName")(0).ToString)
            End If
        Next
        '
    End Function
    '
    Private Function ValidateActiveDirectoryLogin(ByVal Password As String) As Boolean
        Dim Domain As String = Environment.UserDomainName
        Dim Username As String = Environment.UserName
        Dim success As Boolean = False
        '
        Dim entry As New DirectoryEntry("LDAP://" & Domain, Username, Password)
        Dim searcher As New DirectorySearcher(entry)
        searcher.SearchScope = SearchScope.OneLevel
        ' A wrong password or an unreachable domain makes FindOne throw, so the Catch shows the
        ' message and returns False. A bind that works but finds no child entry also gives False.
        Try
            Dim results As SearchResult = searcher.FindOne()
            success = Not (results Is Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            success = False
        End Try
        Return success
    End Function

End Module
