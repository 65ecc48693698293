Imports Microsoft.Office.Interop

''' <summary>
''' The Office application the add-in runs in and the document it files: PowerPoint and its active
''' presentation.
''' </summary>
Partial Module modExplorer
    Public WithEvents objOfficeApp As PowerPoint.Application
    Public WithEvents objDoc As PowerPoint.Presentation
End Module
