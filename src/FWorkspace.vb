Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml

''' <summary>
''' Application settings the activities read from the workspace.
''' </summary>
Public Class CAppSettings

    ''' <summary>
    ''' The default sits beside the program, so a base directory "C:\App\" gives "C:\App\Word
    ''' Lists"; FWizard reads this at Load.
    ''' </summary>
    Private _wordListsFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Word Lists")
    Private _zoom As Single = 0.75

    Public Property WordListsFolder() As String
        Get
            Return _wordListsFolder
        End Get
        Set(ByVal Value As String)
            _wordListsFolder = Value
        End Set
    End Property

    Public Property Zoom() As Single
        Get
            Return _zoom
        End Get
        Set(ByVal Value As Single)
            _zoom = Value
        End Set
    End Property

End Class

''' <summary>
''' Main window: hosts the open activity's display and gives each job its menu command.
''' </summary>
Public Class FWorkspace : Inherits Form

    Private m_strModuleName As String = "FWorkspace"
    ''' <summary>
    ''' The same filter serves both the open dialog and the save dialog.
    ''' </summary>
    Private Const m_strFileFilter As String = "Crossword files (*.xml)|*.xml"

    ''' <summary>
    ''' Read by other forms through MStart.Workspace, as FWizard does for the word list folder.
    ''' </summary>
    Public AppSettings As New CAppSettings
    ''' <summary>The open activity, or Nothing.</summary>
    Public Activity As CActivity

    ''' <summary>Per-user data folder; created when missing.</summary>
    Public ReadOnly Property ApplicationDataFolder() As String
        Get
            Dim strFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ZallaLor", "Crossword Factory")
            ' The folder is checked on every read and created when missing, so callers such as
            ' GetElapsedEvaluationDays and SaveSettingsAsDefault can write into it at once.
            If Not Directory.Exists(strFolder) Then Directory.CreateDirectory(strFolder)
            Return strFolder
        End Get
    End Property

    Public ReadOnly Property ApplicationName() As String
        Get
            Return "Crossword Factory"
        End Get
    End Property

    ''' <summary>Help file name; callers prepend Application.StartupPath.</summary>
    Public ReadOnly Property HelpFile() As String
        Get
            Return "\CrosswordFactory.chm"
        End Get
    End Property

    ''' <summary>
    ''' Enables the commands that need an open activity and shows its title in the title bar.
    ''' </summary>
    Public Sub MenuUpdate()
        Try
            ' One flag drives every command that needs an open activity.
            Dim blnOpen As Boolean = Activity IsNot Nothing
            mnuSave.Enabled = blnOpen
            mnuSaveAs.Enabled = blnOpen
            mnuSaveDefault.Enabled = blnOpen
            mnuClose.Enabled = blnOpen
            mnuGenerate.Enabled = blnOpen
            mnuPrint.Enabled = blnOpen
            mnuPrintPreview.Enabled = blnOpen
            mnuShowAnswers.Enabled = blnOpen
            ' The check mark follows the global flag even when nothing is open, because the flag
            ' outlives each activity.
            mnuShowAnswers.Checked = MGlobalVariables.Global.ShowAnswers
            ' Next is enabled only before the last page: with 3 pages, page 1 gives 1 < 2
            ' (enabled) and page 2 gives 2 < 2 (disabled).
            mnuNextPage.Enabled = blnOpen AndAlso Activity.Pages IsNot Nothing AndAlso Activity.CurrentPage < Activity.Pages.Count - 1
            ' Previous is enabled from the second page on; unlike Next it does not look at Pages.
            mnuPreviousPage.Enabled = blnOpen AndAlso Activity.CurrentPage > 0
            If blnOpen Then
                Me.Text = ApplicationName & " - " & Activity.ActivityTitle
            Else
                Me.Text = ApplicationName
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>Closes any open activity and starts a new crossword.</summary>
    Public Sub NewActivity()
        Try
            ' The old display is removed first, and ShowActivity must set Activity before Initiate
            ' and GenerateNew, which run on that field.
            CloseActivity()
            ShowActivity(New CCrosswordActivity)
            Activity.Initiate()
            Activity.GenerateNew()
            MenuUpdate()
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>Starts a new crossword from the wizard's options; Cancel creates nothing.</summary>
    Public Sub NewActivityFromWizard()
        Try
            Using frm As New FWizard
                ' Cancel returns before anything is closed, so the current activity stays open.
                If frm.ShowDialog(Me) <> DialogResult.OK Then Return
                CloseActivity()
                ShowActivity(New CCrosswordActivity)
                Activity.InitiateFromWizard(frm.Options)
                Activity.GenerateNew()
                ' The chosen word list is applied only after GenerateNew has built the activity.
                If Not String.IsNullOrEmpty(frm.Options.DataFilePath) Then
                    Activity.SelectDataFile(frm.Options.DataFilePath)
                End If
                MenuUpdate()
            End Using
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a saved crossword. Refuses (False) a file that is not XML with a root element in
    ''' the ValriTec namespace.
    ''' </summary>
    Public Function OpenActivity(ByVal strFilePath As String) As Boolean
        Try
            Dim blnValid As Boolean = False
            Try
                Dim doc As New XmlDocument
                ' Load or parse errors are caught by the inner Catch, so a bad file gets the
                ' friendly message below rather than the generic error box.
                doc.Load(strFilePath)
                ' The root element's namespace URI must equal this literal exactly; a document
                ' with no root or another namespace is refused.
                blnValid = doc.DocumentElement IsNot Nothing AndAlso doc.DocumentElement.NamespaceURI = "ValriTec"
            Catch
                blnValid = False
            End Try
            If Not blnValid Then
                MessageBox.Show(strFilePath & " is not a Crossword Factory file.", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' The current activity is closed only after the new file has passed the check.
            CloseActivity()
            ShowActivity(New CCrosswordActivity)
            Activity.Initiate(strFilePath)
            ' Saved files go through GenerateFromFile, while new activities use GenerateNew.
            Activity.GenerateFromFile()
            MenuUpdate()
            Return True
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            ' False is also returned when loading fails after the earlier activity was already
            ' closed.
            Return False
        End Try
    End Function

    ''' <summary>Saves to the activity's file, asking for a path when it has none.</summary>
    Public Sub SaveActivity()
        Try
            If Activity Is Nothing Then Return
            ' With no path, the user is asked; a cancelled dialog returns an empty string and
            ' nothing is saved.
            If String.IsNullOrEmpty(Activity.ActivityFilePath) Then
                Dim strFilePath As String = AskSavePath()
                If strFilePath <> String.Empty Then SaveActivityAs(strFilePath)
            Else
                ' The second argument is the flag SaveSettingsAsDefault passes as True.
                Activity.SaveActivity(Activity.ActivityFilePath, False)
                MenuUpdate()
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Public Sub SaveActivityAs(ByVal strFilePath As String)
        Try
            If Activity Is Nothing Then Return
            Activity.SaveActivity(strFilePath, False)
            MenuUpdate()
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>Writes the settings only to ApplicationDataFolder\crossword.xml.</summary>
    Public Sub SaveSettingsAsDefault()
        Try
            If Activity Is Nothing Then Return
            ' The file name is the lowercased ActivityName, so "Crossword" writes crossword.xml
            ' into the per-user folder, which the property creates when missing.
            Activity.SaveActivity(Path.Combine(ApplicationDataFolder, Activity.ActivityName.ToLower & ".xml"), True)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>Removes the display and closes the open activity, if any.</summary>
    Public Sub CloseActivity()
        Try
            If Activity IsNot Nothing Then
                ' The display is taken from the activity before it is closed, so it can still be
                ' removed from the panel.
                Dim ctlDisplay As Control = Activity.GetDisplay()
                If ctlDisplay IsNot Nothing Then pnlActivity.Controls.Remove(ctlDisplay)
                Activity.CloseActivity()
                ' Clearing the field makes the MenuUpdate below disable the activity commands.
                Activity = Nothing
            End If
            MenuUpdate()
        Catch ex As Exception
            ' Even when closing fails, the reference is dropped, so the workspace goes on as if
            ' nothing were open.
            Activity = Nothing
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Public Sub GenerateActivity()
        Try
            ' Does nothing when no activity is open.
            If Activity IsNot Nothing Then Activity.Generate()
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>Switches the answer key on or off and redraws.</summary>
    Public Sub ToggleShowAnswers()
        Try
            ' The flag is global, so the answer key setting carries over to the next activity
            ' opened.
            MGlobalVariables.Global.ShowAnswers = Not MGlobalVariables.Global.ShowAnswers
            If Activity IsNot Nothing Then Activity.DrawPage()
            MenuUpdate()
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Public Sub NextPage()
        ' Moves one page forward; ChangePage clamps the step at the last page.
        ChangePage(1)
    End Sub

    Public Sub PreviousPage()
        ' Moves one page back; ChangePage clamps the step at page 0.
        ChangePage(-1)
    End Sub

    ''' <summary>Shows every page in a print preview. Mono throws when no printer exists.</summary>
    Public Sub PrintPreview()
        Try
            If Activity Is Nothing Then Return
            ' Mono's preview shows an empty dialog rather than failing when there is no printer.
            If PrinterSettings.InstalledPrinters.Count = 0 Then Throw New InvalidPrinterException(New PrinterSettings)
            Using dlg As New PrintPreviewDialog
                dlg.Document = Activity.GetPrintDocument()
                dlg.UseAntiAlias = True
                ' The preview always opens at 800 by 600.
                dlg.Size = New Size(800, 600)
                dlg.ShowDialog(Me)
            End Using
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints every page, on the printer the menu's PrintDialog picked when given, else the
    ''' default printer.
    ''' </summary>
    Public Sub PrintActivity(Optional ByVal objPrinterSettings As PrinterSettings = Nothing)
        Try
            If Activity Is Nothing Then Return
            Dim doc As PrintDocument = Activity.GetPrintDocument()
            ' Without settings from the PrintDialog, the document keeps the settings
            ' GetPrintDocument gave it.
            If objPrinterSettings IsNot Nothing Then doc.PrinterSettings = objPrinterSettings
            doc.Print()
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Private Sub ShowActivity(ByVal objActivity As CActivity)
        ' The field is set before the display is added, so later calls act on the new activity.
        Activity = objActivity
        pnlActivity.Controls.Add(Activity.GetDisplay())
    End Sub

    Private Sub ChangePage(ByVal intStep As Integer)
        Try
            If Activity Is Nothing Then Return
            ' Clamps to 0 through Count - 1. With 3 pages, 2 + 1 gives Min(3, 2) = 2, and 0 - 1
            ' gives Max(0, -1) = 0. With no pages Min gives -1 and Max lifts it to 0; Pages being
            ' Nothing throws and is caught below.
            Activity.CurrentPage = Math.Max(0, Math.Min(Activity.CurrentPage + intStep, Activity.Pages.Count - 1))
            Activity.DrawPage()
            MenuUpdate()
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Private Function AskSavePath() As String
        Using dlg As New SaveFileDialog
            dlg.Filter = m_strFileFilter
            dlg.DefaultExt = "xml"
            ' The activity title is suggested as the file name.
            If Activity IsNot Nothing Then dlg.FileName = Activity.ActivityTitle
            If dlg.ShowDialog(Me) = DialogResult.OK Then Return dlg.FileName
        End Using
        ' An empty string means the dialog was cancelled; both save paths check for it.
        Return String.Empty
    End Function

    Private Sub FWorkspace_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' Splash is set only on MStart's non-evaluation path, so it is closed once the
            ' workspace is ready.
            If MStart.Splash IsNot Nothing Then
                MStart.Splash.Close()
                MStart.Splash = Nothing
            End If
            MenuUpdate()
            Dim strPath As String = MGlobalVariables.Global.OpenWithFilePath
            ' MStart stores command-line arguments with a trailing space, so the path is trimmed
            ' before opening; a blank path opens nothing.
            If strPath IsNot Nothing AndAlso strPath.Trim <> String.Empty Then
                OpenActivity(strPath.Trim)
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' While evaluating, shows the buy-now reminder first; Buy Now hands over to purchasing,
    ''' which answers unpaid, so the evaluation stays as it was.
    ''' </summary>
    Private Sub FWorkspace_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' The reminder appears only while the evaluation flag is set.
            If MGlobalVariables.Global.Eval Then
                Using frm As New FBuyNow
                    frm.ShowDialog(Me)
                    ' AndAlso calls Purchase only after Buy Now; Eval is cleared only when both
                    ' return True.
                    If frm.BuyNow AndAlso Billing.Store.Purchase(ApplicationName) Then
                        MGlobalVariables.Global.Eval = False
                    End If
                End Using
            End If
            ' Every close, whether from the menu or the window, closes the open activity.
            CloseActivity()
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Private Sub mnuNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNew.Click
        NewActivity()
    End Sub

    Private Sub mnuNewWizard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewWizard.Click
        NewActivityFromWizard()
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpen.Click
        ' There is no Try here because OpenActivity handles and reports its own errors.
        Using dlg As New OpenFileDialog
            dlg.Filter = m_strFileFilter
            If dlg.ShowDialog(Me) = DialogResult.OK Then OpenActivity(dlg.FileName)
        End Using
    End Sub

    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSave.Click
        SaveActivity()
    End Sub

    Private Sub mnuSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveAs.Click
        ' The same prompt as SaveActivity uses; an empty result saves nothing.
        Dim strFilePath As String = AskSavePath()
        If strFilePath <> String.Empty Then SaveActivityAs(strFilePath)
    End Sub

    Private Sub mnuSaveDefault_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveDefault.Click
        SaveSettingsAsDefault()
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClose.Click
        CloseActivity()
    End Sub

    Private Sub mnuPrintPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPrintPreview.Click
        PrintPreview()
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPrint.Click
        Try
            Using dlg As New PrintDialog
                ' Fresh settings each time, so the dialog starts on the default printer rather
                ' than the last choice.
                dlg.PrinterSettings = New PrinterSettings
                dlg.UseEXDialog = True
                If dlg.ShowDialog(Me) = DialogResult.OK Then PrintActivity(dlg.PrinterSettings)
            End Using
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        ' Close raises FormClosing, which shows the evaluation reminder and closes the activity.
        Me.Close()
    End Sub

    Private Sub mnuGenerate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGenerate.Click
        GenerateActivity()
    End Sub

    Private Sub mnuShowAnswers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuShowAnswers.Click
        ToggleShowAnswers()
    End Sub

    Private Sub mnuNextPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNextPage.Click
        NextPage()
    End Sub

    Private Sub mnuPreviousPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPreviousPage.Click
        PreviousPage()
    End Sub

End Class
