''' <summary>
''' Reports errors caught anywhere in the program in a MessageBox titled with the module name.
''' </summary>
Public Module MExceptionHandler

    Public Sub HandleException(ByVal strModuleName As String, ByVal ex As Exception)
        MessageBox.Show(ex.Message, strModuleName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Module
