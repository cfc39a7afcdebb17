Imports System.ComponentModel
Imports PropGridX

''' <summary>
''' Hint options shown in the property grid. The colour is kept as a string, with a hidden
''' MyHintColor holding the parsed Color.
''' </summary>
<DescriptionAttribute("Expand to view the hint options."), _
TypeConverterAttribute(GetType(OptionsConverter))> _
Public Class CHintsProperties
    Inherits CPropertiesBase

    Private m_strModuleName As String = "CHintsProperties"
    ''' <summary>
    ''' This is the default hint option; HintsConverter governs the choices the grid lists.
    ''' </summary>
    Private _hints As String = "No Hints"
    Private _hintColor As String = "Blue"
    Private _myHintColor As Color = Color.Blue

    <PropGridX.DisplayNameAttribute("Hints"), PropertyOrderAttribute(0), _
    TypeConverterAttribute(GetType(HintsConverter)), _
    DescriptionAttribute("Specifies how many letters are shown in the squares as hints.")> _
    Public Property Hints() As String
        Get
            Return _hints
        End Get
        Set(ByVal Value As String)
            ' The setter stores any string without a check and fires the refresh on every
            ' assignment.
            _hints = Value
            FireDocumentRefresh()
        End Set
    End Property

    <DescriptionAttribute("The color used to display the hint letters. Press the ellipsis button to display the color selection dialog."), _
     PropGridX.DisplayNameAttribute("Hint Color"), PropertyOrderAttribute(1), _
      EditorAttribute(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property HintColor() As String
        Get
            Return _hintColor
        End Get
        Set(ByVal Value As String)
            ' An invalid colour is ignored, leaving both HintColor and MyHintColor as they were,
            ' with no refresh.
            If MUtilities.IsValidColor(Value) Then
                ' The string is kept as entered, and MyHintColor is parsed from it so that drawing
                ' can use the Color directly.
                _hintColor = Value
                MyHintColor = MUtilities.GetColorFromString(_hintColor)
                FireDocumentRefresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the grid; assigning it directly does not change HintColor's string and fires no
    ''' refresh.
    ''' </summary>
    <Browsable(False)> _
    Public Property MyHintColor() As Color
        Get
            Return _myHintColor
        End Get
        Set(ByVal Value As Color)
            _myHintColor = Value
        End Set
    End Property

End Class
