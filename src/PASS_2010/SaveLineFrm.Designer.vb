Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveLineFrm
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
        Me.PicBox20 = New Global.Controls.PictureBoxNC
        Me.PicBox19 = New Global.Controls.PictureBoxNC
        Me.PicBox18 = New Global.Controls.PictureBoxNC
        Me.PicBox17 = New Global.Controls.PictureBoxNC
        Me.PicBox16 = New Global.Controls.PictureBoxNC
        Me.PicBox15 = New Global.Controls.PictureBoxNC
        Me.PicBox14 = New Global.Controls.PictureBoxNC
        Me.PicBox13 = New Global.Controls.PictureBoxNC
        Me.PicBox12 = New Global.Controls.PictureBoxNC
        Me.PicBox11 = New Global.Controls.PictureBoxNC
        Me.PicBox10 = New Global.Controls.PictureBoxNC
        Me.PicBox9 = New Global.Controls.PictureBoxNC
        Me.PicBox8 = New Global.Controls.PictureBoxNC
        Me.PicBox7 = New Global.Controls.PictureBoxNC
        Me.PicBox6 = New Global.Controls.PictureBoxNC
        Me.PicBox5 = New Global.Controls.PictureBoxNC
        Me.PicBox4 = New Global.Controls.PictureBoxNC
        Me.PicBox3 = New Global.Controls.PictureBoxNC
        Me.PicBox2 = New Global.Controls.PictureBoxNC
        Me.PicBox1 = New Global.Controls.PictureBoxNC
        Me.PanelFormBack1 = New Global.Controls.PanelFormBack
        Me.PanelBlueBorder1 = New Global.Controls.PanelBlueBorder
        Me.PanelNC2 = New Global.Controls.PanelNC
        Me.PanelNC1 = New Global.Controls.PanelNC
        CType(Me.ColortoSavePB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Label2.Size = New System.Drawing.Size(108, 16)
        Me.Label2.TabIndex = 500
        Me.Label2.Text = "Current Color"
        '
        'ColortoSavePB
        '
        Me.ColortoSavePB.Location = New System.Drawing.Point(127, 12)
        Me.ColortoSavePB.Name = "ColortoSavePB"
        Me.ColortoSavePB.Size = New System.Drawing.Size(70, 36)
        Me.ColortoSavePB.TabIndex = 499
        Me.ColortoSavePB.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 67)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(249, 16)
        Me.Label1.TabIndex = 498
        Me.Label1.Text = "Save Color to Palette as Color Number"
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(661, 5)
        Me.CancelBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(100, 35)
        Me.CancelBtn.TabIndex = 497
        Me.CancelBtn.Text = "Cancel"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'OKBtn
        '
        Me.OKBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKBtn.Location = New System.Drawing.Point(556, 5)
        Me.OKBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(100, 35)
        Me.OKBtn.TabIndex = 496
        Me.OKBtn.Text = "OK"
        Me.OKBtn.UseVisualStyleBackColor = True
        '
        'PicBox20
        '
        Me.PicBox20.Location = New System.Drawing.Point(673, 130)
        Me.PicBox20.Name = "PicBox20"
        Me.PicBox20.Size = New System.Drawing.Size(70, 36)
        Me.PicBox20.TabIndex = 495
        Me.PicBox20.TabStop = False
        '
        'PicBox19
        '
        Me.PicBox19.Location = New System.Drawing.Point(600, 130)
        Me.PicBox19.Name = "PicBox19"
        Me.PicBox19.Size = New System.Drawing.Size(70, 36)
        Me.PicBox19.TabIndex = 494
        Me.PicBox19.TabStop = False
        '
        'PicBox18
        '
        Me.PicBox18.Location = New System.Drawing.Point(527, 130)
        Me.PicBox18.Name = "PicBox18"
        Me.PicBox18.Size = New System.Drawing.Size(70, 36)
        Me.PicBox18.TabIndex = 493
        Me.PicBox18.TabStop = False
        '
        'PicBox17
        '
        Me.PicBox17.Location = New System.Drawing.Point(454, 130)
        Me.PicBox17.Name = "PicBox17"
        Me.PicBox17.Size = New System.Drawing.Size(70, 36)
        Me.PicBox17.TabIndex = 492
        Me.PicBox17.TabStop = False
        '
        'PicBox16
        '
        Me.PicBox16.Location = New System.Drawing.Point(381, 130)
        Me.PicBox16.Name = "PicBox16"
        Me.PicBox16.Size = New System.Drawing.Size(70, 36)
        Me.PicBox16.TabIndex = 491
        Me.PicBox16.TabStop = False
        '
        'PicBox15
        '
        Me.PicBox15.Location = New System.Drawing.Point(308, 130)
        Me.PicBox15.Name = "PicBox15"
        Me.PicBox15.Size = New System.Drawing.Size(70, 36)
        Me.PicBox15.TabIndex = 490
        Me.PicBox15.TabStop = False
        '
        'PicBox14
        '
        Me.PicBox14.Location = New System.Drawing.Point(235, 130)
        Me.PicBox14.Name = "PicBox14"
        Me.PicBox14.Size = New System.Drawing.Size(70, 36)
        Me.PicBox14.TabIndex = 489
        Me.PicBox14.TabStop = False
        '
        'PicBox13
        '
        Me.PicBox13.Location = New System.Drawing.Point(162, 130)
        Me.PicBox13.Name = "PicBox13"
        Me.PicBox13.Size = New System.Drawing.Size(70, 36)
        Me.PicBox13.TabIndex = 488
        Me.PicBox13.TabStop = False
        '
        'PicBox12
        '
        Me.PicBox12.Location = New System.Drawing.Point(89, 130)
        Me.PicBox12.Name = "PicBox12"
        Me.PicBox12.Size = New System.Drawing.Size(70, 36)
        Me.PicBox12.TabIndex = 487
        Me.PicBox12.TabStop = False
        '
        'PicBox11
        '
        Me.PicBox11.Location = New System.Drawing.Point(16, 130)
        Me.PicBox11.Name = "PicBox11"
        Me.PicBox11.Size = New System.Drawing.Size(70, 36)
        Me.PicBox11.TabIndex = 486
        Me.PicBox11.TabStop = False
        '
        'PicBox10
        '
        Me.PicBox10.Location = New System.Drawing.Point(673, 91)
        Me.PicBox10.Name = "PicBox10"
        Me.PicBox10.Size = New System.Drawing.Size(70, 36)
        Me.PicBox10.TabIndex = 485
        Me.PicBox10.TabStop = False
        '
        'PicBox9
        '
        Me.PicBox9.Location = New System.Drawing.Point(600, 91)
        Me.PicBox9.Name = "PicBox9"
        Me.PicBox9.Size = New System.Drawing.Size(70, 36)
        Me.PicBox9.TabIndex = 484
        Me.PicBox9.TabStop = False
        '
        'PicBox8
        '
        Me.PicBox8.Location = New System.Drawing.Point(527, 91)
        Me.PicBox8.Name = "PicBox8"
        Me.PicBox8.Size = New System.Drawing.Size(70, 36)
        Me.PicBox8.TabIndex = 483
        Me.PicBox8.TabStop = False
        '
        'PicBox7
        '
        Me.PicBox7.Location = New System.Drawing.Point(454, 91)
        Me.PicBox7.Name = "PicBox7"
        Me.PicBox7.Size = New System.Drawing.Size(70, 36)
        Me.PicBox7.TabIndex = 482
        Me.PicBox7.TabStop = False
        '
        'PicBox6
        '
        Me.PicBox6.Location = New System.Drawing.Point(381, 91)
        Me.PicBox6.Name = "PicBox6"
        Me.PicBox6.Size = New System.Drawing.Size(70, 36)
        Me.PicBox6.TabIndex = 481
        Me.PicBox6.TabStop = False
        '
        'PicBox5
        '
        Me.PicBox5.Location = New System.Drawing.Point(308, 91)
        Me.PicBox5.Name = "PicBox5"
        Me.PicBox5.Size = New System.Drawing.Size(70, 36)
        Me.PicBox5.TabIndex = 480
        Me.PicBox5.TabStop = False
        '
        'PicBox4
        '
        Me.PicBox4.Location = New System.Drawing.Point(235, 91)
        Me.PicBox4.Name = "PicBox4"
        Me.PicBox4.Size = New System.Drawing.Size(70, 36)
        Me.PicBox4.TabIndex = 479
        Me.PicBox4.TabStop = False
        '
        'PicBox3
        '
        Me.PicBox3.Location = New System.Drawing.Point(162, 91)
        Me.PicBox3.Name = "PicBox3"
        Me.PicBox3.Size = New System.Drawing.Size(70, 36)
        Me.PicBox3.TabIndex = 478
        Me.PicBox3.TabStop = False
        '
        'PicBox2
        '
        Me.PicBox2.Location = New System.Drawing.Point(89, 91)
        Me.PicBox2.Name = "PicBox2"
        Me.PicBox2.Size = New System.Drawing.Size(70, 36)
        Me.PicBox2.TabIndex = 477
        Me.PicBox2.TabStop = False
        '
        'PicBox1
        '
        Me.PicBox1.Location = New System.Drawing.Point(16, 91)
        Me.PicBox1.Name = "PicBox1"
        Me.PicBox1.Size = New System.Drawing.Size(70, 36)
        Me.PicBox1.TabIndex = 476
        Me.PicBox1.TabStop = False
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.PanelBlueBorder1)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC1)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(771, 240)
        Me.PanelFormBack1.TabIndex = 501
        '
        'PanelBlueBorder1
        '
        Me.PanelBlueBorder1.Controls.Add(Me.PanelNC2)
        Me.PanelBlueBorder1.Location = New System.Drawing.Point(5, 5)
        Me.PanelBlueBorder1.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder1.Size = New System.Drawing.Size(761, 190)
        Me.PanelBlueBorder1.TabIndex = 1
        '
        'PanelNC2
        '
        Me.PanelNC2.BackColor = System.Drawing.Color.White
        Me.PanelNC2.Controls.Add(Me.Label2)
        Me.PanelNC2.Controls.Add(Me.PicBox11)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB)
        Me.PanelNC2.Controls.Add(Me.PicBox12)
        Me.PanelNC2.Controls.Add(Me.PicBox1)
        Me.PanelNC2.Controls.Add(Me.PicBox10)
        Me.PanelNC2.Controls.Add(Me.Label1)
        Me.PanelNC2.Controls.Add(Me.PicBox13)
        Me.PanelNC2.Controls.Add(Me.PicBox2)
        Me.PanelNC2.Controls.Add(Me.PicBox9)
        Me.PanelNC2.Controls.Add(Me.PicBox20)
        Me.PanelNC2.Controls.Add(Me.PicBox14)
        Me.PanelNC2.Controls.Add(Me.PicBox3)
        Me.PanelNC2.Controls.Add(Me.PicBox8)
        Me.PanelNC2.Controls.Add(Me.PicBox19)
        Me.PanelNC2.Controls.Add(Me.PicBox15)
        Me.PanelNC2.Controls.Add(Me.PicBox4)
        Me.PanelNC2.Controls.Add(Me.PicBox7)
        Me.PanelNC2.Controls.Add(Me.PicBox18)
        Me.PanelNC2.Controls.Add(Me.PicBox16)
        Me.PanelNC2.Controls.Add(Me.PicBox5)
        Me.PanelNC2.Controls.Add(Me.PicBox6)
        Me.PanelNC2.Controls.Add(Me.PicBox17)
        Me.PanelNC2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC2.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC2.Name = "PanelNC1"
        Me.PanelNC2.Size = New System.Drawing.Size(759, 188)
        Me.PanelNC2.TabIndex = 1
        '
        'PanelNC1
        '
        Me.PanelNC1.Controls.Add(Me.CancelBtn)
        Me.PanelNC1.Controls.Add(Me.OKBtn)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC1.Location = New System.Drawing.Point(5, 195)
        Me.PanelNC1.Name = "PanelNC2"
        Me.PanelNC1.Size = New System.Drawing.Size(761, 45)
        Me.PanelNC1.TabIndex = 0
        '
        'SaveLineFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(771, 240)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SaveLineFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save Current Color"
        CType(Me.ColortoSavePB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents PicBox20 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox19 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox18 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox17 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox16 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox15 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox14 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox13 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox12 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox11 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox10 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox9 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox8 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox7 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox6 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox5 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox4 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox3 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox2 As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox1 As Global.Controls.PictureBoxNC
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
End Class
End Namespace
