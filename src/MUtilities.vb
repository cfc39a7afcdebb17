Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml

''' <summary>
''' Shared helpers: font and colour strings, text measuring, saving properties, pauses and the
''' evaluation period.
''' </summary>
Module MUtilities

    Private m_strModuleName As String = "MUtilities"
    Private Const EVALUATION_FILE As String = "evaluation.dat"
    Private Const EVALUATION_EXPIRED_DAYS As Integer = 30

#Region "Fonts"

    ''' <summary>
    ''' The default worksheet font (Arial, Regular) as a short string such as "Arial, 12pt".
    ''' </summary>
    Public Function GetDefaultWorksheetFontString(ByVal sngSize As Single) As String
        Try
            Return GetShortStringFromFont(GetDefaultWorksheetFont(sngSize))
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' The default worksheet font: Arial, Regular, in the given point size.
    ''' </summary>
    Public Function GetDefaultWorksheetFont(ByVal sngSize As Single) As Font
        Try
            Return GetSafeFont("Arial", sngSize, FontStyle.Regular)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' True when the string is not empty and parses to a Font.
    ''' </summary>
    Public Function IsValidFont(ByVal strFont As String) As Boolean
        Try
            Return ParseFont(strFont) IsNot Nothing
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parses a short font string ("Arial, 12pt, style=Bold"); Nothing when it cannot be parsed.
    ''' </summary>
    Public Function GetFontFromShortString(ByVal strFont As String) As Font
        Try
            Return ParseFont(strFont)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Formats a Font as a short font string ("Arial, 12pt, style=Bold").
    ''' </summary>
    Public Function GetShortStringFromFont(ByVal objFont As Font) As String
        Try
            If objFont Is Nothing Then Return String.Empty
            ' Mono writes the size in the current culture ("10,5pt"), so format under the invariant one.
            Dim objCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Try
                Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
                Return TypeDescriptor.GetConverter(GetType(Font)).ConvertToInvariantString(objFont)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = objCulture
            End Try
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Returns the short form of a short or long ("[Font: Name=Arial, Size=12, ...]") font string;
    ''' String.Empty when it is neither.
    ''' </summary>
    Public Function GetShortFontString(ByVal strFont As String) As String
        Try
            Dim objFont As Font = ParseFont(strFont)
            If objFont Is Nothing Then Return String.Empty
            Return GetShortStringFromFont(objFont)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Creates the font, falling back to the generic sans serif family when the family is
    ''' missing or lacks the style, then to Regular.
    ''' </summary>
    Public Function GetSafeFont(ByVal strName As String, ByVal sngSize As Single, ByVal objStyle As FontStyle) As Font
        Try
            Dim objFamily As FontFamily = Nothing
            Try
                objFamily = New FontFamily(strName)
            Catch
                objFamily = Nothing
            End Try
            If objFamily IsNot Nothing AndAlso objFamily.IsStyleAvailable(objStyle) Then
                Return New Font(objFamily, sngSize, objStyle)
            End If
            objFamily = FontFamily.GenericSansSerif
            If objFamily.IsStyleAvailable(objStyle) Then Return New Font(objFamily, sngSize, objStyle)
            Return New Font(objFamily, sngSize, FontStyle.Regular)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return New Font(FontFamily.GenericSansSerif, sngSize)
        End Try
    End Function

    ''' <summary>
    ''' Creates and disposes a throwaway font so font creation is warmed up before properties load.
    ''' </summary>
    Public Sub CatchFontError()
        Try
            Dim objFont As New Font(FontFamily.GenericSansSerif, 10)
            objFont.Dispose()
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parses a short font string ("," or ";" separators) or the long Font.ToString form.
    ''' Returns Nothing when the string is empty or cannot be parsed.
    ''' </summary>
    Private Function ParseFont(ByVal strFont As String) As Font
        If strFont Is Nothing Then Return Nothing
        strFont = strFont.Trim
        If strFont.Length = 0 Then Return Nothing

        Dim objMatch As Match = Regex.Match(strFont, "^\[Font:\s*Name=(?<name>[^,]+),\s*Size=(?<size>\d+([.,]\d+)?)(,\s*Units=(?<unit>\d+))?(,.*)?\]$", RegexOptions.IgnoreCase)
        If objMatch.Success Then
            Dim sngSize As Single
            If Not Single.TryParse(objMatch.Groups("size").Value.Replace(","c, "."c), NumberStyles.Float, CultureInfo.InvariantCulture, sngSize) OrElse sngSize <= 0 Then Return Nothing
            Dim objUnit As GraphicsUnit = GraphicsUnit.Point
            Try
                If objMatch.Groups("unit").Success Then objUnit = CType(Integer.Parse(objMatch.Groups("unit").Value), GraphicsUnit)
                Return New Font(objMatch.Groups("name").Value.Trim, sngSize, FontStyle.Regular, objUnit)
            Catch
                Return Nothing
            End Try
        End If

        ' Mono's converter takes "Arial; 12pt" as a font named "Arial; 12pt", so ";" becomes ",".
        Try
            Return TryCast(TypeDescriptor.GetConverter(GetType(Font)).ConvertFromInvariantString(strFont.Replace(";"c, ","c)), Font)
        Catch
            Return Nothing
        End Try
    End Function

