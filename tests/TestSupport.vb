<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal windows a job opens while a test runs: message box texts are kept and the
''' box closed; any other modal form is handed to Answer when the test set one.
''' </summary>
Public Class ModalAnswer
    Implements IDisposable

    Private WithEvents m_objTimer As New Timer With {.Interval = 100}
    Private m_objSeen As New List(Of Form)
    Public Answer As Action(Of Form)
    Public Messages As New List(Of String)

    Public Sub New()
        m_objTimer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_objTimer.Tick
        For Each objForm As Form In Application.OpenForms.Cast(Of Form).ToList
            If objForm.Modal AndAlso Not m_objSeen.Contains(objForm) Then
                Dim objText = objForm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If objText IsNot Nothing Then
                    m_objSeen.Add(objForm)
                    Messages.Add(CStr(objText.GetValue(objForm)))
                    objForm.Close()
                ElseIf Answer IsNot Nothing Then
                    m_objSeen.Add(objForm)
                    Answer(objForm)
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_objTimer.Stop()
    End Sub

    ''' <summary>Clicks the button with this text anywhere on the form.</summary>
    Public Shared Sub Click(ByVal objForm As Control, ByVal strText As String)
        For Each objControl As Control In objForm.Controls
            If TypeOf objControl Is Button AndAlso objControl.Text.Replace("&", "") = strText Then
                CType(objControl, Button).PerformClick()
                Exit Sub
            End If
            Click(objControl, strText)
        Next
    End Sub
End Class

''' <summary>Base of the tests: answers dialogs, and closes what the test opened.</summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected ReadOnly Dialogs As New ModalAnswer

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Dialogs.Dispose()
        If MGlobalVariables.Global.ShowAnswers Then Workspace.ToggleShowAnswers()
        Workspace.CloseActivity()
    End Sub
End Class

''' <summary>The program's own workspace, shown, with a crossword made from a word list.</summary>
Public Module Program

    Public ReadOnly Property Workspace() As FWorkspace
        Get
            If Not MStart.Workspace.Visible Then MStart.Workspace.Show()
            Return MStart.Workspace
        End Get
    End Property

    ''' <summary>File > New, then picks the word list file (in strFolder when given).</summary>
    Public Function NewCrossword(Optional ByVal strList As String = "Animals.xml", Optional ByVal strFolder As String = Nothing) As CCrosswordActivity
        Workspace.mnuNew.PerformClick()
        Dim objActivity = CType(Workspace.Activity, CCrosswordActivity)
        If strFolder IsNot Nothing Then objActivity.Display.ShowFiles(strFolder)
        objActivity.SelectDataFile(strList)
        Return objActivity
    End Function

    ''' <summary>Writes a word list file of these words (no clues) to a new folder.</summary>
    Public Function WriteWordList(ByVal ParamArray arrWords() As String) As String
        Dim strFolder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(strFolder)
        File.WriteAllText(Path.Combine(strFolder, "List.xml"), "<WordList>" & String.Concat(arrWords.Select(Function(w) "<Item><Word>" & w & "</Word></Item>")) & "</WordList>")
        Return strFolder
    End Function

    ''' <summary>The letters of the grid read from the numbered square, across or down.</summary>
    Public Function ReadGridWord(ByVal objActivity As CCrosswordActivity, ByVal objWord As CCrossword) As String
        Dim objTable = objActivity.CrosswordTable
        Dim intColumns = objTable.Columns.Count
        Dim intStep = If(objWord.Orientation = "across", 1, intColumns)
        Dim intCell = Enumerable.Range(0, objTable.Cells.Count).First(Function(i) objTable.Cells(i).Labels(0).Text = objWord.IndexNumber.ToString)
        Dim strWord = String.Empty
        Do While intCell < objTable.Cells.Count AndAlso objTable.Cells(intCell).Labels(1).AnswerText <> String.Empty
            strWord &= objTable.Cells(intCell).Labels(1).AnswerText
            If intStep = 1 AndAlso (intCell + 1) Mod intColumns = 0 Then Exit Do
            intCell += intStep
        Loop
        Return strWord
    End Function

    ''' <summary>Counts the page image's pixels near this colour (every other pixel).</summary>
    Public Function CountPixels(ByVal objActivity As CCrosswordActivity, ByVal objColor As Color) As Integer
        Return CountPixels(New Bitmap(objActivity.Display.picPage.Image), objColor)
    End Function

    Public Function CountPixels(ByVal objImage As Bitmap, ByVal objColor As Color) As Integer
        Dim intCount = 0
        For x = 0 To objImage.Width - 1 Step 2
            For y = 0 To objImage.Height - 1 Step 2
                Dim objPixel = objImage.GetPixel(x, y)
                If Math.Abs(CInt(objPixel.R) - objColor.R) + Math.Abs(CInt(objPixel.G) - objColor.G) + Math.Abs(CInt(objPixel.B) - objColor.B) < 120 Then intCount += 1
            Next
        Next
        Return intCount
    End Function
End Module
