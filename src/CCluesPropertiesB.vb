Imports System.ComponentModel
Imports PropGridX

''' <summary>
''' Clue list options shown in the property grid. Values the grid edits are kept as strings, with
''' hidden My* properties holding the parsed Font and Color. Headings expands to its own options.
''' </summary>
<DescriptionAttribute("Expand to view the clue options."), _
TypeConverterAttribute(GetType(OptionsConverter))> _
Public Class CCluesPropertiesB
    Inherits CPropertiesBase

    Private m_strModuleName As String = "CCluesPropertiesB"
    Private _cluesVisible As String = "Yes"
    ''' <summary>
    ''' The string and the Font start from the same size, 10, so CluesFont and MyCluesFont agree
    ''' before any edit; the CluesFont setter keeps them in step from then on.
    ''' </summary>
    Private _cluesFont As String = MUtilities.GetDefaultWorksheetFontString(10)
    Private _myCluesFont As Font = MUtilities.GetDefaultWorksheetFont(10)
    Private _cluesColor As String = "Black"
    Private _myCluesColor As Color = Color.Black
    ''' <summary>
    ''' Headings is a nested options object that the grid expands through OptionsConverter; its own
    ''' setters raise their refreshes independently of this class.
    ''' </summary>
    Private _headings As New CCluesHeadingProperties

    <DescriptionAttribute("Indicates whether the clues are shown."), _
    TypeConverter(GetType(YesNoConverter)), PropGridX.DisplayNameAttribute("Visible"), _
    PropertyOrderAttribute(0)> _
    Public Property CluesVisible() As String
        Get
            Return _cluesVisible
        End Get
        Set(ByVal Value As String)
            ' Any string is stored without a check; YesNoConverter only shapes what the grid
            ' offers, so code that sets this directly can store a value other than Yes or No.
            _cluesVisible = Value
            ' The refresh fires on every assignment, even when the value is unchanged.
            FireDocumentRefresh()
        End Set
    End Property

    <DescriptionAttribute("The font used to display the clues. Press the ellipsis button to display the font selection dialog."), _
     PropGridX.DisplayNameAttribute("Font"), PropertyOrderAttribute(1), _
      EditorAttribute(GetType(EditorFont), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property CluesFont() As String
        Get
            Return _cluesFont
        End Get
        Set(ByVal Value As String)
            ' An invalid font string is dropped silently: neither the string nor the Font changes,
            ' and no refresh fires.
            If MUtilities.IsValidFont(Value) Then
                Me.MyCluesFont = MUtilities.GetFontFromShortString(Value)
                ' The stored string is rebuilt from the parsed Font, not copied from Value, so the
                ' getter returns the normalised short form; the Font is set first because this
                ' line reads it back.
                _cluesFont = MUtilities.GetShortStringFromFont(Me.MyCluesFont)
                FireDocumentRefresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the grid; assigning it directly leaves CluesFont's string unchanged and fires no
    ''' refresh, so the pair agrees only when changes go through CluesFont.
    ''' </summary>
    <Browsable(False)> _
    Public Property MyCluesFont() As Font
        Get
            Return _myCluesFont
        End Get
        Set(ByVal Value As Font)
            _myCluesFont = Value
        End Set
    End Property

    <DescriptionAttribute("The color used to display the clues. Press the ellipsis button to display the color selection dialog."), _
     PropGridX.DisplayNameAttribute("Color"), PropertyOrderAttribute(2), _
      EditorAttribute(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property CluesColor() As String
        Get
            Return _cluesColor
        End Get
        Set(ByVal Value As String)
            If MUtilities.IsValidColor(Value) Then
                ' Unlike the font, the colour string is kept exactly as entered; only the Color
                ' held in MyCluesColor is parsed from it.
                _cluesColor = Value
                MyCluesColor = MUtilities.GetColorFromString(_cluesColor)
                FireDocumentRefresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning this directly updates neither CluesColor's string nor the drawing, since no
    ''' refresh fires.
    ''' </summary>
    <Browsable(False)> _
    Public Property MyCluesColor() As Color
        Get
            Return _myCluesColor
        End Get
        Set(ByVal Value As Color)
            _myCluesColor = Value
        End Set
    End Property

    <DescriptionAttribute("Expand to view the clue heading options."), _
     PropGridX.DisplayNameAttribute("Headings"), PropertyOrderAttribute(3)> _
    Public Property Headings() As CCluesHeadingProperties
        Get
            Return _headings
        End Get
        Set(ByVal Value As CCluesHeadingProperties)
            ' Replacing the whole Headings object fires no refresh; only the setters inside
            ' CCluesHeadingProperties do.
            _headings = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes one Property element per public property through MUtilities.SaveProperties, which nests
    ''' the Headings options one level deeper.
    ''' </summary>
    Public Sub SavePropertiesEx(ByVal objWriter As System.Xml.XmlTextWriter)
        ' The Headings options are written through the same call, nested one level deeper, so no
        ' separate save is needed for them.
        MUtilities.SaveProperties(objWriter, Me)
    End Sub

End Class

''' <summary>
''' Options for the Across and Down headings above the clue lists.
''' </summary>
<DescriptionAttribute("Expand to view the clue heading options."), _
TypeConverterAttribute(GetType(OptionsConverter))> _
Public Class CCluesHeadingProperties
    Inherits CPropertiesBase

    Private m_strModuleName As String = "CCluesHeadingProperties"
    Private _cluesHeadingAcross As String = "Across"
    Private _cluesHeadingDown As String = "Down"
    ''' <summary>
    ''' This field must stay declared above _cluesHeadingFont: field initialisers run in declaration
    ''' order, and the next line reads this Font to build its string.
    ''' </summary>
    Private _myCluesHeadingFont As Font = MUtilities.GetSafeFont("Arial", 11, FontStyle.Bold)
    ''' <summary>
    ''' Deriving the string from the Font makes the default start in normalised short form, as the
    ''' setter produces later.
    ''' </summary>
    Private _cluesHeadingFont As String = MUtilities.GetShortStringFromFont(_myCluesHeadingFont)
    Private _cluesHeadingColor As String = "Black"
    Private _myCluesHeadingColor As Color = Color.Black

    <DescriptionAttribute("The heading shown above the across clues."), _
     PropGridX.DisplayNameAttribute("Across Heading"), PropertyOrderAttribute(0)> _
    Public Property CluesHeadingAcross() As String
        Get
            Return _cluesHeadingAcross
        End Get
        Set(ByVal Value As String)
            ' Any text is accepted, including an empty string, and the refresh fires every time.
            _cluesHeadingAcross = Value
            FireDocumentRefresh()
        End Set
    End Property

    <DescriptionAttribute("The heading shown above the down clues."), _
     PropGridX.DisplayNameAttribute("Down Heading"), PropertyOrderAttribute(1)> _
    Public Property CluesHeadingDown() As String
        Get
            Return _cluesHeadingDown
        End Get
        Set(ByVal Value As String)
            ' Any text is accepted, including an empty string, and the refresh fires every time.
            _cluesHeadingDown = Value
            FireDocumentRefresh()
        End Set
    End Property

    <DescriptionAttribute("The font used to display the clue headings. Press the ellipsis button to display the font selection dialog."), _
     PropGridX.DisplayNameAttribute("Heading Font"), PropertyOrderAttribute(2), _
      EditorAttribute(GetType(EditorFont), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property CluesHeadingFont() As String
        Get
            Return _cluesHeadingFont
        End Get
        Set(ByVal Value As String)
            ' An invalid font leaves both the string and the Font unchanged and fires no refresh.
            If MUtilities.IsValidFont(Value) Then
                Me.MyCluesHeadingFont = MUtilities.GetFontFromShortString(Value)
                ' The string is rebuilt from the parsed Font, so a later read returns the
                ' normalised form rather than the text entered.
                _cluesHeadingFont = MUtilities.GetShortStringFromFont(Me.MyCluesHeadingFont)
                FireDocumentRefresh()
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public Property MyCluesHeadingFont() As Font
        Get
            Return _myCluesHeadingFont
        End Get
        Set(ByVal Value As Font)
            ' A direct assignment bypasses the string and the refresh, as with MyCluesFont.
            _myCluesHeadingFont = Value
        End Set
    End Property

    <DescriptionAttribute("The color used to display the clue headings. Press the ellipsis button to display the color selection dialog."), _
     PropGridX.DisplayNameAttribute("Heading Color"), PropertyOrderAttribute(3), _
      EditorAttribute(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property CluesHeadingColor() As String
        Get
            Return _cluesHeadingColor
        End Get
        Set(ByVal Value As String)
            If MUtilities.IsValidColor(Value) Then
                ' The colour string is stored as entered, and MyCluesHeadingColor is parsed from
                ' it.
                _cluesHeadingColor = Value
                MyCluesHeadingColor = MUtilities.GetColorFromString(_cluesHeadingColor)
                FireDocumentRefresh()
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public Property MyCluesHeadingColor() As Color
        Get
            Return _myCluesHeadingColor
        End Get
        Set(ByVal Value As Color)
            _myCluesHeadingColor = Value
        End Set
    End Property

End Class
