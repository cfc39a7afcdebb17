Imports System.IO

''' <summary>
''' New Crossword Wizard: worksheet title, word bank yes/no and word list file. Options is
''' filled when OK is clicked.
''' </summary>
Public Class FWizard : Inherits System.Windows.Forms.Form

    Private m_strModuleName As String = "FWizard"
    ''' <summary>
    ''' Set at Load and reused on OK, so DataFilePath is built from the same folder the list was
    ''' filled from.
    ''' </summary>
    Private _strFolder As String = String.Empty

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Holds default values (Nothing strings, False) until OK is clicked.
    ''' </summary>
    Private _options As MyStructures.WizardOptions
    Public ReadOnly Property Options() As MyStructures.WizardOptions
        Get
            Return _options
        End Get
    End Property

    Private Sub FWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            _strFolder = MStart.Workspace.AppSettings.WordListsFolder
            lstWordLists.Items.Clear()
            lstWordLists.Items.AddRange(UActivityUI.GetWordListNames(_strFolder))
            ' Preselects the first list; with an empty folder SelectedIndex stays -1.
            If lstWordLists.Items.Count > 0 Then lstWordLists.SelectedIndex = 0
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            _options.ActivityName = "Crossword"
            _options.WorksheetTitle = txtTitle.Text
            _options.ShowWordBank = chkWordBank.Checked
            ' With no list selected the path is left empty, and NewActivityFromWizard then skips
            ' SelectDataFile.
            If lstWordLists.SelectedIndex >= 0 Then
                ' The listed name is joined to the folder; for example "Animals" in "C:\App\Word
                ' Lists" gives "C:\App\Word Lists\Animals".
                _options.DataFilePath = Path.Combine(_strFolder, lstWordLists.SelectedItem.ToString)
            Else
                _options.DataFilePath = String.Empty
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

End Class