#End Region

#Region "Colours"

    ''' <summary>
    ''' True when the string is not empty and parses to a colour other than Color.Empty.
    ''' </summary>
    Public Function IsValidColor(ByVal strColor As String) As Boolean
        Try
            Return Not ParseColor(strColor).IsEmpty
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parses a short ("Red", "10, 20, 30") or long ("Color [Red]") colour string; Color.Empty when
    ''' it cannot be parsed.
    ''' </summary>
    Public Function GetColorFromString(ByVal strColor As String) As Color
        Try
            Return ParseColor(strColor)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return Color.Empty
        End Try
    End Function

    ''' <summary>
    ''' Returns the short form ("Red", "10, 20, 30") of a short or long colour string;
    ''' String.Empty when it is neither.
    ''' </summary>
    Public Function GetShortColorString(ByVal strColor As String) As String
        Try
            Dim objColor As Color = ParseColor(strColor)
            If objColor.IsEmpty Then Return String.Empty
            Return TypeDescriptor.GetConverter(GetType(Color)).ConvertToInvariantString(objColor)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Parses the short ColorConverter form or the long Color.ToString forms
    ''' ("Color [Red]", "Color [A=255, R=10, G=20, B=30]"). Color.Empty when it cannot be parsed.
    ''' </summary>
    Private Function ParseColor(ByVal strColor As String) As Color
        If strColor Is Nothing Then Return Color.Empty
        strColor = strColor.Trim
        If strColor.Length = 0 Then Return Color.Empty

        Dim objMatch As Match = Regex.Match(strColor, "^Color\s*\[(?<inner>.*)\]$", RegexOptions.IgnoreCase)
        If objMatch.Success Then
            strColor = objMatch.Groups("inner").Value.Trim
            Dim objArgb As Match = Regex.Match(strColor, "^A=(?<a>\d+),\s*R=(?<r>\d+),\s*G=(?<g>\d+),\s*B=(?<b>\d+)$", RegexOptions.IgnoreCase)
            If objArgb.Success Then
                Try
                    Return Color.FromArgb(Integer.Parse(objArgb.Groups("a").Value), Integer.Parse(objArgb.Groups("r").Value), _
                        Integer.Parse(objArgb.Groups("g").Value), Integer.Parse(objArgb.Groups("b").Value))
                Catch
                    Return Color.Empty
                End Try
            End If
            If strColor.Length = 0 OrElse String.Compare(strColor, "Empty", True) = 0 Then Return Color.Empty
        End If

        Try
            Dim objValue As Object = TypeDescriptor.GetConverter(GetType(Color)).ConvertFromInvariantString(strColor)
            If TypeOf objValue Is Color Then Return CType(objValue, Color)
        Catch
        End Try
        Return Color.Empty
    End Function

#End Region

#Region "Values and text"

    ''' <summary>
    ''' True for "Yes" (any case), otherwise False.
    ''' </summary>
    Public Function GetBooleanFromYesNo(ByVal strValue As String) As Boolean
        Try
            Return strValue IsNot Nothing AndAlso String.Compare(strValue.Trim, "Yes", True) = 0
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Boolean.TryParse of the string; False when it does not parse.
    ''' </summary>
    Public Function GetBooleanFromString(ByVal strValue As String) As Boolean
        Try
            Dim blnValue As Boolean
            If Boolean.TryParse(strValue, blnValue) Then Return blnValue
            Return False
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the text in the given case: "UPPERCASE", "lowercase", or unchanged ("Original").
    ''' </summary>
    Public Function GetTextCase(ByVal strText As String, ByVal strCase As String) As String
        Try
            If strText Is Nothing Then Return String.Empty
            Select Case strCase
                Case "UPPERCASE" : Return strText.ToUpper
                Case "lowercase" : Return strText.ToLower
                Case Else : Return strText
            End Select
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return strText
        End Try
    End Function

    ''' <summary>
    ''' Width of the text in pixels (96 dpi, zoom 1), with 2 pixels added so it is not clipped.
    ''' </summary>
    Public Function GetStringWidth(ByVal strText As String, ByVal objFont As Font) As Single
        Try
            If String.IsNullOrEmpty(strText) OrElse objFont Is Nothing Then Return 0
            Using objBitmap As Bitmap = New Bitmap(1, 1)
                objBitmap.SetResolution(96, 96)
                Using objGraphics As Graphics = Graphics.FromImage(objBitmap)
                    Dim objFormat As StringFormat = CType(StringFormat.GenericTypographic.Clone, StringFormat)
                    objFormat.FormatFlags = objFormat.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
                    Return objGraphics.MeasureString(strText, objFont, PointF.Empty, objFormat).Width + 2
                End Using
            End Using
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Height in pixels needed to draw the label's text in its font, wrapped within its width.
    ''' </summary>
    Public Function GetLabelHeight(ByVal objLabel As CLabel) As Single
        Try
            If objLabel Is Nothing OrElse objLabel.Font Is Nothing Then Return 0
            Dim strText As String = objLabel.Text
            If String.IsNullOrEmpty(strText) Then strText = " "
            ' A little narrower than the label, since text drawn at another zoom may wrap sooner.
            Dim intWidth As Integer = Math.Max(1, CInt(objLabel.Width * 0.95))
            Using objBitmap As Bitmap = New Bitmap(1, 1)
                objBitmap.SetResolution(96, 96)
                Using objGraphics As Graphics = Graphics.FromImage(objBitmap)
                    Return objGraphics.MeasureString(strText, objLabel.Font, intWidth).Height
                End Using
            End Using
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return 0
        End Try
    End Function

