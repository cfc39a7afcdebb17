''' <summary>
''' A grid or layout area: its cells, rows, columns and outline rectangles. ActualHeight is the height taken so far.
''' </summary>
Public Class CTable
    Inherits CArea

    ''' <summary>
    ''' Starts at 0 and nothing in this class changes it, so the code that lays content into the
    ''' table has to add to it as space is used.
    ''' </summary>
    Private _actualHeight As Single = 0
    Public Property ActualHeight() As Single
        Get
            Return _actualHeight
        End Get
        Set(ByVal Value As Single)
            _actualHeight = Value
        End Set
    End Property

    ''' <summary>
    ''' The table's own list of cells. CWordBank keeps all of its labels in the single cell at index
    ''' 0 of this list.
    ''' </summary>
    Private _cells As CCellCollection = New CCellCollection
    Public Property Cells() As CCellCollection
        Get
            Return _cells
        End Get
        Set(ByVal Value As CCellCollection)
            _cells = Value
        End Set
    End Property

    ''' <summary>
    ''' Rows and Columns each hold their own CCellCollection instances, apart from Cells above.
    ''' Which cell objects they contain is up to the code that fills them.
    ''' </summary>
    Private _rows As CRowCollection = New CRowCollection
    Public Property Rows() As CRowCollection
        Get
            Return _rows
        End Get
        Set(ByVal Value As CRowCollection)
            _rows = Value
        End Set
    End Property

    Private _columns As CColumnCollection = New CColumnCollection
    Public Property Columns() As CColumnCollection
        Get
            Return _columns
        End Get
        Set(ByVal Value As CColumnCollection)
            _columns = Value
        End Set
    End Property

    ''' <summary>
    ''' Outlines for this table. CWordBank adds one per Build and draws only those that have Visible
    ''' set and a LineWidth above 0.
    ''' </summary>
    Private _rectangles As CRectangleCollection = New CRectangleCollection
    Public Property Rectangles() As CRectangleCollection
        Get
            Return _rectangles
        End Get
        Set(ByVal Value As CRectangleCollection)
            _rectangles = Value
        End Set
    End Property
End Class

''' <summary>
''' A typed collection of tables that adds no members of its own.
''' </summary>
Public Class CTableCollection
    Inherits CTypedCollection(Of CTable)
End Class

''' <summary>
''' One square of a table. BaseIndex points a row or column entry at its cell in CTable.Cells.
''' </summary>
Public Class CCell
    Inherits CArea

    ''' <summary>
    ''' Leaves the column, the row and BaseIndex at 0, so a cell made this way sits at column 0, row
    ''' 0 until they are set.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Takes the column first and the row second, so New CCell(3, 1) is column 3, row 1.
    ''' </summary>
    Public Sub New(ByVal intColumn As Integer, ByVal intRow As Integer)
        _colNumber = intColumn
        _rowNumber = intRow
    End Sub

    Private _colNumber As Integer = 0
    Public Property ColNumber() As Integer
        Get
            Return _colNumber
        End Get
        Set(ByVal Value As Integer)
            _colNumber = Value
        End Set
    End Property

    Private _rowNumber As Integer = 0
    Public Property RowNumber() As Integer
        Get
            Return _rowNumber
        End Get
        Set(ByVal Value As Integer)
            _rowNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0, which is also a valid index, so an unset BaseIndex cannot be told apart from
    ''' one that points at the first cell.
    ''' </summary>
    Private _baseIndex As Integer = 0
    Public Property BaseIndex() As Integer
        Get
            Return _baseIndex
        End Get
        Set(ByVal Value As Integer)
            _baseIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty collection. A cell may hold several labels, each added through
    ''' CLabelCollection.
    ''' </summary>
    Private _labels As CLabelCollection = New CLabelCollection
    Public Property Labels() As CLabelCollection
        Get
            Return _labels
        End Get
        Set(ByVal Value As CLabelCollection)
            _labels = Value
        End Set
    End Property

    ''' <summary>
    ''' Each new CCell gets its own CBorders instance, so changing one cell's borders does not touch
    ''' another's unless the same object is assigned to both.
    ''' </summary>
    Private _borders As CBorders = New CBorders
    Public Property Borders() As CBorders
        Get
            Return _borders
        End Get
        Set(ByVal Value As CBorders)
            _borders = Value
        End Set
    End Property

    ''' <summary>
    ''' Cells start white.
    ''' </summary>
    Private _backColor As Color = Color.White
    Public Property BackColor() As Color
        Get
            Return _backColor
        End Get
        Set(ByVal Value As Color)
            _backColor = Value
        End Set
    End Property
