''' <summary>New crossword, making it from a word list, options, answer key, pages, close.</summary>
Public Class CrosswordTests
    Inherits ProgramTest

    <Fact>
    Public Sub NewShowsWordListsOptionsAndAnEmptyPage()
        ' Clicking the menu creates the crossword activity. Its display control is put into the
        ' activity panel, and its file list shows the word lists of the folder it was given.
        Workspace.mnuNew.PerformClick()
        Dim objActivity = CType(Workspace.Activity, CCrosswordActivity)
        Assert.Contains(objActivity.Display, Workspace.pnlActivity.Controls.Cast(Of Control))
        Assert.Contains("Animals.xml", objActivity.Display.lstFiles.Items.Cast(Of String))
        ' The converter puts invisible word joiners in front of each display name. They are
        ' stripped here so the names can be compared, in their PropertyOrder order.
        Dim arrNames = New PropGridX.PropertiesDeluxeTypeConverter().GetProperties(objActivity).Cast(Of ComponentModel.PropertyDescriptor).Select(Function(p) p.DisplayName.Replace(ChrW(&H2060), ""))
        Assert.Equal({"General", "Hints", "Clues", "Word Bank", "Numbers", "Header"}, arrNames)
        ' No word list has been picked yet, so there is one empty page and no placed word.
        Assert.Equal(1, objActivity.Pages.Count)
        Assert.Equal(0, objActivity.MyCrosswords.Count)
    End Sub

    <Fact>
    Public Sub PickingAWordListMakesANumberedCrosswordWithCluesAndWordBank()
        Dim objActivity = NewCrossword()
        ' LoadFile adds every word checked and numbered from 1, so all 12 words of the list start
        ' checked.
        Assert.Equal(12, objActivity.Display.CheckedListBox.CheckedItems.Count)
        Assert.Equal("1. ELEPHANT", objActivity.Display.CheckedListBox.Items(0))
        ' Each placed word has exactly one CCrossword, and at least 10 of the 12 words must fit.
        Assert.Equal(objActivity.PlacedWordList.Count, objActivity.MyCrosswords.Count)
        Assert.True(objActivity.MyCrosswords.Count >= 10)
        ' Every placed word must read back from the grid, along its orientation, as the upper-case
        ' word.
        For Each objWord As CCrossword In objActivity.MyCrosswords
            Assert.Equal(objWord.Word.ToUpper, ReadGridWord(objActivity, objWord))
        Next
        Assert.Contains(objActivity.MyCrosswords.Cast(Of CCrossword), Function(w) w.Orientation = "across")
        Assert.Contains(objActivity.MyCrosswords.Cast(Of CCrossword), Function(w) w.Orientation = "down")
        ' There is one clue cell per placed word plus two more cells. The first across cell holds
        ' the heading "Across".
        Assert.Equal(objActivity.MyCrosswords.Count + 2, objActivity.MyClues.CluesAll.Count)
        Assert.Equal("Across", objActivity.MyClues.CluesAcross(0).Labels(1).Text)
        Assert.Contains(objActivity.MyClues.CluesAll.Cast(Of CCell), Function(c) c.Labels(1).Text = "Tallest animal, with a very long neck")
        Assert.True(objActivity.MyWordBank.Visible)
    End Sub

    <Fact>
    Public Sub AWordWithoutACrossingIsNamedAndOnlyPlacedWhenUnconnectedAreAllowed()
        ' "quiz" shares no letter with the other four words, so it cannot cross any of them.
        Dim strFolder = WriteWordList("planet", "plant", "lantern", "net", "quiz")
        Dim objActivity = NewCrossword("List.xml", strFolder)
        ' "quiz" shares no letter with the others: either it or they stay out.
        Dim arrUnplaced = objActivity.WordList.Cast(Of CWordItem).Where(Function(w) Not w.Placed).Select(Function(w) w.Word).ToArray
        ' Some message says the words could not be placed and names every word left unplaced.
        Assert.NotEmpty(arrUnplaced)
        Assert.Contains(Dialogs.Messages, Function(m) m.Contains("could not be placed") AndAlso arrUnplaced.All(Function(w) m.Contains(w)))
        ' Unplaced words get no clue, so the clue cells are the placed words plus the same two
        ' extra cells.
        Assert.Equal(objActivity.WordList.Count - arrUnplaced.Length + 2, objActivity.MyClues.CluesAll.Count)
        ' Setting the option generates the crossword again at once, and afterwards every word,
        ' "quiz" included, is placed.
        objActivity.General.AllowUnconnected = "Yes"
        Assert.All(objActivity.WordList.Cast(Of CWordItem), Sub(w) Assert.True(w.Placed))
        Assert.Contains(objActivity.MyCrosswords.Cast(Of CCrossword), Function(w) w.Word = "quiz")
    End Sub

    <Fact>
    Public Sub GenerateUsesOnlyCheckedWordsUpToTheMaximum()
        Dim objActivity = NewCrossword()
        ' This unchecks items 0, 2, 4, 6, 8 and 10, leaving 6 of the 12 checked.
        For i = 0 To 11 Step 2
            objActivity.Display.CheckedListBox.SetItemChecked(i, False)
        Next
        ' Generating makes only checked (Selected) words Active, so 6 words are active.
        Workspace.mnuGenerate.PerformClick()
        Assert.All(objActivity.WordList.Cast(Of CWordItem).Where(Function(w) w.Active), Sub(w) Assert.True(w.Selected))
        Assert.Equal(6, objActivity.WordList.Cast(Of CWordItem).Count(Function(w) w.Active))
        ' Lowering the maximum to 5 regenerates at once with 5 active words.
        objActivity.General.ActivityMaximumWords = "5"
        Assert.Equal(5, objActivity.WordList.Cast(Of CWordItem).Count(Function(w) w.Active))
        ' A maximum that is not a number is replaced by 25 instead of being refused.
        objActivity.General.ActivityMaximumWords = "many"
        Assert.Equal("25", objActivity.General.ActivityMaximumWords)
        ' With nothing checked, generating places no word, and every message shown is the
        ' could-not-be-placed one.
        For i = 0 To 11
            objActivity.Display.CheckedListBox.SetItemChecked(i, False)
        Next
        Workspace.mnuGenerate.PerformClick()
        Assert.All(Dialogs.Messages, Sub(m) Assert.Contains("could not be placed", m))
        Assert.DoesNotContain(objActivity.WordList.Cast(Of CWordItem), Function(w) w.Active)
    End Sub

    <Fact>
    Public Sub DisplayOptionsRedrawAndSquareSizeRebuilds()
        Dim objActivity = NewCrossword()
        Dim objFirst = objActivity.MyCrosswords(0)
        ' A colour change only redraws, so the first CCrossword is the same object afterwards. An
        ' unknown colour name is ignored and the numbers stay red.
        objActivity.Numbers.NumbersColor = "Red"
        objActivity.Numbers.NumbersColor = "not a colour"
        Assert.Same(objFirst, objActivity.MyCrosswords(0))
        Assert.Equal(Color.Red.ToArgb, objActivity.CrosswordTable.Cells.Cast(Of CCell).First(Function(c) c.Labels(0).Text = "1").Labels(0).FontColor.ToArgb)

        ' With First Letter hints, a letter cell is a hint exactly when it carries a number, that
        ' is, when it starts a word.
        objActivity.Hints.Hints = "First Letter"
        Assert.All(objActivity.CrosswordTable.Cells.Cast(Of CCell).Where(Function(c) c.Labels(1).Text <> ""), Sub(c) Assert.Equal(c.Labels(0).Text <> "", c.Labels(1).Hint))

        ' A square size change rebuilds the crossword, giving new CCrossword objects. With 20, the
        ' activity font becomes 20pt, the numbers font 12pt and each cell 40 wide.
        objActivity.General.SquareSize = "20"
        Assert.NotSame(objFirst, objActivity.MyCrosswords(0))
        Assert.Equal(20, objActivity.General.MyActivityFont.Size)
        Assert.Equal(12, objActivity.Numbers.MyNumbersFont.Size)
        Assert.Equal(40, objActivity.CrosswordTable.Cells(0).Width)
    End Sub

    <Fact>
    Public Sub GridChoicesAndEditorsGiveTheStringsTheSettersTake()
        Dim objActivity = NewCrossword()
        Dim objCase = ComponentModel.TypeDescriptor.GetProperties(objActivity.General)("ActivityTextCase")
        ' The grid's dropdown for text case offers exactly these three strings, and the setter
        ' takes the one chosen.
        Assert.Equal({"UPPERCASE", "lowercase", "Original"}, objCase.Converter.GetStandardValues().Cast(Of String))
        ' Modal editors are answered with OK, so each EditValue returns text that the General
        ' setters parse into a colour or a font.
        Dialogs.Answer = Sub(f) ModalAnswer.Click(f, "OK")
        objActivity.General.AnswerColor = CStr(New EditorColor().EditValue(Nothing, Nothing, "Blue"))
        objActivity.General.ActivityFont = CStr(New EditorFont().EditValue(Nothing, Nothing, "Courier New, 14pt, style=Bold"))
        Assert.Equal(Color.Blue.ToArgb, objActivity.General.MyAnswerColor.ToArgb)
        Assert.Equal(14, objActivity.General.MyActivityFont.Size)
        Assert.True(objActivity.General.MyActivityFont.Bold)
    End Sub

    <Fact>
    Public Sub ShowAnswersDrawsEveryLetterInTheAnswerColour()
        Dim objActivity = NewCrossword()
        ' The answer colour here is red, and no red pixel is drawn before answers are shown. The
        ' menu toggles the global ShowAnswers flag, so a second click removes the red again.
        Assert.Equal(0, CountPixels(objActivity, Color.Red))
        Workspace.mnuShowAnswers.PerformClick()
        Assert.True(MGlobalVariables.Global.ShowAnswers)
        Assert.True(CountPixels(objActivity, Color.Red) > 50)
        Workspace.mnuShowAnswers.PerformClick()
        Assert.Equal(0, CountPixels(objActivity, Color.Red))
    End Sub

    <Fact>
    Public Sub CluesRunningOntoASecondPageAreShownPageByPage()
        Dim objActivity = NewCrossword()
        ' A 40pt clue font makes the clues run onto a second page, which gets its own clue table.
        objActivity.Clues.CluesFont = "Arial, 40pt"
        Assert.True(objActivity.Pages.Count > 1)
        Assert.True(objActivity.MyClues.Tables(1).Cells.Count > 0)
        Workspace.mnuNextPage.PerformClick()
        Assert.Equal(1, objActivity.CurrentPage)
        ' On page 1, Next stays enabled only if a third page exists. Back on page 0, Previous is
        ' disabled.
        Assert.Equal(objActivity.Pages.Count > 2, Workspace.mnuNextPage.Enabled)
        Workspace.mnuPreviousPage.PerformClick()
        Assert.Equal(0, objActivity.CurrentPage)
        Assert.False(Workspace.mnuPreviousPage.Enabled)
    End Sub

    <Fact>
    Public Sub AShorterClueColumnThatBreaksElsewhereStillPlacesEveryClue()
        Dim objActivity = NewCrossword()
        ' Across: a clue too tall for page 1, then 26 one-line clues, filling pages 2 and 3.
        ' Down is shorter in all, but two of its clues never share a page, so it needs page 4.
        objActivity.MyCrosswords.Clear()
        For i = 1 To 30
            ' Clue 1 has 120 words, clues 2 to 27 have one word each (across), and clues 28 to 30
            ' have 70 words each (down).
            Dim intWords = If(i = 1, 120, If(i > 27, 70, 1))
            objActivity.MyCrosswords.Add(New CCrossword With {.Word = "w", .Orientation = If(i > 27, "down", "across"), .IndexNumber = i, .Clue = String.Join(" ", Enumerable.Repeat("clue", intWords))})
        Next
        ' Changing the clue font lays out the clues again from MyCrosswords as it stands, so these
        ' hand-made entries are what get paged.
        objActivity.Clues.CluesFont = "Arial, 20pt"
        ' No message may appear: every clue must fit somewhere, even though the two columns break
        ' at different places.
        Assert.Empty(Dialogs.Messages)
        Assert.Equal(4, objActivity.Pages.Count)
        Assert.Equal(objActivity.Pages.Count, objActivity.MyClues.Tables.Count)
        ' The 32 cells are the 30 clues plus the two extra cells, spread over one table per page.
        Assert.Equal(32, objActivity.MyClues.Tables.Cast(Of CTable).Sum(Function(t) t.Cells.Count))
    End Sub

    <Fact>
    Public Sub CloseRemovesTheDisplay()
        Dim objActivity = NewCrossword()
        ' Closing must also clear the activity's own reference to its display, not only empty the
        ' panel, and must leave Save disabled while no activity is open.
        Workspace.mnuClose.PerformClick()
        Assert.Null(Workspace.Activity)
        Assert.Empty(Workspace.pnlActivity.Controls)
        Assert.Null(objActivity.Display)
        Assert.False(Workspace.mnuSave.Enabled)
    End Sub
End Class