#End Region

#Region "Saving, pausing and evaluation"

    ''' <summary>
    ''' Writes one Property element (Name, Type, Value) for each public, non-indexed property of obj.
    ''' </summary>
    Public Sub SaveProperties(ByVal objWriter As System.Xml.XmlTextWriter, ByVal obj As Object)
        Try
            If objWriter Is Nothing OrElse obj Is Nothing Then Exit Sub
            For Each objProperty As Reflection.PropertyInfo In obj.GetType.GetProperties()
                If objProperty.GetIndexParameters.Length > 0 OrElse Not objProperty.CanRead Then Continue For
                Dim objValue As Object = objProperty.GetValue(obj, Nothing)
                objWriter.WriteStartElement("Property")
                objWriter.WriteElementString("Name", objProperty.Name)
                objWriter.WriteElementString("Type", objProperty.PropertyType.Name)
                If objValue Is Nothing Then
                    objWriter.WriteElementString("Value", String.Empty)
                ElseIf TypeOf objValue Is CPropertiesBase Then
                    ' Nested options (Headings, WBBorder) go one level deeper.
                    SaveProperties(objWriter, objValue)
                Else
                    objWriter.WriteElementString("Value", objValue.ToString)
                End If
                objWriter.WriteEndElement()
            Next
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Waits the given number of milliseconds while keeping the UI responsive.
    ''' </summary>
    Public Sub Pause(ByVal intMilliseconds As Integer)
        Try
            Dim objWatch As Stopwatch = Stopwatch.StartNew
            Do While objWatch.ElapsedMilliseconds < intMilliseconds
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Whole days since the first run, recorded in evaluation.dat in the application data folder
    ''' on the first call. A file that cannot be read counts as an expired evaluation (30 days).
    ''' </summary>
    Public Function GetElapsedEvaluationDays() As Integer
        Try
            Dim strPath As String = Path.Combine(MStart.Workspace.ApplicationDataFolder, EVALUATION_FILE)
            If Not File.Exists(strPath) Then
                File.WriteAllText(strPath, DateTime.Today.Ticks.ToString(CultureInfo.InvariantCulture))
                Return 0
            End If

            Dim lngTicks As Long
            If Not Long.TryParse(File.ReadAllText(strPath).Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, lngTicks) _
                OrElse lngTicks < DateTime.MinValue.Ticks OrElse lngTicks > DateTime.MaxValue.Ticks Then
                Return EVALUATION_EXPIRED_DAYS
            End If

            Return Math.Max(0, (DateTime.Today - New DateTime(lngTicks).Date).Days)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return EVALUATION_EXPIRED_DAYS
        End Try
    End Function

#End Region

End Module
