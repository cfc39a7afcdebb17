' Starts the program: shows the evaluation dialog and ends the process unless it returns OK,
' keeping the trial days left, then joins any command-line arguments into a file path to open and
' runs the workspace form as the main message loop. Errors from these steps go to HandleException
' with the module name, and the cursor is reset afterwards.
Option Strict On
Option Explicit On

Imports System.Security.Cryptography
Imports System.Reflection

Namespace MyStructures
Public Structure WizardOptions
    Dim ActivityName As String
    Dim ShowWordBank As Boolean
    Dim WorksheetTitle As String
    Dim DataFilePath As String
End Structure
End Namespace

Module MStart
    Friend Splash As FSplash
    Private m_strModuleName As String = "Start"
    Public WithEvents Workspace As New FWorkspace


    <STAThread()> _
    Sub Main(ByVal args() As String)
        Try
            MGlobalVariables.Global.Eval = True
            If MGlobalVariables.Global.Eval = True Then
                Dim frmEvaluation As New FEvaluation
                ' Cancel and any result other than OK end the process at once with End.
                Select Case frmEvaluation.ShowDialog()
                    Case Windows.Forms.DialogResult.Cancel
                        End
                    Case Windows.Forms.DialogResult.OK
                        MGlobalVariables.Global.TrialDaysLeft = frmEvaluation.TrialDaysLeft
                    Case Else
                        'Unknown result
                        End
                End Select
            Else
                'Load Splash Screen
                Splash = New FSplash
                Splash.Show()
                Splash.Refresh()
            End If

            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()

            Dim strArg As String = ""
            Dim strParameters As String = ""
            ' Each argument gets one trailing space, so a path split at spaces is rebuilt: "C:\My"
            ' and "File.txt" give "C:\My File.txt " with its trailing space kept, as Trim only
            ' serves the test.
            For Each strArg In args
                strParameters &= strArg & " "
            Next

            If Not strParameters.Trim = "" Then
                MGlobalVariables.Global.OpenWithFilePath = strParameters
            End If

            'Load Work Space
            Try
                ' Blocks until the workspace form closes; only a TypeInitializationException is
                ' handled here, and anything else reaches the outer Catch.
                Application.Run(Workspace)
            Catch Excpt As TypeInitializationException
                HandleException(m_strModuleName, Excpt)
                Exit Sub
            End Try


        Catch excpt1 As Exception

            HandleException(m_strModuleName, excpt1)

        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Module

Public Enum IndexTypeEnum
    DataSourceIndex
    GroupIndex
End Enum
