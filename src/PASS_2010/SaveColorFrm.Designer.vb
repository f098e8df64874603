Imports Controls

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveColorFrm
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
        Me.CancelButton = New ButtonNC
        Me.Label1 = New LabelNC
        Me.Label2 = New LabelNC
        Me.ColorToSavePictureBox = New PictureBoxNC
        Me.SavedColor20 = New PictureBoxNC
        Me.SavedColor19 = New PictureBoxNC
        Me.SavedColor18 = New PictureBoxNC
        Me.SavedColor17 = New PictureBoxNC
        Me.SavedColor16 = New PictureBoxNC
        Me.SavedColor15 = New PictureBoxNC
        Me.SavedColor14 = New PictureBoxNC
        Me.SavedColor13 = New PictureBoxNC
        Me.SavedColor12 = New PictureBoxNC
        Me.SavedColor11 = New PictureBoxNC
        Me.SavedColor10 = New PictureBoxNC
        Me.SavedColor9 = New PictureBoxNC
        Me.SavedColor8 = New PictureBoxNC
        Me.SavedColor7 = New PictureBoxNC
        Me.SavedColor6 = New PictureBoxNC
        Me.SavedColor5 = New PictureBoxNC
        Me.SavedColor4 = New PictureBoxNC
        Me.SavedColor3 = New PictureBoxNC
        Me.SavedColor2 = New PictureBoxNC
        Me.SavedColor1 = New PictureBoxNC
        Me.PanelFormBack1 = New PanelFormBack
        Me.PanelNc2 = New PanelNC
        Me.PanelBlueBorder1 = New PanelBlueBorder
        Me.PanelNc3 = New PanelNC
        Me.PanelNc1 = New PanelNC
        Me.OkButton = New ButtonNC
        CType(Me.ColorToSavePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.PanelNc2.SuspendLayout()
        Me.PanelBlueBorder1.SuspendLayout()
        Me.PanelNc3.SuspendLayout()
        Me.PanelNc1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(320, 5)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelButton.Name = "CancelBtn"
        Me.CancelButton.Size = New System.Drawing.Size(100, 35)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 67)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(257, 16)
        Me.Label1.TabIndex = 423
        Me.Label1.Text = "Double click a pallete color to save a color to."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 22)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 16)
        Me.Label2.TabIndex = 425
        Me.Label2.Text = "Color to save:"
        '
        'ColorToSavePictureBox
        '
        Me.ColorToSavePictureBox.Location = New System.Drawing.Point(132, 12)
        Me.ColorToSavePictureBox.Name = "ColortoSavePB"
        Me.ColorToSavePictureBox.Size = New System.Drawing.Size(36, 36)
        Me.ColorToSavePictureBox.TabIndex = 424
        Me.ColorToSavePictureBox.TabStop = False
        '
        'SavedColor20
        '
        Me.SavedColor20.Location = New System.Drawing.Point(367, 130)
        Me.SavedColor20.Name = "SavedColor20"
        Me.SavedColor20.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor20.TabIndex = 408
        Me.SavedColor20.TabStop = False
        '
        'SavedColor19
        '
        Me.SavedColor19.Location = New System.Drawing.Point(328, 130)
        Me.SavedColor19.Name = "SavedColor19"
        Me.SavedColor19.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor19.TabIndex = 407
        Me.SavedColor19.TabStop = False
        '
        'SavedColor18
        '
        Me.SavedColor18.Location = New System.Drawing.Point(289, 130)
        Me.SavedColor18.Name = "SavedColor18"
        Me.SavedColor18.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor18.TabIndex = 406
        Me.SavedColor18.TabStop = False
        '
        'SavedColor17
        '
        Me.SavedColor17.Location = New System.Drawing.Point(250, 130)
        Me.SavedColor17.Name = "SavedColor17"
        Me.SavedColor17.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor17.TabIndex = 405
        Me.SavedColor17.TabStop = False
        '
        'SavedColor16
        '
        Me.SavedColor16.Location = New System.Drawing.Point(211, 130)
        Me.SavedColor16.Name = "SavedColor16"
        Me.SavedColor16.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor16.TabIndex = 404
        Me.SavedColor16.TabStop = False
        '
        'SavedColor15
        '
        Me.SavedColor15.Location = New System.Drawing.Point(172, 130)
        Me.SavedColor15.Name = "SavedColor15"
        Me.SavedColor15.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor15.TabIndex = 403
        Me.SavedColor15.TabStop = False
        '
        'SavedColor14
        '
        Me.SavedColor14.Location = New System.Drawing.Point(133, 130)
        Me.SavedColor14.Name = "SavedColor14"
        Me.SavedColor14.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor14.TabIndex = 402
        Me.SavedColor14.TabStop = False
        '
        'SavedColor13
        '
        Me.SavedColor13.Location = New System.Drawing.Point(94, 130)
        Me.SavedColor13.Name = "SavedColor13"
        Me.SavedColor13.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor13.TabIndex = 401
        Me.SavedColor13.TabStop = False
        '
        'SavedColor12
        '
        Me.SavedColor12.Location = New System.Drawing.Point(55, 130)
        Me.SavedColor12.Name = "SavedColor12"
        Me.SavedColor12.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor12.TabIndex = 400
        Me.SavedColor12.TabStop = False
        '
        'SavedColor11
        '
        Me.SavedColor11.Location = New System.Drawing.Point(16, 130)
        Me.SavedColor11.Name = "SavedColor11"
        Me.SavedColor11.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor11.TabIndex = 399
        Me.SavedColor11.TabStop = False
        '
        'SavedColor10
        '
        Me.SavedColor10.Location = New System.Drawing.Point(367, 91)
        Me.SavedColor10.Name = "SavedColor10"
        Me.SavedColor10.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor10.TabIndex = 398
        Me.SavedColor10.TabStop = False
        '
        'SavedColor9
        '
        Me.SavedColor9.Location = New System.Drawing.Point(328, 91)
        Me.SavedColor9.Name = "SavedColor9"
        Me.SavedColor9.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor9.TabIndex = 397
        Me.SavedColor9.TabStop = False
        '
        'SavedColor8
        '
        Me.SavedColor8.Location = New System.Drawing.Point(289, 91)
        Me.SavedColor8.Name = "SavedColor8"
        Me.SavedColor8.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor8.TabIndex = 396
        Me.SavedColor8.TabStop = False
        '
        'SavedColor7
        '
        Me.SavedColor7.Location = New System.Drawing.Point(250, 91)
        Me.SavedColor7.Name = "SavedColor7"
        Me.SavedColor7.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor7.TabIndex = 395
        Me.SavedColor7.TabStop = False
        '
        'SavedColor6
        '
        Me.SavedColor6.Location = New System.Drawing.Point(211, 91)
        Me.SavedColor6.Name = "SavedColor6"
        Me.SavedColor6.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor6.TabIndex = 394
        Me.SavedColor6.TabStop = False
        '
        'SavedColor5
        '
        Me.SavedColor5.Location = New System.Drawing.Point(172, 91)
        Me.SavedColor5.Name = "SavedColor5"
        Me.SavedColor5.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor5.TabIndex = 393
        Me.SavedColor5.TabStop = False
        '
        'SavedColor4
        '
        Me.SavedColor4.Location = New System.Drawing.Point(133, 91)
        Me.SavedColor4.Name = "SavedColor4"
        Me.SavedColor4.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor4.TabIndex = 392
        Me.SavedColor4.TabStop = False
        '
        'SavedColor3
        '
        Me.SavedColor3.Location = New System.Drawing.Point(94, 91)
        Me.SavedColor3.Name = "SavedColor3"
        Me.SavedColor3.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor3.TabIndex = 391
        Me.SavedColor3.TabStop = False
        '
        'SavedColor2
        '
        Me.SavedColor2.Location = New System.Drawing.Point(55, 91)
        Me.SavedColor2.Name = "SavedColor2"
        Me.SavedColor2.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor2.TabIndex = 390
        Me.SavedColor2.TabStop = False
        '
        'SavedColor1
        '
        Me.SavedColor1.Location = New System.Drawing.Point(16, 91)
        Me.SavedColor1.Name = "SavedColor1"
        Me.SavedColor1.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor1.TabIndex = 389
        Me.SavedColor1.TabStop = False
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.PanelNc2)
        Me.PanelFormBack1.Controls.Add(Me.PanelNc1)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(430, 240)
        Me.PanelFormBack1.TabIndex = 0
        '
        'PanelNc2
        '
        Me.PanelNc2.Controls.Add(Me.PanelBlueBorder1)
        Me.PanelNc2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNc2.Location = New System.Drawing.Point(5, 5)
        Me.PanelNc2.Name = "PanelNC2"
        Me.PanelNc2.Size = New System.Drawing.Size(420, 190)
        Me.PanelNc2.TabIndex = 2
        '
        'PanelBlueBorder1
        '
        Me.PanelBlueBorder1.Controls.Add(Me.PanelNc3)
        Me.PanelBlueBorder1.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueBorder1.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder1.Size = New System.Drawing.Size(420, 190)
        Me.PanelBlueBorder1.TabIndex = 0
        '
        'PanelNc3
        '
        Me.PanelNc3.BackColor = System.Drawing.Color.White
        Me.PanelNc3.Controls.Add(Me.SavedColor11)
        Me.PanelNc3.Controls.Add(Me.Label2)
        Me.PanelNc3.Controls.Add(Me.SavedColor12)
        Me.PanelNc3.Controls.Add(Me.SavedColor1)
        Me.PanelNc3.Controls.Add(Me.SavedColor10)
        Me.PanelNc3.Controls.Add(Me.ColorToSavePictureBox)
        Me.PanelNc3.Controls.Add(Me.SavedColor13)
        Me.PanelNc3.Controls.Add(Me.Label1)
        Me.PanelNc3.Controls.Add(Me.SavedColor9)
        Me.PanelNc3.Controls.Add(Me.SavedColor2)
        Me.PanelNc3.Controls.Add(Me.SavedColor14)
        Me.PanelNc3.Controls.Add(Me.SavedColor20)
        Me.PanelNc3.Controls.Add(Me.SavedColor8)
        Me.PanelNc3.Controls.Add(Me.SavedColor3)
        Me.PanelNc3.Controls.Add(Me.SavedColor15)
        Me.PanelNc3.Controls.Add(Me.SavedColor19)
        Me.PanelNc3.Controls.Add(Me.SavedColor7)
        Me.PanelNc3.Controls.Add(Me.SavedColor4)
        Me.PanelNc3.Controls.Add(Me.SavedColor16)
        Me.PanelNc3.Controls.Add(Me.SavedColor18)
        Me.PanelNc3.Controls.Add(Me.SavedColor6)
        Me.PanelNc3.Controls.Add(Me.SavedColor5)
        Me.PanelNc3.Controls.Add(Me.SavedColor17)
        Me.PanelNc3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNc3.Location = New System.Drawing.Point(1, 1)
        Me.PanelNc3.Name = "PanelNC3"
        Me.PanelNc3.Size = New System.Drawing.Size(418, 188)
        Me.PanelNc3.TabIndex = 1
        '
        'PanelNc1
        '
        Me.PanelNc1.Controls.Add(Me.OkButton)
        Me.PanelNc1.Controls.Add(Me.CancelButton)
        Me.PanelNc1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNc1.Location = New System.Drawing.Point(5, 195)
        Me.PanelNc1.Name = "PanelNC1"
        Me.PanelNc1.Size = New System.Drawing.Size(420, 45)
        Me.PanelNc1.TabIndex = 1
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(215, 5)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(5)
        Me.OkButton.Name = "OKBtn"
        Me.OkButton.Size = New System.Drawing.Size(100, 35)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'SaveColorFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(430, 240)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SaveColorFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Saved Colors"
        CType(Me.ColorToSavePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.PanelNc2.ResumeLayout(False)
        Me.PanelBlueBorder1.ResumeLayout(False)
        Me.PanelNc3.ResumeLayout(False)
        Me.PanelNc3.PerformLayout()
        Me.PanelNc1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SavedColor20 As PictureBoxNC
    Friend WithEvents SavedColor19 As PictureBoxNC
    Friend WithEvents SavedColor18 As PictureBoxNC
    Friend WithEvents SavedColor17 As PictureBoxNC
    Friend WithEvents SavedColor16 As PictureBoxNC
    Friend WithEvents SavedColor15 As PictureBoxNC
    Friend WithEvents SavedColor14 As PictureBoxNC
    Friend WithEvents SavedColor13 As PictureBoxNC
    Friend WithEvents SavedColor12 As PictureBoxNC
    Friend WithEvents SavedColor11 As PictureBoxNC
    Friend WithEvents SavedColor10 As PictureBoxNC
    Friend WithEvents SavedColor9 As PictureBoxNC
    Friend WithEvents SavedColor8 As PictureBoxNC
    Friend WithEvents SavedColor7 As PictureBoxNC
    Friend WithEvents SavedColor6 As PictureBoxNC
    Friend WithEvents SavedColor5 As PictureBoxNC
    Friend WithEvents SavedColor4 As PictureBoxNC
    Friend WithEvents SavedColor3 As PictureBoxNC
    Friend WithEvents SavedColor2 As PictureBoxNC
    Friend WithEvents SavedColor1 As PictureBoxNC
    Friend Shadows WithEvents CancelButton As ButtonNC
    Friend WithEvents Label1 As LabelNC
    Friend WithEvents ColorToSavePictureBox As PictureBoxNC
    Friend WithEvents Label2 As LabelNC
    Friend WithEvents PanelFormBack1 As PanelFormBack
    Friend WithEvents PanelBlueBorder1 As PanelBlueBorder
    Friend WithEvents PanelNc1 As PanelNC
    Friend WithEvents OkButton As ButtonNC
    Friend WithEvents PanelNc2 As PanelNC
    Friend WithEvents PanelNc3 As PanelNC
End Class
End Namespace
