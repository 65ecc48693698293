''' <summary>
''' Pairs a display name with an integer ID. ToString returns the name, so a list control that shows
''' these objects displays the name while ItemData carries the number.
''' </summary>
Public Class MyList
    Private strName As String = ""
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
        Set(ByVal value As String)
            strName = value
        End Set
    End Property
    Public Property ItemData() As Integer
        Get
            Return intID
        End Get
        Set(ByVal value As Integer)
            intID = value
        End Set
    End Property
    Public Overrides Function tostring() As String
        Return strName
    End Function

End Class
