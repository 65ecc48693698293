''' <summary>
''' The filing form's About box. The form keeps one, but its About button shows nothing yet.
''' </summary>
Public Class frAboutBox
    Inherits System.Windows.Forms.Form
End Class
