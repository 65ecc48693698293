''' <summary>
''' Pairs a display name with an integer kept as ItemData; ToString returns the name, so anything
''' showing the object as text shows the name while the number travels with it. The parameterless
''' constructor starts at an empty name and 0.
''' </summary>
Public Class MyList
   Private strName As String
   Private intID As Integer

   Public Sub New()
      strName = ""
      intID = 0
   End Sub

   Public Sub New(ByVal Name As String, ByVal ID As Integer)
      strName = Name
      intID = ID
   End Sub

   Property Name() As String
      Get
         Return strName
      End Get
      Set(ByVal value As String)
         strName = value
      End Set
   End Property

   Property ItemData() As Integer
      Get
         Return intID
      End Get
      Set(ByVal value As Integer)
         intID = value
      End Set
   End Property

   Public Overrides Function ToString() As String
      Return strName
   End Function
End Class
