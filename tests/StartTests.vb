''' <summary>The evaluation dialog at start and the buy-now reminder on close.</summary>
Public Class StartTests
    Inherits ProgramTest

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test saves the evaluation file as it was
    ''' beforehand.
    ''' </summary>
    Private ReadOnly m_strEvaluationFile As String = Path.Combine(MStart.Workspace.ApplicationDataFolder, "evaluation.dat")
    Private ReadOnly m_arrSaved As Byte() = If(File.Exists(m_strEvaluationFile), File.ReadAllBytes(m_strEvaluationFile), Nothing)

    Public Overrides Sub Dispose()
        ' Restores the saved bytes, or deletes the file when none existed, so tests do not leave
        ' evaluation state behind.
        If m_arrSaved Is Nothing Then File.Delete(m_strEvaluationFile) Else File.WriteAllBytes(m_strEvaluationFile, m_arrSaved)
        ' Eval is reset because the reminder test turns it on.
        MGlobalVariables.Global.Eval = False
        MyBase.Dispose()
    End Sub

    Private Function ShowEvaluation() As FEvaluation
        Dim frm As New FEvaluation
        ' Show rather than ShowDialog keeps the form non-modal, so the test can read and click it
        ' without blocking.
        frm.Show()
        Return frm
    End Function

    <Fact>
    Public Sub TheFirstRunStartsThirtyDaysAndContinueGoesOn()
        ' With no file the form behaves as on a first run.
        File.Delete(m_strEvaluationFile)
        Using frm = ShowEvaluation()
            Assert.Equal(30, frm.TrialDaysLeft)
            Assert.Contains("30 days left", frm.lblDaysLeft.Text)
            frm.btnContinue.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        ' Clicking Continue on a first run must leave an evaluation file behind.
        Assert.True(File.Exists(m_strEvaluationFile))
        ' The file holds the start date's ticks; starting 29 days ago leaves 30 − 29 = 1 day.
        File.WriteAllText(m_strEvaluationFile, Date.Today.AddDays(-29).Ticks.ToString)
        Using frm = ShowEvaluation()
            Assert.Equal(1, frm.TrialDaysLeft)
            Assert.Contains("last day", frm.lblDaysLeft.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("40 days ago")>
    <InlineData("damaged")>
    Public Sub AnExpiredOrDamagedEvaluationOnlyLetsTheUserQuit(ByVal strCase As String)
        ' A start 40 days ago and an unreadable "?" must both give 0 days left.
        File.WriteAllText(m_strEvaluationFile, If(strCase = "damaged", "?", Date.Today.AddDays(-40).Ticks.ToString))
        Using frm = ShowEvaluation()
            Assert.Equal(0, frm.TrialDaysLeft)
            Assert.Contains("ended", frm.lblDaysLeft.Text)
            Assert.False(frm.btnContinue.Enabled)
            frm.btnQuit.PerformClick()
            Assert.Equal(DialogResult.Cancel, frm.DialogResult)
        End Using
    End Sub

    <Theory>
    <InlineData(5, "Buy Later", "You have 5 days left in your evaluation period.")>
    <InlineData(1, "Buy Now", "You are on the last day of your evaluation period.")>
    Public Sub ClosingWhileEvaluatingShowsTheReminder(ByVal intDaysLeft As Integer, ByVal strButton As String, ByVal strLine As String)
        File.Delete(m_strEvaluationFile)
        ' Turning Eval on with days left makes closing the workspace show the FBuyNow reminder.
        MGlobalVariables.Global.Eval = True
        MGlobalVariables.Global.TrialDaysLeft = intDaysLeft
        Dim strShown As String = Nothing
        Dim objButtonSize As Size
        Dim blnBackground As Boolean
        ' A separate workspace is shown and exited here, not the shared one from
        ' Program.Workspace.
        Dim objWorkspace As New FWorkspace
        objWorkspace.Show()
        Dialogs.Answer = Sub(f)
                             Dim frm = CType(f, FBuyNow)
                             strShown = frm.lblTrialDaysLeft.Text
                             objButtonSize = frm.picBuyNow.Image.Size
                             blnBackground = frm.pnlBase.BackgroundImage IsNot Nothing
                             Dim objButton = If(strButton = "Buy Now", frm.picBuyNow, frm.picBuyLater)
                             ' Picture boxes have no PerformClick, so the protected OnClick is
                             ' invoked through reflection to raise Click.
                             GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(objButton, {EventArgs.Empty})
                         End Sub
        objWorkspace.mnuExit.PerformClick()
        Assert.Equal(strLine, strShown)
        Assert.Equal(New Size(112, 31), objButtonSize)
        Assert.True(blnBackground)
        ' Either button lets the workspace finish closing.
        Assert.True(objWorkspace.IsDisposed)
        ' Buy Now reports through a message box, which Dialogs records and closes.
        If strButton = "Buy Now" Then Assert.Equal({"Purchasing is not available in this version."}, Dialogs.Messages)
        Assert.True(MGlobalVariables.Global.Eval)
    End Sub
End Class
