<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FWorkspace

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuNewWizard As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSaveDefault As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDocument As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuGenerate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuShowAnswers As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuNextPage As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPreviousPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Public WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents MyProgressBar As CProgressBar
    Public WithEvents pnlActivity As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewWizard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveDefault = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDocument = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGenerate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowAnswers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNextPage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPreviousPage = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.MyProgressBar = New CProgressBar
        Me.pnlActivity = New System.Windows.Forms.Panel
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuDocument, Me.mnuView})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuNewWizard, Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.mnuSaveDefault, Me.mnuClose, Me.mnuFileSep1, Me.mnuPrintPreview, Me.mnuPrint, Me.mnuFileSep2, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Text = "&New"
        Me.mnuNewWizard.Name = "mnuNewWizard"
        Me.mnuNewWizard.Text = "New from &Wizard..."
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Text = "&Open..."
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Text = "&Save"
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Text = "Save &As..."
        Me.mnuSaveDefault.Name = "mnuSaveDefault"
        Me.mnuSaveDefault.Text = "Save Settings as &Default"
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Text = "&Close"
        Me.mnuFileSep1.Name = "mnuFileSep1"
        Me.mnuPrintPreview.Name = "mnuPrintPreview"
        Me.mnuPrintPreview.Text = "Print Pre&view..."
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "&Print..."
        Me.mnuFileSep2.Name = "mnuFileSep2"
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "E&xit"
        '
        'mnuDocument
        '
        Me.mnuDocument.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGenerate})
        Me.mnuDocument.Name = "mnuDocument"
        Me.mnuDocument.Text = "&Document"
        Me.mnuGenerate.Name = "mnuGenerate"
        Me.mnuGenerate.Text = "&Generate"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowAnswers, Me.mnuNextPage, Me.mnuPreviousPage})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Text = "&View"
        Me.mnuShowAnswers.Name = "mnuShowAnswers"
        Me.mnuShowAnswers.Text = "Show &Answers"
        Me.mnuNextPage.Name = "mnuNextPage"
        Me.mnuNextPage.Text = "&Next Page"
        Me.mnuPreviousPage.Name = "mnuPreviousPage"
        Me.mnuPreviousPage.Text = "&Previous Page"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.MyProgressBar})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 718)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1000, 22)
        Me.StatusStrip1.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Spring = True
        Me.lblStatus.Text = "Ready"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MyProgressBar
        '
        Me.MyProgressBar.Name = "MyProgressBar"
        Me.MyProgressBar.Size = New System.Drawing.Size(200, 16)
        '
        'pnlActivity
        '
        Me.pnlActivity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlActivity.Location = New System.Drawing.Point(0, 24)
        Me.pnlActivity.Name = "pnlActivity"
        Me.pnlActivity.Size = New System.Drawing.Size(1000, 694)
        Me.pnlActivity.TabIndex = 2
        '
        'FWorkspace
        '
        Me.Size = New System.Drawing.Size(1000, 740)
        Me.Controls.Add(Me.pnlActivity)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FWorkspace"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Crossword Factory"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
