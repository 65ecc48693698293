' Pairs a display name with an integer value; ToString returns the name, so anything that shows
' the object as text shows Name while ItemData carries the number.
Option Strict On
Option Explicit On

Imports System
Public Class MyList

    Private strName As String = ""
    ''' <summary>
    ''' Set by the ID argument of the second constructor and exposed as ItemData.
    ''' </summary>
    Private intID As Integer = 0

    Public Sub New()
    End Sub

    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        strName = Name
        intID = ID
    End Sub


    Public Property Name() As String
        Get
            Return strName
        End Get
        Set(ByVal Value As String)
            strName = Value
        End Set
    End Property

    Public Property ItemData() As Integer
        Get
            Return intID
        End Get
        Set(ByVal Value As Integer)
            intID = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return strName
    End Function

End Class
