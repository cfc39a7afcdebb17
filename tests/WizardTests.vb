''' <summary>A new crossword from the wizard.</summary>
Public Class WizardTests
    Inherits ProgramTest

    <Fact>
    Public Sub TheWizardsTitleWordBankAndListMakeThePuzzle()
        ' The wizard opens modally, so the callback fills in the title, clears the word bank,
        ' picks the list and presses OK.
        Dialogs.Answer = Sub(f)
                             Dim frm = CType(f, FWizard)
                             frm.txtTitle.Text = "Zoo Words"
                             frm.chkWordBank.Checked = False
                             frm.lstWordLists.SelectedItem = "Animals.xml"
                             frm.btnOK.PerformClick()
                         End Sub
        Workspace.mnuNewWizard.PerformClick()
        Dim objActivity = CType(Workspace.Activity, CCrosswordActivity)
        Assert.Equal("Zoo Words", objActivity.Pages(0).Header.Cells(0).Labels(0).Text)
        ' Unchecking the word bank must set the property to "No" and hide the control.
        Assert.Equal("No", objActivity.WordBank.WordBankVisible)
        Assert.False(objActivity.MyWordBank.Visible)
        ' All 12 words of Animals.xml are loaded, and at least 10 of them must be placed in the
        ' grid.
        Assert.Equal(12, objActivity.WordList.Count)
        Assert.True(objActivity.MyCrosswords.Count >= 10)
    End Sub

    <Fact>
    Public Sub CancelCreatesNothing()
        ' After Cancel the workspace must hold no activity.
        Dialogs.Answer = Sub(f) CType(f, FWizard).btnCancel.PerformClick()
        Workspace.mnuNewWizard.PerformClick()
        Assert.Null(Workspace.Activity)
    End Sub
End Class
