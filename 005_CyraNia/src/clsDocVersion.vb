''' <summary>
''' Types that frDocVersions declares for its locals. Its code uses none of their members: the
''' versions themselves are held in DocVersionsCollection.
''' </summary>
Public Class clsKeyField
End Class

Public Class clsKeyFieldValueRela
End Class

Public Class clsKeyFieldCollection
    Inherits CollectionBase
End Class

Public Class clsDocVersionCollection
    Inherits CollectionBase
End Class
