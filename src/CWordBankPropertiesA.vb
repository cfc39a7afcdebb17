Imports System.ComponentModel
Imports PropGridX

''' <summary>
''' Word bank options shown in the property grid. Values the grid edits are kept as strings, with
''' hidden My* properties holding the parsed Font and Color. WBBorder expands to its own options.
''' </summary>
<DescriptionAttribute("Expand to view the word bank options."), _
TypeConverterAttribute(GetType(OptionsConverter))> _
Public Class CWordBankPropertiesA
    Inherits CPropertiesBase

    Private m_strModuleName As String = "CWordBankPropertiesA"
    ''' <summary>
    ''' Yes/No options are kept as the strings that YesNoConverter shows. Consumers turn them into
    ''' Booleans, as CWordBank does with MUtilities.GetBooleanFromYesNo.
    ''' </summary>
    Private _wordBankVisible As String = "Yes"
    ''' <summary>
    ''' The string and the Font start from the same default size, so they begin in step. After that,
    ''' only the WordBankFont setter keeps them matched.
    ''' </summary>
    Private _wordBankFont As String = MUtilities.GetDefaultWorksheetFontString(10)
    Private _myWordBankFont As Font = MUtilities.GetDefaultWorksheetFont(10)
    ''' <summary>
    ''' As with the font, the string and the parsed Color start out matched, and only the
    ''' WordBankColor setter keeps them so.
    ''' </summary>
    Private _wordBankColor As String = "Black"
    Private _myWordBankColor As Color = Color.Black
    Private _wordBankNumbered As String = "No"
    Private _wordBankTextCase As String = "UPPERCASE"
    Private _wordBankWordOrder As String = "Alphabetical"
    ''' <summary>
    ''' Stored as text. The WordBankColumns setter keeps any value without checking that it is a
    ''' whole number.
    ''' </summary>
    Private _wordBankColumns As String = "4"
    ''' <summary>
    ''' The border options are a separate CPropertiesBase with events of their own. A change to them
    ''' raises DocumentRefresh on that object, not on this one, so a listener has to subscribe to
    ''' both.
    ''' </summary>
    Private _wbBorder As New CWordBankBorderProperties

    <DescriptionAttribute("Indicates whether the word bank is shown."), _
    TypeConverter(GetType(YesNoConverter)), PropGridX.DisplayNameAttribute("Visible"), _
    PropertyOrderAttribute(0)> _
    Public Property WordBankVisible() As String
        Get
            Return _wordBankVisible
        End Get
        Set(ByVal Value As String)
            ' Every change is stored and raises DocumentRefresh at once, one event for each
            ' property set.
            _wordBankVisible = Value
            FireDocumentRefresh()
        End Set
    End Property

    <DescriptionAttribute("The font used to display the word bank. Press the ellipsis button to display the font selection dialog."), _
     PropGridX.DisplayNameAttribute("Font"), PropertyOrderAttribute(1), _
      EditorAttribute(GetType(EditorFont), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property WordBankFont() As String
        Get
            Return _wordBankFont
        End Get
        Set(ByVal Value As String)
            ' Invalid font strings are dropped silently: the old value stays and no refresh is
            ' raised.
            If MUtilities.IsValidFont(Value) Then
                Me.MyWordBankFont = MUtilities.GetFontFromShortString(Value)
                ' Stores the string rebuilt from the parsed Font rather than Value, so the grid
                ' shows the same normalised form that MyWordBankFont holds. The Font is set before
                ' the event fires, so listeners read the new one.
                _wordBankFont = MUtilities.GetShortStringFromFont(Me.MyWordBankFont)
                FireDocumentRefresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the grid. Setting it directly neither updates WordBankFont nor raises a refresh,
    ''' so the two can drift apart if it is used alone.
    ''' </summary>
    <Browsable(False)> _
    Public Property MyWordBankFont() As Font
        Get
            Return _myWordBankFont
        End Get
        Set(ByVal Value As Font)
            _myWordBankFont = Value
        End Set
    End Property

    <DescriptionAttribute("The color used to display the word bank. Press the ellipsis button to display the color selection dialog."), _
     PropGridX.DisplayNameAttribute("Color"), PropertyOrderAttribute(2), _
      EditorAttribute(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property WordBankColor() As String
        Get
            Return _wordBankColor
        End Get
        Set(ByVal Value As String)
            ' Unlike the font, the color keeps Value as typed. Only the Color field is parsed from
            ' it, and it is set before the refresh so listeners see the new color.
            If MUtilities.IsValidColor(Value) Then
                _wordBankColor = Value
                MyWordBankColor = MUtilities.GetColorFromString(_wordBankColor)
                FireDocumentRefresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the grid. Setting it directly changes neither WordBankColor nor raises a
    ''' refresh.
    ''' </summary>
    <Browsable(False)> _
    Public Property MyWordBankColor() As Color
        Get
            Return _myWordBankColor
        End Get
        Set(ByVal Value As Color)
            _myWordBankColor = Value
        End Set
    End Property

    <DescriptionAttribute("Indicates whether the words in the word bank are numbered."), _
    TypeConverter(GetType(YesNoConverter)), PropGridX.DisplayNameAttribute("Numbered"), _
    PropertyOrderAttribute(3)> _
    Public Property WordBankNumbered() As String
        Get
            Return _wordBankNumbered
        End Get
        Set(ByVal Value As String)
            ' The value is not checked, so any string reaches GetBooleanFromYesNo when the word
            ' bank is built.
            _wordBankNumbered = Value
            FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayNameAttribute("Case"), _
    TypeConverterAttribute(GetType(TextCaseConverter)), _
    DescriptionAttribute("Specifies the case the word bank is displayed in."), _
    PropertyOrderAttribute(4)> _
    Public Property WordBankTextCase() As String
        Get
            Return _wordBankTextCase
        End Get
        Set(ByVal Value As String)
            _wordBankTextCase = Value
            FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayNameAttribute("Word Order"), _
    TypeConverterAttribute(GetType(WordOrderConverter)), _
    DescriptionAttribute("Specifies the order of the words in the word bank."), _
    PropertyOrderAttribute(5)> _
    Public Property WordBankWordOrder() As String
        Get
            Return _wordBankWordOrder
        End Get
        Set(ByVal Value As String)
            _wordBankWordOrder = Value
            FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayNameAttribute("Columns"), _
    TypeConverterAttribute(GetType(ColumnsConverter)), _
    DescriptionAttribute("Specifies the number of columns in the word bank."), _
    PropertyOrderAttribute(6)> _
    Public Property WordBankColumns() As String
        Get
            Return _wordBankColumns
        End Get
        Set(ByVal Value As String)
            ' Any string is kept and a refresh is raised even for text that is not a number.
            _wordBankColumns = Value
            FireDocumentRefresh()
        End Set
    End Property

    <DescriptionAttribute("Expand to view the word bank border options."), _
     PropGridX.DisplayNameAttribute("Border"), PropertyOrderAttribute(7)> _
    Public Property WBBorder() As CWordBankBorderProperties
        Get
            Return _wbBorder
        End Get
        Set(ByVal Value As CWordBankBorderProperties)
            ' Replacing the object does not raise a refresh, and listeners attached to the old
            ' border object stay attached to it.
            _wbBorder = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes one Property element per public property through MUtilities.SaveProperties, which nests
    ''' the WBBorder options one level deeper.
    ''' </summary>
    Public Sub SavePropertiesEx(ByVal objWriter As System.Xml.XmlTextWriter)
        MUtilities.SaveProperties(objWriter, Me)
    End Sub

End Class

''' <summary>
''' Options for the border drawn around the word bank.
''' </summary>
<DescriptionAttribute("Expand to view the word bank border options."), _
TypeConverterAttribute(GetType(OptionsConverter))> _
Public Class CWordBankBorderProperties
    Inherits CPropertiesBase

    Private m_strModuleName As String = "CWordBankBorderProperties"
    ''' <summary>
    ''' Starts visible, black and 1 wide, matching the defaults of the Color and LineWidth
    ''' properties on CRectangle.
    ''' </summary>
    Private _wordBankBorderVisible As String = "Yes"
    Private _wordBankBorderColor As String = "Black"
    Private _myWordBankBorderColor As Color = Color.Black
    Private _wordBankBorderWidth As String = "1"

    <DescriptionAttribute("Indicates whether a border is drawn around the word bank."), _
    TypeConverter(GetType(YesNoConverter)), PropGridX.DisplayNameAttribute("Visible"), _
    PropertyOrderAttribute(0)> _
    Public Property WordBankBorderVisible() As String
        Get
            Return _wordBankBorderVisible
        End Get
        Set(ByVal Value As String)
            ' Not validated here; the value is read later as a Yes/No string.
            _wordBankBorderVisible = Value
            FireDocumentRefresh()
        End Set
    End Property

    <DescriptionAttribute("The color of the word bank border. Press the ellipsis button to display the color selection dialog."), _
     PropGridX.DisplayNameAttribute("Color"), PropertyOrderAttribute(1), _
      EditorAttribute(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property WordBankBorderColor() As String
        Get
            Return _wordBankBorderColor
        End Get
        Set(ByVal Value As String)
            ' Invalid colors are ignored with no refresh. A valid one is stored as typed and
            ' parsed into MyWordBankBorderColor before the event fires, so listeners read the new
            ' Color.
            If MUtilities.IsValidColor(Value) Then
                _wordBankBorderColor = Value
                MyWordBankBorderColor = MUtilities.GetColorFromString(_wordBankBorderColor)
                FireDocumentRefresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the grid. Setting it directly leaves WordBankBorderColor unchanged and raises no
    ''' refresh.
    ''' </summary>
    <Browsable(False)> _
    Public Property MyWordBankBorderColor() As Color
        Get
            Return _myWordBankBorderColor
        End Get
        Set(ByVal Value As Color)
            _myWordBankBorderColor = Value
        End Set
    End Property

    <PropGridX.DisplayNameAttribute("Width"), _
    TypeConverterAttribute(GetType(BorderWidthConverter)), _
    DescriptionAttribute("Specifies the width of the word bank border."), _
    PropertyOrderAttribute(2)> _
    Public Property WordBankBorderWidth() As String
        Get
            Return _wordBankBorderWidth
        End Get
        Set(ByVal Value As String)
            ' Only numbers from 0 to 10 are kept; anything else is ignored.
            If IsNumeric(Value) AndAlso CDbl(Value) >= 0 AndAlso CDbl(Value) <= 10 Then
                ' AndAlso keeps CDbl from running on text that is not numeric. The string is
                ' stored as typed, so "2.50" stays "2.50", and 0 is accepted.
                _wordBankBorderWidth = Value
                FireDocumentRefresh()
            End If
        End Set
    End Property

End Class