End Class

Public Class CCellCollection
    Inherits CTypedCollection(Of CCell)
End Class

''' <summary>
''' A piece of text drawn in a cell. AnswerText and AnswerFontColor are used when the answer key is shown.
''' </summary>
Public Class CLabel
    Inherits CArea

    ''' <summary>
    ''' Draw returns at once while Text is String.Empty, so a label with no text is skipped and
    ''' needs no Font.
    ''' </summary>
    Private _text As String = String.Empty
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
        End Set
    End Property

    ''' <summary>
    ''' Set separately from Text; nothing in this class keeps the two in step.
    ''' </summary>
    Private _originalTextCase As String = String.Empty
    Public Property OriginalTextCase() As String
        Get
            Return _originalTextCase
        End Get
        Set(ByVal Value As String)
            _originalTextCase = Value
        End Set
    End Property

    Private _answerText As String = String.Empty
    Public Property AnswerText() As String
        Get
            Return _answerText
        End Get
        Set(ByVal Value As String)
            _answerText = Value
        End Set
    End Property

    ''' <summary>
    ''' Answer, Hint and Blank all default to False and are plain markers; Draw below reads none of
    ''' them.
    ''' </summary>
    Private _answer As Boolean
    Public Property Answer() As Boolean
        Get
            Return _answer
        End Get
        Set(ByVal Value As Boolean)
            _answer = Value
        End Set
    End Property

    Private _hint As Boolean
    Public Property Hint() As Boolean
        Get
            Return _hint
        End Get
        Set(ByVal Value As Boolean)
            _hint = Value
        End Set
    End Property

    Private _blank As Boolean
    Public Property Blank() As Boolean
        Get
            Return _blank
        End Get
        Set(ByVal Value As Boolean)
            _blank = Value
        End Set
    End Property

    ''' <summary>
    ''' Has no default font. Any label with non-empty Text must have Font set before Draw, which
    ''' reads its name, size and style.
    ''' </summary>
    Private _font As Font
    Public Property Font() As Font
        Get
            Return _font
        End Get
        Set(ByVal Value As Font)
            _font = Value
        End Set
    End Property

    ''' <summary>
    ''' Draw paints with FontColor. AnswerFontColor is not read by Draw.
    ''' </summary>
    Private _fontColor As Color = Color.Black
    Public Property FontColor() As Color
        Get
            Return _fontColor
        End Get
        Set(ByVal Value As Color)
            _fontColor = Value
        End Set
    End Property

    Private _answerFontColor As Color = Color.Black
    Public Property AnswerFontColor() As Color
        Get
            Return _answerFontColor
        End Get
        Set(ByVal Value As Color)
            _answerFontColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Not read by Draw, which always lays the text into the label's own rectangle.
    ''' </summary>
    Private _drawInRectangle As Boolean
    Public Property DrawInRectangle() As Boolean
        Get
            Return _drawInRectangle
        End Get
        Set(ByVal Value As Boolean)
            _drawInRectangle = Value
        End Set
    End Property

    ''' <summary>
    ''' Each label gets its own StringFormat, which DrawString uses to place and wrap the text
    ''' inside the rectangle.
    ''' </summary>
    Private _format As StringFormat = New StringFormat
    Public Property Format() As StringFormat
        Get
            Return _format
        End Get
        Set(ByVal Value As StringFormat)
            _format = Value
        End Set
    End Property
    ''' <summary>Draws the text in its rectangle, scaled by sngZoom and moved by the offsets.</summary>
    Public Sub Draw(ByVal objGraphics As Graphics, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer, ByVal sngZoom As Single)
        If _text = String.Empty Then Exit Sub
        ' Position and size are scaled first and the offsets subtracted afterwards, so the offsets
        ' are in zoomed units. With Left 100, zoom 1.5 and offset 20, the text starts at x = 130.
        Dim objRect As New RectangleF(Left * sngZoom - intLeftOffSet, Top * sngZoom - intTopOffSet, Width * sngZoom, Height * sngZoom)
        ' A zoomed copy of the font is built on each call, and Using disposes it and the brush
        ' when drawing ends. A size-10 font at zoom 2 draws at size 20.
        Using objFont As New Font(_font.Name, _font.Size * sngZoom, _font.Style), objBrush As New SolidBrush(_fontColor)
            objGraphics.DrawString(_text, objFont, objBrush, objRect, _format)
        End Using
    End Sub

End Class

''' <summary>Labels of a cell; the keyed Add stores the key on the label.</summary>
Public Class CLabelCollection
    Inherits CTypedCollection(Of CLabel)

    ''' <summary>
    ''' Adds the label first and then sets its Key, so the label stored in the collection ends up
    ''' carrying strKey.
    ''' </summary>
    Public Overloads Sub Add(ByVal objLabel As CLabel, ByVal strKey As String)
        Add(objLabel)
        objLabel.Key = strKey
    End Sub
