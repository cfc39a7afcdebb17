Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml

''' <summary>
''' Base of every activity: its pages with header and footer, zoom and current page, drawing a
''' page on screen or paper, and the common part of the saved file. Public members that may be
''' Nothing are fields, since SaveSpecificProperties writes every public property with ToString.
''' </summary>
Public Class CActivity

    Private m_strModuleName As String = "CActivity"
    Private Const FooterHeight As Single = 30
    Private m_intPrintPage As Integer

    Public ActivityName As String = String.Empty
    Public ActivityTitle As String = String.Empty
    Public ActivityFilePath As String = String.Empty
    Public ActivityIsDirty As Boolean
    Public LoadingProperties As Boolean
    Public Pages As New CPageCollection
    Public Zoom As Single = 1
    Public CurrentPage As Integer
    Public PageGraphics As Graphics
    Public DocumentProperties As New CDocumentProperties
    Public Quotation As String = String.Empty

    Private _headers As New CHeaders
    <PropGridX.PropertyOrder(5), PropGridX.DisplayName("Header")> _
    Public Property Headers() As CHeaders
        Get
            Return _headers
        End Get
        Set(ByVal Value As CHeaders)
            _headers = Value
        End Set
    End Property

    Public Sub New()
        AddHandler Headers.DocumentRefresh, AddressOf Me.DocumentRefresh
    End Sub

#Region " Overridables "
    Public Overridable Sub Initiate()
    End Sub

    Public Overridable Sub Initiate(ByVal strFilePath As String)
    End Sub

    Public Overridable Sub InitiateFromWizard(ByVal struct As MyStructures.WizardOptions)
    End Sub

    Public Overridable Sub SelectDataFile(ByVal name As String)
    End Sub

    Public Overridable Sub GenerateNew()
    End Sub

    Public Overridable Sub GenerateFromFile()
    End Sub

    Public Overridable Sub Generate()
    End Sub

    Public Overridable Sub Refresh()
    End Sub

    Public Overridable Sub SaveSpecificProperties(ByVal objXMLTextWriter As XmlTextWriter, ByVal blnSaveSettingsOnly As Boolean)
    End Sub

    ''' <summary>Draws the activity's own content of one page.</summary>
    Public Overridable Sub Draw(ByVal intPageNumber As Integer, ByVal objGraphics As Graphics, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer, ByVal sngZoom As Single, ByVal objStringFormat As StringFormat)
    End Sub

    Public Overridable Sub DrawPage()
    End Sub

    Public Overridable Sub ReDrawPage()
    End Sub

    Public Overridable Function GetDisplay() As UserControl
        Return Nothing
    End Function

    Public Overridable Sub CloseDisplay()
    End Sub

    Public Overridable Function GetPropertyGrid() As PropertyGrid
        Return Nothing
    End Function

    Public Overridable Sub RefreshPropertyGrid()
    End Sub

    Public Overridable Sub RefreshDataFiles()
    End Sub

    Public Overridable Sub CloseActivity()
        Try
            Pages.Clear()
            If Not PageGraphics Is Nothing Then PageGraphics.Dispose()
            PageGraphics = Nothing
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
#End Region

#Region " Option events "
    ''' <summary>A display option changed: lay out and draw again, unless settings are being loaded.</summary>
    Public Sub DocumentRefresh(ByVal sender As Object, ByVal e As EventArgs)
        If Not LoadingProperties Then Me.Refresh()
    End Sub

    ''' <summary>An option that changes the puzzle itself changed: build a new one.</summary>
    Public Sub DocumentGenerate(ByVal sender As Object, ByVal e As EventArgs)
        If Not LoadingProperties Then Me.Generate()
    End Sub
#End Region

