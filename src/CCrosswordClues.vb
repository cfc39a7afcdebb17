' Builds the across and down clue lists for a crossword activity, lays them out in two
' side-by-side columns and paints them page by page. LoadClues clears earlier results and copies
' visibility, fonts, colors and headings from the parent activity. It then creates one cell per
' clue, with a heading cell first in each list, and calls FormatClues to size and place every
' cell. Last, it calls ProcessClues to stack the cells into one table per page, adding pages to
' the parent when a column overflows. Draw paints the table whose index equals the page number, so
' it shows clues only after LoadClues has run.
Option Strict On
Option Explicit On 

Public Class CCrosswordClues
    Private m_strModuleName As String = "CCrosswordClues"
    Public Enum LayoutEnum
        CluesBeginPg1
        CluesBeginPg2
    End Enum
    Private _cluesAcross As New CCellCollection
    Private _cluesDown As New CCellCollection
    Private _cluesAll As New CCellCollection
    Private _strAcrossHeading As String = "Across"
    Private _strDownHeading As String = "Down"
    Private _layout As CCrosswordClues.LayoutEnum = LayoutEnum.CluesBeginPg2
    ''' <summary>
    ''' Holds one table per page in page order; ProcessClues adds a table each time it adds a page,
    ''' and Draw uses the page number directly as an index into this collection.
    ''' </summary>
    Private _tables As New CTableCollection
    Private _sngWidth As Single = 0
    Private _sngLeft As Single = 0
	''' <summary>
	''' This field and the three below stay unset until LoadClues copies them from the parent, which
	''' it skips when clues are hidden.
	''' </summary>
	Private _font As Font
	Private _color As Color
	Private _headingFont As Font
	Private _headingColor As Color
    Private _pages As CPageCollection
    ''' <summary>
    ''' False until LoadClues reads the parent's yes/no setting; while False, LoadClues stops after
    ''' clearing and Draw paints nothing.
    ''' </summary>
    Private _visible As Boolean

    Public Property CluesAcross() As CCellCollection
        Get
            Return _cluesAcross
        End Get
        Set(ByVal Value As CCellCollection)
            _cluesAcross = Value
        End Set
    End Property

    Public Property Pages() As CPageCollection
        Get
            Return _pages
        End Get
        Set(ByVal Value As CPageCollection)
            _pages = Value
        End Set
    End Property

    Public Property CluesDown() As CCellCollection
        Get
            Return _cluesDown
        End Get
        Set(ByVal Value As CCellCollection)
            _cluesDown = Value
        End Set
    End Property

    Public Property CluesAll() As CCellCollection
        Get
            Return _cluesAll
        End Get
        Set(ByVal Value As CCellCollection)
            _cluesAll = Value
        End Set
    End Property

    Public Property Tables() As CTableCollection
        Get
            Return _tables
        End Get
        Set(ByVal Value As CTableCollection)
            _tables = Value
        End Set
    End Property

    Public Property AcrossHeading() As String
        Get
            Return _strAcrossHeading
        End Get
        Set(ByVal Value As String)
            _strAcrossHeading = Value
        End Set
    End Property

    Public Property DownHeading() As String
        Get
            Return _strDownHeading
        End Get
        Set(ByVal Value As String)
            _strDownHeading = Value
        End Set
    End Property

    Public Property Layout() As CCrosswordClues.LayoutEnum
        Get
            Return _layout
        End Get
        Set(ByVal Value As CCrosswordClues.LayoutEnum)
            _layout = Value
        End Set
    End Property

    Public Property Width() As Single
        Get
            Return _sngWidth
        End Get
        Set(ByVal Value As Single)
            _sngWidth = Value
        End Set
    End Property

    Public Property Left() As Single
        Get
            Return _sngLeft
        End Get
        Set(ByVal Value As Single)
            _sngLeft = Value
        End Set
    End Property

	Public Property Font() As Font
		Get
			Return _font
		End Get
		Set(ByVal Value As Font)
			_font = Value
		End Set
	End Property

	Public Property Color() As Color
		Get
			Return _color
		End Get
		Set(ByVal Value As Color)
			_color = Value
		End Set
	End Property

	Public Property HeadingFont() As Font
		Get
			Return _headingFont
		End Get
		Set(ByVal Value As Font)
			_headingFont = Value
		End Set
	End Property

	Public Property HeadingColor() As Color
		Get
			Return _headingColor
		End Get
		Set(ByVal Value As Color)
			_headingColor = Value
		End Set
	End Property

	Public Property Visible() As Boolean
		Get
			Return _visible
		End Get
		Set(ByVal Value As Boolean)
			_visible = Value
		End Set
	End Property

    Public Sub LoadClues(ByVal objParent As CCrosswordActivity)
        Try
            Dim intCrosswords As Integer
            Dim objCrossword As CCrossword
            Dim objCell As CCell
            Dim objLabel As CLabel

            'Clear existing clues
            Me.CluesAcross.Clear()
            Me.CluesDown.Clear()
            Me.CluesAll.Clear()
            Me.Tables.Clear()

			' Read after the clearing, so hidden clues leave every list and table empty rather
			' than keeping an earlier layout.
			Me.Visible = MUtilities.GetBooleanFromYesNo(objParent.Clues.CluesVisible)

			If Not Me.Visible Then Exit Sub

            'Copy font and color information
			Me.Font = objParent.Clues.MyCluesFont
			Me.Color = objParent.Clues.MyCluesColor
			Me.AcrossHeading = objParent.Clues.Headings.CluesHeadingAcross
			Me.DownHeading = objParent.Clues.Headings.CluesHeadingDown
			Me.HeadingFont = objParent.Clues.Headings.MyCluesHeadingFont
			Me.HeadingColor = objParent.Clues.Headings.MyCluesHeadingColor

			'Get left and width
            'The clues are always displayed on the first page
            'With the page width reduced to half
			Me.Width = objParent.Pages(0).Width
			Me.Left = objParent.Pages(0).Left

			'Get the crossword clues
			intCrosswords = 0
			' Heading cell: label 0 stays blank and label 1 carries the heading text; FormatClues
			' gives the cell at index 0 the heading font, and ProcessClues keeps it together with
			' the first clue.
			objCell = New CCell
			objLabel = New CLabel
			objCell.Labels.Add(objLabel)
			objLabel = New CLabel
			objLabel.Text = Me.AcrossHeading
			objCell.Labels.Add(objLabel)
			Me.CluesAcross.Add(objCell)
			' For each clue number n from 1 to the word count, the inner loop finds the first
			' across word whose IndexNumber is n, and Exit For stops it there. Clues therefore
			' come out in ascending number, and a number shared by two across words lists only the
			' first. Example: three words, with across ones numbered 1 and 3, give cells "1. " and
			' "3. ".
			For intCrosswords = 0 To objParent.MyCrosswords.Count - 1
				For Each objCrossword In objParent.MyCrosswords
					If objCrossword.Orientation = "across" Then
						If objCrossword.IndexNumber = intCrosswords + 1 Then
							'Create cell
							objCell = New CCell
							'Create label with clue number
							objLabel = New CLabel
                            objLabel.DrawInRectangle = False
                            ' The number label is drawn at a point without wrapping, while the
                            ' clue label below it is drawn wrapped inside its rectangle.
                            objLabel.Text = CStr(intCrosswords + 1) & ". "
							objCell.Labels.Add(objLabel)
							'Create label with clue
							objLabel = New CLabel
                            objLabel.DrawInRectangle = True
							' A word with no clue shows the word itself as its clue text.
							If objCrossword.Clue = String.Empty Then
								objLabel.Text = objCrossword.Word
							Else
								objLabel.Text = objCrossword.Clue
							End If
							objCell.Labels.Add(objLabel)
							Me.CluesAcross.Add(objCell)
							Exit For
						End If
					End If
				Next
			Next

			objCell = New CCell
			objLabel = New CLabel
			objCell.Labels.Add(objLabel)
			objLabel = New CLabel
			objLabel.Text = Me.DownHeading
			objCell.Labels.Add(objLabel)
			Me.CluesDown.Add(objCell)
			' Same search for down words; since each list is built separately, a number used by
			' one across word and one down word appears in both lists.
			For intCrosswords = 0 To objParent.MyCrosswords.Count - 1
				For Each objCrossword In objParent.MyCrosswords
					If objCrossword.Orientation = "down" Then
						If objCrossword.IndexNumber = intCrosswords + 1 Then
							'Create cell
							objCell = New CCell
							'Create label with clue number
							objLabel = New CLabel
                            objLabel.DrawInRectangle = False
                            objLabel.Text = CStr(intCrosswords + 1) & ". "
							objCell.Labels.Add(objLabel)
							'Create label with clue
							objLabel = New CLabel
                            objLabel.DrawInRectangle = True
							If objCrossword.Clue = String.Empty Then
								objLabel.Text = objCrossword.Word
							Else
								objLabel.Text = objCrossword.Clue
							End If
							objCell.Labels.Add(objLabel)
							Me.CluesDown.Add(objCell)
							Exit For
						End If
					End If
				Next
			Next

			'Copy to CluesAll array
			'Used when customizing crossword clues
			For Each objCell In Me.CluesAcross
				' CluesAll holds the same cell objects as CluesAcross and CluesDown, so an edit
				' through any of them shows in the others.
				Me.CluesAll.Add(objCell)
			Next
			' Across cells go first, then down cells, so CluesAll runs from the across heading
			' through its clues to the down heading and its clues.
			For Each objCell In Me.CluesDown
				Me.CluesAll.Add(objCell)
			Next

			'Draw clues
			FormatClues()

			'Create clue tables and copy to pages
			ProcessClues(objParent)

		Catch ex As Exception
			' Errors from any step above are passed to the handler and not rethrown, so the lists
			' and tables can be left part-built.
			MExceptionHandler.HandleException(m_strModuleName, ex)
		End Try
	End Sub

	''' <summary>
	''' Sets width, position, fonts and heights of every cell in both lists. Example: Width 500 and
	''' Left 50 give each cell a width of 235. Across cells start at 50 and end at 285, and down
	''' cells start at 50 + 250 + 15 = 315, leaving a 30-unit gap between the columns.
	''' </summary>
	Private Sub FormatClues()
		Try
			Dim objLabel As CLabel
			Dim intIndex As Integer
			Dim objCell As CCell

			'Set cell location and dimensions
			intIndex = 0
			For Each objCell In Me.CluesAcross
				objCell.Width = Me.Width / 2 - 15
				objCell.Left = Me.Left
				'Label for clue number
				objLabel = objCell.Labels(0)
				objLabel.Font = Me.Font
				objLabel.FontColor = Me.Color
				objLabel.Left = objCell.Left
				' The number label is as wide as its measured text, so a longer number such as
				' "12. " pushes the clue text further right.
				objLabel.Width = MUtilities.GetStringWidth(objLabel.Text, Me.Font)
				'Label for clue text
				objLabel = objCell.Labels(1)
				If intIndex = 0 Then
					'Heading
					objLabel.Font = Me.HeadingFont
					objLabel.FontColor = Me.HeadingColor
				Else
					objLabel.Font = Me.Font
					objLabel.FontColor = Me.Color
				End If
				objLabel.Left = objCell.Labels(0).Left + objCell.Labels(0).Width
				' The clue label takes the rest of the cell width after the number label, rounded
				' to an Integer by CInt.
				objLabel.Width = CInt(objCell.Width - objCell.Labels(0).Width)
				objLabel.Height = MUtilities.GetLabelHeight(objLabel) + 4
				' Cell height comes from the wrapped clue label alone; ProcessClues stacks cells
				' by this height.
				objCell.Height = objLabel.Height
				intIndex += 1
			Next

			intIndex = 0
			For Each objCell In Me.CluesDown
				objCell.Width = Me.Width / 2 - 15
				objCell.Left = Me.Left + Me.Width / 2 + 15
				'Label for clue number
				objLabel = objCell.Labels(0)
				objLabel.Font = Me.Font
				objLabel.FontColor = Me.Color
				objLabel.Left = objCell.Left
				objLabel.Width = MUtilities.GetStringWidth(objLabel.Text, Me.Font)
				'Label for clue text
				objLabel = objCell.Labels(1)
				If intIndex = 0 Then
					objLabel.Font = Me.HeadingFont
					objLabel.FontColor = Me.HeadingColor
				Else
					objLabel.Font = Me.Font
					objLabel.FontColor = Me.Color
				End If
				objLabel.Left = objCell.Labels(0).Left + objCell.Labels(0).Width
				objLabel.Width = CInt(objCell.Width - objCell.Labels(0).Width)
				objLabel.Height = MUtilities.GetLabelHeight(objLabel) + 5
				objCell.Height = objLabel.Height
				intIndex += 1
			Next

		Catch ex As Exception
			MExceptionHandler.HandleException(m_strModuleName, ex)
		End Try
	End Sub

    ''' <summary>
    ''' Sums the heights FormatClues gave each list and returns True when the across clues are at
    ''' least as tall as the down clues, so a tie counts as across. If an exception is handled, the
    ''' function returns the default False.
    ''' </summary>
    Public Function GetVerticalSpace() As Boolean
        Try
            'Determines whether across or down clues take up more vertical space
            Dim objCell As CCell
            Dim sngHeightAcross As Single
            Dim sngHeightDown As Single

            'Across clue length
            For Each objCell In Me.CluesAcross
                sngHeightAcross += objCell.Height
            Next

            'Down clue length
            For Each objCell In Me.CluesDown
                sngHeightDown += objCell.Height
            Next

            If sngHeightAcross >= sngHeightDown Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Function

    ''' <summary>
    ''' The taller column is laid out first and adds pages as it overflows. The shorter column then
    ''' fills the tables already made, and adds a page only where it breaks differently.
    ''' </summary>
    Private Sub ProcessClues(ByVal objParent As CCrosswordActivity)
        Try
            Dim blnAddPage As Boolean
            Dim intTables As Integer
            Dim intIndex As Integer
            Dim intPageIndex As Integer
            Dim intStartTable As Integer
            Dim objCell As CCell
            Dim objCells As CCellCollection
            Dim objTable As CTable
            Dim objLabel As CLabel
            Dim objTableTemp As CTable
            Dim objWorkAreaTemp As CTable
            Dim sngTop As Single
            Dim sngHeight As Single
            Dim sngRemainder As Single
            Dim sngAddPageDelta As Single

            intPageIndex = 0
            sngTop = 0
            sngHeight = 0
            sngRemainder = 0
            intStartTable = 0
            blnAddPage = False

            'Copy across and down clues to clue tables
            objWorkAreaTemp = objParent.Pages(0).WorkArea
            intIndex = 0
            intTables = 0

            'Add across tables
            'Start with across clues
            blnAddPage = Me.GetVerticalSpace()
            If blnAddPage Then
                objCells = Me.CluesAcross
            Else
                objCells = Me.CluesDown
            End If

            'First table starts after grid (on same page)
            objTable = New CTable
            objTable.Width = objWorkAreaTemp.Width
            ' Example: a work area with top 100 and height 700 and a 300-high grid give this table
            ' a top of 420 and a height of 380.
            objTable.Height = objWorkAreaTemp.Height - objParent.CrosswordTable.Height - 20
            objTable.Left = objWorkAreaTemp.Left
            objTable.Top = objWorkAreaTemp.Top + objParent.CrosswordTable.Height + 20
            Me.Tables.Add(objTable)

			intTables = 0
			objTableTemp = Me.Tables(intTables)
			' sngTop is the next free y position in the current table and sngHeight the space left
			' in it; both reset whenever a new table starts.
			sngTop = objTableTemp.Top
			sngHeight = objTableTemp.Height
			intPageIndex = 0
            For Each objCell In objCells

                If intIndex = 0 Then
                    'Make sure the first clue heading
                    'is not stranded at the bottom of
                    'one column
                    If objCell.Labels(1).Text <> String.Empty Then
                        If objCells.Count > 1 Then
                            sngAddPageDelta = objCells.Item(1).Labels.Item(1).Height
                            ' This applies only to the heading cell. If the space left cannot hold
                            ' the heading plus the first clue's text label, the heading moves to a
                            ' new page along with that clue. Example: with 30 units left, a
                            ' heading of 20 and a first clue of 15 need 35, so a page is added.
                            If sngHeight < objCell.Height + sngAddPageDelta Then
                                intPageIndex += 1
                                objParent.AddNewPage()
                                ' intPageIndex counts the pages added so far and serves as the index
                                ' of the page just added.
                                objWorkAreaTemp = objParent.Pages(intPageIndex).WorkArea
                                objTable = New CTable
                                objTable.Width = objWorkAreaTemp.Width
                                objTable.Left = objWorkAreaTemp.Left
                                objTable.Top = objWorkAreaTemp.Top
                                objTable.Height = objWorkAreaTemp.Height
                                Me.Tables.Add(objTable)
                                sngRemainder += objTable.Height
                                intTables += 1
                                objTableTemp = Me.Tables(intTables)
                                sngTop = objTableTemp.Top
                                sngHeight = objTableTemp.Height
                                'Set flag to indicate page added
                                intStartTable = 1
                            End If
                        End If
                    End If
                End If

                'Check to see if clue fits in this table
                'Add new page if necessary
                If sngHeight < objCell.Height Then
					' A cell that does not fit the space left starts a new table covering the
					' whole work area of a newly added page; a cell taller than a full page is
					' still placed there.
					intPageIndex += 1
					objParent.AddNewPage()
					objWorkAreaTemp = objParent.Pages(intPageIndex).WorkArea
					objTable = New CTable
					objTable.Width = objWorkAreaTemp.Width
					objTable.Left = objWorkAreaTemp.Left
					objTable.Top = objWorkAreaTemp.Top
					objTable.Height = objWorkAreaTemp.Height
					Me.Tables.Add(objTable)
					sngRemainder += objTable.Height
					intTables += 1
					objTableTemp = Me.Tables(intTables)
					sngTop = objTableTemp.Top
					sngHeight = objTableTemp.Height
				End If

				'Process current clue (across)
				'Copy current cell
				'Set top
				objCell.Top = sngTop
				'Set top for each label within cell
				For Each objLabel In objCell.Labels
					' Every label in the cell gets the cell's top, so the number and the first
					' line of clue text sit on the same line.
					objLabel.Top = sngTop
				Next
                objTableTemp.Cells.Add(objCell)
                'Get next top
				sngTop = objCell.Top + objCell.Height
                objTableTemp.ActualHeight += objCell.Height
                sngHeight = sngHeight - objCell.Height
                intIndex += 1
            Next

            'Add down tables
            If blnAddPage Then
                objCells = Me.CluesDown
            Else
                objCells = Me.CluesAcross
            End If
            ' Tables and pages share indexes, so intPageIndex doubles as the table index; the
            ' second column starts at table 0, or at table 1 when the first column's heading was
            ' moved.
            intPageIndex = intStartTable
            intIndex = 0

            'Get next table
			objTableTemp = Me.Tables(intPageIndex)
			sngTop = objTableTemp.Top
			sngHeight = objTableTemp.Height

			'Process current clue (down)
			For Each objCell In objCells

                'Check to see if clue fits in this table
				'Add new page if necessary
				If sngHeight < objCell.Height Then
					' This column can break at other clues than the first one, so it adds a page
					' when it runs past the tables the first pass made.
					intPageIndex += 1
					' This reuses a table the first pass already made; its full height is free for
					' this column because the columns sit side by side. A page is added only past
					' the last table. Example: with tables 0 to 2, overflowing table 2 makes the
					' index 3, equal to the count, and adds a page.
					If intPageIndex = Me.Tables.Count Then
						objParent.AddNewPage()
						objWorkAreaTemp = objParent.Pages(intPageIndex).WorkArea
						objTable = New CTable
						objTable.Width = objWorkAreaTemp.Width
						objTable.Left = objWorkAreaTemp.Left
						objTable.Top = objWorkAreaTemp.Top
						objTable.Height = objWorkAreaTemp.Height
						Me.Tables.Add(objTable)
					End If
					objTableTemp = Me.Tables(intPageIndex)
					sngTop = objTableTemp.Top
					sngHeight = objTableTemp.Height
				End If

				'Copy current cell
				'Set top
				objCell.Top = sngTop
				'Set top for each label within cell
				For Each objLabel In objCell.Labels
					objLabel.Top = sngTop
				Next
                objTableTemp.Cells.Add(objCell)
                'Get next top
                sngTop = objCell.Top + objCell.Height
                sngHeight = sngHeight - objCell.Height
                intIndex += 1

            Next
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the cells of the table whose index is intPageNumber; a page at or past the table
    ''' count draws nothing. Each label's rectangle is scaled by sngZoom and shifted by the offsets,
    ''' so Left 100 at zoom 1.5 with a left offset of 20 lands at x = 130.
    ''' </summary>
    Public Sub Draw(ByVal intPageNumber As Integer, _
        ByVal objGraphics As Graphics, _
       ByVal intLeftOffSet As Integer, _
       ByVal intTopOffSet As Integer, ByVal sngZoom As Single, _
       ByVal objStringFormat As StringFormat)
        Try
            Dim objCell As CCell
            Dim objLabel As CLabel
            Dim objFont As Font
            Dim objBrush As SolidBrush
            Dim objRectangleF As RectangleF
            Dim sngRectangleX, sngRectangleY As Single
            Dim sngRectangleWidth, sngRectangleHeight As Single

            If Not Me.Visible Then Exit Sub

            If intPageNumber < Me.Tables.Count Then
                'Draw cell
                For Each objCell In Me.Tables.Item(intPageNumber).Cells
                    For Each objLabel In objCell.Labels
                        'Rectangle
                        sngRectangleX = objLabel.Left * sngZoom - intLeftOffSet
                        sngRectangleY = objLabel.Top * sngZoom - intTopOffSet
                        sngRectangleWidth = objLabel.Width * sngZoom
                        sngRectangleHeight = objLabel.Height * sngZoom
                        objRectangleF = New RectangleF(sngRectangleX, sngRectangleY, sngRectangleWidth, sngRectangleHeight)

                        'Font
                        objFont = New Font(objLabel.Font.Name, objLabel.Font.Size * sngZoom, objLabel.Font.Style)

                        ' The caller's StringFormat is changed for each label, so after the call
                        ' it keeps the alignment of the last label drawn.
                        objStringFormat.LineAlignment = objLabel.Format.LineAlignment
                        objStringFormat.Alignment = objLabel.Format.Alignment

                        'Brush
                        objBrush = New SolidBrush(objLabel.FontColor)

                        'Draw string in rectangle
                        If objLabel.DrawInRectangle Then
                            'Draw text with StringFormat
                            objGraphics.DrawString(objLabel.Text, objFont, _
                            objBrush, objRectangleF, objStringFormat)
                        Else
                            ' Drawn at the rectangle's top-left point only, so width and height
                            ' are ignored and the text does not wrap.
                            objGraphics.DrawString(objLabel.Text, objFont, _
                            objBrush, sngRectangleX, sngRectangleY, objStringFormat)
                        End If
                        ' The font, scaled to Size × sngZoom, and the brush are made for each
                        ' label and freed here after drawing.
                        objFont.Dispose()
                        objBrush.Dispose()

                    Next
                Next
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub
End Class
