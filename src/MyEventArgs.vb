Namespace MyEventArgs

    ''' <summary>
    ''' Carries the new square size from the General options to the activity.
    ''' </summary>
    Public Class ChangeSquareSizeEventArgs
        Inherits EventArgs

        Private _sngSize As Single

        Public Sub New(ByVal sngSize As Single)
            _sngSize = sngSize
        End Sub

        Public ReadOnly Property Size() As Single
            Get
                Return _sngSize
            End Get
        End Property
    End Class

    Public Class OpenBrowserEventArgs
        Inherits EventArgs
    End Class

End Namespace
