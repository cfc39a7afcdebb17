Imports System.ComponentModel
Imports PropGridX

''' <summary>
''' Options for the index numbers drawn in the crossword squares. Values the grid edits are kept
''' as strings, with hidden My* properties holding the parsed Font and Color.
''' </summary>
<DescriptionAttribute("Expand to view the number options."), _
TypeConverterAttribute(GetType(OptionsConverter))> _
Public Class CNumberProperties
    Inherits CPropertiesBase

    Private m_strModuleName As String = "CNumberProperties"
    ''' <summary>
    ''' The string and the Font share size 8, so the pair agrees before any edit.
    ''' </summary>
    Private _numbersFont As String = MUtilities.GetDefaultWorksheetFontString(8)
    Private _myNumbersFont As Font = MUtilities.GetDefaultWorksheetFont(8)
    Private _numbersColor As String = "Black"
    Private _myNumbersColor As Color = Color.Black

    <DescriptionAttribute("The font used to display the numbers. Press the ellipsis button to display the font selection dialog."), _
     PropGridX.DisplayNameAttribute("Numbers Font"), PropertyOrderAttribute(0), _
      EditorAttribute(GetType(EditorFont), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property NumbersFont() As String
        Get
            Return _numbersFont
        End Get
        Set(ByVal Value As String)
            ' An invalid font string is dropped silently, with no change to either value and no
            ' refresh.
            If MUtilities.IsValidFont(Value) Then
                ' The Font is set first because the next line rebuilds the stored string from it,
                ' so a later read returns the normalised short form.
                Me.MyNumbersFont = MUtilities.GetFontFromShortString(Value)
                _numbersFont = MUtilities.GetShortStringFromFont(Me.MyNumbersFont)
                FireDocumentRefresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the grid; assigning it directly leaves NumbersFont's string unchanged and fires
    ''' no refresh.
    ''' </summary>
    <Browsable(False)> _
    Public Property MyNumbersFont() As Font
        Get
            Return _myNumbersFont
        End Get
        Set(ByVal Value As Font)
            _myNumbersFont = Value
        End Set
    End Property

    <DescriptionAttribute("The color used to display the numbers. Press the ellipsis button to display the color selection dialog."), _
     PropGridX.DisplayNameAttribute("Numbers Color"), PropertyOrderAttribute(1), _
      EditorAttribute(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property NumbersColor() As String
        Get
            Return _numbersColor
        End Get
        Set(ByVal Value As String)
            ' An invalid colour string leaves both NumbersColor and MyNumbersColor unchanged and
            ' fires no refresh.
            If MUtilities.IsValidColor(Value) Then
                ' The colour string is kept exactly as entered, unlike NumbersFont, which
                ' normalises its string.
                _numbersColor = Value
                MyNumbersColor = MUtilities.GetColorFromString(_numbersColor)
                FireDocumentRefresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A direct assignment to this property updates neither NumbersColor's string nor the drawing.
    ''' </summary>
    <Browsable(False)> _
    Public Property MyNumbersColor() As Color
        Get
            Return _myNumbersColor
        End Get
        Set(ByVal Value As Color)
            _myNumbersColor = Value
        End Set
    End Property

End Class
