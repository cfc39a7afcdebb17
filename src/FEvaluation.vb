''' <summary>
''' The 30-day evaluation dialog MStart shows before the workspace. OK continues while days
''' remain; Cancel quits.
''' </summary>
Public Class FEvaluation : Inherits System.Windows.Forms.Form

    Private Const EvaluationDays As Integer = 30
    Private m_strModuleName As String = "FEvaluation"

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private _trialDaysLeft As Integer
    ''' <summary>
    ''' Days left in the evaluation (never below 0), computed at Load.
    ''' </summary>
    Public ReadOnly Property TrialDaysLeft() As Integer
        Get
            Return _trialDaysLeft
        End Get
    End Property

    Private Sub FEvaluation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            _trialDaysLeft = Math.Max(0, EvaluationDays - MUtilities.GetElapsedEvaluationDays())
            Select Case _trialDaysLeft
                Case 0
                    lblDaysLeft.Text = "Your 30-day evaluation period has ended."
                    btnContinue.Enabled = False
                    Me.AcceptButton = btnQuit
                Case 1
                    lblDaysLeft.Text = "This is the last day of your 30-day evaluation."
                Case Else
                    lblDaysLeft.Text = "You have " & _trialDaysLeft.ToString & " days left in your 30-day evaluation."
            End Select
        Catch ex As Exception
            _trialDaysLeft = 0
            lblDaysLeft.Text = "Your 30-day evaluation period has ended."
            btnContinue.Enabled = False
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

End Class
