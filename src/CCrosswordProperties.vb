' Holds the crossword activity's general options for a property grid, whose attributes supply
' display names, order, descriptions, editors and converters. Fonts and colors are kept twice: a
' string the grid shows and edits, and a hidden Font or Color that drawing code reads. Each string
' setter checks its value and updates both together, ignoring an invalid one. Setters then call
' inherited notifications: the word limit and unconnected option call FireDocumentGenerate, square
' size calls FireChangeSquareSize, and the appearance options call FireDocumentRefresh. The hidden
' grid members are plain values, and only the line width is checked.
Imports System.ComponentModel
Imports PropGridX

<DescriptionAttribute("Expand to view the general options."), _
TypeConverterAttribute(GetType(OptionsConverter))> _
Public Class CCrosswordProperties
    Inherits CPropertiesBase

    Private m_strModuleName As String = "CCrosswordProperties"
    ''' <summary>
    ''' Kept as a string for the grid; the setter below keeps it a whole number from 5 to 100.
    ''' </summary>
    Private _activityMaximumWords As String = "25"
	Private _activityFont As String = MUtilities.GetDefaultWorksheetFontString(12)
	Private _myActivityFont As Font = MUtilities.GetDefaultWorksheetFont(12)
	Private _activityTextCase As String = "UPPERCASE"

    ''' <summary>
    ''' Each color option pairs a string default with its Color value, here "Red" and Color.Red.
    ''' </summary>
    Private _keyColor As String = "Red"
    Private _myKeyColor As Color = Color.Red

    Private _squareSize As String = "14"

    Private _crosswordColor As String = "White"
	Private _myCrosswordColor As Color = System.Drawing.Color.White

    Private _backgroundColor As String = "White"
	Private _myBackgroundColor As Color = System.Drawing.Color.White

    Private _crosswordBorder As String = "No"

    Private _orphanedColor As String = "Gray"
	Private _myOrphanedColor As Color = System.Drawing.Color.Gray

    Private _allowUnconnected As String = "No"

	Private _gridLineColor As Color = Color.Black
    Private _gridLineWidth As Single = 1
    Private _gridRows As Integer = 16
    Private _gridCols As Integer = 16

    <PropGridX.DisplayNameAttribute("Maximum Words"), PropertyOrderAttribute(0), _
      DescriptionAttribute("Determines the maximum number of words to use in the activity.")> _
      Public Property ActivityMaximumWords() As String
        Get
            Return _activityMaximumWords
        End Get
		Set(ByVal Value As String)
			' The value is cut to its first 3 characters. A numeric one is then rounded by CInt
			' and clamped to 5..100, and anything else becomes "25". Examples: "1234" becomes
			' "123" then "100", "2" becomes "5", "7.6" becomes "8" and "abc" becomes "25".
			If Value.Length > 3 Then
				'No more than 3 numbers
				Value = Value.Substring(0, 3)
			End If
			If IsNumeric(Value) Then
				' A number with decimals is rounded to a whole one, which GetMaximumWords parses.
				Dim intValue As Integer = CInt(Value)
				Value = intValue.ToString
				If intValue > 100 Then Value = "100"
				If intValue < 5 Then Value = "5"
			Else
				Value = "25"
			End If
			_activityMaximumWords = Value
			' Called on every set, including when the value was reset or stayed the same.
			FireDocumentGenerate()
		End Set
    End Property

	<DescriptionAttribute("The font used to display the activity text. Press the ellipsis button to display the font selection dialog."), _
	 PropGridX.DisplayNameAttribute("Activity Font"), PropertyOrderAttribute(1), _
	  EditorAttribute(GetType(EditorFont), GetType(System.Drawing.Design.UITypeEditor))> _
	Public Property ActivityFont() As String
		Get
			Return _activityFont
		End Get
		Set(ByVal Value As String)
			'IMPORTANT: At initialization, value will always be ""
			'Do not allow any other blank settings here
			'If necessary, reset in "GetSession"
			If MUtilities.IsValidFont(Value) Then
				Me.MyActivityFont = MUtilities.GetFontFromShortString(Value)
				'Reset to short string value
				'Necessary in case any properties are invalid
				_activityFont = MUtilities.GetShortStringFromFont(Me.MyActivityFont)
				FireDocumentRefresh()
			End If
		End Set
	End Property

	''' <summary>
	''' Hidden from the grid; its setter stores any Font without touching ActivityFont, so setting
	''' it directly leaves the string unchanged.
	''' </summary>
	<Browsable(False)> _
	Public Property MyActivityFont() As Font
		Get
			Return _myActivityFont
		End Get
		Set(ByVal Value As Font)
			_myActivityFont = Value
		End Set
	End Property

	<PropGridX.DisplayNameAttribute("Case"), _
	TypeConverterAttribute(GetType(TextCaseConverter)), _
	DescriptionAttribute("Specifies the case the activity text is displayed in."), _
	PropertyOrderAttribute(2)> _
	Public Property ActivityTextCase() As String
		Get
			Return _activityTextCase
		End Get
		Set(ByVal Value As String)
			' Stored as given, with no check.
			_activityTextCase = Value
			FireDocumentRefresh()
		End Set
	End Property

	<DescriptionAttribute("The color used to display the answers on the answer key. Press the ellipsis button to display the color selection dialog."), _
	 PropGridX.DisplayNameAttribute("Answer Key Color"), PropertyOrderAttribute(3), _
	  EditorAttribute(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
	Public Property AnswerColor() As String
		Get
			Return _keyColor
		End Get
		Set(ByVal Value As String)
			'Check for empty color
			If MUtilities.IsValidColor(Value) Then
				_keyColor = Value
				MyAnswerColor = MUtilities.GetColorFromString(_keyColor)
				FireDocumentRefresh()
			End If
		End Set
	End Property

    <Browsable(False)> _
    Public Property MyAnswerColor() As System.Drawing.Color
        Get
            Return _myKeyColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _myKeyColor = Value
        End Set
    End Property

    <PropGridX.DisplayNameAttribute("Square Size"), PropertyOrderAttribute(4), _
      DescriptionAttribute("Specifies the size of the crossword squares."), _
      TypeConverterAttribute(GetType(SquareSizeConverter))> _
      Public Property SquareSize() As String
        Get
            Return _squareSize
        End Get
        Set(ByVal Value As String)
            ' The string is stored before it is converted to Single for FireChangeSquareSize, so
            ' it must be a number.
            _squareSize = Value
			FireChangeSquareSize(CType(_squareSize, System.Single))
		End Set
	End Property

    <DescriptionAttribute("Allows words that cannot be connected to other words to be placed in crossword with no connection."), _
      TypeConverter(GetType(YesNoConverter)), PropGridX.DisplayNameAttribute("Allow Unconnected"), _
      PropertyOrderAttribute(5)> _
      Public Property AllowUnconnected() As String
        Get
            Return _allowUnconnected
        End Get
        Set(ByVal Value As String)
            _allowUnconnected = Value
            FireDocumentGenerate()
        End Set
    End Property

    <DescriptionAttribute("The color used for the crossword squares. Press the ellipsis button to display the color selection dialog."), _
    PropGridX.DisplayNameAttribute("Crossword Color"), PropertyOrderAttribute(6), _
    EditorAttribute(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property CrosswordColor() As String
        Get
            Return _crosswordColor
        End Get
        Set(ByVal Value As String)
            'Check for empty color
            If MUtilities.IsValidColor(Value) Then
                _crosswordColor = Value
                MyCrosswordColor = MUtilities.GetColorFromString(_crosswordColor)
                FireDocumentRefresh()
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public Property MyCrosswordColor() As Color
        Get
            Return _myCrosswordColor
        End Get
        Set(ByVal Value As Color)
            _myCrosswordColor = Value
        End Set
    End Property

    <DescriptionAttribute("The color used for the crossword background. Press the ellipsis button to display the color selection dialog."), _
    EditorAttribute(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor)), _
    PropGridX.DisplayNameAttribute("Background Color"), PropertyOrderAttribute(7)> _
    Public Property BackgroundColor() As String
        Get
            Return _backgroundColor
        End Get
        Set(ByVal Value As String)
            'Check for empty color
            If MUtilities.IsValidColor(Value) Then
                _backgroundColor = Value
                Me.MyBackgroundColor = MUtilities.GetColorFromString(_backgroundColor)
                'Use of flag prevents redrawing more than once
                Me.LoadingLocalProperty = True
                ' The border follows the background: only the exact string "White" turns it off,
                ' and any other valid color turns it on.
                If _backgroundColor = "White" Then
                    CrosswordBorder = "No"
                Else
                    CrosswordBorder = "Yes"
                End If
                ' Cleared right after, so later direct changes to CrosswordBorder refresh again.
                Me.LoadingLocalProperty = False
            End If
            ' Outside the check, so this refresh runs even when an invalid color was ignored.
            FireDocumentRefresh()
        End Set
    End Property

    <Browsable(False)> _
    Public Property MyBackgroundColor() As Color
        Get
            Return _myBackgroundColor
        End Get
        Set(ByVal Value As Color)
            _myBackgroundColor = Value
        End Set
    End Property

    <DescriptionAttribute("Indicates whether a border is drawn around the crossword."), _
    PropGridX.DisplayNameAttribute("Border"), PropertyOrderAttribute(8), _
    TypeConverter(GetType(YesNoConverter))> _
    Public Property CrosswordBorder() As String
        Get
            Return _crosswordBorder
        End Get
        Set(ByVal Value As String)
            _crosswordBorder = Value
            ' Skipped while BackgroundColor is setting the border, so that setter's single refresh
            ' covers both changes.
            If Not Me.LoadingLocalProperty Then
                FireDocumentRefresh()
            End If
        End Set
    End Property

    '**** Orphaned square color
    <EditorAttribute(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor)), _
      DescriptionAttribute("The color used for single enclosed blank squares when the background color is white. Press the ellipsis button to display the color selection dialog."), _
      PropGridX.DisplayNameAttribute("Orphaned Square Color"), PropertyOrderAttribute(9)> _
      Public Property OrphanedSquares() As String
        Get
            Return _orphanedColor
        End Get
        Set(ByVal Value As String)
            'Check for empty color
            If MUtilities.IsValidColor(Value) Then
                _orphanedColor = Value
                Me.MyOrphanedSquaresColor = MUtilities.GetColorFromString(_orphanedColor)
                FireDocumentRefresh()
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public Property MyOrphanedSquaresColor() As Color
        Get
            Return _myOrphanedColor
        End Get
        Set(ByVal Value As Color)
            _myOrphanedColor = Value
        End Set
    End Property

    <Browsable(False), _
    Category("Grid"), _
    DescriptionAttribute("The color used to display the grid lines."), _
    DefaultValue(GetType(Color), "Black")> _
    Public Property GridLineColor() As Color
        Get
            Return _gridLineColor
        End Get
        Set(ByVal Value As Color)
            _gridLineColor = Value
        End Set
    End Property

    <Browsable(False), _
    Category("Grid"), _
    DefaultValue(1), _
    DescriptionAttribute("Determines the width of the grid lines.")> _
    Public Property GridLineWidth() As Single
        Get
            Return _gridLineWidth
        End Get
        Set(ByVal Value As Single)
            ' Clamped to 1..10: 0.5 becomes 1 and 12 becomes 10.
            If Value > 10 Then Value = 10
            If Value < 1 Then Value = 1
            _gridLineWidth = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property GridColumns() As Integer
        Get
            Return _gridCols
        End Get
        Set(ByVal Value As Integer)
            ' Stored with no range check; the defaults are 16 columns and 16 rows.
            _gridCols = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property GridRows() As Integer
        Get
            Return _gridRows
        End Get
        Set(ByVal Value As Integer)
            _gridRows = Value
        End Set
    End Property
End Class