#Region " Pages "
    ''' <summary>
    ''' Adds a page. The first page's header holds the title and the instructions; the work area
    ''' lies between the header and the footer.
    ''' </summary>
    Public Sub AddNewPage()
        Try
            Dim objPage As New CPage
            With DocumentProperties
                objPage.Left = .MarginLeft
                objPage.Width = .BoundsWidth - .MarginLeft - .MarginRight
                objPage.Header.Left = objPage.Left
                objPage.Header.Width = objPage.Width
                objPage.Header.Top = .MarginTop
                objPage.Header.Cells.Add(New CCell)
                If Pages.Count = 0 Then
                    AddHeaderLabel(objPage, Headers.FirstPageHeader.Title.TitleText, MUtilities.GetSafeFont("Arial", 18, FontStyle.Bold), StringAlignment.Center)
                    AddHeaderLabel(objPage, Headers.FirstPageHeader.Instructions, MUtilities.GetDefaultWorksheetFont(11), StringAlignment.Near)
                End If
                objPage.WorkArea.Left = objPage.Left
                objPage.WorkArea.Width = objPage.Width
                objPage.WorkArea.Top = objPage.Header.Top + objPage.Header.Height
                objPage.WorkArea.Height = .BoundsHeight - .MarginBottom - FooterHeight - objPage.WorkArea.Top
            End With
            Pages.Add(objPage)
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Private Sub AddHeaderLabel(ByVal objPage As CPage, ByVal strText As String, ByVal objFont As Font, ByVal objAlignment As StringAlignment)
        If strText.Trim = String.Empty Then Exit Sub
        Dim objLabel As New CLabel
        objLabel.Text = strText
        objLabel.Font = objFont
        objLabel.DrawInRectangle = True
        objLabel.Format.Alignment = objAlignment
        objLabel.Left = objPage.Header.Left
        objLabel.Width = objPage.Header.Width
        objLabel.Top = objPage.Header.Top + objPage.Header.Height
        objLabel.Height = MUtilities.GetLabelHeight(objLabel) + 4
        objPage.Header.Cells(0).Labels.Add(objLabel)
        objPage.Header.Height += objLabel.Height + 10
    End Sub

    ''' <summary>Back to one empty page, before the layout is done again.</summary>
    Public Sub SetupDocument()
        Pages.Clear()
        AddNewPage()
    End Sub

    ''' <summary>
    ''' Draws one page: white paper on screen, the header, the footer with the quotation, then the
    ''' activity's content for that page number.
    ''' </summary>
    Public Sub PageDraw(ByVal objPage As CPage, ByVal objGraphics As Graphics, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer, ByVal sngZoom As Single, ByVal blnScreen As Boolean)
        Try
            Dim intPageNumber As Integer
            For intPageNumber = 0 To Pages.Count - 1
                If Pages(intPageNumber) Is objPage Then Exit For
            Next
            objGraphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            If blnScreen Then objGraphics.Clear(Color.White)

            For Each objLabel As CLabel In objPage.Header.Cells(0).Labels
                objLabel.Draw(objGraphics, intLeftOffSet, intTopOffSet, sngZoom)
            Next

            Dim objFooter As New CLabel
            objFooter.Text = Quotation
            objFooter.Font = MUtilities.GetSafeFont("Arial", 9, FontStyle.Italic)
            objFooter.FontColor = Color.DimGray
            objFooter.Format.Alignment = StringAlignment.Center
            objFooter.Left = objPage.Left
            objFooter.Width = objPage.Width
            objFooter.Top = DocumentProperties.BoundsHeight - DocumentProperties.MarginBottom - FooterHeight + 8
            objFooter.Height = FooterHeight - 8
            objFooter.Draw(objGraphics, intLeftOffSet, intTopOffSet, sngZoom)

            Me.Draw(intPageNumber, objGraphics, intLeftOffSet, intTopOffSet, sngZoom, New StringFormat)
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>Shows the options of this activity in the grid, in their PropertyOrder.</summary>
    Public Sub PropertyGridLayout(ByVal objGrid As PropertyGrid)
        Try
            objGrid.PropertySort = PropertySort.NoSort
            objGrid.SelectedObject = Me
            objGrid.Refresh()
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
#End Region

#Region " Quotation and printing "
    ''' <summary>Picks a random line of the quotations file beside the program for the footer.</summary>
    Public Sub GetNewQuotation()
        Try
            Dim strPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "quotations.txt")
            If Not File.Exists(strPath) Then Exit Sub
            Dim objLines As New List(Of String)
            For Each strLine As String In File.ReadAllLines(strPath)
                If strLine.Trim <> String.Empty Then objLines.Add(strLine.Trim)
            Next
            If objLines.Count > 0 Then Quotation = objLines(New Random().Next(objLines.Count))
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>Takes the page size and margins from the default printer, when there is one.</summary>
    Public Sub GetPrintSettings()
        Try
            If PrinterSettings.InstalledPrinters.Count = 0 Then Exit Sub
            Dim objSettings As PageSettings = New PrinterSettings().DefaultPageSettings
            ' The paper size, not Bounds: Mono's Bounds leave out the margins.
            If objSettings.Landscape Then
                DocumentProperties.BoundsWidth = objSettings.PaperSize.Height
                DocumentProperties.BoundsHeight = objSettings.PaperSize.Width
            Else
                DocumentProperties.BoundsWidth = objSettings.PaperSize.Width
                DocumentProperties.BoundsHeight = objSettings.PaperSize.Height
            End If
            DocumentProperties.MarginLeft = objSettings.Margins.Left
            DocumentProperties.MarginRight = objSettings.Margins.Right
            DocumentProperties.MarginTop = objSettings.Margins.Top
            DocumentProperties.MarginBottom = objSettings.Margins.Bottom
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>A document whose pages are drawn by PageDraw, one after the other.</summary>
    Public Function GetPrintDocument() As PrintDocument
        Dim objDocument As New PrintDocument
        objDocument.DocumentName = ActivityTitle
        AddHandler objDocument.BeginPrint, AddressOf PrintDocument_BeginPrint
        AddHandler objDocument.PrintPage, AddressOf PrintDocument_PrintPage
        Return objDocument
    End Function

    Private Sub PrintDocument_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
        m_intPrintPage = 0
    End Sub

    ''' <summary>
    ''' Draws the page as the screen does, on an image twice the page's size (about 200 dpi), then
    ''' prints the image: Mono's printer graphics misplace and clip text drawn on them directly.
    ''' </summary>
    Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Using objImage As New Bitmap(CInt(DocumentProperties.BoundsWidth * 2), CInt(DocumentProperties.BoundsHeight * 2))
            Using objGraphics As Graphics = Graphics.FromImage(objImage)
                PageDraw(Pages(m_intPrintPage), objGraphics, 0, 0, 2, True)
            End Using
            e.Graphics.DrawImage(objImage, -e.PageSettings.HardMarginX, -e.PageSettings.HardMarginY, DocumentProperties.BoundsWidth, DocumentProperties.BoundsHeight)
        End Using
        m_intPrintPage += 1
        e.HasMorePages = m_intPrintPage < Pages.Count
    End Sub
