''' <summary>
''' A folder shared with a workgroup (tbSharedFolders). SectionID 0 means not shared.
''' </summary>
Public Structure SharedFolders
    Dim FolderID As Integer
    Dim SectionID As Integer
End Structure
