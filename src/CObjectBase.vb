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
