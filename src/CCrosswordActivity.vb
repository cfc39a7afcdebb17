Imports System.Xml.XPath
Imports System.Drawing.Printing
Imports System.ComponentModel

<TypeConverter(GetType(PropGridX.PropertiesDeluxeTypeConverter))> _
Public Class CCrosswordActivity
    Inherits CWordListActivity

#Region " Class Members "

    'Module Name used for error handler - displayed in MessageBox
    Private m_strModuleName As String = "CCrosswordActivity"

    ' --------------------------------------------------------------------------
    ' Class Variables
    ' --------------------------------------------------------------------------

    ' Variables
    Public MyWordBank As New CWordBank
    Public MyClues As New CCrosswordClues
    Public MyCrosswords As New CCrosswordsCollection
    Public CrosswordArea As New CTable
    Public CrosswordTable As New CTable

    Private UnplacedWords As New CCrosswordsCollection
    Private TempCrosswordTable As New CTable

    ' Location/size variables
    Private m_intStartRows As Integer
    Private m_intMaxRows As Integer

#End Region

#Region " New, Load, Save (and Dispose) Routines "

    Private Shared ActivityCount As Integer = 0
    Private _general As New ZallaLor.CrosswordFactory.CCrosswordProperties
    Private _hints As New ZallaLor.CrosswordFactory.CHintsProperties
    Private _numbers As New ZallaLor.CrosswordFactory.CNumberProperties
    Private _clues As New ZallaLor.CrosswordFactory.CCluesPropertiesB
    Private _wordbank As New ZallaLor.CrosswordFactory.CWordBankPropertiesA
    <PropGridX.PropertyOrder(0), PropGridX.DisplayName("General")> _
Public Property General() As ZallaLor.CrosswordFactory.CCrosswordProperties
        Get
            Return _general
        End Get
        Set(ByVal Value As ZallaLor.CrosswordFactory.CCrosswordProperties)
            _general = Value
        End Set
    End Property
    <PropGridX.DisplayName("Hints"), PropGridX.PropertyOrder(1)> _
Public Property Hints() As ZallaLor.CrosswordFactory.CHintsProperties
        Get
            Return _hints
        End Get
        Set(ByVal Value As ZallaLor.CrosswordFactory.CHintsProperties)
            _hints = Value
        End Set
    End Property
    <PropGridX.DisplayName("Clues"), PropGridX.PropertyOrder(2)> _
    Public Property Clues() As ZallaLor.CrosswordFactory.CCluesPropertiesB
        Get
            Return _clues
        End Get
        Set(ByVal Value As ZallaLor.CrosswordFactory.CCluesPropertiesB)
            _clues = Value
        End Set
    End Property
    <PropGridX.PropertyOrder(3), PropGridX.DisplayName("Word Bank")> _
    Public Property WordBank() As ZallaLor.CrosswordFactory.CWordBankPropertiesA
        Get
            Return _wordbank
        End Get
        Set(ByVal Value As ZallaLor.CrosswordFactory.CWordBankPropertiesA)
            _wordbank = Value
        End Set
    End Property
    <PropGridX.PropertyOrder(4), PropGridX.DisplayName("Numbers")> _
    Public Property Numbers() As ZallaLor.CrosswordFactory.CNumberProperties
        Get
            Return _numbers
        End Get
        Set(ByVal Value As ZallaLor.CrosswordFactory.CNumberProperties)
            _numbers = Value
        End Set
    End Property

    ' --------------------------------------------------------------------------
    ' CCrosswordActivity Methods
    '
    ' Public:
    '   1.  New                             Class Constructor
    '   2.  Initiate                        New Document Session
    '   3.  Initiate                        Open Document Session
    '   4.  InitiateFromWizard
    '   5.  SelectDataFile
    '   6.  GenerateNew
    '   7.  GenerateFromFile
    '   8.  Generate                        Generate Document
    '   9.  Refresh
    '   10. GetMaximumWords As Integer
    '   11. IsRandomized As Boolean
    '   12. CreateTables
    '   13. CreateActivityElements
    '   14. AddRowToGrid
    '   15. PlaceIndexNumbers
    '   16. GetFormattingProperties
    '   17. ActivityLayout
    '   18. ProcessHints
    '   19. GenerateActivityData
    '   20. ShowUnplacedWords
    '   21. SaveSpecificProperties
    '   22. Draw
    '   23. ChangeSquareSize
    '
    ' Private:
    '   1.  IncrementProgressBar
    '   2.  TransferToCrosswordTable
    '   3.  PlaceUnconnected
    '   4.  PlaceFirstWord                  Initiate Crossword
    '   5.  FindHorizontalWordToCross       Find Cross for Vertical Word
    '   6.  FindVerticalWordToCross         Find Cross for Horizontal Word
    '   7.  CheckVerticalFit
    '   8.  CheckHorizontalFit
    '   9.  PlaceVerticalWord
    '   10. PlaceHorizontalWord
    '   11. LoadActivitySettings
    '   12. GetActivityData
    ' --------------------------------------------------------------------------

    Public Sub New()

        Try
            ActivityCount += 1
            Me.ActivityName = "Crossword"

            ' Assign the PropertyGrid on the ActivityDisplay form (CDisplay) an object 
            ' to interact with - any of the CActivity classes will work here
            Display.PropertyGrid.SelectedObject = Me

            ' Add (General) Crossword Activity event handlers
            AddHandler Me.General.DocumentRefresh, AddressOf Me.DocumentRefresh
            AddHandler Me.General.DocumentGenerate, AddressOf Me.DocumentGenerate

            AddHandler Me.Hints.DocumentRefresh, AddressOf Me.DocumentRefresh
            AddHandler Me.Hints.DocumentGenerate, AddressOf Me.DocumentGenerate

            ' Add (Properties) Crossword Activity event handlers
            AddHandler Me.Numbers.DocumentRefresh, AddressOf Me.DocumentRefresh
            AddHandler Me.Numbers.DocumentGenerate, AddressOf Me.DocumentGenerate

            AddHandler Me.Clues.DocumentGenerate, AddressOf Me.DocumentGenerate
            AddHandler Me.Clues.DocumentRefresh, AddressOf Me.DocumentRefresh

            AddHandler Me.Clues.Headings.DocumentGenerate, AddressOf Me.DocumentGenerate
            AddHandler Me.Clues.Headings.DocumentRefresh, AddressOf Me.DocumentRefresh


            ' Add (WordBank) Crossword Activity event handlers
            AddHandler Me.WordBank.DocumentRefresh, AddressOf Me.DocumentRefresh
            AddHandler Me.WordBank.DocumentGenerate, AddressOf Me.DocumentGenerate
            AddHandler Me.WordBank.WBBorder.DocumentRefresh, AddressOf Me.DocumentRefresh
            AddHandler Me.WordBank.WBBorder.DocumentGenerate, AddressOf Me.DocumentGenerate

            'Allow resizing syncronization between properties grid and crossword preview
            AddHandler Me.General.ChangeSquareSize, AddressOf Me.ChangeSquareSize

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Public Overrides Sub Initiate()

        Try

            Dim strActivitySettingsPath As String = MStart.Workspace.ApplicationDataFolder & "\" & Me.ActivityName.ToLower & ".xml"

            Me.ActivityTitle = Me.ActivityName & " " & CStr(ActivityCount)

            'If Activity Settings file exists, load it in
            If System.IO.File.Exists(strActivitySettingsPath) Then
                Me.LoadActivitySettings(strActivitySettingsPath, True)
            End If

            Me.GetNewQuotation()

            ' Load customized printing settings if available
            Me.GetPrintSettings()

            ' ElseIf Not Activity Settings file exist, then load default values 
            '    stored in Properties fields

            Me.ShowWordLists()

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Public Overrides Sub Initiate(ByVal strFilePath As String)

        Try

            Me.ActivityFilePath = strFilePath
            Me.ActivityTitle = System.IO.Path.GetFileName(strFilePath)
            Me.LoadActivitySettings(strFilePath, False)

            ' Load customized printing settings if available
            Me.GetPrintSettings()

            Me.ShowWordLists()
            Me.ShowWordList()

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Public Overrides Sub InitiateFromWizard(ByVal struct As MyStructures.WizardOptions)

        Try

            Dim strActivitySettingsPath As String = String.Empty
            strActivitySettingsPath = MStart.Workspace.ApplicationDataFolder & "\" & Me.ActivityName.ToLower & ".xml"

            'If Activity Settings file exists, load it in
            If System.IO.File.Exists(strActivitySettingsPath) Then
                Me.LoadActivitySettings(strActivitySettingsPath, False)
            End If

            ' Load activity default settings as defined in Properties fields
            ' Must set ActivityTitle after loading Properties to prevent empty string assignment
            Me.ActivityTitle = Me.ActivityName & " " & CStr(ActivityCount)

            Me.LoadingProperties = True

            ' Load the activity settings that were defined in the Options Wizard
            Me.Headers.FirstPageHeader.Title.TitleText = struct.WorksheetTitle
            If struct.ShowWordBank = True Then
                Me.WordBank.WordBankVisible = "Yes"
            Else
                Me.WordBank.WordBankVisible = "No"
            End If

            Me.LoadingProperties = False

            ' Get new quotation
            Me.GetNewQuotation()

            ' Load customized printing settings if available
            Me.GetPrintSettings()

            ' ElseIf Not Activity Settings file exist, then load default values. Could
            '   perform ActivityLayout on newly created empty list to display activity.
            Me.ShowWordLists()

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Public Overrides Sub SelectDataFile(ByVal name As String)

        ' Wrapper for call to parent class method
        Display.SelectDataFile(name)

    End Sub

    Public Overrides Sub GenerateNew()

        Try

            Cursor.Current = Cursors.WaitCursor
            MyBase.AddNewPage()
            Me.PropertyGridLayout(Display.PropertyGrid)
            Zoom = MStart.Workspace.AppSettings.Zoom
            MyBase.DrawPage()
            MStart.Workspace.MenuUpdate()

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        Finally

            Cursor.Current = Cursors.Default

        End Try

    End Sub

    Public Overrides Sub GenerateFromFile()

        Try

            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()

            ' Initialize toolbar progress bar control
            MStart.Workspace.MyProgressBar.Minimum = 1
            MStart.Workspace.MyProgressBar.Maximum = 64
            MStart.Workspace.MyProgressBar.Value = 1

            MyBase.AddNewPage()
            Me.IncrementProgressBar(1)

            Me.PropertyGridLayout(Display.PropertyGrid)
            Zoom = MStart.Workspace.AppSettings.Zoom
            Me.IncrementProgressBar(1)

            Me.GetWorkingWordList()
            Me.IncrementProgressBar(1)

            If Me.WorkingWordList.Count > 0 Then
                Me.CreateTables()
                Me.IncrementProgressBar(1)
                Me.GetActivityData()
                Me.IncrementProgressBar(1)
                Me.LoadPlacedWordList()
                Me.IncrementProgressBar(1)
                Me.GetFormattingProperties()
                Me.IncrementProgressBar(1)
                Me.ActivityLayout()
                Me.IncrementProgressBar(1)
            End If

            MyBase.DrawPage()

            Me.IncrementProgressBar(1)
            MStart.Workspace.MenuUpdate()
            Me.IncrementProgressBar(1)

            MStart.Workspace.MyProgressBar.Value = 64
            MStart.Workspace.Update()
            MUtilities.Pause(200)
            MStart.Workspace.MyProgressBar.Value = 0
            MStart.Workspace.Update()

            Me.ShowUnplacedWords()

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        Finally

            MStart.Workspace.MyProgressBar.Value = 0

            Cursor.Current = Cursors.Default

        End Try

    End Sub

    Public Overrides Sub Generate()

        Try

            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()

            ' Initialize toolbar progress bar control
            MStart.Workspace.MyProgressBar.Minimum = 1
            MStart.Workspace.MyProgressBar.Maximum = 65
            MStart.Workspace.MyProgressBar.Value = 1

            MyBase.Pages.Clear()
            MyBase.AddNewPage()
            Me.IncrementProgressBar(1)

            ' Synchronize WordList and WorkingWordList
            Me.UpdateWordList()
            Me.IncrementProgressBar(1)
            ' Create a list of randomized words for the activity
            Me.LoadWorkingWordList()
            Me.IncrementProgressBar(1)

            If Me.WorkingWordList.Count > 0 Then
                Me.CreateActivityElements()
                Me.IncrementProgressBar(1)
                Me.GenerateActivityData()
                Me.IncrementProgressBar(1)
                Me.PlaceIndexNumbers()
                Me.IncrementProgressBar(1)
                Me.LoadPlacedWordList()
                Me.IncrementProgressBar(1)
                Me.GetFormattingProperties()
                Me.IncrementProgressBar(1)
                Me.ActivityLayout()
                Me.IncrementProgressBar(1)
            End If

            MyBase.DrawPage()

            Me.IncrementProgressBar(1)
            MStart.Workspace.MenuUpdate()
            Me.IncrementProgressBar(1)

            MStart.Workspace.MyProgressBar.Value = 65
            MStart.Workspace.Update()
            MUtilities.Pause(200)
            MStart.Workspace.MyProgressBar.Value = 0
            MStart.Workspace.Update()

            Me.ShowUnplacedWords()

            ' Notify program that user may save - clicking 'Document' menu item
            Me.ActivityIsDirty = True

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        Finally

            MStart.Workspace.MyProgressBar.Value = 0

            Cursor.Current = Cursors.Default

        End Try

    End Sub


    Public Overrides Sub Refresh()

        Try

            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()

            ' Initialize toolbar progress bar control
            MStart.Workspace.MyProgressBar.Minimum = 1
            MStart.Workspace.MyProgressBar.Maximum = 8
            MStart.Workspace.MyProgressBar.Value = 1

            MyBase.SetupDocument()
            Me.IncrementProgressBar(1)
            If Me.WorkingWordList.Count > 0 Then
                Me.GetFormattingProperties()
                Me.IncrementProgressBar(1)
                Me.ActivityLayout()
                Me.IncrementProgressBar(1)
            End If
            MyBase.DrawPage()
            Me.IncrementProgressBar(1)
            MStart.Workspace.MenuUpdate()
            Me.IncrementProgressBar(1)

            MStart.Workspace.MyProgressBar.Value = 8
            MStart.Workspace.Update()
            MUtilities.Pause(200)
            MStart.Workspace.MyProgressBar.Value = 0
            MStart.Workspace.Update()

            ' Notify program that user may save - clicking 'Document' menu item
            Me.ActivityIsDirty = True

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        Finally

            MStart.Workspace.MyProgressBar.Value = 0

            Cursor.Current = Cursors.Default

        End Try

    End Sub

    Private Sub IncrementProgressBar(ByVal intIncrement As Integer)

        Try

            MStart.Workspace.MyProgressBar.Value += intIncrement
            MStart.Workspace.Update()

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

