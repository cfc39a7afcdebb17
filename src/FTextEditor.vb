' Dialog for editing the worksheet instructions text. The caller sets Instructions before showing
' the form. Load copies it into the text box, OK copies the edited text back and closes, and
' Cancel closes without touching it, so Instructions keeps its earlier value. Context help for the
' controls points at one topic in a help file whose path is built from the application's startup
' folder.
Option Strict On
Option Explicit On 
Public Class FTextEditor
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub
#End Region

    Private _strInstructions As String = String.Empty
    Public Property Instructions() As String
        Get
            Return _strInstructions
        End Get
        Set(ByVal Value As String)
            _strInstructions = Value
        End Set
    End Property


    Private Sub SetupHelp()
        Try
            HelpProvider1.HelpNamespace = Application.StartupPath & Workspace.HelpFile
            Dim ctrl As Control
            ' Only controls placed directly on the form are visited; controls nested inside
            ' containers get no help topic.
            For Each ctrl In Me.Controls
                HelpProvider1.SetHelpNavigator(ctrl, HelpNavigator.Topic)
                HelpProvider1.SetHelpKeyword(ctrl, "/html/Customize the Header and Footer.htm")
            Next
            ' On top of the shared topic, these four controls also get popup help strings.
            HelpProvider1.SetHelpString(TextBox, "Displays the text to be used for the worksheet instructions.")
            HelpProvider1.SetShowHelp(TextBox, True)
            HelpProvider1.SetHelpString(btnOK, "Applies and saves any changes you have made and then closes this dialog box.")
            HelpProvider1.SetShowHelp(btnOK, True)
            HelpProvider1.SetHelpString(btnCancel, "Closes this dialog box without saving any changes you have made.")
            HelpProvider1.SetShowHelp(btnCancel, True)
            HelpProvider1.SetHelpString(btnHelp, "Displays detailed help for this dialog box.")
            HelpProvider1.SetShowHelp(btnHelp, True)
        Catch ex As Exception
            HandleException(Me.Name, ex)
        End Try


    End Sub

    Private Sub FTextEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The text box is filled before help is set up, so the dialog opens showing the current
        ' Instructions.
        TextBox.Text = Instructions
        SetupHelp()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Only this handler writes back to Instructions; closing the window any other way behaves
        ' like Cancel.
        Instructions = TextBox.Text
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & Workspace.HelpFile, HelpNavigator.Topic, "/html/Customize the Header and Footer.htm")
        Catch ex As Exception
            HandleException(Me.Name, ex)
        End Try
    End Sub

End Class
