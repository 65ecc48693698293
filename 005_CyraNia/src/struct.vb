''' <summary>
''' The records the collections of the main program hold, one per table row. They are value types:
''' a lookup that misses returns an empty record (ID 0) rather than Nothing.
''' </summary>
Public Structure Template
    Dim ID As Integer
    Dim FileName As String
    Dim Description As String
    Dim TemplateLib As Integer
    Dim strDateFormat As String
End Structure

Public Structure TemplateLib
    Dim LibID As Integer
    Dim LibDescription As String
End Structure

''' <summary>
''' A catalog entry of tbHU. Type: 1 supplier, 2 budget, 3 first domain, 4 second domain, 5 initiator.
''' </summary>
Public Structure TALVENOR
    Dim ID As Integer
    Dim Type As Integer
    Dim Description As String
    Dim Active As Boolean
End Structure

Public Structure SecurityLevel
    Dim ID As Integer
    Dim Name As String
End Structure

''' <summary>
''' One file of a card. FileExtension keeps its dot (".docx"); VerID 0 is the original document.
''' </summary>
Public Structure DocVersion
    Dim VerID As Integer
    Dim FileName As String
    Dim FullPath As String
    Dim FileExtension As String
    Dim Subject As String
    Dim DocType As Integer
End Structure

Public Structure Cabinets
    Dim CabinetName As String
    Dim CabinetDescription As String
End Structure

Public Structure SendTo
    Dim ID As Integer
    Dim UserName As String
    Dim SendDate As String
    Dim employeeID As String
End Structure

Public Structure InLetters
    Dim ID As Integer
End Structure

Public Structure FavoriteFolder
    Dim FolderID As Integer
    Dim FolderName As String
    Dim DateStamp As Date
    Dim Lock As String
End Structure

Public Structure FavoriteDoc
    Dim FileName As String
    Dim DateStamp As Date
    Dim Lock As String
End Structure

Public Structure ContactGroup
    Dim GroupID As Integer
    Dim Name As String
End Structure

Public Structure Contact
    Dim ID As Integer
    Dim Name As String
    Dim Email As String
    Dim FullAddress As String
End Structure

Public Structure Addressee
    Dim ID As Integer
    Dim Name As String
    Dim Email As String
    Dim FullAddress As String
End Structure

Public Structure SimilarWord
    Dim c As String
End Structure

Public Structure PixelType
    Dim ID As Integer
    Dim Description As String
End Structure

''' <summary>
''' A row of tbScanSize: a is the page-size name; ID 15 is the custom size.
''' </summary>
Public Structure PageSize
    Dim ID As Integer
    Dim a As String
    Dim ScanRight As Single
    Dim ScanBottom As Single
End Structure
