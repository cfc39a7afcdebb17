''' <summary>
''' Holds one crossword word as plain get/set properties with no checks on any value: its text, an
''' altered copy, its clue, an orientation string, a grid position as column, row and cell, its
''' numbers and a character collection. CCrosswordClues.LoadClues reads Orientation, IndexNumber,
''' Clue and Word from these objects to build the numbered clue lists.
''' </summary>
Public Class CCrossword
	Inherits CObjectBase
	Private m_strModuleName As String = "CCrossword"
	''' <summary>
	''' LoadClues lists a word only when this equals a clue number from 1 to the word count, so a
	''' word numbered 0 or above the count never appears.
	''' </summary>
	Private _intIndexNumber As Integer = 0
	''' <summary>
	''' Shared, so the class holds a single value that every instance and caller reads and writes.
	''' </summary>
	Private Shared _intCrosswordNumber As Integer = 0
	Private _intWordNumber As Integer = 0
    Private _strWord As String = String.Empty
    Private _strModifiedWord As String = String.Empty
	Private _strClue As String = String.Empty
	''' <summary>
	''' LoadClues lists the word only when this is exactly "across" or "down"; any other value,
	''' including the empty default, leaves it out of both lists.
	''' </summary>
	Private _strOrientation As String = String.Empty
	Private _intColumn As Integer = 0
	Private _intRow As Integer = 0
	Private _intCell As Integer = 0
	Private _characters As New CCharacterCollection

	Public Property IndexNumber() As Integer
		Get
			Return _intIndexNumber
		End Get
		Set(ByVal Value As Integer)
			_intIndexNumber = Value
		End Set
	End Property

	Public Shared Property CrosswordNumber() As Integer
		Get
			Return _intCrosswordNumber
		End Get
		Set(ByVal Value As Integer)
			_intCrosswordNumber = Value
		End Set
	End Property

	Public Property WordNumber() As Integer
		Get
			Return _intWordNumber
		End Get
		Set(ByVal Value As Integer)
			_intWordNumber = Value
		End Set
	End Property

	Public Property Characters() As CCharacterCollection
		Get
			Return _characters
		End Get
		Set(ByVal Value As CCharacterCollection)
			_characters = Value
		End Set
	End Property

	Public Property Column() As Integer
		Get
			Return _intColumn
		End Get
		Set(ByVal Value As Integer)
			_intColumn = Value
		End Set
	End Property

	Public Property Row() As Integer
		Get
			Return _intRow
		End Get
		Set(ByVal Value As Integer)
			_intRow = Value
		End Set
	End Property

	Public Property Cell() As Integer
		Get
			Return _intCell
		End Get
		Set(ByVal Value As Integer)
			_intCell = Value
		End Set
	End Property

	Public Property Word() As String
		Get
			Return _strWord
		End Get
		Set(ByVal Value As String)
			_strWord = Value
		End Set
	End Property

    Public Property ModifiedWord() As String
        Get
            Return _strModifiedWord
        End Get
        Set(ByVal Value As String)
            _strModifiedWord = Value
        End Set
    End Property

	Public Property Clue() As String
		Get
			Return _strClue
		End Get
		Set(ByVal Value As String)
			_strClue = Value
		End Set
	End Property

	Public Property Orientation() As String
		Get
			Return _strOrientation
		End Get
		Set(ByVal Value As String)
			_strOrientation = Value
		End Set
	End Property
End Class
