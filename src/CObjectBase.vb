''' <summary>
''' Index and Key shared by the items of the keyed collections (CCrossword, CCharacter, CChangeAll, CLabel).
''' </summary>
Public Class CObjectBase

    Private _index As Integer = 0
    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal Value As Integer)
            _index = Value
        End Set
    End Property

    Private _key As String = String.Empty
    Public Property Key() As String
        Get
            Return _key
        End Get
        Set(ByVal Value As String)
            _key = Value
        End Set
    End Property
End Class

''' <summary>
''' Position and size on the page, shared by tables, cells, rows, columns, labels and rectangles.
''' </summary>
Public Class CArea
    Inherits CObjectBase

    Private _left As Single = 0
    Public Property Left() As Single
        Get
            Return _left
        End Get
        Set(ByVal Value As Single)
            _left = Value
        End Set
    End Property

    Private _top As Single = 0
    Public Property Top() As Single
        Get
            Return _top
        End Get
        Set(ByVal Value As Single)
            _top = Value
        End Set
    End Property

    Private _width As Single = 0
    Public Property Width() As Single
        Get
            Return _width
        End Get
        Set(ByVal Value As Single)
            _width = Value
        End Set
    End Property

    Private _height As Single = 0
    Public Property Height() As Single
        Get
            Return _height
        End Get
        Set(ByVal Value As Single)
            _height = Value
        End Set
    End Property
End Class

''' <summary>
''' Base of the typed collections: Add, default Item(index), and Count, Clear and For Each from
''' CollectionBase. Adding a CObjectBase item sets its Index to its position, as CCharacterCollection does.
''' </summary>
Public Class CTypedCollection(Of T)
    Inherits CollectionBase

    Public Sub Add(ByVal objItem As T)
        List.Add(objItem)
        If TypeOf objItem Is CObjectBase Then CType(CObj(objItem), CObjectBase).Index = Count - 1
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As T
        Get
            Return CType(List.Item(index), T)
        End Get
    End Property
End Class
