''' <summary>Title and instructions in the first page's header, quotation in the footer.</summary>
Public Class HeaderTests
    Inherits ProgramTest

    <Fact>
    Public Sub TheTitleFromTheGridIsDrawnAboveTheWorkArea()
        Dim objActivity = NewCrossword()
        ' The title is set through its TypeDescriptor property, the same route a property grid
        ' uses, rather than by assigning Headers.Title directly.
        Dim objTitle = ComponentModel.TypeDescriptor.GetProperties(objActivity.Headers)("Title")
        objTitle.SetValue(objActivity.Headers, "Big Cats")
        ' The first page is kept here so that, after the title is cleared, its old work-area top
        ' can be compared with the page then at index 0. That comparison only passes if the page
        ' is rebuilt.
        Dim objPage = objActivity.Pages(0)
        ' Label 0 of the header's first cell holds the title; label 1 holds the instructions.
        Assert.Equal("Big Cats", objPage.Header.Cells(0).Labels(0).Text)
        ' Layout order is checked top to bottom: the header ends before the work area and the grid
        ' starts inside the work area.
        Assert.True(objPage.WorkArea.Top >= objPage.Header.Top + objPage.Header.Height)
        Assert.True(objActivity.CrosswordTable.Top >= objPage.WorkArea.Top)
        ' BoundsHeight minus MarginBottom is the lowest point content may reach, and the work area
        ' must end strictly above it.
        Assert.True(objPage.WorkArea.Top + objPage.WorkArea.Height < objActivity.DocumentProperties.BoundsHeight - objActivity.DocumentProperties.MarginBottom)
        objTitle.SetValue(objActivity.Headers, "")
        ' With an empty title the header shrinks, so the work area starts higher.
        Assert.True(objActivity.Pages(0).WorkArea.Top < objPage.WorkArea.Top)
    End Sub

    <Theory>
    <InlineData("OK")>
    <InlineData("Cancel")>
    Public Sub TheInstructionsAreEditedInTheTextEditor(ByVal strButton As String)
        Dim objActivity = NewCrossword()
        Dim strOld = objActivity.Headers.Instructions
        Dim objInstructions = ComponentModel.TypeDescriptor.GetProperties(objActivity.Headers)("Instructions")
        ' EditValue opens the instructions editor as a modal form, which the Dialogs timer hands
        ' to the callback below.
        Dim objEditor = CType(objInstructions.GetEditor(GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
        Dim strShown As String = Nothing
        ' The callback records the text the editor opened with, types new text, then clicks OK or
        ' Cancel by its caption.
        Dialogs.Answer = Sub(f)
                             Dim frm = CType(f, FTextEditor)
                             strShown = frm.TextBox.Text
                             frm.TextBox.Text = "Fill in every animal."
                             ModalAnswer.Click(frm, strButton)
                         End Sub
        ' EditValue's return value is stored back through the descriptor. After Cancel it must
        ' equal the old text.
        objInstructions.SetValue(objActivity.Headers, objEditor.EditValue(Nothing, Nothing, strOld))
        Assert.Equal(strOld, strShown)
        Dim strExpected = If(strButton = "OK", "Fill in every animal.", strOld)
        Assert.Equal(strExpected, objActivity.Headers.FirstPageHeader.Instructions)
        ' Both the stored header and the drawn first-page label must follow the chosen button.
        Assert.Equal(strExpected, objActivity.Pages(0).Header.Cells(0).Labels(1).Text)
    End Sub

    <Fact>
    Public Sub TheQuotationComesFromTheShippedFile()
        Dim arrLines = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "quotations.txt"))
        Dim objActivity = NewCrossword()
        ' The quotation must equal one whole line of the file next to the test binaries.
        Assert.Contains(objActivity.Quotation, arrLines)
        ' A pixel counts as DimGray when its summed channel difference is under 120, e.g.
        ' (140,140,140) differs by 3×35 = 105.
        Assert.True(CountPixels(objActivity, Color.DimGray) > 0)
    End Sub
End Class
