''' <summary>
''' One printed page: Left and Width of its printable area, the header at the top and the work area below it.
''' </summary>
Public Class CPage

    Private _left As Single = 0
    Public Property Left() As Single
        Get
            Return _left
        End Get
        Set(ByVal Value As Single)
            _left = Value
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

    Private _header As CTable = New CTable
    Public Property Header() As CTable
        Get
            Return _header
        End Get
        Set(ByVal Value As CTable)
            _header = Value
        End Set
    End Property

    Private _workArea As CTable = New CTable
    Public Property WorkArea() As CTable
        Get
            Return _workArea
        End Get
        Set(ByVal Value As CTable)
            _workArea = Value
        End Set
    End Property
End Class

Public Class CPageCollection
    Inherits CTypedCollection(Of CPage)
End Class
