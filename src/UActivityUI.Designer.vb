<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UActivityUI

    'UserControl overrides dispose to clean up the component list.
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

    Friend WithEvents tlpLists As System.Windows.Forms.TableLayoutPanel
    Public WithEvents lstFiles As System.Windows.Forms.ListBox
    Public WithEvents CheckedListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents pnlPage As System.Windows.Forms.Panel
    Public WithEvents picPage As System.Windows.Forms.PictureBox
    Public WithEvents PropertyGrid As System.Windows.Forms.PropertyGrid

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tlpLists = New System.Windows.Forms.TableLayoutPanel
        Me.lstFiles = New System.Windows.Forms.ListBox
        Me.CheckedListBox = New System.Windows.Forms.CheckedListBox
        Me.pnlPage = New System.Windows.Forms.Panel
        Me.picPage = New System.Windows.Forms.PictureBox
        Me.PropertyGrid = New System.Windows.Forms.PropertyGrid
        Me.tlpLists.SuspendLayout()
        Me.pnlPage.SuspendLayout()
        CType(Me.picPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpLists
        '
        Me.tlpLists.ColumnCount = 1
        Me.tlpLists.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLists.Controls.Add(Me.lstFiles, 0, 0)
        Me.tlpLists.Controls.Add(Me.CheckedListBox, 0, 1)
        Me.tlpLists.Dock = System.Windows.Forms.DockStyle.Left
        Me.tlpLists.Location = New System.Drawing.Point(0, 0)
        Me.tlpLists.Name = "tlpLists"
        Me.tlpLists.RowCount = 2
        Me.tlpLists.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpLists.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpLists.Size = New System.Drawing.Size(200, 500)
        Me.tlpLists.TabIndex = 0
        '
        'lstFiles
        '
        Me.lstFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFiles.IntegralHeight = False
        Me.lstFiles.Location = New System.Drawing.Point(3, 3)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(194, 244)
        Me.lstFiles.TabIndex = 0
        '
        'CheckedListBox
        '
        Me.CheckedListBox.CheckOnClick = True
        Me.CheckedListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedListBox.IntegralHeight = False
        Me.CheckedListBox.Location = New System.Drawing.Point(3, 253)
        Me.CheckedListBox.Name = "CheckedListBox"
        Me.CheckedListBox.Size = New System.Drawing.Size(194, 244)
        Me.CheckedListBox.TabIndex = 1
        '
        'pnlPage
        '
        Me.pnlPage.AutoScroll = True
        Me.pnlPage.BackColor = System.Drawing.Color.DarkGray
        Me.pnlPage.Controls.Add(Me.picPage)
        Me.pnlPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPage.Location = New System.Drawing.Point(200, 0)
        Me.pnlPage.Name = "pnlPage"
        Me.pnlPage.Size = New System.Drawing.Size(340, 500)
        Me.pnlPage.TabIndex = 1
        '
        'picPage
        '
        Me.picPage.BackColor = System.Drawing.Color.White
        Me.picPage.Location = New System.Drawing.Point(10, 10)
        Me.picPage.Name = "picPage"
        Me.picPage.Size = New System.Drawing.Size(85, 110)
        Me.picPage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.picPage.TabIndex = 0
        Me.picPage.TabStop = False
        '
        'PropertyGrid
        '
        Me.PropertyGrid.Dock = System.Windows.Forms.DockStyle.Right
        Me.PropertyGrid.Location = New System.Drawing.Point(540, 0)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.PropertyGrid.Size = New System.Drawing.Size(260, 500)
        Me.PropertyGrid.TabIndex = 2
        Me.PropertyGrid.ToolbarVisible = False
        '
        'UActivityUI
        '
        Me.Controls.Add(Me.pnlPage)
        Me.Controls.Add(Me.PropertyGrid)
        Me.Controls.Add(Me.tlpLists)
        Me.Name = "UActivityUI"
        Me.Size = New System.Drawing.Size(800, 500)
        Me.tlpLists.ResumeLayout(False)
        Me.pnlPage.ResumeLayout(False)
        CType(Me.picPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
