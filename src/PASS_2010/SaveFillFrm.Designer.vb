Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveFillFrm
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
        Me.Label2 = New Global.Controls.LabelNC
        Me.ColortoSavePB = New Global.Controls.PictureBoxNC
        Me.Label1 = New Global.Controls.LabelNC
        Me.CancelBtn = New Global.Controls.ButtonNC
        Me.OKBtn = New Global.Controls.ButtonNC
        Me.SavedColor20 = New Global.Controls.PictureBoxNC
        Me.SavedColor19 = New Global.Controls.PictureBoxNC
        Me.SavedColor18 = New Global.Controls.PictureBoxNC
        Me.SavedColor17 = New Global.Controls.PictureBoxNC
        Me.SavedColor16 = New Global.Controls.PictureBoxNC
        Me.SavedColor15 = New Global.Controls.PictureBoxNC
        Me.SavedColor14 = New Global.Controls.PictureBoxNC
        Me.SavedColor13 = New Global.Controls.PictureBoxNC
        Me.SavedColor12 = New Global.Controls.PictureBoxNC
        Me.SavedColor11 = New Global.Controls.PictureBoxNC
        Me.SavedColor10 = New Global.Controls.PictureBoxNC
        Me.SavedColor9 = New Global.Controls.PictureBoxNC
        Me.SavedColor8 = New Global.Controls.PictureBoxNC
        Me.SavedColor7 = New Global.Controls.PictureBoxNC
        Me.SavedColor6 = New Global.Controls.PictureBoxNC
        Me.SavedColor5 = New Global.Controls.PictureBoxNC
        Me.SavedColor4 = New Global.Controls.PictureBoxNC
        Me.SavedColor3 = New Global.Controls.PictureBoxNC
        Me.SavedColor2 = New Global.Controls.PictureBoxNC
        Me.SavedColor1 = New Global.Controls.PictureBoxNC
        Me.PanelFormBack1 = New Global.Controls.PanelFormBack
        Me.PanelBlueBorder1 = New Global.Controls.PanelBlueBorder
        Me.PanelNC2 = New Global.Controls.PanelNC
        Me.PanelNC1 = New Global.Controls.PanelNC
        CType(Me.ColortoSavePB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFormBack1.SuspendLayout()
        Me.PanelBlueBorder1.SuspendLayout()
        Me.PanelNC2.SuspendLayout()
        Me.PanelNC1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 22)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 16)
        Me.Label2.TabIndex = 475
        Me.Label2.Text = "Colors to save"
        '
        'ColortoSavePB
        '
        Me.ColortoSavePB.Location = New System.Drawing.Point(120, 12)
        Me.ColortoSavePB.Name = "ColortoSavePB"
        Me.ColortoSavePB.Size = New System.Drawing.Size(36, 36)
        Me.ColortoSavePB.TabIndex = 474
        Me.ColortoSavePB.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 67)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(242, 16)
        Me.Label1.TabIndex = 473
        Me.Label1.Text = "Select a square to store the color"
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(320, 5)
        Me.CancelBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(100, 35)
        Me.CancelBtn.TabIndex = 2
        Me.CancelBtn.Text = "Cancel"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'OKBtn
        '
        Me.OKBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKBtn.Location = New System.Drawing.Point(215, 5)
        Me.OKBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(100, 35)
        Me.OKBtn.TabIndex = 1
        Me.OKBtn.Text = "&OK"
        Me.OKBtn.UseVisualStyleBackColor = True
        '
        'SavedColor20
        '
        Me.SavedColor20.Location = New System.Drawing.Point(367, 130)
        Me.SavedColor20.Name = "SavedColor20"
        Me.SavedColor20.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor20.TabIndex = 470
        Me.SavedColor20.TabStop = False
        '
        'SavedColor19
        '
        Me.SavedColor19.Location = New System.Drawing.Point(328, 130)
        Me.SavedColor19.Name = "SavedColor19"
        Me.SavedColor19.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor19.TabIndex = 469
        Me.SavedColor19.TabStop = False
        '
        'SavedColor18
        '
        Me.SavedColor18.Location = New System.Drawing.Point(289, 130)
        Me.SavedColor18.Name = "SavedColor18"
        Me.SavedColor18.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor18.TabIndex = 468
        Me.SavedColor18.TabStop = False
        '
        'SavedColor17
        '
        Me.SavedColor17.Location = New System.Drawing.Point(250, 130)
        Me.SavedColor17.Name = "SavedColor17"
        Me.SavedColor17.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor17.TabIndex = 467
        Me.SavedColor17.TabStop = False
        '
        'SavedColor16
        '
        Me.SavedColor16.Location = New System.Drawing.Point(211, 130)
        Me.SavedColor16.Name = "SavedColor16"
        Me.SavedColor16.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor16.TabIndex = 466
        Me.SavedColor16.TabStop = False
        '
        'SavedColor15
        '
        Me.SavedColor15.Location = New System.Drawing.Point(172, 130)
        Me.SavedColor15.Name = "SavedColor15"
        Me.SavedColor15.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor15.TabIndex = 465
        Me.SavedColor15.TabStop = False
        '
        'SavedColor14
        '
        Me.SavedColor14.Location = New System.Drawing.Point(133, 130)
        Me.SavedColor14.Name = "SavedColor14"
        Me.SavedColor14.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor14.TabIndex = 464
        Me.SavedColor14.TabStop = False
        '
        'SavedColor13
        '
        Me.SavedColor13.Location = New System.Drawing.Point(94, 130)
        Me.SavedColor13.Name = "SavedColor13"
        Me.SavedColor13.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor13.TabIndex = 463
        Me.SavedColor13.TabStop = False
        '
        'SavedColor12
        '
        Me.SavedColor12.Location = New System.Drawing.Point(55, 130)
        Me.SavedColor12.Name = "SavedColor12"
        Me.SavedColor12.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor12.TabIndex = 462
        Me.SavedColor12.TabStop = False
        '
        'SavedColor11
        '
        Me.SavedColor11.Location = New System.Drawing.Point(16, 130)
        Me.SavedColor11.Name = "SavedColor11"
        Me.SavedColor11.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor11.TabIndex = 461
        Me.SavedColor11.TabStop = False
        '
        'SavedColor10
        '
        Me.SavedColor10.Location = New System.Drawing.Point(367, 91)
        Me.SavedColor10.Name = "SavedColor10"
        Me.SavedColor10.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor10.TabIndex = 460
        Me.SavedColor10.TabStop = False
        '
        'SavedColor9
        '
        Me.SavedColor9.Location = New System.Drawing.Point(328, 91)
        Me.SavedColor9.Name = "SavedColor9"
        Me.SavedColor9.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor9.TabIndex = 459
        Me.SavedColor9.TabStop = False
        '
        'SavedColor8
        '
        Me.SavedColor8.Location = New System.Drawing.Point(289, 91)
        Me.SavedColor8.Name = "SavedColor8"
        Me.SavedColor8.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor8.TabIndex = 458
        Me.SavedColor8.TabStop = False
        '
        'SavedColor7
        '
        Me.SavedColor7.Location = New System.Drawing.Point(250, 91)
        Me.SavedColor7.Name = "SavedColor7"
        Me.SavedColor7.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor7.TabIndex = 457
        Me.SavedColor7.TabStop = False
        '
        'SavedColor6
        '
        Me.SavedColor6.Location = New System.Drawing.Point(211, 91)
        Me.SavedColor6.Name = "SavedColor6"
        Me.SavedColor6.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor6.TabIndex = 456
        Me.SavedColor6.TabStop = False
        '
        'SavedColor5
        '
        Me.SavedColor5.Location = New System.Drawing.Point(172, 91)
        Me.SavedColor5.Name = "SavedColor5"
        Me.SavedColor5.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor5.TabIndex = 455
        Me.SavedColor5.TabStop = False
        '
        'SavedColor4
        '
        Me.SavedColor4.Location = New System.Drawing.Point(133, 91)
        Me.SavedColor4.Name = "SavedColor4"
        Me.SavedColor4.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor4.TabIndex = 454
        Me.SavedColor4.TabStop = False
        '
        'SavedColor3
        '
        Me.SavedColor3.Location = New System.Drawing.Point(94, 91)
        Me.SavedColor3.Name = "SavedColor3"
        Me.SavedColor3.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor3.TabIndex = 453
        Me.SavedColor3.TabStop = False
        '
        'SavedColor2
        '
        Me.SavedColor2.Location = New System.Drawing.Point(55, 91)
        Me.SavedColor2.Name = "SavedColor2"
        Me.SavedColor2.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor2.TabIndex = 452
        Me.SavedColor2.TabStop = False
        '
        'SavedColor1
        '
        Me.SavedColor1.Location = New System.Drawing.Point(16, 91)
        Me.SavedColor1.Name = "SavedColor1"
        Me.SavedColor1.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor1.TabIndex = 451
        Me.SavedColor1.TabStop = False
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.PanelBlueBorder1)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC1)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(430, 240)
        Me.PanelFormBack1.TabIndex = 0
        '
        'PanelBlueBorder1
        '
        Me.PanelBlueBorder1.Controls.Add(Me.PanelNC2)
        Me.PanelBlueBorder1.Location = New System.Drawing.Point(5, 5)
        Me.PanelBlueBorder1.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder1.Size = New System.Drawing.Size(420, 190)
        Me.PanelBlueBorder1.TabIndex = 1
        '
        'PanelNC2
        '
        Me.PanelNC2.BackColor = System.Drawing.Color.White
        Me.PanelNC2.Controls.Add(Me.Label2)
        Me.PanelNC2.Controls.Add(Me.SavedColor11)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB)
        Me.PanelNC2.Controls.Add(Me.SavedColor12)
        Me.PanelNC2.Controls.Add(Me.SavedColor1)
        Me.PanelNC2.Controls.Add(Me.SavedColor10)
        Me.PanelNC2.Controls.Add(Me.Label1)
        Me.PanelNC2.Controls.Add(Me.SavedColor13)
        Me.PanelNC2.Controls.Add(Me.SavedColor2)
        Me.PanelNC2.Controls.Add(Me.SavedColor9)
        Me.PanelNC2.Controls.Add(Me.SavedColor20)
        Me.PanelNC2.Controls.Add(Me.SavedColor14)
        Me.PanelNC2.Controls.Add(Me.SavedColor3)
        Me.PanelNC2.Controls.Add(Me.SavedColor8)
        Me.PanelNC2.Controls.Add(Me.SavedColor19)
        Me.PanelNC2.Controls.Add(Me.SavedColor15)
        Me.PanelNC2.Controls.Add(Me.SavedColor4)
        Me.PanelNC2.Controls.Add(Me.SavedColor7)
        Me.PanelNC2.Controls.Add(Me.SavedColor18)
        Me.PanelNC2.Controls.Add(Me.SavedColor16)
        Me.PanelNC2.Controls.Add(Me.SavedColor5)
        Me.PanelNC2.Controls.Add(Me.SavedColor6)
        Me.PanelNC2.Controls.Add(Me.SavedColor17)
        Me.PanelNC2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC2.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC2.Name = "PanelNC2"
        Me.PanelNC2.Size = New System.Drawing.Size(418, 188)
        Me.PanelNC2.TabIndex = 1
        '
        'PanelNC1
        '
        Me.PanelNC1.Controls.Add(Me.CancelBtn)
        Me.PanelNC1.Controls.Add(Me.OKBtn)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC1.Location = New System.Drawing.Point(5, 195)
        Me.PanelNC1.Name = "PanelNC1"
        Me.PanelNC1.Size = New System.Drawing.Size(420, 45)
        Me.PanelNC1.TabIndex = 0
        '
        'SaveFillFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(430, 240)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SaveFillFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save User-Defined Color"
        CType(Me.ColortoSavePB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFormBack1.ResumeLayout(False)
        Me.PanelBlueBorder1.ResumeLayout(False)
        Me.PanelNC2.ResumeLayout(False)
        Me.PanelNC2.PerformLayout()
        Me.PanelNC1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As Global.Controls.LabelNC
    Friend WithEvents ColortoSavePB As Global.Controls.PictureBoxNC
    Friend WithEvents Label1 As Global.Controls.LabelNC
    Friend WithEvents CancelBtn As Global.Controls.ButtonNC
    Friend WithEvents OKBtn As Global.Controls.ButtonNC
    Friend WithEvents SavedColor20 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor19 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor18 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor17 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor16 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor15 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor14 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor13 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor12 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor11 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor10 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor9 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor8 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor7 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor6 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor5 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor4 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor3 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor2 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor1 As Global.Controls.PictureBoxNC
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
End Class
End Namespace
