' Runs an activity built from a word list. The display control lists word-list files and shows a
' checklist of words, and its LoadActivityWordList event copies the shown words into WordList and
' then calls Generate. From WordList the class builds the working list of words to use, either
' from the active words or as a capped, optionally shuffled pick of the ticked words, and it marks
' the chosen words active; it also builds a list of placed words. GetMaximumWords and IsRandomized
' are the hooks that set the cap and the order. DrawPage creates a new page bitmap and graphics
' for the current page and zoom, and ReDrawPage paints again through those same graphics, so
' DrawPage must run first.
Option Explicit On
Option Strict On

Imports System.IO

Public Class CWordListActivity
    Inherits CActivity

    ''' <summary>
    ''' Passed to HandleException by every Catch block in this class, so reported errors name this
    ''' class.
    ''' </summary>
    Private m_strModuleName As String = "CWordListActivity"
    Public Display As New UActivityUI

    ''' <summary>
    ''' Full list as loaded from the display; each item's WordNumber equals its index here, which
    ''' LoadWorkingWordList relies on when it marks items active by WordNumber.
    ''' </summary>
    Public WordList As New CWordList
    Public WorkingWordList As New CWordList
    Public PlacedWordList As New CWordList
    Public UnplacedWordList As New CWordList
    Public WordListFilePath As String = String.Empty

    Public Sub New()
        Display.Dock = DockStyle.Fill
        ' Subscribing here ties word loading to the display: whenever it raises
        ' LoadActivityWordList, LoadWordList rebuilds WordList and calls Generate.
        AddHandler Display.LoadActivityWordList, AddressOf LoadWordList
    End Sub

    Public Overrides Sub GenerateNew()
    End Sub

    Public Overrides Function GetDisplay() As System.Windows.Forms.UserControl
        Return Display
    End Function


    Public Overrides Sub CloseDisplay()
        ' References the display holds are cleared before it is disposed; afterwards Display is
        ' Nothing, so later calls that use it fall into their Catch blocks.
        Display.WordList = Nothing
        Display.WordListDataSet = Nothing
        Display.Dispose()
        Display = Nothing
    End Sub

    Public Overrides Function GetPropertyGrid() As System.Windows.Forms.PropertyGrid
        Return Display.PropertyGrid
    End Function

    Public Overrides Sub RefreshPropertyGrid()
        Try

        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overridable hook for the cap on working words; as written here it returns the Integer
    ''' default, 0, which LoadWorkingWordList treats as a cap of one word because its limit check
    ''' runs after the first copy.
    ''' </summary>
    Public Overridable Function GetMaximumWords() As Integer

    End Function

    ''' <summary>
    ''' Overridable hook; returning False, the default here, makes LoadWorkingWordList sort its
    ''' picks back into ticked-list order.
    ''' </summary>
    Public Overridable Function IsRandomized() As Boolean

    End Function

    Public Overrides Sub RefreshDataFiles()
        Try
            Display.RefreshFiles()
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Public Sub ShowWordLists()
        Try
            ' Files are listed only when the configured word-lists folder exists; otherwise the
            ' display is left as it is.
            If Directory.Exists(Workspace.AppSettings.WordListsFolder) Then
                Display.ShowFiles(Workspace.AppSettings.WordListsFolder)
            End If

        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Public Sub ShowWordList()
        Dim intTotalWords As Integer
        Dim item As CWordItem
        Dim strWordListItem As String
        Dim ex As Exception

        Try
            If WordList.Count > 0 Then
                strWordListItem = String.Empty
                Display.BlockClickEvents = True

                Dim intWordCounter As Integer
                For Each item In WordList
                    ' The label numbering is one-based while intTotalWords stays the zero-based
                    ' list-box index, so the third word shows as "3. word" at index 2.
                    intWordCounter = intTotalWords + 1
                    strWordListItem = intWordCounter.ToString + ". " + item.Word
                    Display.CheckedListBox.Items.Add(strWordListItem)
                    If item.Selected Then
                        Display.CheckedListBox.SetItemChecked(intTotalWords, True)
                    End If
                    intTotalWords = intTotalWords + 1
                Next
                Display.BlockClickEvents = False
            End If

        Catch ex
            HandleException(m_strModuleName, ex)

        End Try
    End Sub

    Public Sub LoadWordList(ByVal sender As Object, ByVal e As LoadActivityWordListEventArgs)
        Dim intWordCounter As Integer
        Dim item As CWordItem
        Dim ex As Exception

        Try
            intWordCounter = 0
            WordList.Clear()
            With Display
                ' The list-box row count bounds the loop, so Display.WordList must hold at least
                ' that many entries; each item's WordNumber is set to its position, which later
                ' lookups by WordNumber depend on.
                For intWordCounter = 0 To .CheckedListBox.Items.Count - 1
                    item = New CWordItem
                    item.WordNumber = intWordCounter
                    item.Word = .WordList(intWordCounter).Word
                    item.Clue = .WordList(intWordCounter).Clue
                    item.Selected = .WordList(intWordCounter).Selected
                    WordList.Add(item)
                Next
            End With
            ' Generate runs only after the whole list is copied, so it sees the complete new word
            ' list.
            Me.Generate()

        Catch ex
            HandleException(m_strModuleName, ex)

        End Try
    End Sub

    Public Sub UpdateWordList()
        Dim intWordCounter As Integer
        Dim intWordListTotal As Integer
        Dim intMaxWords As Integer
        Dim bolItemChecked As Boolean
        Dim ex As Exception

        Try
            intWordCounter = 0
            intMaxWords = GetMaximumWords()
            bolItemChecked = False

            ' Iterate through all the items in the list box.
            intWordListTotal = Display.CheckedListBox.Items.Count
            ' Loop though list box items and collect checked ones.
            For intWordCounter = 0 To intWordListTotal - 1
                ' List-box rows and WordList items are matched by index, so this assumes the list
                ' box still shows WordList in the order ShowWordList added it.
                bolItemChecked = Display.CheckedListBox.GetItemChecked(intWordCounter)
                WordList(intWordCounter).Selected = bolItemChecked
            Next

        Catch ex
            HandleException(m_strModuleName, ex)

        End Try
    End Sub

    Public Sub GetWorkingWordList()
        Dim intWordCounter As Integer
        Dim item As CWordItem
        Dim ex As Exception

        Try
            intWordCounter = 0
            WorkingWordList.Clear()
            ' Unlike LoadWorkingWordList, this takes words by their Active flag rather than
            ' Selected, and applies no cap or shuffle, so word-list order is kept.
            For intWordCounter = 0 To WordList.Count - 1
                If WordList(intWordCounter).Active Then
                    item = New CWordItem
                    item.WordNumber = WordList(intWordCounter).WordNumber
                    item.Word = WordList(intWordCounter).Word
                    item.Clue = WordList(intWordCounter).Clue
                    ' A blank or whitespace-only clue falls back to the word itself, so every
                    ' working item has a clue to show.
                    If item.Clue.Trim = String.Empty Then
                        item.Clue = item.Word
                    End If
                    item.Active = WordList(intWordCounter).Active
                    item.Placed = WordList(intWordCounter).Placed
                    WorkingWordList.Add(item)
                End If
            Next

        Catch ex
            HandleException(m_strModuleName, ex)

        End Try
    End Sub

    Public Sub LoadWorkingWordList()
        Dim intWordCounter As Integer
        Dim intMaxWords As Integer
        Dim arrRandomNumbers() As Integer
        ' Empty until words are copied in, so no ticked words give an empty working list.
        Dim arrIntegerList() As Integer = New Integer() {}
        Dim objRandomNumbers As CRandomGenerator
        Dim selwords As CWordList
        Dim selword As CWordItem
        Dim word As CWordItem
        Dim ex As Exception

        Try
            intWordCounter = 0
            intMaxWords = GetMaximumWords()
            WorkingWordList.Clear()
            If WordList.Count < 1 Then
                ' No words to randomize.
                Exit Sub
            End If

            ' select only words from the wordlist that are checked
            selwords = New CWordList
            ' selwords keeps the original WordNumber of each ticked word, so picks made by
            ' position in selwords can still be traced back to WordList.
            For intWordCounter = 0 To WordList.Count - 1
                If WordList(intWordCounter).Selected = True Then
                    selword = New CWordItem
                    selword.WordNumber = WordList(intWordCounter).WordNumber
                    selword.Word = WordList(intWordCounter).Word
                    selword.Clue = WordList(intWordCounter).Clue
                    selwords.Add(selword)
                End If
            Next

            ' Retrieve random numbers to select wordlist words for the puzzle.
            objRandomNumbers = New CRandomGenerator
            ' One slot per ticked word; with none ticked this is an empty array and nothing is
            ' picked.
            ReDim arrRandomNumbers(selwords.Count - 1)
            ' The filled values are used below as indices into selwords, so each must lie from 0
            ' to selwords.Count - 1.
            objRandomNumbers.RandomNumbers(arrRandomNumbers)
            ' Redimension the integer list to the size of the MAXIMUM number of words.
            For intWordCounter = 0 To arrRandomNumbers.Length - 1
                ReDim Preserve arrIntegerList(intWordCounter)
                arrIntegerList(intWordCounter) = arrRandomNumbers(intWordCounter)
                ' The limit is checked after copying, so the loop keeps the first intMaxWords
                ' numbers; with 8 ticked words and a maximum of 5 it copies positions 0 to 4 and
                ' stops.
                If (intWordCounter + 1) >= intMaxWords Then
                    Exit For
                End If
            Next

            ' Sort in alphabetical order.
            If Not IsRandomized() Then
                ' Sorting the picked indices puts the chosen words back in the order they have in
                ' the ticked list instead of the random order.
                Array.Sort(arrIntegerList)
            Else
                ' Otherwise keep the array randomized.
            End If

            ' Create a wordlist of randomized words.
            For intWordCounter = 0 To arrIntegerList.Length - 1
                word = New CWordItem
                word.WordNumber = selwords(arrIntegerList(intWordCounter)).WordNumber
                word.Word = selwords(arrIntegerList(intWordCounter)).Word
                word.Clue = selwords(arrIntegerList(intWordCounter)).Clue
                If word.Clue.Trim = String.Empty Then
                    word.Clue = word.Word
                End If
                word.Active = True
                word.Placed = True
                WorkingWordList.Add(word)
            Next
            ' All words are cleared first and only the picked ones are marked again, so the Active
            ' flags in WordList end up matching the working list.
            For Each word In WordList
                word.Active = False
            Next
            For Each word In WorkingWordList
                ' This indexes WordList by WordNumber, which matches position because LoadWordList
                ' numbers items by their index.
                WordList.Item(word.WordNumber).Active = True
            Next

        Catch ex
            HandleException(m_strModuleName, ex)

        End Try
    End Sub

    Public Sub LoadPlacedWordList()
        Dim item As CWordItem
        Dim tmpitem As CWordItem
        Dim ex As Exception

        Try
            PlacedWordList.Clear()
            If WordList.Count > 0 Then
                ' Built from the Placed flags in WordList rather than from the working list; only
                ' word, clue and number are copied, so the other flags are not carried over.
                For Each tmpitem In WordList
                    If tmpitem.Placed = True Then
                        item = New CWordItem
                        item.Word = tmpitem.Word
                        item.Clue = tmpitem.Clue
                        item.WordNumber = tmpitem.WordNumber
                        PlacedWordList.Add(item)
                    End If
                Next
            End If

        Catch ex
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Public Overrides Sub CloseActivity()
        Try
            ' All lists and the display are released before the base class closes, so the activity
            ' cannot be used after this call.
            WordList = Nothing
            WorkingWordList = Nothing
            PlacedWordList = Nothing
            UnplacedWordList = Nothing
            WordListFilePath = Nothing
            Display.Dispose()
            Display = Nothing
            MyBase.CloseActivity()

        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Displays the current page at its current zoom setting in the display control.
    ''' </summary>
    Public Overrides Sub DrawPage()
        Try
            MUtilities.CatchFontError()

            Dim intstartrow As Integer = 0
            Dim intstartcolumn As Integer = 0

            ' Bounds under 200 are treated as unset and replaced by 850 by 1100; with a zoom under
            ' 0.3 reset to 0.5, the page picture becomes 425 by 550 pixels.
            If DocumentProperties.BoundsWidth < 200 Then
                DocumentProperties.BoundsWidth = 850
            End If
            If DocumentProperties.BoundsHeight < 200 Then
                DocumentProperties.BoundsHeight = 1100
            End If
            If Zoom < 0.3 Then Zoom = 0.5
            Display.picPage.Width = CInt(DocumentProperties.BoundsWidth * Zoom)
            Display.picPage.Height = CInt(DocumentProperties.BoundsHeight * Zoom)
            ' A new 32-bit RGB bitmap replaces the page image on every call (Mono does not show
            ' drawing done on a 24-bit one after it is assigned). PageGraphics is bound
            ' to it here, and ReDrawPage draws through PageGraphics, so DrawPage must run at
            ' least once before ReDrawPage.
            ' The previous page image and its graphics are released before they are replaced.
            If Not PageGraphics Is Nothing Then PageGraphics.Dispose()
            If Not Display.picPage.Image Is Nothing Then Display.picPage.Image.Dispose()
            Display.picPage.Image = New Bitmap(Display.picPage.Width, Display.picPage.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
            PageGraphics = Graphics.FromImage(Display.picPage.Image)

            ' A page index past the end is clamped to the last page so the lookup below stays in
            ' range.
            If CurrentPage > Pages.Count - 1 Then
                CurrentPage = Pages.Count - 1
            End If

            ' Drawing goes into the new bitmap through PageGraphics, and the Refresh below then
            ' shows it.
            PageDraw(Pages.Item(CurrentPage), PageGraphics, intstartcolumn, intstartrow, Zoom, True)

            Display.picPage.Visible = True
            Display.picPage.Refresh()

        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Re-draws the current page at its current zoom setting in the display control.
    ''' </summary>
    Public Overrides Sub ReDrawPage()
        Try
            Dim intstartrow As Integer = 0
            Dim intstartcolumn As Integer = 0

            If CurrentPage > Pages.Count - 1 Then
                CurrentPage = Pages.Count - 1
            End If
            ' Reuses PageGraphics and the bitmap from the last DrawPage, so a changed zoom or page
            ' size does not show until DrawPage runs again.
            PageDraw(Pages.Item(CurrentPage), PageGraphics, intstartcolumn, intstartrow, Zoom, True)

            Display.picPage.Refresh()

        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

End Class
