''' <summary>
''' Holds a document library's code, display name and full path.
''' </summary>
Public Structure DocLib
    Dim Code As String
    Dim Name As String
    Dim FullPath As String
End Structure
