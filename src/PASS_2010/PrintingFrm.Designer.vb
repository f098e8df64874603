Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintingFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel10 = New Global.Controls.PanelNC()
        Me.textControl1 = New TXTextControl.TextControl()
        Me.ToolBarPanel = New Global.Controls.PanelNC()
        Me.PageSetupButton = New Global.Controls.ButtonOrange()
        Me.PreviewButton = New Global.Controls.ButtonOrange()
        Me.PrintButton = New Global.Controls.ButtonOrange()
        Me.Panel7 = New Global.Controls.PanelNC()
        Me.menuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_File_Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_File_PrintToPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_File_PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_File_PageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_File_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel12 = New Global.Controls.PanelNC()
        Me.Panel13 = New Global.Controls.PanelNC()
        Me.Panel2 = New Global.Controls.PanelNC()
        Me.Panel10.SuspendLayout()
        Me.ToolBarPanel.SuspendLayout()
        Me.menuStrip1.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.White
        Me.Panel10.Controls.Add(Me.textControl1)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(610, 728)
        Me.Panel10.TabIndex = 18
        '
        'textControl1
        '
        Me.textControl1.BackColor = System.Drawing.Color.White
        Me.textControl1.BorderStyle = TXTextControl.BorderStyle.FixedSingle
        Me.textControl1.DisplayColors.DarkShadowColor = System.Drawing.Color.Silver
        Me.textControl1.DisplayColors.DesktopColor = System.Drawing.Color.LightGray
        Me.textControl1.DisplayColors.LightShadowColor = System.Drawing.Color.WhiteSmoke
        Me.textControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.textControl1.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.textControl1.ForeColor = System.Drawing.Color.Black
        Me.textControl1.Location = New System.Drawing.Point(0, 0)
        Me.textControl1.Name = "textControl1"
        Me.textControl1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.textControl1.Size = New System.Drawing.Size(610, 728)
        Me.textControl1.TabIndex = 11
        Me.textControl1.TextBackColor = System.Drawing.Color.White
        Me.textControl1.ViewMode = TXTextControl.ViewMode.PrintPreview
        Me.textControl1.ZoomFactor = 50
        '
        'ToolBarPanel
        '
        Me.ToolBarPanel.BackColor = System.Drawing.Color.FromArgb(235, 235, 235)
        Me.ToolBarPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolBarPanel.Controls.Add(Me.PageSetupButton)
        Me.ToolBarPanel.Controls.Add(Me.PreviewButton)
        Me.ToolBarPanel.Controls.Add(Me.PrintButton)
        Me.ToolBarPanel.Controls.Add(Me.Panel7)
        Me.ToolBarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolBarPanel.Location = New System.Drawing.Point(0, 28)
        Me.ToolBarPanel.Name = "ToolBarPanel"
        Me.ToolBarPanel.Size = New System.Drawing.Size(610, 62)
        Me.ToolBarPanel.TabIndex = 5
        '
        'PageSetupButton
        '
        Me.PageSetupButton.BackColor = System.Drawing.Color.Transparent
        Me.PageSetupButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PageSetupButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(0, 0, 0, 0)
        Me.PageSetupButton.FlatAppearance.BorderSize = 0
        Me.PageSetupButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.PageSetupButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.PageSetupButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PageSetupButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.2!)
        Me.PageSetupButton.ForeColor = System.Drawing.Color.FromArgb(48, 82, 124)
        Me.PageSetupButton.Image = Charting.ImageResources.File_PageSetup
        Me.PageSetupButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PageSetupButton.Location = New System.Drawing.Point(141, 2)
        Me.PageSetupButton.Name = "PageSetupButton"
        Me.PageSetupButton.Size = New System.Drawing.Size(80, 59)
        Me.PageSetupButton.TabIndex = 68
        Me.PageSetupButton.TabStop = False
        Me.PageSetupButton.Text = "Page Setup"
        Me.PageSetupButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.PageSetupButton, "Page Setup")
        Me.PageSetupButton.UseVisualStyleBackColor = False
        '
        'PreviewButton
        '
        Me.PreviewButton.BackColor = System.Drawing.Color.Transparent
        Me.PreviewButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PreviewButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(0, 0, 0, 0)
        Me.PreviewButton.FlatAppearance.BorderSize = 0
        Me.PreviewButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.PreviewButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.PreviewButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PreviewButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.2!)
        Me.PreviewButton.ForeColor = System.Drawing.Color.FromArgb(48, 82, 124)
        Me.PreviewButton.Image = Charting.ImageResources.File_PrintPreview
        Me.PreviewButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PreviewButton.Location = New System.Drawing.Point(53, 2)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(85, 59)
        Me.PreviewButton.TabIndex = 67
        Me.PreviewButton.TabStop = False
        Me.PreviewButton.Text = "Preview"
        Me.PreviewButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.PreviewButton, "Print Preview")
        Me.PreviewButton.UseVisualStyleBackColor = False
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.Color.Transparent
        Me.PrintButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PrintButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(0, 0, 0, 0)
        Me.PrintButton.FlatAppearance.BorderSize = 0
        Me.PrintButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.PrintButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.PrintButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PrintButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.2!)
        Me.PrintButton.ForeColor = System.Drawing.Color.FromArgb(48, 82, 124)
        Me.PrintButton.Image = Charting.ImageResources.File_Print
        Me.PrintButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PrintButton.Location = New System.Drawing.Point(2, 2)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(48, 59)
        Me.PrintButton.TabIndex = 66
        Me.PrintButton.TabStop = False
        Me.PrintButton.Text = "Print"
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.PrintButton, "Print")
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.LightGray
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(610, 1)
        Me.Panel7.TabIndex = 117
        '
        'menuStrip1
        '
        Me.menuStrip1.BackColor = System.Drawing.Color.FromArgb(247, 247, 247)
        Me.menuStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.menuStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.menuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile})
        Me.menuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.menuStrip1.Name = "menuStrip1"
        Me.menuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.menuStrip1.Size = New System.Drawing.Size(610, 28)
        Me.menuStrip1.TabIndex = 1
        Me.menuStrip1.Text = "menuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_File_Print, Me.Menu_File_PrintToPDF, Me.Menu_File_PrintPreview, Me.Menu_File_PageSetup, Me.menuItem10, Me.Menu_File_Exit})
        Me.mnuFile.MergeIndex = 0
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(43, 24)
        Me.mnuFile.Text = "&File"
        '
        'Menu_File_Print
        '
        Me.Menu_File_Print.Image = Charting.ImageResources.File_Print
        Me.Menu_File_Print.MergeIndex = 7
        Me.Menu_File_Print.Name = "Menu_File_Print"
        Me.Menu_File_Print.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.Menu_File_Print.Size = New System.Drawing.Size(258, 22)
        Me.Menu_File_Print.Text = "&Print..."
        '
        'Menu_File_PrintToPDF
        '
        Me.Menu_File_PrintToPDF.Name = "Menu_File_PrintToPDF"
        Me.Menu_File_PrintToPDF.Size = New System.Drawing.Size(258, 22)
        Me.Menu_File_PrintToPDF.Text = "Print to PDF..."
        '
        'Menu_File_PrintPreview
        '
        Me.Menu_File_PrintPreview.Image = Charting.ImageResources.File_PrintPreview
        Me.Menu_File_PrintPreview.MergeIndex = 6
        Me.Menu_File_PrintPreview.Name = "Menu_File_PrintPreview"
        Me.Menu_File_PrintPreview.Size = New System.Drawing.Size(258, 22)
        Me.Menu_File_PrintPreview.Text = "Print Pre&view"
        '
        'Menu_File_PageSetup
        '
        Me.Menu_File_PageSetup.Image = Charting.ImageResources.File_PageSetup
        Me.Menu_File_PageSetup.MergeIndex = 5
        Me.Menu_File_PageSetup.Name = "Menu_File_PageSetup"
        Me.Menu_File_PageSetup.Size = New System.Drawing.Size(258, 22)
        Me.Menu_File_PageSetup.Text = "Page Set&up..."
        '
        'menuItem10
        '
        Me.menuItem10.MergeIndex = 8
        Me.menuItem10.Name = "menuItem10"
        Me.menuItem10.Size = New System.Drawing.Size(255, 6)
        '
        'Menu_File_Exit
        '
        Me.Menu_File_Exit.Name = "Menu_File_Exit"
        Me.Menu_File_Exit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.Menu_File_Exit.Size = New System.Drawing.Size(258, 22)
        Me.Menu_File_Exit.Text = "&Close"
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.FromArgb(247, 247, 247)
        Me.Panel12.Controls.Add(Me.menuStrip1)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(610, 28)
        Me.Panel12.TabIndex = 4
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.Gray
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 90)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(610, 1)
        Me.Panel13.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(195, 195, 195)
        Me.Panel2.Controls.Add(Me.Panel10)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 91)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(610, 728)
        Me.Panel2.TabIndex = 9
        '
        'PrintingFrm
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(610, 819)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.ToolBarPanel)
        Me.Controls.Add(Me.Panel12)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(700, 700)
        Me.MainMenuStrip = Me.menuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "PrintingFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Preview"
        Me.Panel10.ResumeLayout(False)
        Me.ToolBarPanel.ResumeLayout(False)
        Me.menuStrip1.ResumeLayout(False)
        Me.menuStrip1.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents menuStrip1 As System.Windows.Forms.MenuStrip
    Private WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_File_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_File_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_File_Print As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuItem10 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents Menu_File_Exit As System.Windows.Forms.ToolStripMenuItem
    '''''ToolBar Panel Buttons''''''
    Friend WithEvents ToolBarPanel As Global.Controls.PanelNC
    Friend WithEvents PrintButton As Global.Controls.ButtonOrange
    Friend WithEvents PageSetupButton As Global.Controls.ButtonOrange
    Friend WithEvents PreviewButton As Global.Controls.ButtonOrange
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents textControl1 As TXTextControl.TextControl
    Friend WithEvents Panel12 As Global.Controls.PanelNC
    Friend WithEvents Panel7 As Global.Controls.PanelNC
    Friend WithEvents Panel13 As Global.Controls.PanelNC
    Friend WithEvents Panel10 As Global.Controls.PanelNC
    Friend WithEvents Panel2 As Global.Controls.PanelNC
    Friend WithEvents Menu_File_PrintToPDF As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
