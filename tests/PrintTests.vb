Imports System.Drawing.Printing

''' <summary>Print preview and printing every page (a PDF printer stands in for the device).</summary>
Public Class PrintTests
    Inherits ProgramTest

    ''' <summary>Runs the document through a preview controller and returns its page images.</summary>
    Private Function PreviewPages(ByVal objDocument As PrintDocument) As PreviewPageInfo()
        ' PreviewPrintController renders each page to an image instead of a device. Print raises
        ' the document's page events through it, and GetPreviewPageInfo returns one entry per
        ' page.
        Dim objController As New PreviewPrintController
        objDocument.PrintController = objController
        objDocument.Print()
        Return objController.GetPreviewPageInfo()
    End Function

    <Fact>
    Public Sub PrintPreviewShowsEveryPageOfTheAnswerKey()
        Dim objActivity = NewCrossword()
        ' A large clue font pushes the clues onto further pages, so more than one page gets
        ' printed.
        objActivity.Clues.CluesFont = "Arial, 40pt"
        ' With answers shown, the first page is expected to hold red answer letters.
        Workspace.ToggleShowAnswers()
        Dim arrPages As PreviewPageInfo() = Nothing
        Dialogs.Answer = Sub(f)
                             ' The preview dialog is modal, so its document is rendered separately
                             ' inside the callback, and then the dialog is closed.
                             arrPages = PreviewPages(CType(f, PrintPreviewDialog).Document)
                             f.Close()
                         End Sub
        ' Any message box during the preview is recorded in Messages and fails the emptiness
        ' check.
        Dialogs.Messages.Clear()
        Workspace.mnuPrintPreview.PerformClick()
        Assert.Empty(Dialogs.Messages)
        Assert.Equal(objActivity.Pages.Count, arrPages.Length)
        Assert.True(arrPages.Length > 1)
        Assert.True(CountPixels(New Bitmap(arrPages(0).Image), Color.Red) > 50)
    End Sub

    <Fact>
    Public Sub PrintWritesEveryPageToThePrinter()
        Dim strOutput = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' Files already in the output folder are remembered, so only a file written by this print
        ' is picked up.
        Dim arrBefore = If(Directory.Exists(strOutput), Directory.GetFiles(strOutput), {})
        Dim objActivity = NewCrossword()
        objActivity.Clues.CluesFont = "Arial, 40pt"
        Workspace.PrintActivity()
        Dim strPdf As String = Nothing
        ' Polls up to 60 times, 500 ms apart, about 30 seconds in all, for a new file with a
        ' non-zero length.
        For i = 1 To 60
            If Directory.Exists(strOutput) Then strPdf = Directory.GetFiles(strOutput).Except(arrBefore).FirstOrDefault
            If strPdf IsNot Nothing AndAlso New FileInfo(strPdf).Length > 0 Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.NotNull(strPdf)
        ' A non-zero length does not show that writing has finished, hence the extra second before
        ' reading.
        Threading.Thread.Sleep(1000)
        ' A single-byte code page turns each byte into one character, so the raw file can be
        ' searched as text.
        Dim strText = Text.Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(strPdf))
        ' [^s] leaves out "/Type /Pages" tree nodes, so only individual page objects are counted
        ' and compared with the activity's page count.
        Assert.Equal(objActivity.Pages.Count, Text.RegularExpressions.Regex.Matches(strText, "/Type\s*/Page[^s]").Count)
    End Sub
End Class
