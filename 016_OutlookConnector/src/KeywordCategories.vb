''' <summary>
''' ID is a String here, unlike the Integer IDs in KeyWord and MyKeywords.
''' </summary>
Public Structure KeywordCategories
    Dim ID As String
    Dim Name As String
End Structure
