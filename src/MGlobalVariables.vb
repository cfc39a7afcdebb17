''' <summary>
''' Program-wide state shared by the start-up code, the workspace and the activities.
''' </summary>
Public Module MGlobalVariables

    Public [Global] As New CGlobalVariables

    Public Class CGlobalVariables
        Public Eval As Boolean
        Public TrialDaysLeft As Integer
        Public OpenWithFilePath As String = String.Empty
        Public ShowAnswers As Boolean
    End Class

End Module
