Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveSlicesFrm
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
        Me.ColortoSavePB1 = New Global.Controls.PictureBoxNC
        Me.Label1 = New Global.Controls.LabelNC
        Me.CancelBtn = New Global.Controls.ButtonNC
        Me.OKBtn = New Global.Controls.ButtonNC
        Me.ColortoSavePB2 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB4 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB3 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB8 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB7 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB6 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB5 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB12 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB11 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB10 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB9 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB20 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB19 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB18 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB17 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB16 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB15 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB14 = New Global.Controls.PictureBoxNC
        Me.ColortoSavePB13 = New Global.Controls.PictureBoxNC
        Me.PanelFormBack1 = New Global.Controls.PanelFormBack
        Me.PanelBlueBorder1 = New Global.Controls.PanelBlueBorder
        Me.PanelNC2 = New Global.Controls.PanelNC
        Me.SavedColor11 = New Global.Controls.PictureBoxNC
        Me.SavedColor12 = New Global.Controls.PictureBoxNC
        Me.SavedColor1 = New Global.Controls.PictureBoxNC
        Me.SavedColor10 = New Global.Controls.PictureBoxNC
        Me.SavedColor13 = New Global.Controls.PictureBoxNC
        Me.SavedColor9 = New Global.Controls.PictureBoxNC
        Me.SavedColor2 = New Global.Controls.PictureBoxNC
        Me.SavedColor14 = New Global.Controls.PictureBoxNC
        Me.SavedColor20 = New Global.Controls.PictureBoxNC
        Me.SavedColor8 = New Global.Controls.PictureBoxNC
        Me.SavedColor3 = New Global.Controls.PictureBoxNC
        Me.SavedColor15 = New Global.Controls.PictureBoxNC
        Me.SavedColor19 = New Global.Controls.PictureBoxNC
        Me.SavedColor7 = New Global.Controls.PictureBoxNC
        Me.SavedColor4 = New Global.Controls.PictureBoxNC
        Me.SavedColor16 = New Global.Controls.PictureBoxNC
        Me.SavedColor18 = New Global.Controls.PictureBoxNC
        Me.SavedColor6 = New Global.Controls.PictureBoxNC
        Me.SavedColor5 = New Global.Controls.PictureBoxNC
        Me.SavedColor17 = New Global.Controls.PictureBoxNC
        Me.PanelNC1 = New Global.Controls.PanelNC
        CType(Me.ColortoSavePB1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColortoSavePB13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFormBack1.SuspendLayout()
        Me.PanelBlueBorder1.SuspendLayout()
        Me.PanelNC2.SuspendLayout()
        CType(Me.SavedColor11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavedColor17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 17)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 16)
        Me.Label2.TabIndex = 462
        Me.Label2.Text = "Select slice to save:"
        '
        'ColortoSavePB1
        '
        Me.ColortoSavePB1.Location = New System.Drawing.Point(134, 16)
        Me.ColortoSavePB1.Name = "ColortoSavePB1"
        Me.ColortoSavePB1.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB1.TabIndex = 461
        Me.ColortoSavePB1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 74)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(274, 16)
        Me.Label1.TabIndex = 460
        Me.Label1.Text = "Save slice colors if you want to use them again later:"
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(320, 5)
        Me.CancelBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(100, 35)
        Me.CancelBtn.TabIndex = 459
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
        Me.OKBtn.TabIndex = 458
        Me.OKBtn.Text = "Save"
        Me.OKBtn.UseVisualStyleBackColor = True
        '
        'ColortoSavePB2
        '
        Me.ColortoSavePB2.Location = New System.Drawing.Point(157, 16)
        Me.ColortoSavePB2.Name = "ColortoSavePB2"
        Me.ColortoSavePB2.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB2.TabIndex = 463
        Me.ColortoSavePB2.TabStop = False
        '
        'ColortoSavePB4
        '
        Me.ColortoSavePB4.Location = New System.Drawing.Point(203, 16)
        Me.ColortoSavePB4.Name = "ColortoSavePB4"
        Me.ColortoSavePB4.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB4.TabIndex = 465
        Me.ColortoSavePB4.TabStop = False
        '
        'ColortoSavePB3
        '
        Me.ColortoSavePB3.Location = New System.Drawing.Point(180, 16)
        Me.ColortoSavePB3.Name = "ColortoSavePB3"
        Me.ColortoSavePB3.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB3.TabIndex = 464
        Me.ColortoSavePB3.TabStop = False
        '
        'ColortoSavePB8
        '
        Me.ColortoSavePB8.Location = New System.Drawing.Point(295, 16)
        Me.ColortoSavePB8.Name = "ColortoSavePB8"
        Me.ColortoSavePB8.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB8.TabIndex = 469
        Me.ColortoSavePB8.TabStop = False
        '
        'ColortoSavePB7
        '
        Me.ColortoSavePB7.Location = New System.Drawing.Point(272, 16)
        Me.ColortoSavePB7.Name = "ColortoSavePB7"
        Me.ColortoSavePB7.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB7.TabIndex = 468
        Me.ColortoSavePB7.TabStop = False
        '
        'ColortoSavePB6
        '
        Me.ColortoSavePB6.Location = New System.Drawing.Point(249, 16)
        Me.ColortoSavePB6.Name = "ColortoSavePB6"
        Me.ColortoSavePB6.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB6.TabIndex = 467
        Me.ColortoSavePB6.TabStop = False
        '
        'ColortoSavePB5
        '
        Me.ColortoSavePB5.Location = New System.Drawing.Point(226, 16)
        Me.ColortoSavePB5.Name = "ColortoSavePB5"
        Me.ColortoSavePB5.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB5.TabIndex = 466
        Me.ColortoSavePB5.TabStop = False
        '
        'ColortoSavePB12
        '
        Me.ColortoSavePB12.Location = New System.Drawing.Point(157, 39)
        Me.ColortoSavePB12.Name = "ColortoSavePB12"
        Me.ColortoSavePB12.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB12.TabIndex = 473
        Me.ColortoSavePB12.TabStop = False
        '
        'ColortoSavePB11
        '
        Me.ColortoSavePB11.Location = New System.Drawing.Point(134, 39)
        Me.ColortoSavePB11.Name = "ColortoSavePB11"
        Me.ColortoSavePB11.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB11.TabIndex = 472
        Me.ColortoSavePB11.TabStop = False
        '
        'ColortoSavePB10
        '
        Me.ColortoSavePB10.Location = New System.Drawing.Point(341, 16)
        Me.ColortoSavePB10.Name = "ColortoSavePB10"
        Me.ColortoSavePB10.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB10.TabIndex = 471
        Me.ColortoSavePB10.TabStop = False
        '
        'ColortoSavePB9
        '
        Me.ColortoSavePB9.Location = New System.Drawing.Point(318, 16)
        Me.ColortoSavePB9.Name = "ColortoSavePB9"
        Me.ColortoSavePB9.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB9.TabIndex = 470
        Me.ColortoSavePB9.TabStop = False
        '
        'ColortoSavePB20
        '
        Me.ColortoSavePB20.Location = New System.Drawing.Point(341, 39)
        Me.ColortoSavePB20.Name = "ColortoSavePB20"
        Me.ColortoSavePB20.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB20.TabIndex = 481
        Me.ColortoSavePB20.TabStop = False
        '
        'ColortoSavePB19
        '
        Me.ColortoSavePB19.Location = New System.Drawing.Point(318, 39)
        Me.ColortoSavePB19.Name = "ColortoSavePB19"
        Me.ColortoSavePB19.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB19.TabIndex = 480
        Me.ColortoSavePB19.TabStop = False
        '
        'ColortoSavePB18
        '
        Me.ColortoSavePB18.Location = New System.Drawing.Point(295, 39)
        Me.ColortoSavePB18.Name = "ColortoSavePB18"
        Me.ColortoSavePB18.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB18.TabIndex = 479
        Me.ColortoSavePB18.TabStop = False
        '
        'ColortoSavePB17
        '
        Me.ColortoSavePB17.Location = New System.Drawing.Point(272, 39)
        Me.ColortoSavePB17.Name = "ColortoSavePB17"
        Me.ColortoSavePB17.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB17.TabIndex = 478
        Me.ColortoSavePB17.TabStop = False
        '
        'ColortoSavePB16
        '
        Me.ColortoSavePB16.Location = New System.Drawing.Point(249, 39)
        Me.ColortoSavePB16.Name = "ColortoSavePB16"
        Me.ColortoSavePB16.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB16.TabIndex = 477
        Me.ColortoSavePB16.TabStop = False
        '
        'ColortoSavePB15
        '
        Me.ColortoSavePB15.Location = New System.Drawing.Point(226, 39)
        Me.ColortoSavePB15.Name = "ColortoSavePB15"
        Me.ColortoSavePB15.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB15.TabIndex = 476
        Me.ColortoSavePB15.TabStop = False
        '
        'ColortoSavePB14
        '
        Me.ColortoSavePB14.Location = New System.Drawing.Point(203, 39)
        Me.ColortoSavePB14.Name = "ColortoSavePB14"
        Me.ColortoSavePB14.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB14.TabIndex = 475
        Me.ColortoSavePB14.TabStop = False
        '
        'ColortoSavePB13
        '
        Me.ColortoSavePB13.Location = New System.Drawing.Point(180, 39)
        Me.ColortoSavePB13.Name = "ColortoSavePB13"
        Me.ColortoSavePB13.Size = New System.Drawing.Size(22, 22)
        Me.ColortoSavePB13.TabIndex = 474
        Me.ColortoSavePB13.TabStop = False
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.PanelBlueBorder1)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC1)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(430, 247)
        Me.PanelFormBack1.TabIndex = 482
        '
        'PanelBlueBorder1
        '
        Me.PanelBlueBorder1.Controls.Add(Me.PanelNC2)
        Me.PanelBlueBorder1.Location = New System.Drawing.Point(5, 5)
        Me.PanelBlueBorder1.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder1.Size = New System.Drawing.Size(420, 197)
        Me.PanelBlueBorder1.TabIndex = 1
        '
        'PanelNC2
        '
        Me.PanelNC2.BackColor = System.Drawing.Color.White
        Me.PanelNC2.Controls.Add(Me.SavedColor11)
        Me.PanelNC2.Controls.Add(Me.SavedColor12)
        Me.PanelNC2.Controls.Add(Me.SavedColor1)
        Me.PanelNC2.Controls.Add(Me.SavedColor10)
        Me.PanelNC2.Controls.Add(Me.SavedColor13)
        Me.PanelNC2.Controls.Add(Me.SavedColor9)
        Me.PanelNC2.Controls.Add(Me.SavedColor2)
        Me.PanelNC2.Controls.Add(Me.SavedColor14)
        Me.PanelNC2.Controls.Add(Me.SavedColor20)
        Me.PanelNC2.Controls.Add(Me.SavedColor8)
        Me.PanelNC2.Controls.Add(Me.SavedColor3)
        Me.PanelNC2.Controls.Add(Me.SavedColor15)
        Me.PanelNC2.Controls.Add(Me.SavedColor19)
        Me.PanelNC2.Controls.Add(Me.SavedColor7)
        Me.PanelNC2.Controls.Add(Me.SavedColor4)
        Me.PanelNC2.Controls.Add(Me.SavedColor16)
        Me.PanelNC2.Controls.Add(Me.SavedColor18)
        Me.PanelNC2.Controls.Add(Me.SavedColor6)
        Me.PanelNC2.Controls.Add(Me.SavedColor5)
        Me.PanelNC2.Controls.Add(Me.SavedColor17)
        Me.PanelNC2.Controls.Add(Me.Label2)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB20)
        Me.PanelNC2.Controls.Add(Me.Label1)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB1)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB19)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB18)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB2)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB17)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB3)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB16)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB4)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB15)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB5)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB14)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB6)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB13)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB7)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB12)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB8)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB11)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB9)
        Me.PanelNC2.Controls.Add(Me.ColortoSavePB10)
        Me.PanelNC2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC2.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC2.Name = "PanelNC2"
        Me.PanelNC2.Size = New System.Drawing.Size(418, 195)
        Me.PanelNC2.TabIndex = 1
        '
        'SavedColor11
        '
        Me.SavedColor11.Location = New System.Drawing.Point(16, 137)
        Me.SavedColor11.Name = "SavedColor11"
        Me.SavedColor11.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor11.TabIndex = 492
        Me.SavedColor11.TabStop = False
        '
        'SavedColor12
        '
        Me.SavedColor12.Location = New System.Drawing.Point(55, 137)
        Me.SavedColor12.Name = "SavedColor12"
        Me.SavedColor12.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor12.TabIndex = 493
        Me.SavedColor12.TabStop = False
        '
        'SavedColor1
        '
        Me.SavedColor1.Location = New System.Drawing.Point(16, 98)
        Me.SavedColor1.Name = "SavedColor1"
        Me.SavedColor1.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor1.TabIndex = 482
        Me.SavedColor1.TabStop = False
        '
        'SavedColor10
        '
        Me.SavedColor10.Location = New System.Drawing.Point(367, 98)
        Me.SavedColor10.Name = "SavedColor10"
        Me.SavedColor10.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor10.TabIndex = 491
        Me.SavedColor10.TabStop = False
        '
        'SavedColor13
        '
        Me.SavedColor13.Location = New System.Drawing.Point(94, 137)
        Me.SavedColor13.Name = "SavedColor13"
        Me.SavedColor13.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor13.TabIndex = 494
        Me.SavedColor13.TabStop = False
        '
        'SavedColor9
        '
        Me.SavedColor9.Location = New System.Drawing.Point(328, 98)
        Me.SavedColor9.Name = "SavedColor9"
        Me.SavedColor9.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor9.TabIndex = 490
        Me.SavedColor9.TabStop = False
        '
        'SavedColor2
        '
        Me.SavedColor2.Location = New System.Drawing.Point(55, 98)
        Me.SavedColor2.Name = "SavedColor2"
        Me.SavedColor2.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor2.TabIndex = 483
        Me.SavedColor2.TabStop = False
        '
        'SavedColor14
        '
        Me.SavedColor14.Location = New System.Drawing.Point(133, 137)
        Me.SavedColor14.Name = "SavedColor14"
        Me.SavedColor14.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor14.TabIndex = 495
        Me.SavedColor14.TabStop = False
        '
        'SavedColor20
        '
        Me.SavedColor20.Location = New System.Drawing.Point(367, 137)
        Me.SavedColor20.Name = "SavedColor20"
        Me.SavedColor20.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor20.TabIndex = 501
        Me.SavedColor20.TabStop = False
        '
        'SavedColor8
        '
        Me.SavedColor8.Location = New System.Drawing.Point(289, 98)
        Me.SavedColor8.Name = "SavedColor8"
        Me.SavedColor8.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor8.TabIndex = 489
        Me.SavedColor8.TabStop = False
        '
        'SavedColor3
        '
        Me.SavedColor3.Location = New System.Drawing.Point(94, 98)
        Me.SavedColor3.Name = "SavedColor3"
        Me.SavedColor3.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor3.TabIndex = 484
        Me.SavedColor3.TabStop = False
        '
        'SavedColor15
        '
        Me.SavedColor15.Location = New System.Drawing.Point(172, 137)
        Me.SavedColor15.Name = "SavedColor15"
        Me.SavedColor15.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor15.TabIndex = 496
        Me.SavedColor15.TabStop = False
        '
        'SavedColor19
        '
        Me.SavedColor19.Location = New System.Drawing.Point(328, 137)
        Me.SavedColor19.Name = "SavedColor19"
        Me.SavedColor19.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor19.TabIndex = 500
        Me.SavedColor19.TabStop = False
        '
        'SavedColor7
        '
        Me.SavedColor7.Location = New System.Drawing.Point(250, 98)
        Me.SavedColor7.Name = "SavedColor7"
        Me.SavedColor7.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor7.TabIndex = 488
        Me.SavedColor7.TabStop = False
        '
        'SavedColor4
        '
        Me.SavedColor4.Location = New System.Drawing.Point(133, 98)
        Me.SavedColor4.Name = "SavedColor4"
        Me.SavedColor4.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor4.TabIndex = 485
        Me.SavedColor4.TabStop = False
        '
        'SavedColor16
        '
        Me.SavedColor16.Location = New System.Drawing.Point(211, 137)
        Me.SavedColor16.Name = "SavedColor16"
        Me.SavedColor16.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor16.TabIndex = 497
        Me.SavedColor16.TabStop = False
        '
        'SavedColor18
        '
        Me.SavedColor18.Location = New System.Drawing.Point(289, 137)
        Me.SavedColor18.Name = "SavedColor18"
        Me.SavedColor18.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor18.TabIndex = 499
        Me.SavedColor18.TabStop = False
        '
        'SavedColor6
        '
        Me.SavedColor6.Location = New System.Drawing.Point(211, 98)
        Me.SavedColor6.Name = "SavedColor6"
        Me.SavedColor6.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor6.TabIndex = 487
        Me.SavedColor6.TabStop = False
        '
        'SavedColor5
        '
        Me.SavedColor5.Location = New System.Drawing.Point(172, 98)
        Me.SavedColor5.Name = "SavedColor5"
        Me.SavedColor5.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor5.TabIndex = 486
        Me.SavedColor5.TabStop = False
        '
        'SavedColor17
        '
        Me.SavedColor17.Location = New System.Drawing.Point(250, 137)
        Me.SavedColor17.Name = "SavedColor17"
        Me.SavedColor17.Size = New System.Drawing.Size(36, 36)
        Me.SavedColor17.TabIndex = 498
        Me.SavedColor17.TabStop = False
        '
        'PanelNC1
        '
        Me.PanelNC1.Controls.Add(Me.OKBtn)
        Me.PanelNC1.Controls.Add(Me.CancelBtn)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC1.Location = New System.Drawing.Point(5, 202)
        Me.PanelNC1.Name = "PanelNC1"
        Me.PanelNC1.Size = New System.Drawing.Size(420, 45)
        Me.PanelNC1.TabIndex = 0
        '
        'SaveSlicesFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(430, 247)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SaveSlicesFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save Slice Colors"
        CType(Me.ColortoSavePB1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColortoSavePB13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFormBack1.ResumeLayout(False)
        Me.PanelBlueBorder1.ResumeLayout(False)
        Me.PanelNC2.ResumeLayout(False)
        Me.PanelNC2.PerformLayout()
        CType(Me.SavedColor11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavedColor17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As Global.Controls.LabelNC
    Friend WithEvents ColortoSavePB1 As Global.Controls.PictureBoxNC
    Friend WithEvents Label1 As Global.Controls.LabelNC
    Friend WithEvents CancelBtn As Global.Controls.ButtonNC
    Friend WithEvents OKBtn As Global.Controls.ButtonNC
    Friend WithEvents ColortoSavePB2 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB4 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB3 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB8 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB7 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB6 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB5 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB12 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB11 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB10 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB9 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB20 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB19 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB18 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB17 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB16 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB15 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB14 As Global.Controls.PictureBoxNC
    Friend WithEvents ColortoSavePB13 As Global.Controls.PictureBoxNC
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
    Friend WithEvents SavedColor11 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor12 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor1 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor10 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor13 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor9 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor2 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor14 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor20 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor8 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor3 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor15 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor19 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor7 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor4 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor16 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor18 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor6 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor5 As Global.Controls.PictureBoxNC
    Friend WithEvents SavedColor17 As Global.Controls.PictureBoxNC

End Class
End Namespace