#End Region

#Region " Activity Control Routines "

    Public Overrides Function GetMaximumWords() As Integer

        Try

            ' Get Maximum number of words from Properties window 
            Return Integer.Parse(Me.General.ActivityMaximumWords)

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Function

    Public Overrides Function IsRandomized() As Boolean

        Try

            ' Use a randomized list
            Return True

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Function

#End Region

    Public Sub CreateTables()

        Try

            Dim i As Integer = 0
            Dim c As Integer = 0
            Dim intMaxCol As Integer = 0
            Dim intMaxRow As Integer = 0

            Dim objCell As CCell
            Dim objColumn As CColumn
            Dim objLabel As CLabel
            Dim objRow As CRow

            intMaxCol = Me.General.GridColumns
            intMaxRow = Me.General.GridRows

            For i = 0 To intMaxRow - 1
                For c = 0 To intMaxCol - 1
                    objCell = New CCell(c, i)

                    ' Add cell Identifier Label 
                    objLabel = New CLabel
                    objCell.Labels.Add(objLabel, "identifier")

                    ' Add cell Character Label
                    objLabel = New CLabel
                    objCell.Labels.Add(objLabel, "character")

                    ' Add Cell to Table
                    CrosswordTable.Cells.Add(objCell)
                Next
            Next

            For i = 0 To intMaxCol - 1

                ' Add Grid Columns to Table Cell Columns - default size 
                objColumn = New CColumn
                CrosswordTable.Columns.Add(objColumn)

            Next

            ' Add Grid Rows to Table Cell Rows - default size
            For i = 0 To intMaxRow - 1

                objRow = New CRow
                CrosswordTable.Rows.Add(objRow)

            Next

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Public Sub CreateActivityElements()

        Try

            Dim c As Integer = 0
            Dim i As Integer = 0
            Dim intMaxCol As Integer = 0
            Dim intMaxRow As Integer = 0
            Dim intMaxRows As Integer = 0
            Dim intIndex As Integer = 0
            Dim intCellSize As Integer = 0

            Dim objCell As CCell
            Dim objColumn As CColumn
            Dim objLabel As CLabel
            Dim objRow As CRow
            Dim objWorkArea As CTable


            objWorkArea = MyBase.Pages.Item(0).WorkArea
            Me.TempCrosswordTable.Width = objWorkArea.Width
            Me.TempCrosswordTable.Height = objWorkArea.Height


            intCellSize = Integer.Parse(Me.General.SquareSize) * 2
            intMaxCol = CInt((TempCrosswordTable.Width / intCellSize)) - 1
            m_intMaxRows = CInt((TempCrosswordTable.Height / intCellSize)) - 1

            ' Crossword grids tend to be one row taller than working width
            m_intStartRows = CInt(Me.WorkingWordList.Count / 2)
            If m_intStartRows > m_intMaxRows Then
                ' we must exceed page length to achieve longer crossword
                m_intStartRows = m_intMaxRows
            End If
            intMaxRow = m_intStartRows * intMaxCol

            ' Set the columns width and cell lengths to fit work area
            TempCrosswordTable.Cells.Clear()
            TempCrosswordTable.Rows.Clear()
            TempCrosswordTable.Columns.Clear()

            ' Create the Grid tables -Cells, Columns, and Rows
            ' Create the Grid Cells and add to Table
            For i = 0 To intMaxRows - 1
                For c = 0 To intMaxCol - 1
                    objCell = New CCell(c, i)

                    ' Add cell Identifier Label 
                    objLabel = New CLabel
                    objCell.Labels.Add(objLabel, "identifier")

                    ' Add cell Character Label
                    objLabel = New CLabel
                    objCell.Labels.Add(objLabel, "character")

                    ' Add Cell to Table
                    TempCrosswordTable.Cells.Add(objCell)
                Next
            Next

            ' Set up the Grid Columns
            ' Create the Grid Columns and add to Temporary Table
            ' Copy the Grid Cells to the Grid Columns
            For c = 0 To intMaxCol - 1

                ' Add Grid Columns to Table Cell Columns - default size
                objColumn = New CColumn()

                For i = 0 To intMaxRows - 1
                    objCell = New CCell
                    objCell.BaseIndex = c + (i * intMaxCol)
                    objColumn.Cells.Add(objCell)
                Next

                TempCrosswordTable.Columns.Add(objColumn)

            Next

            ' Set up the Grid Rows
            ' Create the Grid Rows and add to Temporary Table
            ' Copy the Grid Cells to the Grid Rows
            For i = 0 To intMaxRows - 1

                objRow = New CRow()

                For c = 0 To intMaxCol - 1
                    objCell = New CCell
                    objCell.BaseIndex = intIndex
                    objRow.Cells.Add(objCell)
                    intIndex += 1
                Next

                TempCrosswordTable.Rows.Add(objRow)
            Next

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Public Sub AddRowToGrid()

        Try

            Dim c As Integer = 0
            Dim i As Integer = 0
            Dim intMaxCol As Integer = 0
            Dim intMaxRow As Integer = 0
            Dim intIndex As Integer = 0

            Dim objCell As CCell
            Dim objColumn As CColumn
            Dim objLabel As CLabel
            Dim objRow As CRow

            m_intStartRows += 1
            intMaxRow = m_intStartRows
            intMaxCol = TempCrosswordTable.Columns.Count

            ' Set the columns width and cell lengths to fit work area
            TempCrosswordTable.Cells.Clear()
            TempCrosswordTable.Rows.Clear()
            TempCrosswordTable.Columns.Clear()

            ' Create the Grid tables -Cells, Columns, and Rows
            ' Create the Grid Cells and add to Table
            For i = 0 To intMaxRow - 1
                For c = 0 To intMaxCol - 1
                    objCell = New CCell(c, i)

                    ' Add cell Identifier Label 
                    objLabel = New CLabel
                    objCell.Labels.Add(objLabel, "identifier")

                    ' Add cell Character Label
                    objLabel = New CLabel
                    objCell.Labels.Add(objLabel, "character")

                    ' Add Cell to Table
                    TempCrosswordTable.Cells.Add(objCell)
                Next
            Next

            ' Set up the Grid Columns
            ' Create the Grid Columns and add to Temporary Table
            ' Copy the Grid Cells to the Grid Columns
            For c = 0 To intMaxCol - 1

                ' Add Grid Columns to Table Cell Columns - default size
                objColumn = New CColumn()

                For i = 0 To intMaxRow - 1
                    objCell = New CCell
                    objCell.BaseIndex = c + (i * intMaxCol)
                    objColumn.Cells.Add(objCell)
                Next

                TempCrosswordTable.Columns.Add(objColumn)

            Next

            ' Set up the Grid Rows
            ' Create the Grid Rows and add to Temporary Table
            ' Copy the Grid Cells to the Grid Rows
            For i = 0 To intMaxRow - 1

                objRow = New CRow()

                For c = 0 To intMaxCol - 1
                    objCell = New CCell
                    objCell.BaseIndex = intIndex
                    objRow.Cells.Add(objCell)
                    intIndex += 1
                Next

                TempCrosswordTable.Rows.Add(objRow)

            Next

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    ' Add Identifier Labels to Grid Cells
    Public Sub PlaceIndexNumbers()

        Try

            Dim intTotal As Integer = 0
            Dim intCrosswordNumber As Integer = 0
            Dim intAcrossNumber As Integer = 0
            Dim intDownNumber As Integer = 0

            Dim objCell As CCell
            Dim strArray() As String

            For Each objCell In CrosswordTable.Cells

                ' If Cell contains only a character, does not require numbering
                If objCell.Labels(0).Text = String.Empty Then
                Else

                    ' Create sequential count of cells that will contain Identifier Label
                    intTotal += 1

                    ' If Cross involves two words - collapse duplicate numbers to single
                    If objCell.Labels(0).Text.IndexOf("|") > 0 Then
                        strArray = Split(objCell.Labels(0).Text, "|")
                        intAcrossNumber = Integer.Parse(strArray(0))
                        intDownNumber = Integer.Parse(strArray(1))
                        MyCrosswords(intAcrossNumber).IndexNumber = intTotal
                        MyCrosswords(intDownNumber).IndexNumber = intTotal
                    Else
                        intCrosswordNumber = Integer.Parse(objCell.Labels(0).Text)
                        MyCrosswords(intCrosswordNumber).IndexNumber = intTotal
                    End If

                    objCell.Labels(0).Text = intTotal.ToString

                End If

            Next

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Public Sub GetFormattingProperties()

        Try

            Dim objCell As CCell

            ' Set the Grid cell background colors
            For Each objCell In CrosswordTable.Cells

                ' Labels for Numbering Identifiers
                objCell.Labels(0).DrawInRectangle = False
                objCell.Labels(0).FontColor = Me.Numbers.MyNumbersColor
                objCell.Labels(0).Font = Me.Numbers.MyNumbersFont

                ' Labels for Characters
                objCell.Labels(1).Answer = True

                ' Display text in appropriate text case
                ' Keep a record of original text case for use with Word Bank
                objCell.Labels(1).Text = MUtilities.GetTextCase(objCell.Labels(1).OriginalTextCase, General.ActivityTextCase)
                objCell.Labels(1).AnswerText = objCell.Labels(1).Text
                objCell.Labels(1).DrawInRectangle = True
                objCell.Labels(1).Format.Alignment = StringAlignment.Center
                objCell.Labels(1).Format.LineAlignment = StringAlignment.Far

                ' Set border and background colors
                objCell.Borders.Color = General.GridLineColor
                objCell.Borders.Width = General.GridLineWidth
                ' Set font properties - color, name, and size
                objCell.Labels(1).Font = General.MyActivityFont
                ' Set AnswerColor that will be used completed activity answer key
                objCell.Labels(1).AnswerFontColor = General.MyAnswerColor
                If objCell.Labels.Item(1).Text <> String.Empty Then
                    objCell.BackColor = General.MyCrosswordColor
                Else
                    objCell.BackColor = General.MyBackgroundColor
                End If
            Next

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Public Sub ActivityLayout()

        Try

            Dim c As Integer = 0
            Dim intMaxRows As Integer = 0
            Dim intMaxCol As Integer = 0
            Dim intLastColumn As Integer = 0
            Dim intRow As Integer = 0

            Dim sngRowHeight As Single = 0.0!
            Dim sngColumnWidth As Single = 0.0!
            Dim sngTop As Single = 0.0!
            Dim sngLeft As Single = 0.0!
            Dim sngWidth As Single = 0.0!
            Dim sngHeight As Single = 0.0!

            ' Additional work area variables
            Dim blnTopClear As Boolean = False
            Dim blnRightClear As Boolean = False
            Dim blnBottomClear As Boolean = False
            Dim blnLeftClear As Boolean = False
            Dim objCell As CCell
            Dim objColumn As CColumn
            Dim objRow As CRow

            Dim strColorMatch As String
            Dim intARGB As Integer
            Dim objColor As Color

            ' Base Length, Width, Left, and Top values on Page.WorkArea size
            Dim objWorkArea As CTable = MyBase.Pages.Item(0).WorkArea
            Dim intNumberCellsOnShortSide As Integer

            ' Crossword Cell Width & Height = (2 * width of text box for answer)
            intNumberCellsOnShortSide = Integer.Parse(Me.General.SquareSize) * 2
            intMaxRows = CrosswordTable.Rows.Count
            intMaxCol = CrosswordTable.Columns.Count

            sngWidth = intMaxCol * intNumberCellsOnShortSide
            sngHeight = intMaxRows * intNumberCellsOnShortSide

            sngLeft = objWorkArea.Left + (objWorkArea.Width - sngWidth) / 2
            sngTop = objWorkArea.Top

            ' Center CrosswordTable horizontally on WorkArea - top left corner of Table
            CrosswordTable.Left = sngLeft
            CrosswordTable.Width = sngWidth
            CrosswordTable.Height = sngHeight
            CrosswordTable.Top = sngTop

            ' Set Column width
            ' Set each Column's Left and Top
            sngColumnWidth = intNumberCellsOnShortSide
            For Each objColumn In CrosswordTable.Columns

                objColumn.Left = sngLeft
                objColumn.Top = sngTop
                objColumn.Width = sngColumnWidth
                objColumn.Height = sngHeight

                ' Determine next column's left = right edge of current column.
                sngLeft = objColumn.Left + objColumn.Width

            Next

            sngRowHeight = intNumberCellsOnShortSide
            ' Set each Row's Left, Top, Height and Width
            For Each objRow In CrosswordTable.Rows

                objRow.Left = CrosswordTable.Left
                objRow.Width = sngWidth
                objRow.Height = sngRowHeight
                objRow.Top = sngTop

                ' Determine next row's top = bottom edge of current row
                sngTop = objRow.Top + objRow.Height

            Next

            ' Change background of blank cells
            For Each objCell In CrosswordTable.Cells
                objCell.Left = CrosswordTable.Columns(objCell.ColNumber).Left
                objCell.Width = CrosswordTable.Columns(objCell.ColNumber).Width
                objCell.Height = CrosswordTable.Rows(objCell.RowNumber).Height
                objCell.Top = CrosswordTable.Rows(objCell.RowNumber).Top

                ' Draw borders around crossword table
                If objCell.Labels(1).Text = String.Empty Then
                Else

                    ' If the square contains a letter
                    objCell.Borders.Right = True
                    objCell.Borders.Bottom = True
                    objCell.Borders.Left = True
                    objCell.Borders.Top = True

                End If

                objCell.Labels(1).Left = objCell.Left
                objCell.Labels(1).Width = objCell.Width
                objCell.Labels(1).Height = objCell.Height
                objCell.Labels(1).Top = objCell.Top

                ' LABELS(0) is the cell Identifier label that has been assigned the index number
                '   for this word in the Crossword VB6 Activity. 
                objCell.Labels(0).Left = objCell.Left + 1.0F
                objCell.Labels(0).Top = objCell.Top

            Next

            intLastColumn = 0
            intRow = 0
            ' Determine which squares should be filled: Squares which do not have a neighbor in each of 4 directions
            '   is a non-essential square and should be filled.
            For c = 0 To CrosswordTable.Cells.Count - 1

                blnTopClear = False
                blnRightClear = False
                blnBottomClear = False
                blnLeftClear = False
                If CrosswordTable.Cells(c).Labels(1).AnswerText = String.Empty Then

                    ' Is there a square to the left?
                    If intLastColumn <> 0 Then
                        If CrosswordTable.Cells(c - 1).Labels(1).AnswerText <> String.Empty Then
                            blnLeftClear = True
                        End If
                    End If

                    ' Is there a square to the right?
                    If intLastColumn <> intMaxCol - 1 Then
                        If CrosswordTable.Cells(c + 1).Labels(1).AnswerText <> String.Empty Then
                            blnRightClear = True
                        End If
                    End If

                    ' Is there a square above?
                    If intRow <> 0 Then
                        If CrosswordTable.Cells(c - intMaxCol).Labels(1).AnswerText <> String.Empty Then
                            blnTopClear = True
                        End If
                    End If

                    ' Is there a square below?
                    If intRow <> intMaxRows - 1 Then
                        If CrosswordTable.Cells(c + intMaxCol).Labels(1).AnswerText <> String.Empty Then
                            blnBottomClear = True
                        End If
                    End If

                    ' Allow only one unnecessary square to be filled at a time
                    If (blnTopClear And blnRightClear And blnBottomClear And blnLeftClear) Then

                        ' Fill-in the Color of a non-essential 'orphaned' square
                        objColor = General.MyBackgroundColor
                        intARGB = objColor.ToArgb
                        strColorMatch = intARGB.ToString
                        If strColorMatch = "-1" Then
                            ' Handle case of White background and Orphaned Squares Color = Transparent
                            CrosswordTable.Cells(c).BackColor = General.MyOrphanedSquaresColor
                        Else
                            ' Allowing at least two nonessential squares to be collapsed into one
                            CrosswordTable.Cells(c).BackColor = General.MyBackgroundColor
                        End If
                    End If
                End If

                ' Maintain column count
                intLastColumn = intLastColumn + 1
                If intLastColumn = intMaxCol Then
                    intRow = intRow + 1
                    intLastColumn = 0
                End If

            Next

            ' Create a rectangle around Grid Table (if visible option set to TRUE)
            Dim objRectangle As CRectangle

            CrosswordTable.Rectangles.Clear()

            objRectangle = New CRectangle
            objRectangle.Width = CrosswordTable.Width
            objRectangle.Height = CrosswordTable.Height
            objRectangle.Top = CrosswordTable.Top
            objRectangle.Left = CrosswordTable.Left

            ' Use Table property so outline is not larger than Table itself, else
            '   outline may be truncated on page
            objRectangle.LineWidth = 1.0F
            CrosswordTable.Rectangles.Add(objRectangle)

            If General.CrosswordBorder = "Yes" Then
                objRectangle.Visible = True
                objRectangle.Color = Color.Black
            Else
                objRectangle.Visible = False
            End If

            ' Call CCrosswordClues.LoadClues method
            '   to load the List of Crossword Clues
            MyClues.LoadClues(Me)

            If WordBank.WordBankVisible = "No" Then
                ' Hide WordBank if corresponding option is set to false
                MyWordBank.Visible = False
            Else
                ' Otherwise, print Word Bank
                MyWordBank.Visible = True

                Dim intPageNumber As Integer = 0
                Dim sngWordBankLeft As Single
                Dim sngWordBankTop As Single
                Dim sngWordBankWidth As Single
                Dim sngVerticalSpace As Single
                Dim sngRequiredSpace As Single

                intPageNumber = Pages.Count - 1

                sngWordBankLeft = Pages.Item(intPageNumber).Left
                sngWordBankWidth = Pages.Item(intPageNumber).Width

                ' Establish the total space available between the bottom of the Crossword and bottom work area
                '   or between the bottom of the Clues and the bottom work area.
                sngVerticalSpace = 0.0F
                If MyClues.Visible Then
                    sngVerticalSpace = (MyClues.Tables(intPageNumber).Height - (MyClues.Tables(intPageNumber).ActualHeight)) - 15.0F
                Else
                    sngVerticalSpace = (objWorkArea.Height - (CrosswordTable.Height)) - 15.0F
                End If

                ' Now, calculate the amount of space that is required to fit the Word Bank
                sngRequiredSpace = 0.0F
                sngRequiredSpace = MyWordBank.GetRequiredSpace(sngWordBankWidth, PlacedWordList, WordBank.WordBankTextCase, WordBank.MyWordBankFont, Integer.Parse(WordBank.WordBankColumns))

                ' If the Word Bank requires more space, add a new page
                If sngRequiredSpace > sngVerticalSpace Then

                    ' Add "page 2" for Word Bank 
                    ' Set new text to add - textbox on page 2
                    AddNewPage()

                    ' Change the PageNumber variable to Page 2
                    intPageNumber = Pages.Count - 1

                    ' Set Word Bank's Location to new page
                    sngWordBankTop = Pages.Item(intPageNumber).Header.Top + Pages.Item(intPageNumber).Header.Height + 10.0F

                    ' Print the word bank
                    MyWordBank.Build(sngWordBankLeft, sngWordBankWidth, sngWordBankTop, PlacedWordList, intPageNumber, WordBank.WBBorder.MyWordBankBorderColor, CSng(WordBank.WBBorder.WordBankBorderWidth), WordBank.WBBorder.WordBankBorderVisible, WordBank.WordBankTextCase, WordBank.WordBankWordOrder, WordBank.MyWordBankFont, Integer.Parse(WordBank.WordBankColumns), WordBank.MyWordBankColor, WordBank.WordBankNumbered)

                Else
                    ' The Crossword and Word list will fit the first page...
                    '   Set Word Bank's Location to current page
                    If MyClues.Visible Then
                        sngWordBankTop = (MyClues.Tables(intPageNumber).Top + MyClues.Tables(intPageNumber).ActualHeight) + 15.0F
                    Else
                        sngWordBankTop = objWorkArea.Top + CrosswordTable.Height + 15.0F
                    End If
                    ' Print the word bank
                    MyWordBank.Build(sngWordBankLeft, sngWordBankWidth, sngWordBankTop, PlacedWordList, intPageNumber, WordBank.WBBorder.MyWordBankBorderColor, CSng(WordBank.WBBorder.WordBankBorderWidth), WordBank.WBBorder.WordBankBorderVisible, WordBank.WordBankTextCase, WordBank.WordBankWordOrder, WordBank.MyWordBankFont, Integer.Parse(WordBank.WordBankColumns), WordBank.MyWordBankColor, WordBank.WordBankNumbered)

                End If

            End If

            Me.ProcessHints()

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Public Sub ProcessHints()

        Try
            Dim objCell As CCell
            Dim i, intMod As Integer

            'Removes any old Hints
            For Each objCell In CrosswordTable.Cells
                objCell.Labels(1).Hint = False
                objCell.Labels(1).FontColor = Color.Transparent
            Next

            If Hints.Hints <> "No Hints" Then
                If Hints.Hints = "First Letter" Then
                    'First Letter
                    For Each objCell In CrosswordTable.Cells
                        If objCell.Labels(0).Text <> String.Empty Then
                            objCell.Labels(1).Hint = True
                        End If
                    Next
                Else
                    'Random Letters...
                    Randomize()
                    intMod = 0
                    'Devides the number of characters properly
                    Select Case Hints.Hints
                        Case "5% Hints"
                            intMod = 20
                        Case "10% Hints"
                            intMod = 10
                        Case "20% Hints"
                            intMod = 5
                        Case "33% Hints"
                            intMod = 3
                    End Select
                    i = intMod - 2
                    For Each objCell In CrosswordTable.Cells
                        If objCell.Labels(1).Text <> String.Empty Then
                            If i = intMod Then
                                objCell.Labels(1).Hint = True
                                i = 0
                            End If
                            i += 1
                        End If
                    Next
                End If
            End If

            'Set all the hint colors
            For Each objCell In CrosswordTable.Cells
                If objCell.Labels(1).Hint Then
                    objCell.Labels(1).FontColor = Hints.MyHintColor
                End If
            Next

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Private Sub TransferToCrosswordTable()

        Try

            ' ---------------------------------------------------------------------------------------
            ' Copy the filled area of the temporary table to the Crossword table and 
            '   eliminate unfilled Rows and Columns
            ' ---------------------------------------------------------------------------------------

            Dim r As Integer = 0
            Dim c As Integer = 0
            Dim i As Integer = 0
            Dim intFirstRow As Integer
            Dim intLastRow As Integer
            Dim intFirstCol As Integer
            Dim intLastCol As Integer

            Dim intFinalRows As Integer = 0
            Dim intFinalCols As Integer = 0
            Dim blnEmpty As Boolean = False

            Dim objCell As CCell
            Dim objColumn As CColumn
            Dim objLabel As CLabel
            Dim objRow As CRow

            Dim BaseIndex As Integer = 0

            ' Determine First and Last Filled Rows
            For r = 0 To TempCrosswordTable.Rows.Count - 1
                blnEmpty = True
                For c = 0 To TempCrosswordTable.Columns.Count - 1
                    i = TempCrosswordTable.Rows(r).Cells(c).BaseIndex
                    If TempCrosswordTable.Cells(i).Labels(1).Text <> String.Empty Then
                        blnEmpty = False
                    End If
                Next
                If Not blnEmpty Then
                    intFirstRow = r
                    Exit For
                End If
            Next

            For r = TempCrosswordTable.Rows.Count - 1 To 0 Step -1
                blnEmpty = True
                For c = 0 To TempCrosswordTable.Columns.Count - 1
                    i = TempCrosswordTable.Rows(r).Cells(c).BaseIndex
                    If TempCrosswordTable.Cells(i).Labels(1).Text <> String.Empty Then
                        blnEmpty = False
                    End If
                Next
                If Not blnEmpty Then
                    intLastRow = r
                    Exit For
                End If
            Next

            ' Determine First and Last Filled Columns
            For c = 0 To TempCrosswordTable.Columns.Count - 1
                blnEmpty = True
                For r = 0 To TempCrosswordTable.Rows.Count - 1
                    i = TempCrosswordTable.Columns(c).Cells(r).BaseIndex
                    If TempCrosswordTable.Cells(i).Labels(1).Text <> String.Empty Then
                        blnEmpty = False
                    End If
                Next
                If Not blnEmpty Then
                    intFirstCol = c
                    Exit For
                End If
            Next
            For c = TempCrosswordTable.Columns.Count - 1 To 0 Step -1
                blnEmpty = True
                For r = 0 To TempCrosswordTable.Rows.Count - 1
                    i = TempCrosswordTable.Columns(c).Cells(r).BaseIndex
                    If TempCrosswordTable.Cells(i).Labels(1).Text <> String.Empty Then
                        blnEmpty = False
                    End If
                Next
                If Not blnEmpty Then
                    intLastCol = c
                    Exit For
                End If
            Next

            ' Reset both the number of Rows and Columns
            intFinalRows = intLastRow - intFirstRow + 1
            intFinalCols = intLastCol - intFirstCol + 1
            Me.General.GridRows = intFinalRows
            Me.General.GridColumns = intFinalCols

            CrosswordTable.Cells.Clear()
            CrosswordTable.Rows.Clear()
            CrosswordTable.Columns.Clear()

            ' Create the Grid tables -Cells, Columns, and Rows
            ' Create the Grid Cells and add to Table
            For r = 0 To intFinalRows - 1
                For c = 0 To intFinalCols - 1
                    objCell = New CCell(c, r)

                    ' Add cell Identifier Label 
                    objLabel = New CLabel
                    objCell.Labels.Add(objLabel, "identifier")

                    ' Add cell Character Label
                    objLabel = New CLabel
                    objCell.Labels.Add(objLabel, "character")

                    ' Add Cell to Table
                    CrosswordTable.Cells.Add(objCell)

                Next
            Next

            ' Set up the Grid Columns
            For c = 0 To intFinalCols - 1

                objColumn = New CColumn()
                CrosswordTable.Columns.Add(objColumn)

            Next

            ' Set up the Grid Rows
            For r = 0 To intFinalRows - 1

                objRow = New CRow()
                CrosswordTable.Rows.Add(objRow)

            Next

            ' Copy the filled area of the temporary table to the Crossword table in order 
            '   to eliminate unfilled columns and rows.
            i = 0
            For r = intFirstRow To intLastRow
                For c = intFirstCol To intLastCol
                    BaseIndex = TempCrosswordTable.Rows(r).Cells(c).BaseIndex
                    CrosswordTable.Cells(i).Labels(0).Text = TempCrosswordTable.Cells(BaseIndex).Labels(0).Text
                    CrosswordTable.Cells(i).Labels(1).Text = TempCrosswordTable.Cells(BaseIndex).Labels(1).Text
                    CrosswordTable.Cells(i).Labels(1).OriginalTextCase = TempCrosswordTable.Cells(BaseIndex).Labels(1).OriginalTextCase
                    i = i + 1
                Next
            Next

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Public Sub GenerateActivityData()

        Try

            ' Initialize Crossword Factory Variables Here
            Dim intCrossState As Integer = 0
            Dim intRound As Integer = 0
            Dim intTry As Integer = 0
            Dim i As Integer = 0
            Dim intRowPass As Integer = 0
            Dim intAttempt As Integer = 0
            Dim intChar As Integer = 0
            Dim strWord As String = ""
            Dim blnCrossed As Boolean = False
            Dim arrIgnore() As Char = New Char() {" "c, "-"c, "'"c, "."c, ","c, "’"c}
            Dim intStepSize As Integer = 0
            Dim intRowPasses As Integer = 0

            Dim objNewCrossword As CCrossword
            Dim objCharacter As CCharacter
            Dim objTableCell As CCell

            ' ----------------------------------------------------------------------------------
            ' 1. Copies in the words into cells according to crossword assignment rules
            ' 2. Also creates the list of words and list of used words
            ' ----------------------------------------------------------------------------------

            ' Determine how many rows may be added to the grid and the progress bar step
            intRowPasses = m_intMaxRows - m_intStartRows
            If intRowPasses < 1 Then intRowPasses = 1
            intStepSize = 50 \ (intRowPasses + 1)

            For intRowPass = 0 To intRowPasses - 1
                Me.IncrementProgressBar(intStepSize)
                ' Add another row to the array
                Me.AddRowToGrid()

                intAttempt = 0
                Do

                    If intAttempt <> 0 Then
                        If UnplacedWords.Count = 0 Then
                            Me.IncrementProgressBar(50 - ((intRowPass + 1) * intStepSize))
                            GoTo StartOver
                        End If
                    End If

                    UnplacedWords.Clear()
                    ' Randomize the order of the words in list
                    Randomize()

                    'Create a new CRandomGenerator
                    'Fill in the array with random numbers
                    Dim objRandom As New CRandomGenerator
                    Dim arraySort(WorkingWordList.Count - 1) As Integer
                    objRandom.RandomNumbers(arraySort)

                    'Insert the WordItem objects into UnplacedWords in Random order
                    For i = 0 To WorkingWordList.Count - 1
                        objNewCrossword = New CCrossword
                        objNewCrossword.Word = WorkingWordList.Item(arraySort(i)).Word
                        strWord = WorkingWordList.Item(arraySort(i)).Word
                        Do While strWord.IndexOfAny(arrIgnore) >= 0
                            strWord = strWord.Remove(strWord.IndexOfAny(arrIgnore), 1)
                        Loop
                        objNewCrossword.ModifiedWord = strWord
                        objNewCrossword.Clue = WorkingWordList.Item(arraySort(i)).Clue
                        objNewCrossword.WordNumber = WorkingWordList.Item(arraySort(i)).WordNumber

                        UnplacedWords.Add(objNewCrossword)
                    Next

                    ' Reset the cells, but keep the Column and Row collections
                    For Each objTableCell In TempCrosswordTable.Cells
                        objTableCell.Labels(0).Text = String.Empty
                        objTableCell.Labels(1).Text = String.Empty
                        objTableCell.Labels(1).OriginalTextCase = String.Empty
                    Next

                    MyCrosswords.Clear()
                    'Loop the cells collection backwards
                    intCrossState = 0   ' State of what crosses...
                    For i = UnplacedWords.Count - 1 To 0 Step -1

                        'Create the word object...
                        objNewCrossword = New CCrossword
                        objNewCrossword.Word = UnplacedWords.Item(i).ModifiedWord
                        objNewCrossword.Clue = UnplacedWords.Item(i).Clue
                        strWord = objNewCrossword.Word
                        blnCrossed = False

                        ' Populate 'characters' from word
                        For intChar = 0 To strWord.Length - 1
                            objCharacter = New CCharacter
                            objCharacter.Character = strWord.Chars(intChar).ToString.ToLower
                            objCharacter.CharOriginalCase = strWord.Chars(intChar)
                            objNewCrossword.Characters.Add(objCharacter)
                        Next

                        'Find a cross (only once per loop)
                        For intTry = 0 To 1
                            Select Case intCrossState
                                Case 0
                                    'Place the first word
                                    If Me.PlaceFirstWord(objNewCrossword) = True Then
                                        intCrossState = 2
                                        blnCrossed = True
                                        Exit For
                                    Else
                                        'Does not fit, try again
                                        intCrossState = 0
                                        Exit For
                                    End If
                                Case 1
                                    'Cross vertical
                                    If Me.FindVerticalWordToCross(objNewCrossword) = True Then
                                        intCrossState = 2
                                        blnCrossed = True
                                        Exit For
                                    Else
                                        intCrossState = 2
                                    End If
                                Case 2
                                    'Cross horizontal
                                    If Me.FindHorizontalWordToCross(objNewCrossword) = True Then
                                        intCrossState = 1
                                        blnCrossed = True
                                        Exit For
                                    Else
                                        intCrossState = 1
                                    End If
                            End Select
                        Next

                        'If the word was placed, remove it...
                        If blnCrossed Then UnplacedWords.RemoveAt(i)
                    Next
                    For intRound = 0 To 2
                        'Now add in the rest of the words...
                        For i = UnplacedWords.Count - 1 To 0 Step -1

                            'Create the word object...
                            objNewCrossword = New CCrossword
                            objNewCrossword.Word = UnplacedWords.Item(i).ModifiedWord
                            objNewCrossword.Clue = UnplacedWords.Item(i).Clue
                            strWord = objNewCrossword.Word
                            blnCrossed = False

                            ' Populate 'characters' from word
                            For intChar = 0 To strWord.Length - 1
                                objCharacter = New CCharacter
                                objCharacter.Character = strWord.Chars(intChar).ToString.ToLower
                                objCharacter.CharOriginalCase = strWord.Chars(intChar)
                                objNewCrossword.Characters.Add(objCharacter)
                            Next

                            'Find a cross (only once per loop)
                            For intTry = 0 To 1
                                Select Case intCrossState
                                    Case 1
                                        'Cross vertical
                                        If Me.FindVerticalWordToCross(objNewCrossword) = True Then
                                            intCrossState = 2
                                            blnCrossed = True
                                            Exit For
                                        Else
                                            intCrossState = 2
                                        End If
                                    Case 2
                                        'Cross horizontal
                                        If Me.FindHorizontalWordToCross(objNewCrossword) = True Then
                                            intCrossState = 1
                                            blnCrossed = True
                                            Exit For
                                        Else
                                            intCrossState = 1
                                        End If
                                End Select
                            Next

                            'If the word was placed, remove it...
                            If blnCrossed Then UnplacedWords.RemoveAt(i)

                        Next
                    Next
                    intAttempt += 1
                Loop While intAttempt <= 10
            Next

