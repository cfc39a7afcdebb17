Imports System.ComponentModel
Imports PropGridX

''' <summary>
''' The page header options shown in the grid: the worksheet title and instructions of the first
''' page. Changing either redraws the document.
''' </summary>
<DescriptionAttribute("Expand to edit the worksheet title and instructions."), _
TypeConverterAttribute(GetType(OptionsConverter))> _
Public Class CHeaders
    Inherits CPropertiesBase

    ''' <summary>
    ''' Hidden from the grid; Title and Instructions below read and write through it, and replacing
    ''' it with its setter fires no refresh.
    ''' </summary>
    Private _firstPageHeader As New CPageHeader
    <Browsable(False)> _
    Public Property FirstPageHeader() As CPageHeader
        Get
            Return _firstPageHeader
        End Get
        Set(ByVal Value As CPageHeader)
            _firstPageHeader = Value
        End Set
    End Property

    <PropGridX.DisplayNameAttribute("Title"), PropertyOrderAttribute(0), _
    DescriptionAttribute("The worksheet title shown at the top of the first page.")> _
    Public Property Title() As String
        Get
            ' This is the same TitleText that AddNewPage draws and SaveActivity writes, so a grid
            ' edit reaches both.
            Return FirstPageHeader.Title.TitleText
        End Get
        Set(ByVal Value As String)
            FirstPageHeader.Title.TitleText = Value
            ' CActivity hooks DocumentRefresh to this object's DocumentRefresh event and skips
            ' Refresh while LoadingProperties is True. LoadCommonActivitySettings writes
            ' FirstPageHeader directly, bypassing this setter altogether.
            FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayNameAttribute("Instructions"), PropertyOrderAttribute(1), _
    DescriptionAttribute("The instructions shown under the title. Press the ellipsis button to edit them."), _
    EditorAttribute(GetType(EditorInstructions), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Instructions() As String
        Get
            Return FirstPageHeader.Instructions
        End Get
        Set(ByVal Value As String)
            ' Any text is stored; AddHeaderLabel skips text that is blank after trimming, so empty
            ' instructions add no label to the first page.
            FirstPageHeader.Instructions = Value
            FireDocumentRefresh()
        End Set
    End Property
End Class

''' <summary>The header of the first page: its title and the worksheet instructions.</summary>
Public Class CPageHeader
    Private _title As New CTitle
    Public Property Title() As CTitle
        Get
            Return _title
        End Get
        Set(ByVal Value As CTitle)
            _title = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the default text shown under the title until it is edited in the grid or loaded from
    ''' a saved file.
    ''' </summary>
    Private _instructions As String = "Read each clue and write the answer in the squares that start at its number."
    Public Property Instructions() As String
        Get
            Return _instructions
        End Get
        Set(ByVal Value As String)
            _instructions = Value
        End Set
    End Property
End Class

Public Class CTitle
    ''' <summary>
    ''' This default title becomes the bold, centred first label of the first page.
    ''' </summary>
    Private _titleText As String = "Crossword Puzzle"
    Public Property TitleText() As String
        Get
            Return _titleText
        End Get
        Set(ByVal Value As String)
            _titleText = Value
        End Set
    End Property
End Class
