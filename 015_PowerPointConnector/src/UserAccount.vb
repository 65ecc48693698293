' Holds one user's account fields as a value type; FullName joins the first and last names with a
' single space.
Imports System.String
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

   ReadOnly Property FullName() As String
      Get
         FullName = FName & " " & LName
      End Get
   End Property


End Structure
