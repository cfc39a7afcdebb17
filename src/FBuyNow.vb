' Shows a purchase prompt during the evaluation period: loading fills its labels with trial-status
' and product text, and the two picture buttons close it. Only the buy-now button sets the BuyNow
' flag before closing, so code that shows the form can read BuyNow afterwards to learn which
' choice was made.
Imports System.Windows.Forms
Imports ZallaLor.CrosswordFactory.MyEventArgs

Public Class FBuyNow : Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Event OpenBrowser(ByVal sender As Object, ByVal e As ZallaLor.CrosswordFactory.MyEventArgs.OpenBrowserEventArgs)
    ''' <summary>
    ''' Backing field for BuyNow; it stays False until the property or the buy-now click sets it.
    ''' </summary>
    Private _buyNow As Boolean

    Public Property BuyNow() As Boolean
        Get
            Return _buyNow
        End Get
        Set(ByVal Value As Boolean)
            _buyNow = Value
        End Set
    End Property

    Private Sub FBuyNow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any failure goes to the shared handler with the form's name, and the label setup after
        ' the failing step is skipped.
        Try
            lblTrialDaysLeft.Font = MUtilities.GetSafeFont("Verdana", 12, FontStyle.Bold)

            ' This is checked first, so the last-day wording wins whatever the elapsed-days value
            ' is.
            If MGlobalVariables.Global.TrialDaysLeft = 1 Then
                lblTrialDaysLeft.Text = "You are on the last day of your evaluation period."
            Else
                ' Above 999, the count shown is the elapsed-days value minus 1000, so 1005 shows
                ' 5. Otherwise TrialDaysLeft is shown.
                If MUtilities.GetElapsedEvaluationDays > 999 Then
                    lblTrialDaysLeft.Text = "You have " & (MUtilities.GetElapsedEvaluationDays - 1000).ToString & " days left in your evalutation period."
                Else
                    lblTrialDaysLeft.Text = "You have " & MGlobalVariables.Global.TrialDaysLeft.ToString & " days left in your evaluation period."
                End If
            End If

            lblTitle.BorderStyle = BorderStyle.None
            lblTitle.ForeColor = Color.DimGray
            lblTitle.Text = "Need Crosswords?"
            lblTitle.Font = MUtilities.GetSafeFont("Verdana", 16, FontStyle.Bold)

            lblDescription1.BorderStyle = BorderStyle.None
            lblDescription1.ForeColor = Color.DimGray
            lblDescription1.Text = "Crossword Factory is a powerful, easy-to-use crossword generation program. Designed for educators but ideal for anyone requiring a fast and simple method for creating crossword puzzles."
            lblDescription1.Font = MUtilities.GetSafeFont("Verdana", 9, FontStyle.Regular)

            lblDescription2.BorderStyle = BorderStyle.None
            lblDescription2.ForeColor = Color.DimGray
            lblDescription2.Text = "Students love puzzles, and Crossword Factory makes it easy to create fun and effective lesson-enhancing activities. Select from a wide variety of configuration options for your crossword puzzle that will make it suitable for students of any age. Then simply print as many copies of the puzzle as you require, along with the automatic answer key."
            lblDescription2.Font = MUtilities.GetSafeFont("Verdana", 9, FontStyle.Regular)

        Catch ex As Exception
            MExceptionHandler.HandleException(Name, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Closes without touching _buyNow, so BuyNow keeps whatever value it had before.
    ''' </summary>
    Private Sub picBuyLater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBuyLater.Click
        Close()
    End Sub

    Private Sub picBuyNow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBuyNow.Click
        ' The flag is set before Close so it is already True when the caller regains control.
        _buyNow = True
        Close()
    End Sub
End Class