StartOver:
            'Answer the question of whether or not to auto-place words
            'Throw out (remove) all words that failed to be placed if
            'the Properties option is set to "No"...

            If Me.General.AllowUnconnected = "Yes" Then
                If UnplacedWords.Count > 0 Then
                    ' If option specified, UnplacedWords should be empty
                    ' based on previous While..Loop
                    PlaceUnconnected()
                End If
            End If

            '...before throwing out any unplaced words, synchronize UnplacedWords with 
            '   DefaultWordList

            ' Synchronize UnplacedWords with WorkingWordList
            For Each objSortedWord As CWordItem In WorkingWordList
                objSortedWord.Placed = True
                For Each objCrossword As CCrossword In UnplacedWords
                    If objCrossword.WordNumber = objSortedWord.WordNumber Then
                        objSortedWord.Placed = False
                    End If
                Next
            Next
            ' Reset word in WordList (DefaultWordList) from initial "Placed" status
            '   since we will reset "Placed" status based on current results
            For Each objWordItem As CWordItem In WordList
                objWordItem.Placed = False
            Next
            ' Transfer "Placed" status of placed words from WorkingWordList to DefaultWordList
            For Each objWordItem As CWordItem In WorkingWordList
                WordList(objWordItem.WordNumber).Placed = objWordItem.Placed
            Next

            TransferToCrosswordTable()

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try
    End Sub

    Private Sub PlaceUnconnected()

        Try

            Dim i As Integer
            Dim intCol As Integer
            Dim intRow As Integer
            Dim intMaxRows As Integer
            Dim intMaxCol As Integer
            Dim intWordIndex As Integer
            Dim objNewCrossword As CCrossword
            Dim strWord As String
            Dim arrSort() As Integer

            Dim objCharacter As CCharacter
            Dim objTable As CTable
            Dim objRandom As CRandomGenerator

            Dim blnTopFilled As Boolean
            Dim blnBottomFilled As Boolean
            Dim blnLeftFilled As Boolean
            Dim blnRightFilled As Boolean

            objTable = TempCrosswordTable

            intMaxRows = objTable.Rows.Count
            intMaxCol = objTable.Columns.Count

            ' Randomy select each word in UnplacedWords collection - using UnplacedWords collection
            '   based on lack of available space to place a word in the Crossword area.
            For intWordIndex = UnplacedWords.Count - 1 To 0 Step -1

                objNewCrossword = New CCrossword

                ' Assign word to process
                objNewCrossword.Word = UnplacedWords.Item(intWordIndex).ModifiedWord
                objNewCrossword.Clue = UnplacedWords.Item(intWordIndex).Clue

                ' Populate 'characters' from word
                strWord = objNewCrossword.Word
                For i = 0 To strWord.Length - 1
                    objCharacter = New CCharacter
                    objCharacter.Character = strWord.Chars(i).ToString.ToLower
                    objCharacter.CharOriginalCase = strWord.Chars(i)
                    objNewCrossword.Characters.Add(objCharacter)
                Next

                'Create a new CRandomGenerator
                'Fill in the array with random numbers
                objRandom = New CRandomGenerator
                ReDim arrSort((objTable.Cells.Count) - 1)
                objRandom.RandomNumbers(arrSort)

                'Loop the cells collection
                For i = 0 To objTable.Cells.Count - 1

                    ' Assign column and row values
                    intCol = objTable.Cells(arrSort(i)).ColNumber
                    intRow = objTable.Cells(arrSort(i)).RowNumber

                    'GetHorizontal Word...
                    blnTopFilled = False
                    blnBottomFilled = False
                    blnLeftFilled = False
                    blnRightFilled = False

                    'Is the current cell empty?
                    If objTable.Cells(arrSort(i)).Labels(1).Text = String.Empty Then

                        ' Is there a square to the left?
                        If intCol <> 0 Then
                            If objTable.Cells(arrSort(i) - 1).Labels(1).Text = String.Empty Then
                                blnLeftFilled = True
                            End If
                        Else
                            blnLeftFilled = True
                        End If

                        ' Is there a square to the right?
                        If intCol <> intMaxCol - 1 Then
                            If objTable.Cells(arrSort(i) + 1).Labels(1).Text = String.Empty Then
                                blnRightFilled = True
                            End If
                        Else
                            blnRightFilled = True
                        End If

                        ' Is there a square above?
                        If intRow <> 0 Then
                            If objTable.Cells(arrSort(i) - intMaxCol).Labels(1).Text = String.Empty Then
                                blnBottomFilled = True
                            End If
                        Else
                            blnBottomFilled = True
                        End If

                        ' Is there a square below?
                        If intRow <> intMaxRows - 1 Then
                            If objTable.Cells(arrSort(i) + intMaxCol).Labels(1).Text = String.Empty Then
                                blnTopFilled = True
                            End If
                        Else
                            blnTopFilled = True
                        End If

                        ' If unused word cannot be placed horizontally
                        ' then try to place it vertically
                        If blnLeftFilled And blnRightFilled And blnBottomFilled And blnTopFilled Then

                            ' Try to place word horizontally as an Across word
                            If CheckHorizontalFit(objNewCrossword, intCol, intRow, 0) Then
                                If PlaceHorizontalWord(objNewCrossword, intRow, intCol) Then
                                    UnplacedWords.RemoveAt(intWordIndex)
                                    Exit For
                                End If
                            ElseIf CheckVerticalFit(objNewCrossword, intCol, intRow, 0) Then
                                ' Try to place word vertically as a Down word
                                If PlaceVerticalWord(objNewCrossword, intCol, intRow) Then
                                    UnplacedWords.RemoveAt(intWordIndex)
                                    Exit For
                                End If
                            End If
                        End If
                    End If

                Next

            Next

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Private Function PlaceFirstWord( _
    ByVal objNewCrossword As CCrossword) _
    As Boolean

        Try

            Dim i As Integer = 0
            Dim intRow As Integer = 0
            Dim intCol As Integer = 0
            Dim intCellIndex As Integer = 0
            Dim intLength As Integer = 0

            ' ------------------------------------------------------------------
            ' Place First Word in Grid
            ' ------------------------------------------------------------------

            ' Place the first word into the Grid row and col, and save
            ' to TempCrosswordTable 
            intLength = objNewCrossword.Characters.Count
            If intLength > TempCrosswordTable.Columns.Count Then
                Return False
            End If

            intRow = CInt(TempCrosswordTable.Rows.Count / 2) - 1
            intCol = CInt(TempCrosswordTable.Columns.Count / 2) - CInt(intLength / 2) - 1
            If intRow < 0 Then intRow = 0
            If intCol < 0 Then intCol = 0

            objNewCrossword.Row = intRow

            For i = 0 To intLength - 1
                objNewCrossword.Characters.Item(i).Row = intRow
                objNewCrossword.Characters.Item(i).Column = intCol + i

                intCellIndex = TempCrosswordTable.Rows(intRow).Cells(intCol + i).BaseIndex
                If i = 0 Then
                    CCrossword.CrosswordNumber = 0
                    TempCrosswordTable.Cells(intCellIndex).Labels(0).Text = CCrossword.CrosswordNumber.ToString
                End If
                TempCrosswordTable.Cells(intCellIndex).Labels(1).Text = objNewCrossword.Characters.Item(i).Character
                TempCrosswordTable.Cells(intCellIndex).Labels(1).OriginalTextCase = objNewCrossword.Characters.Item(i).CharOriginalCase

            Next

            objNewCrossword.Orientation = "across"
            MyCrosswords.Add(objNewCrossword)
            Return True

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Function

    Private Function FindHorizontalWordToCross _
    (ByVal objNewCrossword As CCrossword) _
    As Boolean

        Try

            ' ------------------------------------------------------------------
            ' Find a horizontal word to cross
            ' ------------------------------------------------------------------
            Dim intCharIndex As Integer
            Dim intCol As Integer = 0
            Dim intRow As Integer = 0
            Dim intStartRow As Integer = 0
            intCharIndex = 0

            For Each objCrossed As CCrossword In MyCrosswords

                If objCrossed.Orientation = "across" Then
                    For Each objCurrentChar As CCharacter In objNewCrossword.Characters
                        For Each objWordChar As CCharacter In objCrossed.Characters
                            If objCurrentChar.Character = objWordChar.Character Then
                                ' Word # CharIndex is same as Word # CharacterIndex for new word (objCurrentChar)
                                intCol = objWordChar.Column
                                intRow = objWordChar.Row

                                ' Set Char Index for objNewCrossword based on character count within Characters
                                intCharIndex = objCurrentChar.Index
                                ' intCharIndex is the list index number for current letter

                                ' Can a vertical word be placed using current character index?
                                If CheckVerticalFit(objNewCrossword, intCol, intRow, intCharIndex) Then

                                    intStartRow = intRow - intCharIndex

                                    If PlaceVerticalWord(objNewCrossword, intCol, intStartRow) Then
                                        Return True
                                    End If

                                End If

                            End If

                        Next

                    Next

                End If

            Next

            Return False

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Function

    Private Function FindVerticalWordToCross _
    (ByVal objNewCrossword As CCrossword) _
    As Boolean

        Try

            ' -----------------------------------------------------------------------
            ' Find a vertical word to cross
            ' -----------------------------------------------------------------------
            Dim intCharIndex As Integer
            Dim intCol As Integer = 0
            Dim intRow As Integer = 0
            Dim intStartCol As Integer = 0
            intCharIndex = 0

            For Each objCrossed As CCrossword In MyCrosswords

                If objCrossed.Orientation = "down" Then
                    For Each objCurrentChar As CCharacter In objNewCrossword.Characters
                        For Each objWordChar As CCharacter In objCrossed.Characters
                            If objCurrentChar.Character = objWordChar.Character Then
                                ' Word # CharIndex is same as Word # CharacterIndex for new word (objCurrentChar)
                                intCol = objWordChar.Column
                                intRow = objWordChar.Row

                                ' Set Char Index for objNewCrossword based on character count within Characters
                                intCharIndex = objCurrentChar.Index

                                ' Can a Horizontal word be placed using current character index?
                                If CheckHorizontalFit(objNewCrossword, intCol, intRow, intCharIndex) Then

                                    intStartCol = intCol - intCharIndex

                                    If PlaceHorizontalWord(objNewCrossword, intRow, intStartCol) Then
                                        Return True
                                    End If

                                End If

                            End If

                        Next

                    Next

                End If

            Next

            Return False

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Function

    Private Function CheckVerticalFit( _
    ByVal objNewCrossword As CCrossword, _
    ByVal intCol As Integer, _
    ByVal intRow As Integer, _
    ByVal intCharIndex As Integer) _
    As Boolean

        Try

            ' -----------------------------------------------------------------------
            ' Check if a vertical word can fit at the given position
            ' -----------------------------------------------------------------------
            ' CharIndex = Index of the character used to cross or intersect another word 
            Dim intChar As Integer = 0
            Dim countBefore As Integer = 0      ' Number of letters above the crossing letter
            Dim countAfter As Integer = 0       ' Number of letters below the crossing letter
            Dim intCellIndex As Integer = 0
            Dim intNewWordRow As Integer = 0
            Dim intLength As Integer = objNewCrossword.Characters.Count

            Dim intNewWordStartRow As Integer = 0   ' = intRow - CharacterIndex
            Dim intNewWordEndRow As Integer = 0     ' = intRow + (intLength - CharacterIndex - 1)

            ' Set count of numbers of characters before and after matching word
            countBefore = intCharIndex
            countAfter = objNewCrossword.Characters.Count - intCharIndex - 1

            ' Determine the first row of newly placed word based on match row minus 
            ' the index of the character being crossed
            intNewWordStartRow = intRow - intCharIndex
            ' Determine the last row of newly placed word based on match row plus 
            ' the number of characters remaining in the new word after the 
            ' character index
            intNewWordEndRow = intRow + (intLength - intCharIndex - 1)

            ' Check if the character will fit above the other word, if the word begins at row 0
            If countBefore > intRow Then
                Return False
            End If

            ' For the characters above the word's match char index, check for square adjacent 
            '   (left, right, top, bottom) conditions.
            intNewWordRow = intRow - 1

            ' Loop through the word to be placed backwards, from the character above
            '   the letter it crosses to the first letter of the word.
            For intChar = intCharIndex - 1 To 0 Step -1
                intCellIndex = TempCrosswordTable.Columns(intCol).Cells(intNewWordRow).BaseIndex
                If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then
                    If intChar = intCharIndex - 1 Then
                        ' The square next to the crossing letter is occupied.
                        Return False
                    Else
                        ' Does the next character match the one above it?
                        If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> objNewCrossword.Characters(intChar).Character Then
                            ' The words do NOT match at this space...Exit Function
                            Return False
                        End If
                    End If

                End If

                ' Check left and right adjacent cells
                ' See if there is a square to the left...
                If intCol <> 0 Then
                    intCellIndex = TempCrosswordTable.Columns(intCol - 1).Cells(intNewWordRow).BaseIndex
                    If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then
                        ' The square to the left of this cell is not empty.
                        Return False
                    End If
                End If

                ' See if there is a square to the right...
                If intCol <> TempCrosswordTable.Columns.Count - 1 Then
                    intCellIndex = TempCrosswordTable.Columns(intCol + 1).Cells(intNewWordRow).BaseIndex
                    If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then
                        ' The square to the right of this cell is not empty. 
                        Return False
                    End If
                End If

                ' Set new word row to test the cells above
                intNewWordRow = intNewWordRow - 1

            Next

            ' Check above the first letter of the new word...
            If intNewWordStartRow <> 0 Then
                intCellIndex = TempCrosswordTable.Columns(intCol).Cells(intNewWordStartRow - 1).BaseIndex
                If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then
                    ' If there is a word above the first letter Return false
                    Return False
                End If
            End If

            ' Determine whether the new word will fit in the table. Number of rows below 
            ' intRow Test the characters after the cross char index.
            If countAfter > TempCrosswordTable.Rows.Count - 1 - intRow Then
                Return False
            End If

            ' For the letters below the match intersection in the intersection word,
            '   we will ensure bordering squares are empty.
            ' Therefore, they act as buffers on both sides of the word placed vertically
            intNewWordRow = intRow + 1

            For intChar = intCharIndex + 1 To intLength - 1

                intCellIndex = TempCrosswordTable.Columns(intCol).Cells(intNewWordRow).BaseIndex

                ' Check the new word's cells below match char.
                If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then
                    ' The square next to the crossing letter is occupied.
                    If intChar = intCharIndex + 1 Then
                        Return False
                    End If

                    ' Check that all squares below in the new word match the letters already placed.
                    If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> objNewCrossword.Characters(intChar).Character Then Return False

                End If

                ' Check left and right adjacent cells
                ' Check square to the left
                If intCol <> 0 Then
                    intCellIndex = TempCrosswordTable.Columns(intCol - 1).Cells(intNewWordRow).BaseIndex
                    ' Square to the left not empty - word cannot be placed vertically at this location
                    If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then Return False

                End If

                ' Check square to the right
                If intCol <> TempCrosswordTable.Columns.Count - 1 Then

                    intCellIndex = TempCrosswordTable.Columns(intCol + 1).Cells(intNewWordRow).BaseIndex

                    ' Square to the right not empty - word cannot be placed vertically at this location
                    If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then Return False

                End If

                ' Move the test down one row below the last matched row location
                intNewWordRow += 1

            Next

            ' Check below the last letter of the new word...
            If intNewWordEndRow < TempCrosswordTable.Rows.Count - 1 Then

                intCellIndex = TempCrosswordTable.Columns(intCol).Cells(intNewWordEndRow + 1).BaseIndex

                ' Return false if letter below last letter is not empty
                If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then
                    Return False
                End If

            End If

            Return True

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Function

    Private Function CheckHorizontalFit _
    (ByVal objNewCrossword As CCrossword, _
    ByVal intCol As Integer, _
    ByVal intRow As Integer, _
    ByVal intCharIndex As Integer) _
    As Boolean

        Try

            ' ------------------------------------------------------------------
            ' Check if a horizontal word can fit at the given position
            ' ------------------------------------------------------------------
            Dim intChar As Integer = 0
            Dim intCountBefore As Integer = 0
            Dim intCountAfter As Integer = 0
            Dim intCellIndex As Integer = 0
            Dim intNewWordCol As Integer = 0

            ' The length of the Word to be placed in Table.Cells
            Dim intLength As Integer = objNewCrossword.Characters.Count

            Dim intNewWordStartCol As Integer = 0
            Dim intNewWordEndCol As Integer = 0

            ' Set count of numbers of characters before and after matching word
            intCountBefore = intCharIndex
            intCountAfter = objNewCrossword.Characters.Count - intCharIndex - 1

            ' Determine the first col of newly placed word based on match col minus 
            ' the index of the character being crossed
            intNewWordStartCol = intCol - intCharIndex

            ' Determine the last col of newly placed word based on match col plus 
            ' the number of characters remaining in the new word after the 
            ' character index
            intNewWordEndCol = intCol + (intLength - intCharIndex - 1)

            ' Check if the characters before the crossing letter fit in the table
            If intCountBefore > intCol Then
                Return False
            End If

            ' For the letters before the match intersection in the intersection word,
            ' we will ensure adjacent cells are empty.
            intNewWordCol = intCol - 1

            ' Loop through the word to be placed, one letter in front of the match char.
            ' To the first letter of the word.
            For intChar = intCharIndex - 1 To 0 Step -1

                intCellIndex = TempCrosswordTable.Rows(intRow).Cells(intNewWordCol).BaseIndex

                ' Check the new word's cells for match (uses colIndex & rowIndex but
                ' works since cell numbers run sequentially...
                If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then

                    ' Exit Function if current char square and next char squares are both full 
                    If intChar = intCharIndex - 1 Then
                        ' The square next to the crossing letter is occupied.
                        Return False
                    Else
                        ' Does the next character match the one already placed?
                        If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> objNewCrossword.Characters(intChar).Character Then

                            ' The words do NOT match at this space...Exit Function
                            Return False
                        End If
                    End If

                End If

                ' Check above and below adjacent cells
                ' See if there is a square above

                If intRow <> 0 Then

                    intCellIndex = TempCrosswordTable.Rows(intRow - 1).Cells(intNewWordCol).BaseIndex
                    If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then
                        ' The square above this cell is not empty.
                        Return False
                    End If

                End If

                ' See if there is a square below...
                If intRow <> TempCrosswordTable.Rows.Count - 1 Then

                    ' Is the cell occupied?
                    intCellIndex = TempCrosswordTable.Rows(intRow + 1).Cells(intNewWordCol).BaseIndex
                    If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then
                        ' The square below this cell is not empty. 
                        Return False

                    End If

                End If

                ' Move one column to the left
                intNewWordCol -= 1

            Next

            ' Check to the left of the first letter of the new word...
            If intNewWordStartCol <> 0 Then

                intCellIndex = TempCrosswordTable.Rows(intRow).Cells(intNewWordStartCol - 1).BaseIndex
                If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then
                    Return False
                End If

            End If

            ' Determine whether the new word will fit in the table.
            '   Number of cols to the right of intCol
            ' Test the characters after the cross char index.

            If intCountAfter > TempCrosswordTable.Columns.Count - 1 - intCol Then Return False

            ' For the letters after the match intersection in the intersection word,
            ' we will ensure bordering squares are empty.
            ' Therefore, they act as buffers on both sides of the word placed horizontally
            intNewWordCol = intCol + 1

            For intChar = intCharIndex + 1 To intLength - 1

                intCellIndex = TempCrosswordTable.Rows(intRow).Cells(intNewWordCol).BaseIndex

                ' Check the new word's cells after match char.
                If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then
                    ' The square next to the crossing letter is occupied.
                    If intChar = intCharIndex + 1 Then
                        Return False
                    End If

                    ' Check that all squares after in the new word match the letters already placed.
                    If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> objNewCrossword.Characters(intChar).Character Then Return False

                End If

                ' Check above and below adjacent cells

                ' Check square above
                If intRow <> 0 Then
                    intCellIndex = TempCrosswordTable.Rows(intRow - 1).Cells(intNewWordCol).BaseIndex
                    ' Square above not empty - word cannot be placed horizontally 
                    '   at this location
                    If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then
                        Return False
                    End If
                End If

                ' Check square below
                If intRow <> TempCrosswordTable.Rows.Count - 1 Then
                    intCellIndex = TempCrosswordTable.Rows(intRow + 1).Cells(intNewWordCol).BaseIndex
                    ' Square below not empty - word cannot be placed horizontally 
                    '   at this location
                    If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then Return False
                End If

                ' Move the test one column to the right
                intNewWordCol += 1

            Next

            ' Check to the right of the last letter of the new word...
            If intNewWordEndCol < TempCrosswordTable.Columns.Count - 1 Then

                intCellIndex = TempCrosswordTable.Rows(intRow).Cells(intNewWordEndCol + 1).BaseIndex

                ' Returns false if square not empty
                If TempCrosswordTable.Cells(intCellIndex).Labels(1).Text <> String.Empty Then
                    Return False
                End If

            End If

            Return True

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try
    End Function

    Private Function PlaceVerticalWord _
    (ByVal objNewCrossword As CCrossword, _
    ByVal intCol As Integer, _
    ByVal intStartRow As Integer) _
    As Boolean

        Try

            Dim intRow As Integer = 0
            Dim intCellIndex As Integer = 0
            Dim intLength As Integer = 0
            Dim strLabelText As String = String.Empty

            intLength = objNewCrossword.Characters.Count

            objNewCrossword.Column = intCol
            For intRow = 0 To intLength - 1

                objNewCrossword.Characters.Item(intRow).Row = intStartRow + intRow
                objNewCrossword.Characters.Item(intRow).Column = intCol

                ' ------------------------------------------------------------
                ' Identify the cell row and column for the new word character
                ' ------------------------------------------------------------
                intCellIndex = TempCrosswordTable.Columns(intCol).Cells(intStartRow + intRow).BaseIndex

                If intRow = 0 Then

                    ' For each of the new Crossword objects increment static 
                    '   intCrosswordNumber (shared variable)

                    CCrossword.CrosswordNumber += 1

                    ' ------------------------------------------------------------
                    ' Add Label with crossword number if start of new cross
                    ' ------------------------------------------------------------

                    strLabelText = TempCrosswordTable.Cells(intCellIndex).Labels(0).Text
                    If strLabelText <> String.Empty Then
                        strLabelText = strLabelText & "|" & CCrossword.CrosswordNumber.ToString
                    Else
                        strLabelText = CCrossword.CrosswordNumber.ToString
                    End If

                    ' Load Cells into TempCrosswordTable based on GridTable Cells
                    TempCrosswordTable.Cells(intCellIndex).Labels(0).Text = strLabelText

                End If
                TempCrosswordTable.Cells(intCellIndex).Labels(1).Text = objNewCrossword.Characters.Item(intRow).Character
                TempCrosswordTable.Cells(intCellIndex).Labels(1).OriginalTextCase = objNewCrossword.Characters.Item(intRow).CharOriginalCase
            Next
            objNewCrossword.Orientation = "down"
            MyCrosswords.Add(objNewCrossword)
            Return True

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Function

    Private Function PlaceHorizontalWord _
    (ByVal objNewCrossword As CCrossword, _
    ByVal intRow As Integer, _
    ByVal intStartCol As Integer) _
    As Boolean

        Try

            Dim intCol As Integer = 0
            Dim intCellIndex As Integer = 0
            Dim intLength As Integer = 0
            Dim strLabelText As String = String.Empty

            intLength = objNewCrossword.Characters.Count

            objNewCrossword.Row = intRow
            For intCol = 0 To intLength - 1
                objNewCrossword.Characters.Item(intCol).Row = intRow
                objNewCrossword.Characters.Item(intCol).Column = intStartCol + intCol

                intCellIndex = TempCrosswordTable.Rows(intRow).Cells(intStartCol + intCol).BaseIndex
                If intCol = 0 Then
                    ' For each of the new Crossword objects increment static 
                    '   intCrosswordNumber (shared variable)
                    CCrossword.CrosswordNumber += 1

                    ' ------------------------------------------------------------
                    ' Add Label with crossword number if start of new cross
                    ' ------------------------------------------------------------
                    strLabelText = TempCrosswordTable.Cells(intCellIndex).Labels(0).Text
                    If strLabelText <> String.Empty Then
                        strLabelText = strLabelText & "|" & CCrossword.CrosswordNumber.ToString
                    Else
                        strLabelText = CCrossword.CrosswordNumber.ToString
                    End If

                    ' Load Cells into TempCrosswordTable based on GridTable Cells
                    TempCrosswordTable.Cells(intCellIndex).Labels(0).Text = strLabelText

                End If
                TempCrosswordTable.Cells(intCellIndex).Labels(1).Text = objNewCrossword.Characters.Item(intCol).Character
                TempCrosswordTable.Cells(intCellIndex).Labels(1).OriginalTextCase = objNewCrossword.Characters.Item(intCol).CharOriginalCase
            Next
            objNewCrossword.Orientation = "across"
            MyCrosswords.Add(objNewCrossword)
            Return True

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Function

    Public Sub ShowUnplacedWords()

        Try
            Dim i As Integer
            Dim strWordList As String

            If UnplacedWords.Count > 0 Then
                strWordList = String.Empty

                For i = 0 To UnplacedWords.Count - 1
                    strWordList = strWordList & "    " & UnplacedWords(i).Word & vbCr & vbLf
                Next

                System.Windows.Forms.MessageBox.Show("The words listed below could not be placed in the Crossword." _
                    & vbCrLf & "To place all the words, try generating a new Crossword or " _
                    & vbCrLf & "decrease the Crossword Square Size." _
                    & vbCrLf & vbCrLf & strWordList, MStart.Workspace.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

#Region " Routines to load and save activities "


    Private Sub LoadActivitySettings(ByVal strFilePath As String, ByVal blnLoadSettingsOnly As Boolean)

        Try

            Me.LoadCommonActivitySettings(strFilePath)

            Dim objSettings As New CDataCollection
            Dim objItem As CDataItem
            Dim objDoc As XPathDocument
            Dim objNav As XPathNavigator
            Dim objIterA, objIterB, objIterC, objIterD, objIterE As XPathNodeIterator
            Dim objWordItem As CWordItem
            Dim objReader As System.Xml.XmlTextReader = Nothing

            Try
                objReader = New System.Xml.XmlTextReader(strFilePath)
                objReader.XmlResolver = Nothing
                objReader.DtdProcessing = System.Xml.DtdProcessing.Ignore
                objDoc = New XPathDocument(objReader)
            Catch
                Exit Sub
            Finally
                If Not objReader Is Nothing Then objReader.Close()
            End Try

            objNav = objDoc.CreateNavigator

            ' Add design settings to MFields (.Properties)
            objIterA = objNav.SelectDescendants("ActivitySettings", "ValriTec", True)
            objIterA.MoveNext()
            objIterB = objIterA.Current.SelectChildren(XPathNodeType.Element)

            Do While objIterB.MoveNext() = True

                objIterC = objIterB.Current.SelectChildren(XPathNodeType.Element)

                Do While objIterC.MoveNext() = True
                    Select Case objIterC.Current.Name
                        Case "Name"
                            objItem = New CDataItem
                            objItem.PropertyName = objIterC.Current.Value
                        Case "Type"
                            objItem.PropertyType = objIterC.Current.Value
                        Case "Value"
                            objItem.PropertyValue = objIterC.Current.Value
                            objSettings.Add(objItem)
                    End Select

                    objIterD = objIterC.Current.SelectChildren(XPathNodeType.Element)

                    Do While objIterD.MoveNext = True
                        Select Case objIterD.Current.Name
                            Case "Name"
                                objItem = New CDataItem
                                objItem.PropertyName = objIterD.Current.Value
                            Case "Type"
                                objItem.PropertyType = objIterD.Current.Value
                            Case "Value"
                                objItem.PropertyValue = objIterD.Current.Value
                                objSettings.Add(objItem)
                        End Select

                        objIterE = objIterD.Current.SelectChildren(XPathNodeType.Element)

                        Do While objIterE.MoveNext = True
                            Select Case objIterE.Current.Name
                                Case "Name"
                                    objItem = New CDataItem
                                    objItem.PropertyName = objIterE.Current.Value
                                Case "Type"
                                    objItem.PropertyType = objIterE.Current.Value
                                Case "Value"
                                    objItem.PropertyValue = objIterE.Current.Value
                                    objSettings.Add(objItem)
                            End Select

                        Loop
                    Loop
                Loop
            Loop

            Me.LoadingProperties = True

            ' If Properties setting exist, load them, otherwise, default

            For Each objItem In objSettings

                Select Case objItem.PropertyName

                    Case "AnswerFont", "ActivityFont"
                        Try
                            Me.General.ActivityFont = MUtilities.GetShortFontString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "AnswerTextCase", "ActivityTextCase"
                        Try
                            Me.General.ActivityTextCase = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "Hints"
                        Try
                            Me.Hints.Hints = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "HintColor"
                        Try
                            Me.Hints.HintColor = MUtilities.GetShortColorString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                        ' Numbering Identifier Properties
                    Case "NumbersColor"
                        Try
                            Me.Numbers.NumbersColor = MUtilities.GetShortColorString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "NumbersFont"
                        Try
                            Me.Numbers.NumbersFont = MUtilities.GetShortFontString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try


                    Case "SquareSize"
                        Try
                            Me.General.SquareSize = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "CrosswordColor"
                        Try
                            Me.General.CrosswordColor = MUtilities.GetShortColorString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try


                    Case "BackgroundColor"
                        Try
                            Me.General.BackgroundColor = MUtilities.GetShortColorString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "CrosswordBorder"
                        Try
                            Me.General.CrosswordBorder = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "OrphanedSquares"
                        Try
                            Me.General.OrphanedSquares = MUtilities.GetShortColorString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "AllowUnconnected"
                        Try
                            Me.General.AllowUnconnected = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "ActivityMaximumWords"
                        Try
                            Me.General.ActivityMaximumWords = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "AnswerColor"
                        Try
                            Me.General.AnswerColor = MUtilities.GetShortColorString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "GridColumns"
                        Try
                            Me.General.GridColumns = CInt(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "GridRows"
                        Try
                            Me.General.GridRows = CInt(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "CluesVisible"
                        Try
                            Me.Clues.CluesVisible = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "CluesColor"
                        Try
                            Me.Clues.CluesColor = MUtilities.GetShortColorString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "CluesFont"
                        Try
                            Me.Clues.CluesFont = MUtilities.GetShortFontString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "CluesHeadingAcross"
                        Try
                            Me.Clues.Headings.CluesHeadingAcross = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "CluesHeadingDown"
                        Try
                            Me.Clues.Headings.CluesHeadingDown = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "CluesHeadingColor"
                        Try
                            Me.Clues.Headings.CluesHeadingColor = MUtilities.GetShortColorString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try
                    Case "CluesHeadingFont"
                        Try
                            Me.Clues.Headings.CluesHeadingFont = MUtilities.GetShortFontString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "WordBankFont"
                        Try
                            Me.WordBank.WordBankFont = MUtilities.GetShortFontString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "WordBankColor"
                        Try
                            Me.WordBank.WordBankColor = MUtilities.GetShortColorString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "WordBankVisible"
                        Try
                            Me.WordBank.WordBankVisible = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "WordBankNumbered"
                        Try
                            Me.WordBank.WordBankNumbered = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "WordBankTextCase"
                        Try
                            Me.WordBank.WordBankTextCase = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "WordBankWordOrder"
                        Try
                            Me.WordBank.WordBankWordOrder = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "WordBankColumns"
                        Try
                            Me.WordBank.WordBankColumns = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "WordBankBorderVisible"
                        Try
                            Me.WordBank.WBBorder.WordBankBorderVisible = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case "WordBankBorderColor"
                        Try
                            Me.WordBank.WBBorder.WordBankBorderColor = MUtilities.GetShortColorString(objItem.PropertyValue)
                        Catch Ex As Exception
                        End Try

                    Case "WordBankBorderWidth"
                        Try
                            Me.WordBank.WBBorder.WordBankBorderWidth = objItem.PropertyValue
                        Catch Ex As Exception
                        End Try

                    Case Else

                End Select

            Next

            Me.LoadingProperties = False

            ' Only load activity settings if ActivitySettings xml segment needs loading
            If blnLoadSettingsOnly Then
                Exit Sub
            End If

            ' Get WordList. This order of the overall Word List must be maintained
            objIterA = objNav.SelectDescendants("WordList", "ValriTec", True)
            objIterA.MoveNext()
            objIterB = objIterA.Current.SelectChildren(XPathNodeType.Element)

            Do While objIterB.MoveNext() = True
                objWordItem = New CWordItem
                objIterC = objIterB.Current.SelectChildren(XPathNodeType.Element)
                Do While objIterC.MoveNext = True
                    Select Case objIterC.Current.Name
                        Case "Word"
                            objWordItem.Word = objIterC.Current.Value
                        Case "Clue"
                            objWordItem.Clue = objIterC.Current.Value
                        Case "Selected"
                            objWordItem.Selected = Boolean.Parse(objIterC.Current.Value)
                        Case "Active"
                            objWordItem.Active = Boolean.Parse(objIterC.Current.Value)
                        Case "Placed"
                            objWordItem.Placed = Boolean.Parse(objIterC.Current.Value)
                        Case "WordNumber"
                            objWordItem.WordNumber = CInt(objIterC.Current.Value)
                    End Select
                Loop
                Me.WordList.Add(objWordItem)
            Loop

            ' Get WordListFilePath
            objIterA = objNav.SelectDescendants("WordListFilePath", "ValriTec", True)
            objIterA.MoveNext()
            objIterB = objIterA.Current.SelectChildren(XPathNodeType.Element)

            Do While objIterB.MoveNext() = True
                Select Case objIterB.Current.Name
                    Case "FilePath"
                        Me.WordListFilePath = objIterB.Current.Value
                End Select
            Loop

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Private Sub GetActivityData()

        Try
            Dim strFilePath As String
            Dim objDoc As XPathDocument
            Dim objNav As XPathNavigator
            Dim objCell As CCell
            Dim objLabel As CLabel
            Dim objCrosswords As CCrosswordsCollection
            Dim objCrossword As CCrossword
            Dim strElementName As String
            Dim objIterA, objIterB, objIterC, objIterD As XPathNodeIterator
            Dim objReader As System.Xml.XmlTextReader = Nothing

            If Me.ActivityFilePath = String.Empty Then
                strFilePath = MStart.Workspace.ApplicationDataFolder & "\" & Me.ActivityName.ToLower & ".xml"
            Else
                strFilePath = Me.ActivityFilePath
            End If

            If System.IO.File.Exists(strFilePath) Then

                Try
                    objReader = New System.Xml.XmlTextReader(strFilePath)
                    objReader.XmlResolver = Nothing
                    objReader.DtdProcessing = System.Xml.DtdProcessing.Ignore
                    objDoc = New XPathDocument(objReader)
                Catch
                    Exit Sub
                Finally
                    If Not objReader Is Nothing Then objReader.Close()
                End Try

                objNav = objDoc.CreateNavigator

                ' Load Grid cells
                objIterA = objNav.SelectDescendants("ActivityData", "ValriTec", True)
                objIterA.MoveNext()

                objIterB = objIterA.Current.SelectChildren(XPathNodeType.Element)
                Do While objIterB.MoveNext() = True

                    strElementName = objIterB.Current.Name
                    objCell = CrosswordTable.Cells(Integer.Parse(strElementName.Substring(4)))

                    objIterC = objIterB.Current.SelectChildren(XPathNodeType.Element)
                    Do While objIterC.MoveNext() = True

                        strElementName = objIterC.Current.Name
                        objLabel = objCell.Labels(Integer.Parse(strElementName.Substring(5)))

                        objIterD = objIterC.Current.SelectChildren(XPathNodeType.Element)
                        Do While objIterD.MoveNext() = True
                            Select Case objIterD.Current.Name
                                Case "Text"
                                    objLabel.Text = objIterD.Current.Value
                                Case "Original"
                                    objLabel.OriginalTextCase = objIterD.Current.Value
                                Case "State"
                                    objLabel.Blank = MUtilities.GetBooleanFromString(objIterD.Current.Value)
                            End Select

                        Loop
                    Loop
                Loop

                ' Load Crosswords collection
                objCrosswords = MyCrosswords
                objIterA = objNav.SelectDescendants("Crosswords", "ValriTec", True)
                objIterA.MoveNext()
                objIterB = objIterA.Current.SelectChildren(XPathNodeType.Element)

                Do While objIterB.MoveNext() = True

                    objCrossword = New CCrossword

                    objIterC = objIterB.Current.SelectChildren(XPathNodeType.Element)

                    Do While objIterC.MoveNext() = True
                        Select Case objIterC.Current.Name
                            Case "Word"
                                objCrossword.Word = objIterC.Current.Value
                            Case "Clue"
                                objCrossword.Clue = objIterC.Current.Value
                            Case "Orientation"
                                objCrossword.Orientation = objIterC.Current.Value
                            Case "IndexNumber"
                                objCrossword.IndexNumber = Integer.Parse(objIterC.Current.Value)
                        End Select
                    Loop
                    objCrosswords.Add(objCrossword)
                Loop

                objDoc = Nothing
                objNav = Nothing

            End If

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Public Overrides Sub SaveSpecificProperties(ByVal objXMLTextWriter As System.Xml.XmlTextWriter, ByVal blnSaveSettingsOnly As Boolean)

        Try

            Dim intCellIndex As Integer
            Dim intLabelIndex As Integer
            Dim intCrosswordIndex As Integer
            Dim objCell As CCell
            Dim objCrossword As CCrossword
            Dim objLabel As CLabel
            Dim appProperty As System.Reflection.PropertyInfo
            Dim objItem As CWordItem

            Dim arrProperties() As Reflection.PropertyInfo = Me.GetType.GetProperties

            objXMLTextWriter.WriteStartElement("ActivitySettings")
            ' Save document properties in properties node.
            ' Use PropertyInfo.GetValue to extract value, which
            '   requires an object (this) and index value of array 
            '   (since getValue is a one-based array). In nothing provided,
            '   as no parameters are expected. GetValue requires an object
            '   and an object array for properties requiring an index or
            '   parameters.

            For Each appProperty In arrProperties

                objXMLTextWriter.WriteStartElement("Property")
                objXMLTextWriter.WriteElementString("Name", appProperty.Name)
                objXMLTextWriter.WriteElementString("Type", appProperty.PropertyType.Name)

                ' Determine whether to use the Value of the property directly,
                '   if it is an atomic data type, or as a property itself, if
                '   data type is a UDT, such as Printing; otherwise, the value
                '   output is simply the Namespace and type data.

                Select Case appProperty.PropertyType.Name
                    Case "Font", "Color"
                    Case "CCrosswordProperties"
                        MUtilities.SaveProperties(objXMLTextWriter, Me.General)
                    Case "CNumberProperties"
                        MUtilities.SaveProperties(objXMLTextWriter, Me.Numbers)
                    Case "CHintsProperties"
                        MUtilities.SaveProperties(objXMLTextWriter, Me.Hints)
                    Case "CCluesPropertiesB"
                        Me.Clues.SavePropertiesEx(objXMLTextWriter)
                    Case "CWordBankPropertiesA"
                        Me.WordBank.SavePropertiesEx(objXMLTextWriter)
                    Case Else
                        objXMLTextWriter.WriteElementString("Value", appProperty.GetValue(Me, Nothing).ToString)
                End Select

                ' Write /Property end tag
                objXMLTextWriter.WriteEndElement()

            Next

            objXMLTextWriter.WriteEndElement()

            ' Only save activity settings if specified AND Or activity settings 
            '   have already been saved in activity document.
            If blnSaveSettingsOnly Then
                Exit Sub
            End If

            intCellIndex = 0
            intLabelIndex = 0

            objXMLTextWriter.WriteStartElement("ActivityData")
            intCellIndex = 0
            For Each objCell In CrosswordTable.Cells
                objXMLTextWriter.WriteStartElement("Cell" & CStr(intCellIndex))
                intCellIndex = intCellIndex + 1
                intLabelIndex = 0
                For Each objLabel In objCell.Labels
                    objXMLTextWriter.WriteStartElement("Label" & CStr(intLabelIndex))
                    objXMLTextWriter.WriteElementString("Text", objLabel.Text)
                    objXMLTextWriter.WriteElementString("Original", objLabel.OriginalTextCase)
                    objXMLTextWriter.WriteElementString("State", objLabel.Blank.ToString)
                    objXMLTextWriter.WriteEndElement()
                    intLabelIndex = intLabelIndex + 1
                Next
                objXMLTextWriter.WriteEndElement()
            Next
            objXMLTextWriter.WriteEndElement()

            ' Save Crosswords collection
            intCrosswordIndex = 0
            objXMLTextWriter.WriteStartElement("Crosswords")
            For Each objCrossword In MyCrosswords
                objXMLTextWriter.WriteStartElement("Crossword" & CStr(intCrosswordIndex))
                objXMLTextWriter.WriteElementString("Word", objCrossword.Word)
                objXMLTextWriter.WriteElementString("Clue", objCrossword.Clue)
                objXMLTextWriter.WriteElementString("Orientation", objCrossword.Orientation.ToString)
                objXMLTextWriter.WriteElementString("IndexNumber", objCrossword.IndexNumber.ToString)
                objXMLTextWriter.WriteEndElement()
                intCrosswordIndex = intCrosswordIndex + 1
            Next
            objXMLTextWriter.WriteEndElement()

            ' Save WordList
            ' Save overall Word List, which must maintain its original sort order
            objXMLTextWriter.WriteStartElement("WordList")
            For Each objItem In WordList
                objXMLTextWriter.WriteStartElement("Item")
                objXMLTextWriter.WriteElementString("Word", objItem.Word)
                objXMLTextWriter.WriteElementString("Clue", objItem.Clue)
                objXMLTextWriter.WriteElementString("Selected", objItem.Selected.ToString)
                objXMLTextWriter.WriteElementString("Active", objItem.Active.ToString)
                objXMLTextWriter.WriteElementString("Placed", objItem.Placed.ToString)
                objXMLTextWriter.WriteElementString("WordNumber", objItem.WordNumber.ToString)
                objXMLTextWriter.WriteEndElement()
            Next
            objXMLTextWriter.WriteEndElement()

            ' Save WordList file path
            objXMLTextWriter.WriteStartElement("WordListFilePath")
            objXMLTextWriter.WriteElementString("FilePath", WordListFilePath)
            objXMLTextWriter.WriteEndElement()

        Catch Ex As Exception
            ' Every write error goes back to SaveActivity, which reports it and leaves the
            ' activity unsaved instead of finishing an incomplete file.
            Throw

        End Try

    End Sub


#End Region

    Public Overrides Sub Draw(ByVal intPageNumber As Integer, ByVal objGraphics As System.Drawing.Graphics, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer, ByVal sngZoom As Single, ByVal objStringFormat As System.Drawing.StringFormat)

        Try

            Dim sngX1 As Single
            Dim sngY1 As Single
            Dim sngX2 As Single
            Dim sngY2 As Single
            Dim sngWidth As Single
            Dim sngHeight As Single
            Dim sngLineWidth As Single
            Dim objPen As System.Drawing.Pen
            Dim objFont As Font
            Dim objSolidBrush As SolidBrush
            Dim objRectF As RectangleF

            MyClues.Draw(intPageNumber, objGraphics, intLeftOffSet, intTopOffSet, sngZoom, objStringFormat)

            MyWordBank.Draw(intPageNumber, objGraphics, intLeftOffSet, intTopOffSet, sngZoom)

            If intPageNumber > 0 Then Exit Sub

            ' Background Colors
            With Me.CrosswordTable

                Dim objCell As CCell
                Dim objLabel As CLabel
                Dim objRectangle As CRectangle

                ' Draw Background Colors
                For Each objCell In Me.CrosswordTable.Cells

                    ' Rectangle Background Color rectangle
                    sngX1 = (objCell.Left * sngZoom) - intLeftOffSet
                    sngY1 = (objCell.Top * sngZoom) - intTopOffSet
                    sngWidth = objCell.Width * sngZoom
                    sngHeight = objCell.Height * sngZoom
                    objRectF = New RectangleF(sngX1, sngY1, sngWidth, sngHeight)
                    objSolidBrush = New SolidBrush(objCell.BackColor)
                    objGraphics.FillRectangle(objSolidBrush, objRectF)
                    objSolidBrush.Dispose()

                Next

                ' Draw Borders, Labels and Rectangle
                For Each objCell In Me.CrosswordTable.Cells

                    sngX1 = (objCell.Left * sngZoom) - intLeftOffSet
                    sngY1 = (objCell.Top * sngZoom) - intTopOffSet
                    sngWidth = objCell.Width * sngZoom
                    sngHeight = objCell.Height * sngZoom

                    ' Draw Cell Borders
                    If objCell.Borders.Visible = True Then

                        sngLineWidth = objCell.Borders.Width * sngZoom

                        ' Draw Cell Top Border
                        If objCell.Borders.Top = True Then
                            sngX1 = (objCell.Left * sngZoom) - intLeftOffSet
                            sngX2 = sngX1 + sngWidth
                            sngY1 = (objCell.Top * sngZoom) - intTopOffSet
                            sngY2 = sngY1
                            objPen = New Pen(objCell.Borders.Color, sngLineWidth)
                            objGraphics.DrawLine(objPen, _
                                sngX1, sngY1, _
                                sngX2, sngY2)
                            objPen.Dispose()
                        End If

                        ' Draw Cell Left Border
                        If objCell.Borders.Left = True Then
                            sngX1 = (objCell.Left * sngZoom) - intLeftOffSet
                            sngX2 = sngX1
                            sngY1 = (objCell.Top * sngZoom) - intTopOffSet
                            sngY2 = sngY1 + sngHeight
                            objPen = New Pen(objCell.Borders.Color, sngLineWidth)
                            objGraphics.DrawLine(objPen, _
                                sngX1, sngY1, _
                                sngX2, sngY2)
                            objPen.Dispose()
                        End If

                        ' Draw Cell Right Border
                        If objCell.Borders.Right = True Then
                            sngX1 = (objCell.Left * sngZoom) - intLeftOffSet + sngWidth
                            sngX2 = sngX1
                            sngY1 = (objCell.Top * sngZoom) - intTopOffSet
                            sngY2 = sngY1 + sngHeight
                            objPen = New Pen(objCell.Borders.Color, sngLineWidth)
                            objGraphics.DrawLine(objPen, _
                                sngX1, sngY1, _
                                sngX2, sngY2)
                            objPen.Dispose()
                        End If

                        ' Draw Cell Bottom Border
                        If objCell.Borders.Bottom = True Then
                            sngX1 = (objCell.Left * sngZoom) - intLeftOffSet
                            sngX2 = sngX1 + sngWidth
                            sngY1 = (objCell.Top * sngZoom) - intTopOffSet + sngHeight
                            sngY2 = sngY1
                            objPen = New Pen(objCell.Borders.Color, sngLineWidth)
                            objGraphics.DrawLine(objPen, _
                                sngX1, sngY1, _
                                sngX2, sngY2)
                            objPen.Dispose()
                        End If

                    End If

                    For Each objLabel In objCell.Labels
                        ' If Activity is being displayed as a "blank" without words (to be filled-in by
                        ' student), display page without answers - all blank activity cells.
                        ' Else, display page with answers, not filled-in, blank cells.

                        ' Draw Blank Crossword with no answers
                        If Not MGlobalVariables.Global.ShowAnswers Then

                            sngX1 = (objLabel.Left * sngZoom) - intLeftOffSet
                            sngY1 = (objLabel.Top * sngZoom) - intTopOffSet
                            sngWidth = objLabel.Width * sngZoom
                            sngHeight = objLabel.Height * sngZoom
                            objRectF = New RectangleF(sngX1, sngY1, sngWidth, sngHeight)
                            objFont = New Font(objLabel.Font.Name, objLabel.Font.Size * sngZoom, objLabel.Font.Style)
                            objStringFormat.LineAlignment = objLabel.Format.LineAlignment
                            objStringFormat.Alignment = objLabel.Format.Alignment
                            objSolidBrush = New SolidBrush(objLabel.FontColor)

                            If objLabel.DrawInRectangle Then

                                objGraphics.DrawString( _
                                    objLabel.Text, _
                                    objFont, _
                                    objSolidBrush, _
                                    objRectF, _
                                    objStringFormat)

                            Else

                                objGraphics.DrawString( _
                                    objLabel.Text, _
                                    objFont, _
                                    objSolidBrush, _
                                    sngX1, _
                                    sngY1, _
                                    objStringFormat)
                            End If

                        Else

                            ' Draw Activity with answers
                            If objLabel.Answer Then

                                sngX1 = (objLabel.Left * sngZoom) - intLeftOffSet
                                sngY1 = (objLabel.Top * sngZoom) - intTopOffSet
                                sngWidth = objLabel.Width * sngZoom
                                sngHeight = objLabel.Height * sngZoom
                                objRectF = New RectangleF(sngX1, sngY1, sngWidth, sngHeight)
                                objFont = New Font(objLabel.Font.Name, objLabel.Font.Size * sngZoom, objLabel.Font.Style)
                                objStringFormat.LineAlignment = objLabel.Format.LineAlignment
                                objStringFormat.Alignment = objLabel.Format.Alignment
                                objSolidBrush = New SolidBrush(objLabel.AnswerFontColor)

                                If objLabel.DrawInRectangle Then
                                    objGraphics.DrawString( _
                                        objLabel.AnswerText, _
                                        objFont, _
                                        objSolidBrush, _
                                        objRectF, _
                                        objStringFormat)
                                Else
                                    objGraphics.DrawString( _
                                        objLabel.AnswerText, _
                                        objFont, _
                                        objSolidBrush, _
                                        sngX1, _
                                        sngY1, _
                                        objStringFormat)
                                End If

                            Else

                                ' Draw Blank Crossword with answers
                                sngX1 = (objLabel.Left * sngZoom) - intLeftOffSet
                                sngY1 = (objLabel.Top * sngZoom) - intTopOffSet
                                sngWidth = objLabel.Width * sngZoom
                                sngHeight = objLabel.Height * sngZoom
                                objRectF = New RectangleF(sngX1, sngY1, sngWidth, sngHeight)
                                objFont = New Font(objLabel.Font.Name, objLabel.Font.Size * sngZoom, objLabel.Font.Style)
                                objStringFormat.LineAlignment = objLabel.Format.LineAlignment
                                objStringFormat.Alignment = objLabel.Format.Alignment
                                objSolidBrush = New SolidBrush(objLabel.FontColor)

                                If objLabel.DrawInRectangle Then
                                    objGraphics.DrawString( _
                                        objLabel.Text, _
                                        objFont, _
                                        objSolidBrush, _
                                        objRectF, _
                                        objStringFormat)
                                Else
                                    objGraphics.DrawString( _
                                        objLabel.Text, _
                                        objFont, _
                                        objSolidBrush, _
                                        sngX1, _
                                        sngY1, _
                                        objStringFormat)
                                End If
                            End If
                        End If
                        objFont.Dispose()
                        objSolidBrush.Dispose()

                    Next

                Next

                ' Draw Rectangles
                For Each objRectangle In Me.CrosswordTable.Rectangles
                    If objRectangle.Visible = True Then
                        sngLineWidth = objRectangle.LineWidth * sngZoom
                        sngX1 = (objRectangle.Left * sngZoom) - intLeftOffSet
                        sngY1 = (objRectangle.Top * sngZoom) - intTopOffSet
                        sngWidth = objRectangle.Width * sngZoom
                        sngHeight = objRectangle.Height * sngZoom

                        If objRectangle.LineWidth <> 0.0F Then
                            objPen = New Pen(objRectangle.Color, sngLineWidth)
                            objGraphics.DrawRectangle(objPen, sngX1, sngY1, sngWidth, sngHeight)
                            objPen.Dispose()
                        End If

                    End If
                Next

            End With

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

    Public Sub ChangeSquareSize(ByVal sender As Object, ByVal e As ZallaLor.CrosswordFactory.MyEventArgs.ChangeSquareSizeEventArgs)

        Try

            If LoadingProperties Then Exit Sub

            Dim strShortString As String = String.Empty
            'Must do a dummy process, else, the loading properties process fails
            'at the first attempt employing MUtility.GetLongFontString because it
            '(internal frame and program frame) are on different threads! 
            'Hence, an error will be thrown! Now, creating the font before
            'everything else will prevent any errors from occurring. 
            'Doing this "CatchFontError" is more efficient.
            MUtilities.CatchFontError()

            ' Resize activity font size along with square size
            Dim objFont As New Font(Me.General.MyActivityFont.Name, e.Size, _
                Me.General.MyActivityFont.Style)
            Me.LoadingProperties = True

            strShortString = MUtilities.GetShortStringFromFont(objFont)
            Me.General.ActivityFont = strShortString

            Dim intNewFontSize As Integer = CInt(e.Size * 0.6)
            Dim sngNewFontSize As Single = CSng(intNewFontSize)

            ' Resize numbers font size along with square size
            objFont = New Font(Me.Numbers.MyNumbersFont.Name, sngNewFontSize, _
                Me.Numbers.MyNumbersFont.Style)

            strShortString = MUtilities.GetShortStringFromFont(objFont)
            Me.Numbers.NumbersFont = strShortString

            Me.LoadingProperties = False

            ' Re-draw the properties grid
            Display.PropertyGrid.Refresh()

            Me.Generate()

        Catch Ex As Exception

            MExceptionHandler.HandleException(m_strModuleName, Ex)

        End Try

    End Sub

End Class
