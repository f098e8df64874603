Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TickmarksFrm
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
        Me.CancelBtn = New Global.Controls.ButtonNC
        Me.OkBtn = New Global.Controls.ButtonNC
        Me.PanelFormBack1 = New Global.Controls.PanelFormBack
        Me.PanelBlueBorder1 = New Global.Controls.PanelBlueBorder
        Me.PanelNC5 = New Global.Controls.PanelNC
        Me.PanelNC6 = New Global.Controls.PanelNC
        Me.PanelNC9 = New Global.Controls.PanelNC
        Me.Radio5 = New Global.Controls.RadioButtonNC
        Me.HeadingUnderline5 = New Global.Controls.HeadingUnderline
        Me.Radio3 = New Global.Controls.RadioButtonNC
        Me.Radio4 = New Global.Controls.RadioButtonNC
        Me.PanelNC8 = New Global.Controls.PanelNC
        Me.Spin_Length = New Global.Controls.SpinBoxNC
        Me.Spin_Width = New Global.Controls.SpinBoxNC
        Me.HeadingUnderline3 = New Global.Controls.HeadingUnderline
        Me.Label15 = New Global.Controls.LabelNC
        Me.Label1 = New Global.Controls.LabelNC
        Me.PanelNC40 = New Global.Controls.PanelNC
        Me.Radio6 = New Global.Controls.RadioButtonNC
        Me.HeadingUnderline17 = New Global.Controls.HeadingUnderline
        Me.PanelNC4 = New Global.Controls.PanelNC
        Me.PanelBlueBorder4 = New Global.Controls.PanelBlueBorder
        Me.PicBox_Axis = New Global.Controls.PictureBoxNC
        Me.Radio2 = New Global.Controls.RadioButtonNC
        Me.Radio1 = New Global.Controls.RadioButtonNC
        Me.PanelNC3 = New Global.Controls.PanelNC
        Me.Spin_Transparency = New Global.Controls.SpinBoxNC
        Me.Btn_Fill = New Global.Controls.SplitButton
        Me.Label3 = New Global.Controls.LabelNC
        Me.Label2 = New Global.Controls.LabelNC
        Me.PanelNC2 = New Global.Controls.PanelNC
        Me.Label12 = New Global.Controls.LabelNC
        Me.Label10 = New Global.Controls.LabelNC
        Me.PanelBlueBorder2 = New Global.Controls.PanelBlueBorder
        Me.PicBox_New = New Global.Controls.PictureBoxNC
        Me.PanelBlueBorder3 = New Global.Controls.PanelBlueBorder
        Me.PicBox_Current = New Global.Controls.PictureBoxNC
        Me.PanelNC1 = New Global.Controls.PanelNC
        Me.PicBox_Hid = New Global.Controls.PictureBoxNC
        Me.PanelFormBack1.SuspendLayout()
        Me.PanelBlueBorder1.SuspendLayout()
        Me.PanelNC5.SuspendLayout()
        Me.PanelNC6.SuspendLayout()
        Me.PanelNC9.SuspendLayout()
        Me.PanelNC8.SuspendLayout()
        CType(Me.Spin_Length, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spin_Width, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC40.SuspendLayout()
        Me.PanelNC4.SuspendLayout()
        Me.PanelBlueBorder4.SuspendLayout()
        CType(Me.PicBox_Axis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC3.SuspendLayout()
        CType(Me.Spin_Transparency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC2.SuspendLayout()
        Me.PanelBlueBorder2.SuspendLayout()
        CType(Me.PicBox_New, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBlueBorder3.SuspendLayout()
        CType(Me.PicBox_Current, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC1.SuspendLayout()
        CType(Me.PicBox_Hid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.Location = New System.Drawing.Point(351, 5)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(100, 35)
        Me.CancelBtn.TabIndex = 2
        Me.CancelBtn.Text = "Cancel"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'OkBtn
        '
        Me.OkBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkBtn.Location = New System.Drawing.Point(246, 5)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(100, 35)
        Me.OkBtn.TabIndex = 1
        Me.OkBtn.Text = "OK"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.PanelBlueBorder1)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC2)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC1)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 0, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(461, 500)
        Me.PanelFormBack1.TabIndex = 269
        '
        'PanelBlueBorder1
        '
        Me.PanelBlueBorder1.Controls.Add(Me.PanelNC5)
        Me.PanelBlueBorder1.Location = New System.Drawing.Point(5, 5)
        Me.PanelBlueBorder1.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder1.Size = New System.Drawing.Size(386, 450)
        Me.PanelBlueBorder1.TabIndex = 0
        '
        'PanelNC5
        '
        Me.PanelNC5.BackColor = System.Drawing.Color.White
        Me.PanelNC5.Controls.Add(Me.PanelNC6)
        Me.PanelNC5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC5.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC5.Name = "PanelNC5"
        Me.PanelNC5.Size = New System.Drawing.Size(384, 448)
        Me.PanelNC5.TabIndex = 1
        '
        'PanelNC6
        '
        Me.PanelNC6.Controls.Add(Me.PanelNC9)
        Me.PanelNC6.Controls.Add(Me.PanelNC8)
        Me.PanelNC6.Controls.Add(Me.PanelNC40)
        Me.PanelNC6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC6.Location = New System.Drawing.Point(0, 0)
        Me.PanelNC6.Name = "PanelNC6"
        Me.PanelNC6.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelNC6.Size = New System.Drawing.Size(384, 448)
        Me.PanelNC6.TabIndex = 1199
        '
        'PanelNC9
        '
        Me.PanelNC9.Controls.Add(Me.Radio5)
        Me.PanelNC9.Controls.Add(Me.HeadingUnderline5)
        Me.PanelNC9.Controls.Add(Me.Radio3)
        Me.PanelNC9.Controls.Add(Me.Radio4)
        Me.PanelNC9.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC9.Location = New System.Drawing.Point(10, 309)
        Me.PanelNC9.Name = "PanelNC9"
        Me.PanelNC9.Size = New System.Drawing.Size(364, 123)
        Me.PanelNC9.TabIndex = 3
        '
        'Radio5
        '
        Me.Radio5.AutoSize = True
        Me.Radio5.Location = New System.Drawing.Point(10, 92)
        Me.Radio5.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio5.Name = "Radio5"
        Me.Radio5.Size = New System.Drawing.Size(61, 20)
        Me.Radio5.TabIndex = 3
        Me.Radio5.TabStop = True
        Me.Radio5.UseVisualStyleBackColor = True
        '
        'HeadingUnderline5
        '
        Me.HeadingUnderline5.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline5.LabelText = "Fill"
        Me.HeadingUnderline5.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline5.Name = "HeadingUnderline5"
        Me.HeadingUnderline5.Size = New System.Drawing.Size(364, 21)
        Me.HeadingUnderline5.TabIndex = 0
        '
        'Radio3
        '
        Me.Radio3.AutoSize = True
        Me.Radio3.Location = New System.Drawing.Point(10, 32)
        Me.Radio3.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio3.Name = "Radio3"
        Me.Radio3.Size = New System.Drawing.Size(97, 20)
        Me.Radio3.TabIndex = 1
        Me.Radio3.TabStop = True
        Me.Radio3.Text = "Series Color"
        Me.Radio3.UseVisualStyleBackColor = True
        '
        'Radio4
        '
        Me.Radio4.AutoSize = True
        Me.Radio4.Location = New System.Drawing.Point(10, 62)
        Me.Radio4.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio4.Name = "Radio4"
        Me.Radio4.Size = New System.Drawing.Size(88, 20)
        Me.Radio4.TabIndex = 2
        Me.Radio4.TabStop = True
        Me.Radio4.Text = "Transparent"
        Me.Radio4.UseVisualStyleBackColor = True
        '
        'PanelNC8
        '
        Me.PanelNC8.Controls.Add(Me.Spin_Length)
        Me.PanelNC8.Controls.Add(Me.Spin_Width)
        Me.PanelNC8.Controls.Add(Me.HeadingUnderline3)
        Me.PanelNC8.Controls.Add(Me.Label15)
        Me.PanelNC8.Controls.Add(Me.Label1)
        Me.PanelNC8.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC8.Location = New System.Drawing.Point(10, 190)
        Me.PanelNC8.Name = "PanelNC8"
        Me.PanelNC8.Size = New System.Drawing.Size(364, 119)
        Me.PanelNC8.TabIndex = 2
        '
        'Spin_Length
        '
        Me.Spin_Length.Location = New System.Drawing.Point(129, 73)
        Me.Spin_Length.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.Spin_Length.Name = "Spin_Length"
        Me.Spin_Length.Size = New System.Drawing.Size(49, 24)
        Me.Spin_Length.TabIndex = 4
        Me.Spin_Length.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Spin_Width
        '
        Me.Spin_Width.Location = New System.Drawing.Point(129, 35)
        Me.Spin_Width.Maximum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.Spin_Width.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Spin_Width.Name = "Spin_Width"
        Me.Spin_Width.Size = New System.Drawing.Size(49, 24)
        Me.Spin_Width.TabIndex = 2
        Me.Spin_Width.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'HeadingUnderline3
        '
        Me.HeadingUnderline3.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline3.LabelText = "Colors"
        Me.HeadingUnderline3.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline3.Name = "HeadingUnderline3"
        Me.HeadingUnderline3.Size = New System.Drawing.Size(364, 21)
        Me.HeadingUnderline3.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(7, 37)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(116, 16)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Width (screen pixels)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Length"
        '
        'PanelNC40
        '
        Me.PanelNC40.Controls.Add(Me.Radio6)
        Me.PanelNC40.Controls.Add(Me.HeadingUnderline17)
        Me.PanelNC40.Controls.Add(Me.PanelNC4)
        Me.PanelNC40.Controls.Add(Me.Radio2)
        Me.PanelNC40.Controls.Add(Me.Radio1)
        Me.PanelNC40.Controls.Add(Me.PanelNC3)
        Me.PanelNC40.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC40.Location = New System.Drawing.Point(10, 10)
        Me.PanelNC40.Name = "PanelNC40"
        Me.PanelNC40.Size = New System.Drawing.Size(364, 180)
        Me.PanelNC40.TabIndex = 1
        '
        'Radio6
        '
        Me.Radio6.AutoSize = True
        Me.Radio6.Location = New System.Drawing.Point(10, 83)
        Me.Radio6.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio6.Name = "Radio6"
        Me.Radio6.Size = New System.Drawing.Size(138, 20)
        Me.Radio6.TabIndex = 2
        Me.Radio6.TabStop = True
        Me.Radio6.Text = "Series Color with Tint"
        Me.Radio6.UseVisualStyleBackColor = True
        '
        'HeadingUnderline17
        '
        Me.HeadingUnderline17.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline17.LabelText = ""
        Me.HeadingUnderline17.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline17.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline17.Name = "HeadingUnderline17"
        Me.HeadingUnderline17.Size = New System.Drawing.Size(364, 21)
        Me.HeadingUnderline17.TabIndex = 0
        '
        'PanelNC4
        '
        Me.PanelNC4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelNC4.Controls.Add(Me.PanelBlueBorder4)
        Me.PanelNC4.Enabled = False
        Me.PanelNC4.Location = New System.Drawing.Point(70, 35)
        Me.PanelNC4.Name = "PanelNC4"
        Me.PanelNC4.Size = New System.Drawing.Size(43, 40)
        Me.PanelNC4.TabIndex = 5
        '
        'PanelBlueBorder4
        '
        Me.PanelBlueBorder4.Controls.Add(Me.PicBox_Axis)
        Me.PanelBlueBorder4.Dock = System.Windows.Forms.DockStyle.None
        Me.PanelBlueBorder4.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueBorder4.Name = "PanelBlueBorder4"
        Me.PanelBlueBorder4.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder4.Size = New System.Drawing.Size(34, 34)
        Me.PanelBlueBorder4.TabIndex = 535
        '
        'PicBox_Axis
        '
        Me.PicBox_Axis.BackColor = System.Drawing.Color.White
        Me.PicBox_Axis.Cursor = System.Windows.Forms.Cursors.No
        Me.PicBox_Axis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicBox_Axis.Location = New System.Drawing.Point(1, 1)
        Me.PicBox_Axis.Name = "PicBox_Axis"
        Me.PicBox_Axis.Size = New System.Drawing.Size(32, 32)
        Me.PicBox_Axis.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicBox_Axis.TabIndex = 0
        Me.PicBox_Axis.TabStop = False
        '
        'Radio2
        '
        Me.Radio2.AutoSize = True
        Me.Radio2.Location = New System.Drawing.Point(10, 126)
        Me.Radio2.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio2.Name = "Radio2"
        Me.Radio2.Size = New System.Drawing.Size(77, 20)
        Me.Radio2.TabIndex = 3
        Me.Radio2.TabStop = True
        Me.Radio2.Text = "Custom"
        Me.Radio2.UseVisualStyleBackColor = True
        '
        'Radio1
        '
        Me.Radio1.AutoSize = True
        Me.Radio1.Location = New System.Drawing.Point(10, 41)
        Me.Radio1.Margin = New System.Windows.Forms.Padding(5)
        Me.Radio1.Name = "Radio1"
        Me.Radio1.Size = New System.Drawing.Size(52, 20)
        Me.Radio1.TabIndex = 1
        Me.Radio1.TabStop = True
        Me.Radio1.Text = "Auto"
        Me.Radio1.UseVisualStyleBackColor = True
        '
        'PanelNC3
        '
        Me.PanelNC3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelNC3.Controls.Add(Me.Spin_Transparency)
        Me.PanelNC3.Controls.Add(Me.Btn_Fill)
        Me.PanelNC3.Controls.Add(Me.Label3)
        Me.PanelNC3.Controls.Add(Me.Label2)
        Me.PanelNC3.Location = New System.Drawing.Point(88, 117)
        Me.PanelNC3.Name = "PanelNC3"
        Me.PanelNC3.Size = New System.Drawing.Size(276, 43)
        Me.PanelNC3.TabIndex = 4
        '
        'Spin_Transparency
        '
        Me.Spin_Transparency.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Spin_Transparency.Location = New System.Drawing.Point(217, 9)
        Me.Spin_Transparency.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_Transparency.Name = "Spin_Transparency"
        Me.Spin_Transparency.Size = New System.Drawing.Size(53, 24)
        Me.Spin_Transparency.TabIndex = 4
        Me.Spin_Transparency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Btn_Fill
        '
        Me.Btn_Fill.ButtonCount = 36
        Me.Btn_Fill.ButtonHeight = 30
        Me.Btn_Fill.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.Btn_Fill.ButtonWidth = 30
        Me.Btn_Fill.ColumnCount = 9
        Me.Btn_Fill.CustomButtonShow = True
        Me.Btn_Fill.CustomButtonText = "Other..."
        Me.Btn_Fill.Location = New System.Drawing.Point(44, 1)
        Me.Btn_Fill.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_Fill.Name = "Btn_Fill"
        Me.Btn_Fill.Padding = New System.Windows.Forms.Padding(4)
        Me.Btn_Fill.popupHelper = Nothing
        Me.Btn_Fill.Size = New System.Drawing.Size(56, 36)
        Me.Btn_Fill.TabIndex = 2
        Me.Btn_Fill.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(118, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Tickmark Fill"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Fill"
        '
        'PanelNC2
        '
        Me.PanelNC2.Controls.Add(Me.Label12)
        Me.PanelNC2.Controls.Add(Me.Label10)
        Me.PanelNC2.Controls.Add(Me.PanelBlueBorder2)
        Me.PanelNC2.Controls.Add(Me.PanelBlueBorder3)
        Me.PanelNC2.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelNC2.Location = New System.Drawing.Point(391, 5)
        Me.PanelNC2.Name = "PanelNC2"
        Me.PanelNC2.Size = New System.Drawing.Size(70, 450)
        Me.PanelNC2.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 113)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 20)
        Me.Label12.TabIndex = 273
        Me.Label12.Text = "Axis"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(19, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 16)
        Me.Label10.TabIndex = 272
        Me.Label10.Text = "New"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelBlueBorder2
        '
        Me.PanelBlueBorder2.Controls.Add(Me.PicBox_New)
        Me.PanelBlueBorder2.Dock = System.Windows.Forms.DockStyle.None
        Me.PanelBlueBorder2.Location = New System.Drawing.Point(14, 20)
        Me.PanelBlueBorder2.Name = "PanelBlueBorder2"
        Me.PanelBlueBorder2.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder2.Size = New System.Drawing.Size(42, 42)
        Me.PanelBlueBorder2.TabIndex = 533
        '
        'PicBox_New
        '
        Me.PicBox_New.BackColor = System.Drawing.Color.White
        Me.PicBox_New.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicBox_New.Location = New System.Drawing.Point(1, 1)
        Me.PicBox_New.Name = "PicBox_New"
        Me.PicBox_New.Size = New System.Drawing.Size(40, 40)
        Me.PicBox_New.TabIndex = 270
        Me.PicBox_New.TabStop = False
        '
        'PanelBlueBorder3
        '
        Me.PanelBlueBorder3.Controls.Add(Me.PicBox_Current)
        Me.PanelBlueBorder3.Dock = System.Windows.Forms.DockStyle.None
        Me.PanelBlueBorder3.Location = New System.Drawing.Point(14, 68)
        Me.PanelBlueBorder3.Name = "PanelBlueBorder3"
        Me.PanelBlueBorder3.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder3.Size = New System.Drawing.Size(42, 42)
        Me.PanelBlueBorder3.TabIndex = 534
        '
        'PicBox_Current
        '
        Me.PicBox_Current.BackColor = System.Drawing.Color.White
        Me.PicBox_Current.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicBox_Current.Location = New System.Drawing.Point(1, 1)
        Me.PicBox_Current.Name = "PicBox_Current"
        Me.PicBox_Current.Size = New System.Drawing.Size(40, 40)
        Me.PicBox_Current.TabIndex = 271
        Me.PicBox_Current.TabStop = False
        '
        'PanelNC1
        '
        Me.PanelNC1.Controls.Add(Me.OkBtn)
        Me.PanelNC1.Controls.Add(Me.CancelBtn)
        Me.PanelNC1.Controls.Add(Me.PicBox_Hid)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC1.Location = New System.Drawing.Point(5, 455)
        Me.PanelNC1.Name = "PanelNC1"
        Me.PanelNC1.Size = New System.Drawing.Size(456, 45)
        Me.PanelNC1.TabIndex = 1
        '
        'PicBox_Hid
        '
        Me.PicBox_Hid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PicBox_Hid.Location = New System.Drawing.Point(11, 10)
        Me.PicBox_Hid.Name = "PicBox_Hid"
        Me.PicBox_Hid.Size = New System.Drawing.Size(23, 23)
        Me.PicBox_Hid.TabIndex = 516
        Me.PicBox_Hid.TabStop = False
        Me.PicBox_Hid.Visible = False
        '
        'TickmarksFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(461, 500)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TickmarksFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TickmarksFrm"
        Me.PanelFormBack1.ResumeLayout(False)
        Me.PanelBlueBorder1.ResumeLayout(False)
        Me.PanelNC5.ResumeLayout(False)
        Me.PanelNC6.ResumeLayout(False)
        Me.PanelNC9.ResumeLayout(False)
        Me.PanelNC9.PerformLayout()
        Me.PanelNC8.ResumeLayout(False)
        Me.PanelNC8.PerformLayout()
        CType(Me.Spin_Length, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spin_Width, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC40.ResumeLayout(False)
        Me.PanelNC40.PerformLayout()
        Me.PanelNC4.ResumeLayout(False)
        Me.PanelBlueBorder4.ResumeLayout(False)
        CType(Me.PicBox_Axis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC3.ResumeLayout(False)
        Me.PanelNC3.PerformLayout()
        CType(Me.Spin_Transparency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC2.ResumeLayout(False)
        Me.PanelBlueBorder2.ResumeLayout(False)
        CType(Me.PicBox_New, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBlueBorder3.ResumeLayout(False)
        CType(Me.PicBox_Current, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC1.ResumeLayout(False)
        CType(Me.PicBox_Hid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CancelBtn As Global.Controls.ButtonNC
    Friend WithEvents OkBtn As Global.Controls.ButtonNC
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
    Friend WithEvents PicBox_New As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox_Current As Global.Controls.PictureBoxNC
    Friend WithEvents Label10 As Global.Controls.LabelNC
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents Label12 As Global.Controls.LabelNC
    Friend WithEvents PanelNC5 As Global.Controls.PanelNC
    Friend WithEvents PanelNC4 As Global.Controls.PanelNC
    Friend WithEvents PicBox_Axis As Global.Controls.PictureBoxNC
    Friend WithEvents PanelNC3 As Global.Controls.PanelNC
    Friend WithEvents Btn_Fill As Global.Controls.SplitButton
    Friend WithEvents Label15 As Global.Controls.LabelNC
    Friend WithEvents Radio1 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio2 As Global.Controls.RadioButtonNC
    Friend WithEvents Spin_Length As Global.Controls.SpinBoxNC
    Friend WithEvents Label1 As Global.Controls.LabelNC
    Friend WithEvents Spin_Width As Global.Controls.SpinBoxNC
    Friend WithEvents Label2 As Global.Controls.LabelNC
    Friend WithEvents Label3 As Global.Controls.LabelNC
    Friend WithEvents Spin_Transparency As Global.Controls.SpinBoxNC
    Friend WithEvents Radio5 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio3 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio4 As Global.Controls.RadioButtonNC
    Friend WithEvents PanelNC9 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline5 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC8 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline3 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC40 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline17 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC6 As Global.Controls.PanelNC
    Friend WithEvents Radio6 As Global.Controls.RadioButtonNC
    Friend WithEvents PicBox_Hid As Global.Controls.PictureBoxNC
    Friend WithEvents PanelBlueBorder4 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelBlueBorder2 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelBlueBorder3 As Global.Controls.PanelBlueBorder
End Class
End Namespace
