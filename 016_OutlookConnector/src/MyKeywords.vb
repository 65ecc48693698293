''' <summary>
''' Holds one keyword's integer ID, its text and its integer category number.
''' </summary>
Public Structure MyKeywords
    Dim ID As Integer
    Dim Keyword As String
    Dim Category As Integer
End Structure
