''' <summary>
''' A word of the word list with its clue. Selected: checked by the user; Active: picked for the puzzle; Placed: in the grid.
''' </summary>
Public Class CWordItem

    ''' <summary>
    ''' Empty by default. CWordBank reads this text and re-cases it through MUtilities.GetTextCase,
    ''' so the stored case is left as entered.
    ''' </summary>
    Private _word As String = String.Empty
    Public Property Word() As String
        Get
            Return _word
        End Get
        Set(ByVal Value As String)
            _word = Value
        End Set
    End Property

    Private _clue As String = String.Empty
    Public Property Clue() As String
        Get
            Return _clue
        End Get
        Set(ByVal Value As String)
            _clue = Value
        End Set
    End Property

    ''' <summary>
    ''' Selected, Active and Placed are independent flags, all False at first; nothing here ties one
    ''' to another.
    ''' </summary>
    Private _selected As Boolean
    Public Property Selected() As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal Value As Boolean)
            _selected = Value
        End Set
    End Property

    Private _active As Boolean
    Public Property Active() As Boolean
        Get
            Return _active
        End Get
        Set(ByVal Value As Boolean)
            _active = Value
        End Set
    End Property

    Private _placed As Boolean
    Public Property Placed() As Boolean
        Get
            Return _placed
        End Get
        Set(ByVal Value As Boolean)
            _placed = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0. CWordBank numbers words by their display position and does not read this
    ''' value.
    ''' </summary>
    Private _wordNumber As Integer = 0
    Public Property WordNumber() As Integer
        Get
            Return _wordNumber
        End Get
        Set(ByVal Value As Integer)
            _wordNumber = Value
        End Set
    End Property
End Class

Public Class CWordList
    Inherits CTypedCollection(Of CWordItem)
End Class

''' <summary>
''' A name, type and value read back from a saved file.
''' </summary>
Public Class CDataItem

    ''' <summary>
    ''' All three parts are kept as strings, empty by default. Turning PropertyValue into the type
    ''' named by PropertyType is left to the code that reads it.
    ''' </summary>
    Private _propertyName As String = String.Empty
    Public Property PropertyName() As String
        Get
            Return _propertyName
        End Get
        Set(ByVal Value As String)
            _propertyName = Value
        End Set
    End Property

    Private _propertyType As String = String.Empty
    Public Property PropertyType() As String
        Get
            Return _propertyType
        End Get
        Set(ByVal Value As String)
            _propertyType = Value
        End Set
    End Property

    Private _propertyValue As String = String.Empty
    Public Property PropertyValue() As String
        Get
            Return _propertyValue
        End Get
        Set(ByVal Value As String)
            _propertyValue = Value
        End Set
    End Property
End Class

Public Class CDataCollection
    Inherits CTypedCollection(Of CDataItem)
End Class

Public Class CCrosswordsCollection
    Inherits CTypedCollection(Of CCrossword)
End Class

''' <summary>Random orders for the word picker and the grid placement.</summary>
Public Class CRandomGenerator
    ''' <summary>
    ''' Shared by every instance. CWordBank creates a new CRandomGenerator on each Build, and one
    ''' Random avoids separate clock-seeded generators repeating the same order when they are made
    ''' in quick succession.
    ''' </summary>
    Private Shared m_objRandom As New Random

    ''' <summary>Fills arrNumbers with 0 .. arrNumbers.Length - 1 in a random order.</summary>
    Public Sub RandomNumbers(ByVal arrNumbers() As Integer)
        Dim i, j, intTemp As Integer
        ' Overwrites whatever arrNumbers held with 0 to n - 1, so the caller's earlier contents
        ' never matter.
        For i = 0 To arrNumbers.Length - 1
            arrNumbers(i) = i
        Next
        ' A Fisher–Yates shuffle from the end: Next(i + 1) returns 0 to i inclusive, so an item
        ' may stay where it is and every order is equally likely. For length 3, i = 2 picks from 0
        ' to 2, then i = 1 picks from 0 to 1. Empty and one-item arrays skip this loop.
        For i = arrNumbers.Length - 1 To 1 Step -1
            j = m_objRandom.Next(i + 1)
            intTemp = arrNumbers(i)
            arrNumbers(i) = arrNumbers(j)
            arrNumbers(j) = intTemp
        Next
    End Sub
End Class
