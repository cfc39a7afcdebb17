''' <summary>
''' The word bank: the placed words in columns, in the chosen case and order, optionally numbered
''' and framed, on the page that ActivityLayout picks for it.
''' </summary>
Public Class CWordBank

    ''' <summary>
    ''' Passed to HandleException so that errors name this class.
    ''' </summary>
    Private m_strModuleName As String = "CWordBank"
    ''' <summary>
    ''' The gap in page units between the frame and the words. It is counted twice in each
    ''' direction, once for each edge.
    ''' </summary>
    Private Const Padding As Single = 8
    ''' <summary>
    ''' Set by Build. Draw compares the page being painted against it, so the word bank appears only
    ''' on the page it was laid out for.
    ''' </summary>
    Private m_intPageNumber As Integer
    ''' <summary>
    ''' Has no cells until Build replaces it, so a Draw before any Build paints nothing.
    ''' </summary>
    Private m_objTable As New CTable

    Private _visible As Boolean
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal Value As Boolean)
            _visible = Value
        End Set
    End Property

    ''' <summary>The height the word bank needs for these words in this many columns.</summary>
    Public Function GetRequiredSpace(ByVal sngWidth As Single, ByVal objWords As CWordList, ByVal strTextCase As String, ByVal objFont As Font, ByVal intColumns As Integer) As Single
        Try
            ' Uses the same row count, line height and padding as the frame Build draws, so the
            ' reserved height matches it. For example, 10 words in 4 columns make 3 rows, giving 3
            ' × line height + 16.
            Return GetRowCount(objWords.Count, intColumns) * GetLineHeight(objFont) + 2 * Padding
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Function

    ''' <summary>
    ''' Lays out the words top to bottom in each column, from sngTop on page intPageNumber, with a
    ''' frame around them when strBorderVisible is "Yes".
    ''' </summary>
    Public Sub Build(ByVal sngLeft As Single, ByVal sngWidth As Single, ByVal sngTop As Single, ByVal objWords As CWordList, ByVal intPageNumber As Integer, ByVal objBorderColor As Color, ByVal sngBorderWidth As Single, ByVal strBorderVisible As String, ByVal strTextCase As String, ByVal strWordOrder As String, ByVal objFont As Font, ByVal intColumns As Integer, ByVal objColor As Color, ByVal strNumbered As String)
        Try
            Dim i As Integer
            Dim intRows As Integer = GetRowCount(objWords.Count, intColumns)
            Dim sngLineHeight As Single = GetLineHeight(objFont)
            ' A column count below 1 is treated as 1, both here and in GetRowCount.
            Dim sngColumnWidth As Single = (sngWidth - 2 * Padding) / Math.Max(intColumns, 1)
            ' With no words these arrays are empty and no labels are added, yet the frame is still
            ' one row tall.
            Dim arrWords(objWords.Count - 1) As String
            Dim arrOrder(objWords.Count - 1) As Integer

            For i = 0 To objWords.Count - 1
                arrWords(i) = MUtilities.GetTextCase(objWords(i).Word, strTextCase)
                arrOrder(i) = i
            Next
            ' Alphabetical sorts the words themselves and leaves arrOrder as 0, 1, 2 and so on.
            ' Random leaves the words alone and shuffles arrOrder instead. Any other value keeps
            ' the list order.
            If strWordOrder = "Alphabetical" Then
                Array.Sort(arrWords, StringComparer.CurrentCultureIgnoreCase)
            ElseIf strWordOrder = "Random" Then
                Dim objRandom As New CRandomGenerator
                objRandom.RandomNumbers(arrOrder)
            End If

            m_intPageNumber = intPageNumber
            m_objTable = New CTable
            m_objTable.Cells.Add(New CCell)
            For i = 0 To arrWords.Length - 1
                Dim objLabel As New CLabel
                objLabel.Text = arrWords(arrOrder(i))
                ' The number is the display position i + 1, not the item's WordNumber, so numbers
                ' run 1, 2, 3 down each column in turn.
                If MUtilities.GetBooleanFromYesNo(strNumbered) Then objLabel.Text = CStr(i + 1) & ". " & objLabel.Text
                objLabel.Font = objFont
                objLabel.FontColor = objColor
                ' Words fill each column top to bottom: i \ intRows picks the column and i Mod
                ' intRows picks the row. With 3 rows, word 7 goes to column 2, row 1.
                objLabel.Left = sngLeft + Padding + (i \ intRows) * sngColumnWidth
                objLabel.Top = sngTop + Padding + (i Mod intRows) * sngLineHeight
                objLabel.Width = sngColumnWidth
                objLabel.Height = sngLineHeight
                m_objTable.Cells(0).Labels.Add(objLabel)
            Next

            Dim objRectangle As New CRectangle
            objRectangle.Left = sngLeft
            objRectangle.Top = sngTop
            objRectangle.Width = sngWidth
            objRectangle.Height = intRows * sngLineHeight + 2 * Padding
            objRectangle.Color = objBorderColor
            objRectangle.LineWidth = sngBorderWidth
            objRectangle.Visible = MUtilities.GetBooleanFromYesNo(strBorderVisible)
            m_objTable.Rectangles.Add(objRectangle)
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>Draws the word bank when it is visible and belongs to this page.</summary>
    Public Sub Draw(ByVal intPageNumber As Integer, ByVal objGraphics As Graphics, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer, ByVal sngZoom As Single)
        Try
            ' Skips drawing when the word bank is hidden, when another page is being drawn, or
            ' when Build has not run yet.
            If Not Me.Visible Or intPageNumber <> m_intPageNumber Or m_objTable.Cells.Count = 0 Then Exit Sub
            For Each objLabel As CLabel In m_objTable.Cells(0).Labels
                objLabel.Draw(objGraphics, intLeftOffSet, intTopOffSet, sngZoom)
            Next
            ' Frames are drawn after the labels, so a border lies over any text that reaches it.
            For Each objRectangle As CRectangle In m_objTable.Rectangles
                ' A width of 0 is skipped rather than drawn, because a GDI+ pen of width 0 still
                ' draws a one-pixel line.
                If objRectangle.Visible And objRectangle.LineWidth > 0 Then
                    Using objPen As New Pen(objRectangle.Color, objRectangle.LineWidth * sngZoom)
                        objGraphics.DrawRectangle(objPen, objRectangle.Left * sngZoom - intLeftOffSet, objRectangle.Top * sngZoom - intTopOffSet, objRectangle.Width * sngZoom, objRectangle.Height * sngZoom)
                    End Using
                End If
            Next
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Private Function GetRowCount(ByVal intWords As Integer, ByVal intColumns As Integer) As Integer
        ' For example, 10 words in 4 columns give Ceiling(2.5) = 3 rows, and 0 words still give 1
        ' row.
        If intColumns < 1 Then intColumns = 1
        Return Math.Max(CInt(Math.Ceiling(intWords / intColumns)), 1)
    End Function

    Private Function GetLineHeight(ByVal objFont As Font) As Single
        ' The font's line spacing at 96 dpi, plus 4 units of gap between lines.
        Return objFont.GetHeight(96.0F) + 4
    End Function

End Class
