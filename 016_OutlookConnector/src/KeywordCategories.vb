''' <summary>
''' Holds a keyword category's string ID as a field and its name as a property.
''' </summary>
Public Structure KeywordCategories
    Dim ID As String
    Property Name As String
End Structure
