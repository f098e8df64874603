Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveSymbolFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Me.TitleLabel = New Global.Controls.LabelNC()
        Me.DescriptionLabel = New Global.Controls.LabelNC()
        Me.CancelActionButton = New Global.Controls.ButtonNC()
        Me.OkButton = New Global.Controls.ButtonNC()
        Me.FormBackPanel = New Global.Controls.PanelFormBack()
        Me.BlueBorderPanel = New Global.Controls.PanelBlueBorder()
        Me.ContentPanel = New Global.Controls.PanelNC()
        Me.SavedColor12 = New Global.Controls.PictureBoxNC()
        Me.SavedColor13 = New Global.Controls.PictureBoxNC()
        Me.SavedColor1 = New Global.Controls.PictureBoxNC()
        Me.SavedColor11 = New Global.Controls.PictureBoxNC()
        Me.SavedColor14 = New Global.Controls.PictureBoxNC()
        Me.SavedColor2 = New Global.Controls.PictureBoxNC()
        Me.SavedColor10 = New Global.Controls.PictureBoxNC()
        Me.SavedColor3 = New Global.Controls.PictureBoxNC()
        Me.SavedColor15 = New Global.Controls.PictureBoxNC()
        Me.SavedColor4 = New Global.Controls.PictureBoxNC()
        Me.SavedColor9 = New Global.Controls.PictureBoxNC()
        Me.SavedColor20 = New Global.Controls.PictureBoxNC()
        Me.SavedColor16 = New Global.Controls.PictureBoxNC()
        Me.SavedColor5 = New Global.Controls.PictureBoxNC()
        Me.SavedColor8 = New Global.Controls.PictureBoxNC()
        Me.SavedColor19 = New Global.Controls.PictureBoxNC()
        Me.SavedColor17 = New Global.Controls.PictureBoxNC()
        Me.SavedColor6 = New Global.Controls.PictureBoxNC()
        Me.SavedColor7 = New Global.Controls.PictureBoxNC()
        Me.SavedColor18 = New Global.Controls.PictureBoxNC()
        Me.SymbolToSavePictureBox = New Global.Controls.PictureBoxNC()
        Me.FooterPanel = New Global.Controls.PanelNC()
        Me.FormBackPanel.SuspendLayout()
        Me.BlueBorderPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        CType(Me.SavedColor12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SymbolToSavePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FooterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(8, 22)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.TitleLabel.Name = "Label2"
        Me.TitleLabel.Size = New System.Drawing.Size(127, 16)
        Me.TitleLabel.TabIndex = 500
        Me.TitleLabel.Text = "&Save This Symbol As:"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Location = New System.Drawing.Point(8, 67)
        Me.DescriptionLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.DescriptionLabel.Name = "Label1"
        Me.DescriptionLabel.Size = New System.Drawing.Size(269, 16)
        Me.DescriptionLabel.TabIndex = 498
        Me.DescriptionLabel.Text = "Current Available Slot to Save Symbol Shown Below"
        '
        'CancelActionButton
        '
        Me.CancelActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelActionButton.Location = New System.Drawing.Point(320, 5)
        Me.CancelActionButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelActionButton.Name = "CancelBtn"
        Me.CancelActionButton.Size = New System.Drawing.Size(100, 35)
        Me.CancelActionButton.TabIndex = 497
        Me.CancelActionButton.Text = "Cancel"
        Me.CancelActionButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(215, 5)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(5)
        Me.OkButton.Name = "OKBtn"
        Me.OkButton.Size = New System.Drawing.Size(100, 35)
        Me.OkButton.TabIndex = 496
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'FormBackPanel
        '
        Me.FormBackPanel.Controls.Add(Me.BlueBorderPanel)
        Me.FormBackPanel.Controls.Add(Me.FooterPanel)
        Me.FormBackPanel.Location = New System.Drawing.Point(0, 0)
        Me.FormBackPanel.Name = "PanelFormBack1"
        Me.FormBackPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.FormBackPanel.Size = New System.Drawing.Size(430, 240)
        Me.FormBackPanel.TabIndex = 523
        '
        'BlueBorderPanel
        '
        Me.BlueBorderPanel.Controls.Add(Me.ContentPanel)
        Me.BlueBorderPanel.Location = New System.Drawing.Point(5, 5)
        Me.BlueBorderPanel.Name = "PanelBlueBorder1"
        Me.BlueBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel.Size = New System.Drawing.Size(420, 190)
        Me.BlueBorderPanel.TabIndex = 524
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.White
        Me.ContentPanel.Controls.Add(Me.SavedColor12)
        Me.ContentPanel.Controls.Add(Me.SavedColor13)
        Me.ContentPanel.Controls.Add(Me.SavedColor1)
        Me.ContentPanel.Controls.Add(Me.SavedColor11)
        Me.ContentPanel.Controls.Add(Me.SavedColor14)
        Me.ContentPanel.Controls.Add(Me.SavedColor2)
        Me.ContentPanel.Controls.Add(Me.SavedColor10)
        Me.ContentPanel.Controls.Add(Me.SavedColor3)
        Me.ContentPanel.Controls.Add(Me.SavedColor15)
        Me.ContentPanel.Controls.Add(Me.SavedColor4)
        Me.ContentPanel.Controls.Add(Me.SavedColor9)
        Me.ContentPanel.Controls.Add(Me.SavedColor20)
        Me.ContentPanel.Controls.Add(Me.SavedColor16)
        Me.ContentPanel.Controls.Add(Me.SavedColor5)
        Me.ContentPanel.Controls.Add(Me.SavedColor8)
        Me.ContentPanel.Controls.Add(Me.SavedColor19)
        Me.ContentPanel.Controls.Add(Me.SavedColor17)
        Me.ContentPanel.Controls.Add(Me.SavedColor6)
        Me.ContentPanel.Controls.Add(Me.SavedColor7)
        Me.ContentPanel.Controls.Add(Me.SavedColor18)
        Me.ContentPanel.Controls.Add(Me.SymbolToSavePictureBox)
        Me.ContentPanel.Controls.Add(Me.TitleLabel)
        Me.ContentPanel.Controls.Add(Me.DescriptionLabel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(1, 1)
        Me.ContentPanel.Name = "PanelNC1"
        Me.ContentPanel.Size = New System.Drawing.Size(418, 188)
        Me.ContentPanel.TabIndex = 523
        '
        'SavedColor12
        '
        Me.SavedColor12.Location = New System.Drawing.Point(55, 130)
        Me.SavedColor12.Name = "SavedColor12"
        Me.SavedColor12.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor12.TabIndex = 513
        Me.SavedColor12.TabStop = False
        '
        'SavedColor13
        '
        Me.SavedColor13.Location = New System.Drawing.Point(94, 130)
        Me.SavedColor13.Name = "SavedColor13"
        Me.SavedColor13.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor13.TabIndex = 514
        Me.SavedColor13.TabStop = False
        '
        'SavedColor1
        '
        Me.SavedColor1.Location = New System.Drawing.Point(16, 91)
        Me.SavedColor1.Name = "SavedColor1"
        Me.SavedColor1.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor1.TabIndex = 502
        Me.SavedColor1.TabStop = False
        '
        'SavedColor11
        '
        Me.SavedColor11.Location = New System.Drawing.Point(16, 130)
        Me.SavedColor11.Name = "SavedColor11"
        Me.SavedColor11.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor11.TabIndex = 512
        Me.SavedColor11.TabStop = False
        '
        'SavedColor14
        '
        Me.SavedColor14.Location = New System.Drawing.Point(133, 130)
        Me.SavedColor14.Name = "SavedColor14"
        Me.SavedColor14.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor14.TabIndex = 515
        Me.SavedColor14.TabStop = False
        '
        'SavedColor2
        '
        Me.SavedColor2.Location = New System.Drawing.Point(55, 91)
        Me.SavedColor2.Name = "SavedColor2"
        Me.SavedColor2.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor2.TabIndex = 503
        Me.SavedColor2.TabStop = False
        '
        'SavedColor10
        '
        Me.SavedColor10.Location = New System.Drawing.Point(367, 91)
        Me.SavedColor10.Name = "SavedColor10"
        Me.SavedColor10.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor10.TabIndex = 511
        Me.SavedColor10.TabStop = False
        '
        'SavedColor3
        '
        Me.SavedColor3.Location = New System.Drawing.Point(94, 91)
        Me.SavedColor3.Name = "SavedColor3"
        Me.SavedColor3.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor3.TabIndex = 504
        Me.SavedColor3.TabStop = False
        '
        'SavedColor15
        '
        Me.SavedColor15.Location = New System.Drawing.Point(172, 130)
        Me.SavedColor15.Name = "SavedColor15"
        Me.SavedColor15.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor15.TabIndex = 516
        Me.SavedColor15.TabStop = False
        '
        'SavedColor4
        '
        Me.SavedColor4.Location = New System.Drawing.Point(133, 91)
        Me.SavedColor4.Name = "SavedColor4"
        Me.SavedColor4.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor4.TabIndex = 505
        Me.SavedColor4.TabStop = False
        '
        'SavedColor9
        '
        Me.SavedColor9.Location = New System.Drawing.Point(328, 91)
        Me.SavedColor9.Name = "SavedColor9"
        Me.SavedColor9.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor9.TabIndex = 510
        Me.SavedColor9.TabStop = False
        '
        'SavedColor20
        '
        Me.SavedColor20.Location = New System.Drawing.Point(367, 130)
        Me.SavedColor20.Name = "SavedColor20"
        Me.SavedColor20.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor20.TabIndex = 521
        Me.SavedColor20.TabStop = False
        '
        'SavedColor16
        '
        Me.SavedColor16.Location = New System.Drawing.Point(211, 130)
        Me.SavedColor16.Name = "SavedColor16"
        Me.SavedColor16.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor16.TabIndex = 517
        Me.SavedColor16.TabStop = False
        '
        'SavedColor5
        '
        Me.SavedColor5.Location = New System.Drawing.Point(172, 91)
        Me.SavedColor5.Name = "SavedColor5"
        Me.SavedColor5.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor5.TabIndex = 506
        Me.SavedColor5.TabStop = False
        '
        'SavedColor8
        '
        Me.SavedColor8.Location = New System.Drawing.Point(289, 91)
        Me.SavedColor8.Name = "SavedColor8"
        Me.SavedColor8.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor8.TabIndex = 509
        Me.SavedColor8.TabStop = False
        '
        'SavedColor19
        '
        Me.SavedColor19.Location = New System.Drawing.Point(328, 130)
        Me.SavedColor19.Name = "SavedColor19"
        Me.SavedColor19.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor19.TabIndex = 520
        Me.SavedColor19.TabStop = False
        '
        'SavedColor17
        '
        Me.SavedColor17.Location = New System.Drawing.Point(250, 130)
        Me.SavedColor17.Name = "SavedColor17"
        Me.SavedColor17.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor17.TabIndex = 518
        Me.SavedColor17.TabStop = False
        '
        'SavedColor6
        '
        Me.SavedColor6.Location = New System.Drawing.Point(211, 91)
        Me.SavedColor6.Name = "SavedColor6"
        Me.SavedColor6.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor6.TabIndex = 507
        Me.SavedColor6.TabStop = False
        '
        'SavedColor7
        '
        Me.SavedColor7.Location = New System.Drawing.Point(250, 91)
        Me.SavedColor7.Name = "SavedColor7"
        Me.SavedColor7.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor7.TabIndex = 508
        Me.SavedColor7.TabStop = False
        '
        'SavedColor18
        '
        Me.SavedColor18.Location = New System.Drawing.Point(289, 130)
        Me.SavedColor18.Name = "SavedColor18"
        Me.SavedColor18.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor18.TabIndex = 519
        Me.SavedColor18.TabStop = False
        '
        'SymbolToSavePictureBox
        '
        Me.SymbolToSavePictureBox.Location = New System.Drawing.Point(151, 12)
        Me.SymbolToSavePictureBox.Name = "SymboltoSavePB"
        Me.SymbolToSavePictureBox.Size = New System.Drawing.Size(36, 36)
        Me.SymbolToSavePictureBox.TabIndex = 501
        Me.SymbolToSavePictureBox.TabStop = False
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.OkButton)
        Me.FooterPanel.Controls.Add(Me.CancelActionButton)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(5, 195)
        Me.FooterPanel.Name = "PanelNC2"
        Me.FooterPanel.Size = New System.Drawing.Size(420, 45)
        Me.FooterPanel.TabIndex = 523
        '
        'SaveSymbolFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.CancelActionButton
        Me.ClientSize = New System.Drawing.Size(430, 240)
        Me.Controls.Add(Me.FormBackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SaveSymbolFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save Symbol"
        Me.FormBackPanel.ResumeLayout(False)
        Me.BlueBorderPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        CType(Me.SavedColor12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SymbolToSavePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FooterPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TitleLabel As Global.Controls.LabelNC
    Friend WithEvents DescriptionLabel As Global.Controls.LabelNC
    Friend WithEvents CancelActionButton As Global.Controls.ButtonNC
    Friend WithEvents OkButton As Global.Controls.ButtonNC
    Friend WithEvents FormBackPanel As Global.Controls.PanelFormBack
    Friend WithEvents FooterPanel As Global.Controls.PanelNC
    Friend WithEvents BlueBorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents ContentPanel As Global.Controls.PanelNC
    Friend WithEvents SymbolToSavePictureBox As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor12 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor13 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor1 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor11 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor14 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor2 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor10 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor3 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor15 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor4 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor9 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor20 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor16 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor5 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor8 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor19 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor17 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor6 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor7 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor18 As Global.Controls.PictureBoxNC
End Class
End Namespace
