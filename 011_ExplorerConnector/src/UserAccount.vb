' Holds one user's account fields as a structure, so assignments copy the values.
Option Strict On
Option Explicit On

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
    Public SecurityLevel As String

    ''' <summary>
    ''' &amp; reads Nothing as empty: FName "Ann" with LName Nothing gives "Ann ".
    ''' </summary>
    ReadOnly Property FullName() As String
        Get
            Return FName & " " & LName
        End Get
    End Property
End Structure
