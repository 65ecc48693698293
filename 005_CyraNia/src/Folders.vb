''' <summary>
''' One folder row of [files]. FolderName is the full tree path ("Cabinet / Folder / Sub") and
''' CabinetID the cabinet's name. A value type, so a lookup that misses gives FolderID 0.
''' </summary>
Public Structure Folders
    Dim FolderID As Integer
    Dim FolderName As String
    Dim FolderDescription As String
    Dim CabinetID As String
    Dim Active As Integer
    Dim SectionID As Integer
End Structure
