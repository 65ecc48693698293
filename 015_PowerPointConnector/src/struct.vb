''' <summary>
''' Plain value records for keywords, keyword categories and document libraries; KeyWord and
''' MyKeywords carry the same three fields, while KeywordCategories keeps its ID as a string.
''' </summary>
Public Structure KeyWord
    Public ID As Integer
    Public Keyword As String
    Public Category As Integer
End Structure

Public Structure DocLib
    Public Code As String
    Public Name As String
    Public FullPath As String
End Structure


Public Structure KeywordCategories
    Public ID As String
    Public Name As String
End Structure


Public Structure MyKeywords
    Public ID As Integer
    Public Keyword As String
    Public Category As Integer
End Structure
