''' <summary>
''' Status bar progress bar whose Value never goes out of range: above Maximum it stops at
''' Maximum, below Minimum it lowers Minimum (callers reset with 0 after setting Minimum 1).
''' </summary>
Public Class CProgressBar : Inherits ToolStripProgressBar

    Public Shadows Property Value() As Integer
        Get
            Return MyBase.Value
        End Get
        Set(ByVal Value As Integer)
            If Value > Me.Maximum Then Value = Me.Maximum
            If Value < Me.Minimum Then Me.Minimum = Value
            MyBase.Value = Value
        End Set
    End Property

End Class
