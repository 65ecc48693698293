''' <summary>
''' A workgroup (table section). ID is kept as a String, the key type the collection looks up.
''' </summary>
Public Structure Section
    Dim ID As String
    Property Name As String
End Structure
