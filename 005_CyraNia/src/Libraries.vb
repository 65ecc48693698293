' Defines a name and number pair whose ToString gives the name, plus two collections that mirror
' the base list in a Hashtable with two keys per item. Page sizes are keyed by ID and by the
' lower-cased value of their a member, and pixel types by ID and by lower-cased Description. In
' both collections the Item setter removes the replaced item's keys, swaps the slot, and writes
' the new item's keys through the indexer, so list and table stay matched after a replacement.
' ClearHash empties only the table.
Imports System.Collections
Public Class MyList
    Dim strName As String
    Dim intID As Integer

    Sub New()
        strName = ""
        intID = 0
    End Sub
    Sub New(ByVal Name As String, ByVal ID As Integer)
        strName = Name
        intID = ID
    End Sub

    Public Property Name() As String
        Get
            Return strName
        End Get
        Set(ByVal Value As String)
            strName = Value
        End Set
    End Property

    ''' <summary>
    ''' ItemData reads and writes the same number that the constructor stores as ID.
    ''' </summary>
    Public Property ItemData() As Integer
        Get
            Return intID
        End Get
        Set(ByVal Value As Integer)
            intID = Value
        End Set
    End Property

    ''' <summary>
    ''' Because this returns the name, anything that shows the object as text, such as a list
    ''' control displaying its items, shows Name rather than the type name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return strName
    End Function

End Class

Public Class PageSizeCollection
    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Sub Add(ByVal newPage As PageSize)
        List.Add(newPage)
        HT.Add(newPage.ID, newPage)
        ' The second key is added after the list and the ID key, so a duplicate here throws with
        ' the page already in the list and its ID already keyed.
        HT.Add(newPage.a.ToLower(), newPage)
    End Sub

    Sub Remove(ByVal oldPage As PageSize)
        List.Remove(oldPage)
        HT.Remove(oldPage.ID)
        HT.Remove(oldPage.a.ToLower())
    End Sub

    Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property ID(ByVal code As Integer) As PageSize
        Get
            Dim obj As Object = HT(code)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, PageSize)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property PageSize(ByVal strPageSize As String) As PageSize
        Get
            Dim Obj As Object
            Obj = HT(strPageSize.ToLower())
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, PageSize)
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As PageSize
        Get
            Dim Obj As Object = List(index)
            If Obj Is Nothing Then Return Nothing Else Return CType(Obj, PageSize)
        End Get
        Set(ByVal Value As PageSize)
            Dim oldPage As PageSize = CType(List(index), PageSize)
            HT.Remove(oldPage.ID)
            HT.Remove(oldPage.a.ToLower())
            List(index) = Value
            HT(Value.ID) = Value
            ' The indexer replaces rather than throws, so a new key equal to another page's key
            ' overwrites that page's entry. With the same ID, for example 3 replaced by 3, the old
            ' key was just removed and 3 now maps to the new page.
            HT(Value.a.ToLower()) = Value
        End Set
    End Property
End Class

Public Class PixelTypeCollection
    Inherits CollectionBase

    Private objHT As New Hashtable
    ReadOnly Property HT() As Hashtable
        Get
            Return objHT
        End Get
    End Property

    Sub Add(ByVal newPixelType As PixelType)
        List.Add(newPixelType)
        HT.Add(newPixelType.ID, newPixelType)
        HT.Add(newPixelType.Description.ToLower(), newPixelType)
    End Sub

    Sub Remove(ByVal oldPixelType As PixelType)
        List.Remove(oldPixelType)
        HT.Remove(oldPixelType.ID)
        HT.Remove(oldPixelType.Description.ToLower())
    End Sub

    Sub ClearHash()
        HT.Clear()
    End Sub

    Default Public Overloads ReadOnly Property Description(ByVal strDescription As String) As PixelType
        Get
            ' Lower-casing both here and in Add means "Gray" and "gray" find the same pixel type.
            Dim obj As Object = HT(strDescription.ToLower())
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, PixelType)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property ID(ByVal code As Integer) As PixelType
        Get
            Dim obj As Object = HT(code)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, PixelType)
            End If
        End Get
    End Property

    Public Overloads Property Item(ByVal index As Integer) As PixelType
        Get
            Dim obj As Object = List(index)
            If obj Is Nothing Then
                Return Nothing
            Else
                Return CType(obj, PixelType)
            End If
        End Get
        Set(ByVal Value As PixelType)
            Dim oldPixelType As PixelType = CType(List(index), PixelType)
            HT.Remove(oldPixelType.ID)
            HT.Remove(oldPixelType.Description.ToLower())
            List(index) = Value
            HT(Value.ID) = Value
            HT(Value.Description.ToLower()) = Value
        End Set
    End Property
End Class
