Imports System.ComponentModel

''' <summary>Expandable option group: ordered, renamed rows and a blank text on the collapsed row.</summary>
Public Class OptionsConverter
    Inherits PropGridX.PropertiesDeluxeTypeConverter

    ''' <summary>
    ''' Any conversion to String gives an empty string, whatever the value, so the collapsed row
    ''' shows blank text; every other destination type goes to the base converter.
    ''' </summary>
    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(String) Then Return String.Empty
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class

''' <summary>Drop-down list of fixed string choices for a String property.</summary>
Public Class CChoiceConverter
    Inherits StringConverter

    ''' <summary>
    ''' The choices exactly as passed to the constructor; their order is the drop-down order, and
    ''' GetStandardValues wraps this same array on every call.
    ''' </summary>
    Private _choices() As String

    Public Sub New(ByVal ParamArray choices() As String)
        _choices = choices
    End Sub

    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Exclusive values make the grid offer only the listed strings, so the user picks from the
    ''' list instead of typing.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Return New StandardValuesCollection(_choices)
    End Function
End Class

Public Class TextCaseConverter
    Inherits CChoiceConverter
    Public Sub New()
        ' These strings must match the Select Case labels in MUtilities.GetTextCase character for
        ' character; any other text is returned unchanged, as with "Original".
        MyBase.New("UPPERCASE", "lowercase", "Original")
    End Sub
End Class

Public Class SquareSizeConverter
    Inherits CChoiceConverter
    Public Sub New()
        ' Sizes are offered as strings, so whoever reads the property must convert them to
        ' numbers.
        MyBase.New("10", "12", "14", "16", "18", "20", "22", "24")
    End Sub
End Class

Public Class YesNoConverter
    Inherits CChoiceConverter
    Public Sub New()
        ' GetBooleanFromYesNo turns "Yes" (any case) into True and everything else, "No" included,
        ' into False.
        MyBase.New("Yes", "No")
    End Sub
End Class

Public Class HintsConverter
    Inherits CChoiceConverter
    Public Sub New()
        MyBase.New("No Hints", "First Letter", "5% Hints", "10% Hints", "20% Hints", "33% Hints")
    End Sub
End Class

Public Class WordOrderConverter
    Inherits CChoiceConverter
    Public Sub New()
        MyBase.New("Alphabetical", "Random")
    End Sub
End Class

Public Class ColumnsConverter
    Inherits CChoiceConverter
    Public Sub New()
        MyBase.New("1", "2", "3", "4", "5")
    End Sub
End Class

Public Class BorderWidthConverter
    Inherits CChoiceConverter
    Public Sub New()
        ' The same five strings as ColumnsConverter, kept as a separate type so the two properties
        ' can change independently.
        MyBase.New("1", "2", "3", "4", "5")
    End Sub
End Class