End Class

''' <summary>
''' A row of a table: an area with its own list of cells.
''' </summary>
Public Class CRow
    Inherits CArea

    Private _cells As CCellCollection = New CCellCollection
    Public Property Cells() As CCellCollection
        Get
            Return _cells
        End Get
        Set(ByVal Value As CCellCollection)
            _cells = Value
        End Set
    End Property
End Class

Public Class CRowCollection
    Inherits CTypedCollection(Of CRow)
End Class

''' <summary>
''' A column of a table: an area with its own list of cells.
''' </summary>
Public Class CColumn
    Inherits CArea

    Private _cells As CCellCollection = New CCellCollection
    Public Property Cells() As CCellCollection
        Get
            Return _cells
        End Get
        Set(ByVal Value As CCellCollection)
            _cells = Value
        End Set
    End Property
End Class

Public Class CColumnCollection
    Inherits CTypedCollection(Of CColumn)
End Class

''' <summary>
''' An outline drawn around a table when Visible.
''' </summary>
Public Class CRectangle
    Inherits CArea

    ''' <summary>
    ''' Defaults to 1. CWordBank overwrites it with the border width option and skips drawing the
    ''' outline when it is 0.
    ''' </summary>
    Private _lineWidth As Single = 1
    Public Property LineWidth() As Single
        Get
            Return _lineWidth
        End Get
        Set(ByVal Value As Single)
            _lineWidth = Value
        End Set
    End Property

    ''' <summary>
    ''' False by default, so a new outline is not drawn until Visible is set.
    ''' </summary>
    Private _visible As Boolean
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal Value As Boolean)
            _visible = Value
        End Set
    End Property

    Private _color As Color = Color.Black
    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal Value As Color)
            _color = Value
        End Set
    End Property
End Class

Public Class CRectangleCollection
    Inherits CTypedCollection(Of CRectangle)
End Class

''' <summary>
''' Cell borders: Draw only draws the sides set to True, and only while Visible.
''' </summary>
Public Class CBorders

    Private _color As Color = Color.Black
    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal Value As Color)
            _color = Value
        End Set
    End Property

    Private _width As Single = 1
    Public Property Width() As Single
        Get
            Return _width
        End Get
        Set(ByVal Value As Single)
            _width = Value
        End Set
    End Property

    ''' <summary>
    ''' Visible starts True, but every side below starts False, so a new CBorders has no side
    ''' switched on until one is set.
    ''' </summary>
    Private _visible As Boolean = True
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal Value As Boolean)
            _visible = Value
        End Set
    End Property

    Private _top As Boolean
    Public Property Top() As Boolean
        Get
            Return _top
        End Get
        Set(ByVal Value As Boolean)
            _top = Value
        End Set
    End Property

    Private _left As Boolean
    Public Property Left() As Boolean
        Get
            Return _left
        End Get
        Set(ByVal Value As Boolean)
            _left = Value
        End Set
    End Property

    Private _right As Boolean
    Public Property Right() As Boolean
        Get
            Return _right
        End Get
        Set(ByVal Value As Boolean)
            _right = Value
        End Set
    End Property

    Private _bottom As Boolean
    Public Property Bottom() As Boolean
        Get
            Return _bottom
        End Get
        Set(ByVal Value As Boolean)
            _bottom = Value
        End Set
    End Property
End Class