#End Region

#Region " Saving and loading "
    ''' <summary>
    ''' Writes the activity to an XML file in the ValriTec namespace: the common part, then what
    ''' SaveSpecificProperties writes. A full save makes the file the activity's own.
    ''' </summary>
    Public Sub SaveActivity(ByVal strFilePath As String, ByVal blnSaveSettingsOnly As Boolean)
        Dim objWriter As XmlTextWriter = Nothing
        Try
            objWriter = New XmlTextWriter(strFilePath, System.Text.Encoding.UTF8)
            objWriter.Formatting = Formatting.Indented
            objWriter.WriteStartDocument()
            objWriter.WriteStartElement("Activity", "ValriTec")
            objWriter.WriteStartElement("Common")
            objWriter.WriteElementString("ActivityName", ActivityName)
            objWriter.WriteElementString("Title", Headers.FirstPageHeader.Title.TitleText)
            objWriter.WriteElementString("Instructions", Headers.FirstPageHeader.Instructions)
            objWriter.WriteElementString("Quotation", Quotation)
            objWriter.WriteEndElement()
            Me.SaveSpecificProperties(objWriter, blnSaveSettingsOnly)
            objWriter.WriteEndElement()
            objWriter.WriteEndDocument()
            objWriter.Close()
            objWriter = Nothing
            If Not blnSaveSettingsOnly Then
                ActivityFilePath = strFilePath
                ActivityTitle = Path.GetFileName(strFilePath)
                ActivityIsDirty = False
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        Finally
            If Not objWriter Is Nothing Then objWriter.Close()
        End Try
    End Sub

    ''' <summary>Reads back the title, instructions and quotation that SaveActivity wrote.</summary>
    Public Sub LoadCommonActivitySettings(ByVal strFilePath As String)
        Try
            Dim objDoc As New XmlDocument
            objDoc.XmlResolver = Nothing
            Using objStream As New FileStream(strFilePath, FileMode.Open, FileAccess.Read)
                objDoc.Load(objStream)
            End Using
            Dim objNames As New XmlNamespaceManager(objDoc.NameTable)
            objNames.AddNamespace("v", "ValriTec")
            Dim objCommon As XmlNode = objDoc.SelectSingleNode("/v:Activity/v:Common", objNames)
            If objCommon Is Nothing Then Exit Sub
            For Each objNode As XmlNode In objCommon.ChildNodes
                Select Case objNode.LocalName
                    Case "Title"
                        Headers.FirstPageHeader.Title.TitleText = objNode.InnerText
                    Case "Instructions"
                        Headers.FirstPageHeader.Instructions = objNode.InnerText
                    Case "Quotation"
                        Quotation = objNode.InnerText
                End Select
            Next
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' Page size and margins in hundredths of an inch (Letter by default); GetPrintSettings takes them from the printer.
''' </summary>
Public Class CDocumentProperties

    Private _boundsWidth As Single = 850
    Public Property BoundsWidth() As Single
        Get
            Return _boundsWidth
        End Get
        Set(ByVal Value As Single)
            _boundsWidth = Value
        End Set
    End Property

    Private _boundsHeight As Single = 1100
    Public Property BoundsHeight() As Single
        Get
            Return _boundsHeight
        End Get
        Set(ByVal Value As Single)
            _boundsHeight = Value
        End Set
    End Property

    Private _marginLeft As Single = 50
    Public Property MarginLeft() As Single
        Get
            Return _marginLeft
        End Get
        Set(ByVal Value As Single)
            _marginLeft = Value
        End Set
    End Property

    Private _marginRight As Single = 50
    Public Property MarginRight() As Single
        Get
            Return _marginRight
        End Get
        Set(ByVal Value As Single)
            _marginRight = Value
        End Set
    End Property

    Private _marginTop As Single = 50
    Public Property MarginTop() As Single
        Get
            Return _marginTop
        End Get
        Set(ByVal Value As Single)
            _marginTop = Value
        End Set
    End Property

    Private _marginBottom As Single = 50
    Public Property MarginBottom() As Single
        Get
            Return _marginBottom
        End Get
        Set(ByVal Value As Single)
            _marginBottom = Value
        End Set
    End Property
End Class
