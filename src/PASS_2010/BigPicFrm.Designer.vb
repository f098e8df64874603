Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BigPicFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BigPicFrm))
        Me.CheckBox1 = New Global.Controls.CheckBoxNC()
        Me.Label1 = New Global.Controls.LabelNC()
        Me.PictureBox1 = New Global.Controls.PictureBoxNC()
        Me.PanelFormBack1 = New Global.Controls.PanelFormBack()
        Me.PanelBlueBorder1 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC1 = New Global.Controls.PanelNC()
        Me.PanelNC2 = New Global.Controls.PanelNC()
        Me.Panel17 = New Global.Controls.PanelNC()
        Me.Panel_Buttons = New System.Windows.Forms.Panel()
        Me.CloseButton = New Global.Controls.ButtonNC()
        Me.PrintButton = New Global.Controls.ButtonNC()
        Me.SaveButton = New Global.Controls.ButtonNC()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFormBack1.SuspendLayout()
        Me.PanelBlueBorder1.SuspendLayout()
        Me.PanelNC1.SuspendLayout()
        Me.PanelNC2.SuspendLayout()
        Me.Panel_Buttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(3, 8)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(214, 20)
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "Keep Aspect Ratio of Original Image"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(250, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(149, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Width: XXX - Height: XXX"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(707, 500)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.PanelBlueBorder1)
        Me.PanelFormBack1.Controls.Add(Me.Panel_Buttons)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(739, 596)
        Me.PanelFormBack1.TabIndex = 5
        '
        'PanelBlueBorder1
        '
        Me.PanelBlueBorder1.Controls.Add(Me.PanelNC1)
        Me.PanelBlueBorder1.Location = New System.Drawing.Point(5, 5)
        Me.PanelBlueBorder1.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder1.Size = New System.Drawing.Size(729, 546)
        Me.PanelBlueBorder1.TabIndex = 122
        '
        'PanelNC1
        '
        Me.PanelNC1.BackColor = System.Drawing.Color.White
        Me.PanelNC1.Controls.Add(Me.PictureBox1)
        Me.PanelNC1.Controls.Add(Me.PanelNC2)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC1.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC1.Name = "PanelNC1"
        Me.PanelNC1.Padding = New System.Windows.Forms.Padding(10, 10, 10, 1)
        Me.PanelNC1.Size = New System.Drawing.Size(727, 544)
        Me.PanelNC1.TabIndex = 0
        '
        'PanelNC2
        '
        Me.PanelNC2.Controls.Add(Me.Panel17)
        Me.PanelNC2.Controls.Add(Me.Label1)
        Me.PanelNC2.Controls.Add(Me.CheckBox1)
        Me.PanelNC2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC2.Location = New System.Drawing.Point(10, 510)
        Me.PanelNC2.Name = "PanelNC2"
        Me.PanelNC2.Size = New System.Drawing.Size(707, 33)
        Me.PanelNC2.TabIndex = 30
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 0)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(707, 1)
        Me.Panel17.TabIndex = 7
        '
        'Panel_Buttons
        '
        Me.Panel_Buttons.Controls.Add(Me.CloseButton)
        Me.Panel_Buttons.Controls.Add(Me.PrintButton)
        Me.Panel_Buttons.Controls.Add(Me.SaveButton)
        Me.Panel_Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Buttons.Location = New System.Drawing.Point(5, 551)
        Me.Panel_Buttons.Name = "Panel_Buttons"
        Me.Panel_Buttons.Size = New System.Drawing.Size(729, 45)
        Me.Panel_Buttons.TabIndex = 121
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(629, 5)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(100, 35)
        Me.CloseButton.TabIndex = 28
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.PrintButton.Location = New System.Drawing.Point(419, 5)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(5)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(100, 35)
        Me.PrintButton.TabIndex = 29
        Me.PrintButton.Text = "Print"
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.SaveButton.Location = New System.Drawing.Point(524, 5)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(5)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(100, 35)
        Me.SaveButton.TabIndex = 27
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'BigPicFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(739, 596)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "BigPicFrm"
        Me.Text = "View Picture"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFormBack1.ResumeLayout(False)
        Me.PanelBlueBorder1.ResumeLayout(False)
        Me.PanelNC1.ResumeLayout(False)
        Me.PanelNC2.ResumeLayout(False)
        Me.PanelNC2.PerformLayout()
        Me.Panel_Buttons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Global.Controls.LabelNC
    Friend WithEvents PictureBox1 As Global.Controls.PictureBoxNC
    Friend WithEvents CheckBox1 As Global.Controls.CheckBoxNC
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents Panel_Buttons As System.Windows.Forms.Panel
    Friend WithEvents PrintButton As Global.Controls.ButtonNC
    Friend WithEvents CloseButton As Global.Controls.ButtonNC
    Friend WithEvents SaveButton As Global.Controls.ButtonNC
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
    Friend WithEvents Panel17 As Global.Controls.PanelNC
End Class
End Namespace
