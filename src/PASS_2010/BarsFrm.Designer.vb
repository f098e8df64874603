Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BarsFrm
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
        Me.CancelBtn = New Global.Controls.ButtonNC()
        Me.OkBtn = New Global.Controls.ButtonNC()
        Me.PanelFormBack1 = New Global.Controls.PanelFormBack()
        Me.PanelBlueBorder1 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC5 = New Global.Controls.PanelNC()
        Me.PanelNC6 = New Global.Controls.PanelNC()
        Me.PanelNC8 = New Global.Controls.PanelNC()
        Me.Spin_Width = New Global.Controls.SpinBoxNC()
        Me.Label7 = New Global.Controls.LabelNC()
        Me.HeadingUnderline3 = New Global.Controls.HeadingUnderline()
        Me.Spin_BorderWidth = New Global.Controls.SpinBoxNC()
        Me.Label15 = New Global.Controls.LabelNC()
        Me.PanelNC4 = New Global.Controls.PanelNC()
        Me.Radio3 = New Global.Controls.RadioButtonNC()
        Me.Radio4 = New Global.Controls.RadioButtonNC()
        Me.PanelNC7 = New Global.Controls.PanelNC()
        Me.Spin_BorderTransparency = New Global.Controls.SpinBoxNC()
        Me.Btn_BorderColor = New Global.Controls.SplitButton()
        Me.Label8 = New Global.Controls.LabelNC()
        Me.Label6 = New Global.Controls.LabelNC()
        Me.HeadingUnderline1 = New Global.Controls.HeadingUnderline()
        Me.PanelNC40 = New Global.Controls.PanelNC()
        Me.Radio1 = New Global.Controls.RadioButtonNC()
        Me.HeadingUnderline17 = New Global.Controls.HeadingUnderline()
        Me.Radio2 = New Global.Controls.RadioButtonNC()
        Me.PanelNC3 = New Global.Controls.PanelNC()
        Me.Spin_FillTransparency = New Global.Controls.SpinBoxNC()
        Me.Btn_Fill = New Global.Controls.SplitButton()
        Me.Label3 = New Global.Controls.LabelNC()
        Me.Label2 = New Global.Controls.LabelNC()
        Me.PanelNC1 = New Global.Controls.PanelNC()
        Me.PanelFormBack1.SuspendLayout()
        Me.PanelBlueBorder1.SuspendLayout()
        Me.PanelNC5.SuspendLayout()
        Me.PanelNC6.SuspendLayout()
        Me.PanelNC8.SuspendLayout()
        CType(Me.Spin_Width, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spin_BorderWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC4.SuspendLayout()
        Me.PanelNC7.SuspendLayout()
        CType(Me.Spin_BorderTransparency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC40.SuspendLayout()
        Me.PanelNC3.SuspendLayout()
        CType(Me.Spin_FillTransparency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.Location = New System.Drawing.Point(209, 5)
        Me.CancelBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(100, 35)
        Me.CancelBtn.TabIndex = 2
        Me.CancelBtn.Text = "Cancel"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'OkBtn
        '
        Me.OkBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkBtn.Location = New System.Drawing.Point(104, 5)
        Me.OkBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(100, 35)
        Me.OkBtn.TabIndex = 1
        Me.OkBtn.Text = "OK"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.PanelBlueBorder1)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC1)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(319, 476)
        Me.PanelFormBack1.TabIndex = 0
        '
        'PanelBlueBorder1
        '
        Me.PanelBlueBorder1.Controls.Add(Me.PanelNC5)
        Me.PanelBlueBorder1.Location = New System.Drawing.Point(5, 5)
        Me.PanelBlueBorder1.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder1.Size = New System.Drawing.Size(309, 426)
        Me.PanelBlueBorder1.TabIndex = 2
        '
        'PanelNC5
        '
        Me.PanelNC5.BackColor = System.Drawing.Color.White
        Me.PanelNC5.Controls.Add(Me.PanelNC6)
        Me.PanelNC5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC5.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC5.Name = "PanelNC5"
        Me.PanelNC5.Size = New System.Drawing.Size(307, 424)
        Me.PanelNC5.TabIndex = 1
        '
        'PanelNC6
        '
        Me.PanelNC6.Controls.Add(Me.PanelNC8)
        Me.PanelNC6.Controls.Add(Me.PanelNC4)
        Me.PanelNC6.Controls.Add(Me.PanelNC40)
        Me.PanelNC6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC6.Location = New System.Drawing.Point(0, 0)
        Me.PanelNC6.Name = "PanelNC6"
        Me.PanelNC6.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelNC6.Size = New System.Drawing.Size(307, 424)
        Me.PanelNC6.TabIndex = 0
        '
        'PanelNC8
        '
        Me.PanelNC8.Controls.Add(Me.Spin_Width)
        Me.PanelNC8.Controls.Add(Me.Label7)
        Me.PanelNC8.Controls.Add(Me.HeadingUnderline3)
        Me.PanelNC8.Controls.Add(Me.Spin_BorderWidth)
        Me.PanelNC8.Controls.Add(Me.Label15)
        Me.PanelNC8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC8.Location = New System.Drawing.Point(10, 314)
        Me.PanelNC8.Name = "PanelNC8"
        Me.PanelNC8.Size = New System.Drawing.Size(287, 100)
        Me.PanelNC8.TabIndex = 3
        '
        'Spin_Width
        '
        Me.Spin_Width.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Spin_Width.Location = New System.Drawing.Point(101, 30)
        Me.Spin_Width.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_Width.Maximum = New Decimal(New Integer() {250, 0, 0, 0})
        Me.Spin_Width.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Spin_Width.Name = "Spin_Width"
        Me.Spin_Width.Size = New System.Drawing.Size(50, 24)
        Me.Spin_Width.TabIndex = 1
        Me.Spin_Width.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 63)
        Me.Label7.Margin = New System.Windows.Forms.Padding(5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 16)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Border Width"
        '
        'HeadingUnderline3
        '
        Me.HeadingUnderline3.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline3.LabelText = "Structure Fill"
        Me.HeadingUnderline3.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline3.Name = "HeadingUnderline3"
        Me.HeadingUnderline3.Size = New System.Drawing.Size(287, 21)
        Me.HeadingUnderline3.TabIndex = 0
        '
        'Spin_BorderWidth
        '
        Me.Spin_BorderWidth.Location = New System.Drawing.Point(101, 61)
        Me.Spin_BorderWidth.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_BorderWidth.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.Spin_BorderWidth.Name = "Spin_BorderWidth"
        Me.Spin_BorderWidth.Size = New System.Drawing.Size(50, 24)
        Me.Spin_BorderWidth.TabIndex = 2
        Me.Spin_BorderWidth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(5, 32)
        Me.Label15.Margin = New System.Windows.Forms.Padding(5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(69, 16)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "Fill Position"
        '
        'PanelNC4
        '
        Me.PanelNC4.Controls.Add(Me.Radio3)
        Me.PanelNC4.Controls.Add(Me.Radio4)
        Me.PanelNC4.Controls.Add(Me.PanelNC7)
        Me.PanelNC4.Controls.Add(Me.HeadingUnderline1)
        Me.PanelNC4.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC4.Location = New System.Drawing.Point(10, 163)
        Me.PanelNC4.Name = "PanelNC4"
        Me.PanelNC4.Size = New System.Drawing.Size(287, 151)
        Me.PanelNC4.TabIndex = 2
        '
        'Radio3
        '
        Me.Radio3.AutoSize = True
        Me.Radio3.Location = New System.Drawing.Point(8, 33)
        Me.Radio3.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio3.Name = "Radio3"
        Me.Radio3.Size = New System.Drawing.Size(194, 20)
        Me.Radio3.TabIndex = 1
        Me.Radio3.TabStop = True
        Me.Radio3.Text = "Automatic"
        Me.Radio3.UseVisualStyleBackColor = True
        '
        'Radio4
        '
        Me.Radio4.AutoSize = True
        Me.Radio4.Location = New System.Drawing.Point(8, 72)
        Me.Radio4.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio4.Name = "Radio4"
        Me.Radio4.Size = New System.Drawing.Size(77, 20)
        Me.Radio4.TabIndex = 2
        Me.Radio4.TabStop = True
        Me.Radio4.Text = "Automatic"
        Me.Radio4.UseVisualStyleBackColor = True
        '
        'PanelNC7
        '
        Me.PanelNC7.Controls.Add(Me.Spin_BorderTransparency)
        Me.PanelNC7.Controls.Add(Me.Btn_BorderColor)
        Me.PanelNC7.Controls.Add(Me.Label8)
        Me.PanelNC7.Controls.Add(Me.Label6)
        Me.PanelNC7.Location = New System.Drawing.Point(86, 64)
        Me.PanelNC7.Name = "PanelNC7"
        Me.PanelNC7.Size = New System.Drawing.Size(171, 74)
        Me.PanelNC7.TabIndex = 3
        '
        'Spin_BorderTransparency
        '
        Me.Spin_BorderTransparency.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Spin_BorderTransparency.Location = New System.Drawing.Point(100, 44)
        Me.Spin_BorderTransparency.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_BorderTransparency.Name = "Spin_BorderTransparency"
        Me.Spin_BorderTransparency.Size = New System.Drawing.Size(50, 24)
        Me.Spin_BorderTransparency.TabIndex = 4
        Me.Spin_BorderTransparency.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Btn_BorderColor
        '
        Me.Btn_BorderColor.ButtonCount = 60
        Me.Btn_BorderColor.ButtonHeight = 0
        Me.Btn_BorderColor.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.Btn_BorderColor.ButtonWidth = 0
        Me.Btn_BorderColor.ColumnCount = 10
        Me.Btn_BorderColor.CustomButtonShow = True
        Me.Btn_BorderColor.CustomButtonText = "Follow Structure Fill"
        Me.Btn_BorderColor.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Btn_BorderColor.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.Btn_BorderColor.LabelLayoutString = "TOP"
        Me.Btn_BorderColor.LabelTextString = "Border Color"
        Me.Btn_BorderColor.Location = New System.Drawing.Point(99, 4)
        Me.Btn_BorderColor.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_BorderColor.Name = "Btn_BorderColor"
        Me.Btn_BorderColor.Padding = New System.Windows.Forms.Padding(4, 2, 10, 2)
        Me.Btn_BorderColor.popupHelper = Nothing
        Me.Btn_BorderColor.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Btn_BorderColor.Size = New System.Drawing.Size(43, 29)
        Me.Btn_BorderColor.TabIndex = 3
        Me.Btn_BorderColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_BorderColor.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 46)
        Me.Label8.Margin = New System.Windows.Forms.Padding(5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 16)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Fill Transparency"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 10)
        Me.Label6.Margin = New System.Windows.Forms.Padding(5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 16)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Border Color"
        '
        'HeadingUnderline1
        '
        Me.HeadingUnderline1.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline1.LabelText = "Structure Fill Colors"
        Me.HeadingUnderline1.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline1.Name = "HeadingUnderline1"
        Me.HeadingUnderline1.Size = New System.Drawing.Size(287, 21)
        Me.HeadingUnderline1.TabIndex = 0
        '
        'PanelNC40
        '
        Me.PanelNC40.Controls.Add(Me.Radio1)
        Me.PanelNC40.Controls.Add(Me.HeadingUnderline17)
        Me.PanelNC40.Controls.Add(Me.Radio2)
        Me.PanelNC40.Controls.Add(Me.PanelNC3)
        Me.PanelNC40.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC40.Location = New System.Drawing.Point(10, 10)
        Me.PanelNC40.Name = "PanelNC40"
        Me.PanelNC40.Size = New System.Drawing.Size(287, 153)
        Me.PanelNC40.TabIndex = 1
        '
        'Radio1
        '
        Me.Radio1.AutoSize = True
        Me.Radio1.Location = New System.Drawing.Point(8, 33)
        Me.Radio1.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio1.Name = "Radio1"
        Me.Radio1.Size = New System.Drawing.Size(172, 20)
        Me.Radio1.TabIndex = 1
        Me.Radio1.TabStop = True
        Me.Radio1.Text = "Follow Structure Fill Colors"
        Me.Radio1.UseVisualStyleBackColor = True
        '
        'HeadingUnderline17
        '
        Me.HeadingUnderline17.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline17.LabelText = "Border"
        Me.HeadingUnderline17.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline17.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline17.Name = "HeadingUnderline17"
        Me.HeadingUnderline17.Size = New System.Drawing.Size(287, 21)
        Me.HeadingUnderline17.TabIndex = 0
        '
        'Radio2
        '
        Me.Radio2.AutoSize = True
        Me.Radio2.Location = New System.Drawing.Point(8, 72)
        Me.Radio2.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio2.Name = "Radio2"
        Me.Radio2.Size = New System.Drawing.Size(77, 20)
        Me.Radio2.TabIndex = 2
        Me.Radio2.TabStop = True
        Me.Radio2.Text = "Automatic"
        Me.Radio2.UseVisualStyleBackColor = True
        '
        'PanelNC3
        '
        Me.PanelNC3.Controls.Add(Me.Spin_FillTransparency)
        Me.PanelNC3.Controls.Add(Me.Btn_Fill)
        Me.PanelNC3.Controls.Add(Me.Label3)
        Me.PanelNC3.Controls.Add(Me.Label2)
        Me.PanelNC3.Location = New System.Drawing.Point(86, 63)
        Me.PanelNC3.Name = "PanelNC3"
        Me.PanelNC3.Size = New System.Drawing.Size(185, 76)
        Me.PanelNC3.TabIndex = 3
        '
        'Spin_FillTransparency
        '
        Me.Spin_FillTransparency.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Spin_FillTransparency.Location = New System.Drawing.Point(103, 47)
        Me.Spin_FillTransparency.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_FillTransparency.Name = "Spin_FillTransparency"
        Me.Spin_FillTransparency.Size = New System.Drawing.Size(50, 24)
        Me.Spin_FillTransparency.TabIndex = 2
        Me.Spin_FillTransparency.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Btn_Fill
        '
        Me.Btn_Fill.ButtonCount = 36
        Me.Btn_Fill.ButtonHeight = 30
        Me.Btn_Fill.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.Btn_Fill.ButtonWidth = 30
        Me.Btn_Fill.ColumnCount = 9
        Me.Btn_Fill.CustomButtonShow = True
        Me.Btn_Fill.CustomButtonText = "Follow Structure Fill"
        Me.Btn_Fill.Location = New System.Drawing.Point(102, 1)
        Me.Btn_Fill.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_Fill.Name = "Btn_Fill"
        Me.Btn_Fill.Padding = New System.Windows.Forms.Padding(4)
        Me.Btn_Fill.popupHelper = Nothing
        Me.Btn_Fill.Size = New System.Drawing.Size(56, 36)
        Me.Btn_Fill.TabIndex = 1
        Me.Btn_Fill.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 49)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Fill Transparency"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 11)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Follow Fill"
        '
        'PanelNC1
        '
        Me.PanelNC1.Controls.Add(Me.OkBtn)
        Me.PanelNC1.Controls.Add(Me.CancelBtn)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC1.Location = New System.Drawing.Point(5, 431)
        Me.PanelNC1.Name = "PanelNC1"
        Me.PanelNC1.Size = New System.Drawing.Size(309, 45)
        Me.PanelNC1.TabIndex = 2
        '
        'frmBars_v2_Designer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(319, 476)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBars_v2_Designer"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmBars_v2_Designer"
        Me.PanelFormBack1.ResumeLayout(False)
        Me.PanelBlueBorder1.ResumeLayout(False)
        Me.PanelNC5.ResumeLayout(False)
        Me.PanelNC6.ResumeLayout(False)
        Me.PanelNC8.ResumeLayout(False)
        Me.PanelNC8.PerformLayout()
        CType(Me.Spin_Width, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spin_BorderWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC4.ResumeLayout(False)
        Me.PanelNC4.PerformLayout()
        Me.PanelNC7.ResumeLayout(False)
        Me.PanelNC7.PerformLayout()
        CType(Me.Spin_BorderTransparency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC40.ResumeLayout(False)
        Me.PanelNC40.PerformLayout()
        Me.PanelNC3.ResumeLayout(False)
        Me.PanelNC3.PerformLayout()
        CType(Me.Spin_FillTransparency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CancelBtn As Global.Controls.ButtonNC
    Friend WithEvents OkBtn As Global.Controls.ButtonNC
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC5 As Global.Controls.PanelNC
    Friend WithEvents PanelNC3 As Global.Controls.PanelNC
    Friend WithEvents Btn_Fill As Global.Controls.SplitButton
    Friend WithEvents Label15 As Global.Controls.LabelNC
    Friend WithEvents Radio2 As Global.Controls.RadioButtonNC
    Friend WithEvents Spin_Width As Global.Controls.SpinBoxNC
    Friend WithEvents Label2 As Global.Controls.LabelNC
    Friend WithEvents Label3 As Global.Controls.LabelNC
    Friend WithEvents Spin_FillTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents PanelNC8 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline3 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC40 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline17 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC6 As Global.Controls.PanelNC
    Friend WithEvents Radio1 As Global.Controls.RadioButtonNC
    Friend WithEvents PanelNC4 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline1 As Global.Controls.HeadingUnderline
    Friend WithEvents Spin_BorderTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents Label7 As Global.Controls.LabelNC
    Friend WithEvents Spin_BorderWidth As Global.Controls.SpinBoxNC
    Friend WithEvents Btn_BorderColor As Global.Controls.SplitButton
    Friend WithEvents Label8 As Global.Controls.LabelNC
    Friend WithEvents Label6 As Global.Controls.LabelNC
    Friend WithEvents Radio3 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio4 As Global.Controls.RadioButtonNC
    Friend WithEvents PanelNC7 As Global.Controls.PanelNC
End Class
End Namespace
