''' <summary>
''' Pairs a keyword's integer ID and text with its integer category number.
''' </summary>
Public Structure KeyWord
    Dim ID As Integer
    Dim Keyword As String
    Dim Category As Integer
End Structure
