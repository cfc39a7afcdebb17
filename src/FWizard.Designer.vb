<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FWizard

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

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents txtTitle As System.Windows.Forms.TextBox
    Public WithEvents chkWordBank As System.Windows.Forms.CheckBox
    Friend WithEvents lblWordLists As System.Windows.Forms.Label
    Public WithEvents lstWordLists As System.Windows.Forms.ListBox
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.chkWordBank = New System.Windows.Forms.CheckBox
        Me.lblWordLists = New System.Windows.Forms.Label
        Me.lstWordLists = New System.Windows.Forms.ListBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(12, 14)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(110, 20)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Worksheet title:"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(124, 14)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(240, 20)
        Me.txtTitle.TabIndex = 1
        Me.txtTitle.Text = "Crossword Puzzle"
        '
        'chkWordBank
        '
        Me.chkWordBank.Checked = True
        Me.chkWordBank.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWordBank.Location = New System.Drawing.Point(124, 44)
        Me.chkWordBank.Name = "chkWordBank"
        Me.chkWordBank.Size = New System.Drawing.Size(240, 22)
        Me.chkWordBank.TabIndex = 2
        Me.chkWordBank.Text = "Show word bank"
        '
        'lblWordLists
        '
        Me.lblWordLists.Location = New System.Drawing.Point(12, 76)
        Me.lblWordLists.Name = "lblWordLists"
        Me.lblWordLists.Size = New System.Drawing.Size(110, 20)
        Me.lblWordLists.TabIndex = 3
        Me.lblWordLists.Text = "Word list:"
        Me.lblWordLists.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstWordLists
        '
        Me.lstWordLists.IntegralHeight = False
        Me.lstWordLists.Location = New System.Drawing.Point(124, 76)
        Me.lstWordLists.Name = "lstWordLists"
        Me.lstWordLists.Size = New System.Drawing.Size(240, 130)
        Me.lstWordLists.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(178, 220)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(274, 220)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        '
        'FWizard
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(378, 256)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lstWordLists)
        Me.Controls.Add(Me.lblWordLists)
        Me.Controls.Add(Me.chkWordBank)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Crossword Wizard"
        Me.ResumeLayout(False)

    End Sub

End Class
