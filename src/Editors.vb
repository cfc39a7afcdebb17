Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>Grid editor for a short font string ("Arial, 12pt"), using a FontDialog.</summary>
Public Class EditorFont
    Inherits UITypeEditor

    ''' <summary>
    ''' Passed to HandleException, which uses it as the error box title.
    ''' </summary>
    Private m_strModuleName As String = "EditorFont"

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        ' Modal gives the grid row a button that opens the dialog in EditValue.
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Try
            Using dlg As New FontDialog
                dlg.Font = MUtilities.GetFontFromShortString(CStr(value))
                ' Only OK returns a new value, written back in short form such as "Arial, 12pt" so
                ' it round-trips through GetFontFromShortString.
                If dlg.ShowDialog() = DialogResult.OK Then Return MUtilities.GetShortStringFromFont(dlg.Font)
            End Using
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
        ' Reached on Cancel or after an error, so the property keeps its old string.
        Return value
    End Function
End Class

''' <summary>Grid editor for a short colour string ("Red", "10, 20, 30"), using a ColorDialog.</summary>
Public Class EditorColor
    Inherits UITypeEditor

    Private m_strModuleName As String = "EditorColor"

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Try
            Using dlg As New ColorDialog
                dlg.Color = MUtilities.GetColorFromString(CStr(value))
                If dlg.ShowDialog() = DialogResult.OK Then
                    ' The dialog colour is written with ColorConverter, then reparsed and
                    ' rewritten by GetShortColorString; picking pure red gives "Red", and an
                    ' unnamed colour gives its "R, G, B" form.
                    Return MUtilities.GetShortColorString(New ColorConverter().ConvertToInvariantString(dlg.Color))
                End If
            End Using
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
        ' Reached on Cancel or after an error, leaving the property unchanged.
        Return value
    End Function
End Class

''' <summary>Grid editor for the worksheet instructions, using FTextEditor.</summary>
Public Class EditorInstructions
    Inherits UITypeEditor

    Private m_strModuleName As String = "EditorInstructions"

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Try
            Using frm As New FTextEditor
                frm.Instructions = CStr(value)
                ' The dialog result is not checked, so the text returned is whatever the form's
                ' Instructions holds when it closes.
                frm.ShowDialog()
                Return frm.Instructions
            End Using
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
        ' Reached only when the editor throws, so the old text is kept.
        Return value
    End Function
End Class
