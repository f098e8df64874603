Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SymbolFrm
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
        Me.ToolTipNC1 = New Global.Controls.ToolTipNC
        Me.Btn_PresetSymbols = New Global.Controls.DropDownButton
        Me.Btn_Save = New Global.Controls.ButtonNC
        Me.PanelFormBack1 = New Global.Controls.PanelFormBack
        Me.PanelBlueBorder1 = New Global.Controls.PanelBlueBorder
        Me.PanelNC1 = New Global.Controls.PanelNC
        Me.PanelHeadingUnderlineTop2 = New Global.Controls.PanelHeadingUnderlineTop
        Me.Label7 = New Global.Controls.LabelNC
        Me.Spin_BorderWidth0 = New Global.Controls.SpinBoxNC
        Me.Label6 = New Global.Controls.LabelNC
        Me.Btn_BorderColor0 = New Global.Controls.SplitButton
        Me.Spin_BorderColorTransparency = New Global.Controls.SpinBoxNC
        Me.Label8 = New Global.Controls.LabelNC
        Me.PanelHeadingUnderlineTop1 = New Global.Controls.PanelHeadingUnderlineTop
        Me.Label1 = New Global.Controls.LabelNC
        Me.Label142 = New Global.Controls.LabelNC
        Me.Label3 = New Global.Controls.LabelNC
        Me.Label2 = New Global.Controls.LabelNC
        Me.Spin_FillTransparency = New Global.Controls.SpinBoxNC
        Me.Spin_Size0 = New Global.Controls.SpinBoxNC
        Me.Btn_Shape0 = New Global.Controls.SplitButton
        Me.Btn_SymFill0 = New Global.Controls.SplitButton
        Me.PanelNC7 = New Global.Controls.PanelNC
        Me.LabelNC11 = New Global.Controls.LabelNC
        Me.PanelNC4 = New Global.Controls.PanelNC
        Me.PanelBlueBorder2 = New Global.Controls.PanelBlueBorder
        Me.PicBox_New = New Global.Controls.PictureBoxNC
        Me.PanelBlueBorder3 = New Global.Controls.PanelBlueBorder
        Me.PicBox_Current = New Global.Controls.PictureBoxNC
        Me.Label4 = New Global.Controls.LabelNC
        Me.Label5 = New Global.Controls.LabelNC
        Me.PanelNC2 = New Global.Controls.PanelNC
        Me.CancelBtn = New Global.Controls.ButtonNC
        Me.OkBtn = New Global.Controls.ButtonNC
        Me.PanelFormBack1.SuspendLayout()
        Me.PanelBlueBorder1.SuspendLayout()
        Me.PanelNC1.SuspendLayout()
        Me.PanelHeadingUnderlineTop2.SuspendLayout()
        CType(Me.Spin_BorderWidth0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spin_BorderColorTransparency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelHeadingUnderlineTop1.SuspendLayout()
        CType(Me.Spin_FillTransparency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spin_Size0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC7.SuspendLayout()
        Me.PanelNC4.SuspendLayout()
        Me.PanelBlueBorder2.SuspendLayout()
        CType(Me.PicBox_New, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBlueBorder3.SuspendLayout()
        CType(Me.PicBox_Current, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Btn_PresetSymbols
        '
        Me.Btn_PresetSymbols.BackColor = System.Drawing.Color.Transparent
        Me.Btn_PresetSymbols.ButtonCount = 36
        Me.Btn_PresetSymbols.ButtonHeight = 30
        Me.Btn_PresetSymbols.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.Btn_PresetSymbols.ButtonWidth = 30
        Me.Btn_PresetSymbols.ColumnCount = 9
        Me.Btn_PresetSymbols.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Btn_PresetSymbols.FlatAppearance.BorderSize = 0
        Me.Btn_PresetSymbols.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Btn_PresetSymbols.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.Btn_PresetSymbols.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_PresetSymbols.Image = Global.Charting.ImageResources.Quick_Symbols
        Me.Btn_PresetSymbols.Location = New System.Drawing.Point(103, 1)
        Me.Btn_PresetSymbols.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_PresetSymbols.Name = "Btn_PresetSymbols"
        Me.Btn_PresetSymbols.popupHelper = Nothing
        Me.Btn_PresetSymbols.Size = New System.Drawing.Size(56, 36)
        Me.Btn_PresetSymbols.TabIndex = 1
        Me.Btn_PresetSymbols.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTipNC1.SetToolTip(Me.Btn_PresetSymbols, "Click here to select a symbol from circle,square, triangle,stars,flags and decora" & _
                "tion.")
        Me.Btn_PresetSymbols.UseVisualStyleBackColor = True
        '
        'Btn_Save
        '
        Me.Btn_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btn_Save.Location = New System.Drawing.Point(0, 5)
        Me.Btn_Save.Name = "btn_save"
        Me.Btn_Save.Size = New System.Drawing.Size(160, 35)
        Me.Btn_Save.TabIndex = 2
        Me.Btn_Save.Text = "Save as a custom symbol"
        Me.ToolTipNC1.SetToolTip(Me.Btn_Save, "Click here to save the custom symbol created.")
        Me.Btn_Save.UseVisualStyleBackColor = True
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.PanelBlueBorder1)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC4)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC2)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 0, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(397, 448)
        Me.PanelFormBack1.TabIndex = 0
        '
        'PanelBlueBorder1
        '
        Me.PanelBlueBorder1.Controls.Add(Me.PanelNC1)
        Me.PanelBlueBorder1.Location = New System.Drawing.Point(5, 5)
        Me.PanelBlueBorder1.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder1.Size = New System.Drawing.Size(319, 398)
        Me.PanelBlueBorder1.TabIndex = 0
        '
        'PanelNC1
        '
        Me.PanelNC1.BackColor = System.Drawing.Color.White
        Me.PanelNC1.Controls.Add(Me.PanelHeadingUnderlineTop2)
        Me.PanelNC1.Controls.Add(Me.PanelHeadingUnderlineTop1)
        Me.PanelNC1.Controls.Add(Me.PanelNC7)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC1.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC1.Name = "PanelNC2"
        Me.PanelNC1.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelNC1.Size = New System.Drawing.Size(317, 396)
        Me.PanelNC1.TabIndex = 1119
        '
        'PanelHeadingUnderlineTop2
        '
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.Label7)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.Spin_BorderWidth0)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.Label6)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.Btn_BorderColor0)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.Spin_BorderColorTransparency)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.Label8)
        Me.PanelHeadingUnderlineTop2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeadingUnderlineTop2.LabelText = "Symbol:"
        Me.PanelHeadingUnderlineTop2.Location = New System.Drawing.Point(10, 253)
        Me.PanelHeadingUnderlineTop2.Name = "PanelHeadingUnderlineTop1"
        Me.PanelHeadingUnderlineTop2.Size = New System.Drawing.Size(297, 117)
        Me.PanelHeadingUnderlineTop2.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 37)
        Me.Label7.Name = "Label1"
        Me.Label7.Size = New System.Drawing.Size(46, 16)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Size (%):"
        '
        'Spin_BorderWidth0
        '
        Me.Spin_BorderWidth0.Location = New System.Drawing.Point(69, 35)
        Me.Spin_BorderWidth0.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_BorderWidth0.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.Spin_BorderWidth0.Name = "Spin_Size0"
        Me.Spin_BorderWidth0.Size = New System.Drawing.Size(53, 24)
        Me.Spin_BorderWidth0.TabIndex = 10
        Me.Spin_BorderWidth0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Spin_BorderWidth0.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 88)
        Me.Label6.Name = "Label8"
        Me.Label6.Size = New System.Drawing.Size(43, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Color:"
        '
        'Btn_BorderColor0
        '
        Me.Btn_BorderColor0.ButtonCount = 60
        Me.Btn_BorderColor0.ButtonHeight = 0
        Me.Btn_BorderColor0.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.Btn_BorderColor0.ButtonWidth = 0
        Me.Btn_BorderColor0.ColumnCount = 10
        Me.Btn_BorderColor0.CustomButtonShow = True
        Me.Btn_BorderColor0.CustomButtonText = "More Color..."
        Me.Btn_BorderColor0.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Btn_BorderColor0.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.Btn_BorderColor0.LabelLayoutString = "Theme Colors"
        Me.Btn_BorderColor0.LabelTextString = "Standard Colors"
        Me.Btn_BorderColor0.Location = New System.Drawing.Point(67, 78)
        Me.Btn_BorderColor0.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_BorderColor0.Name = "Btn_BorderColor0"
        Me.Btn_BorderColor0.popupHelper = Nothing
        Me.Btn_BorderColor0.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Btn_BorderColor0.Size = New System.Drawing.Size(56, 36)
        Me.Btn_BorderColor0.TabIndex = 12
        Me.Btn_BorderColor0.UseVisualStyleBackColor = True
        '
        'Spin_BorderColorTransparency
        '
        Me.Spin_BorderColorTransparency.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Spin_BorderColorTransparency.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Spin_BorderColorTransparency.Location = New System.Drawing.Point(243, 86)
        Me.Spin_BorderColorTransparency.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_BorderColorTransparency.Name = "Spin_BorderColorTransparency"
        Me.Spin_BorderColorTransparency.Size = New System.Drawing.Size(47, 24)
        Me.Spin_BorderColorTransparency.TabIndex = 14
        Me.Spin_BorderColorTransparency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(144, 88)
        Me.Label8.Name = ""
        Me.Label8.Size = New System.Drawing.Size(91, 16)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = ""
        '
        'PanelHeadingUnderlineTop1
        '
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.Label1)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.Label142)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.Label3)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.Label2)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.Spin_FillTransparency)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.Spin_Size0)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.Btn_Shape0)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.Btn_SymFill0)
        Me.PanelHeadingUnderlineTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeadingUnderlineTop1.LabelText = "Quick Symbols:"
        Me.PanelHeadingUnderlineTop1.Location = New System.Drawing.Point(10, 70)
        Me.PanelHeadingUnderlineTop1.Name = "PanelHeadingUnderlineTop2"
        Me.PanelHeadingUnderlineTop1.Size = New System.Drawing.Size(297, 183)
        Me.PanelHeadingUnderlineTop1.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 43)
        Me.Label1.Name = "Label2"
        Me.Label1.Size = New System.Drawing.Size(49, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Shape:"
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Location = New System.Drawing.Point(144, 96)
        Me.Label142.Name = ""
        Me.Label142.Size = New System.Drawing.Size(91, 16)
        Me.Label142.TabIndex = 5
        Me.Label142.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 141)
        Me.Label3.Name = "Label7"
        Me.Label3.Size = New System.Drawing.Size(37, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Fill:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 96)
        Me.Label2.Name = ""
        Me.Label2.Size = New System.Drawing.Size(29, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = ""
        '
        'Spin_FillTransparency
        '
        Me.Spin_FillTransparency.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Spin_FillTransparency.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Spin_FillTransparency.Location = New System.Drawing.Point(243, 94)
        Me.Spin_FillTransparency.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_FillTransparency.Name = ""
        Me.Spin_FillTransparency.Size = New System.Drawing.Size(47, 24)
        Me.Spin_FillTransparency.TabIndex = 6
        Me.Spin_FillTransparency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Spin_Size0
        '
        Me.Spin_Size0.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Spin_Size0.Location = New System.Drawing.Point(69, 139)
        Me.Spin_Size0.Margin = New System.Windows.Forms.Padding(5)
        Me.Spin_Size0.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.Spin_Size0.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Spin_Size0.Name = "Spin_BorderWidth0"
        Me.Spin_Size0.Size = New System.Drawing.Size(53, 24)
        Me.Spin_Size0.TabIndex = 8
        Me.Spin_Size0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Spin_Size0.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Btn_Shape0
        '
        Me.Btn_Shape0.ButtonCount = 60
        Me.Btn_Shape0.ButtonHeight = 0
        Me.Btn_Shape0.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.Btn_Shape0.ButtonWidth = 0
        Me.Btn_Shape0.ColumnCount = 10
        Me.Btn_Shape0.CustomButtonShow = True
        Me.Btn_Shape0.CustomButtonText = "More Color..."
        Me.Btn_Shape0.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Btn_Shape0.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.Btn_Shape0.LabelLayoutString = "Theme Colors"
        Me.Btn_Shape0.LabelTextString = "Standard Colors"
        Me.Btn_Shape0.Location = New System.Drawing.Point(67, 33)
        Me.Btn_Shape0.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_Shape0.Name = "Btn_Shape0"
        Me.Btn_Shape0.popupHelper = Nothing
        Me.Btn_Shape0.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Btn_Shape0.Size = New System.Drawing.Size(56, 36)
        Me.Btn_Shape0.TabIndex = 2
        Me.Btn_Shape0.UseVisualStyleBackColor = True
        '
        'Btn_SymFill0
        '
        Me.Btn_SymFill0.ButtonCount = 60
        Me.Btn_SymFill0.ButtonHeight = 0
        Me.Btn_SymFill0.ButtonTextColor = System.Drawing.Color.DarkBlue
        Me.Btn_SymFill0.ButtonWidth = 0
        Me.Btn_SymFill0.ColumnCount = 10
        Me.Btn_SymFill0.CustomButtonShow = True
        Me.Btn_SymFill0.CustomButtonText = "More Color..."
        Me.Btn_SymFill0.LabelBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Btn_SymFill0.LabelForeColor = System.Drawing.Color.DarkBlue
        Me.Btn_SymFill0.LabelLayoutString = "Theme Colors"
        Me.Btn_SymFill0.LabelTextString = "Standard Colors"
        Me.Btn_SymFill0.Location = New System.Drawing.Point(67, 86)
        Me.Btn_SymFill0.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_SymFill0.Name = "Btn_SymFill0"
        Me.Btn_SymFill0.popupHelper = Nothing
        Me.Btn_SymFill0.SeparatorColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.Btn_SymFill0.Size = New System.Drawing.Size(56, 36)
        Me.Btn_SymFill0.TabIndex = 4
        Me.Btn_SymFill0.UseVisualStyleBackColor = True
        '
        'PanelNC7
        '
        Me.PanelNC7.Controls.Add(Me.LabelNC11)
        Me.PanelNC7.Controls.Add(Me.Btn_PresetSymbols)
        Me.PanelNC7.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC7.Location = New System.Drawing.Point(10, 10)
        Me.PanelNC7.Name = "PanelNC1"
        Me.PanelNC7.Size = New System.Drawing.Size(297, 60)
        Me.PanelNC7.TabIndex = 14
        '
        'LabelNC11
        '
        Me.LabelNC11.AutoSize = True
        Me.LabelNC11.Location = New System.Drawing.Point(-3, 11)
        Me.LabelNC11.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC11.Name = "Label4"
        Me.LabelNC11.Size = New System.Drawing.Size(96, 16)
        Me.LabelNC11.TabIndex = 31
        Me.LabelNC11.Text = "Quick Symbols "
        '
        'PanelNC4
        '
        Me.PanelNC4.Controls.Add(Me.PanelBlueBorder2)
        Me.PanelNC4.Controls.Add(Me.PanelBlueBorder3)
        Me.PanelNC4.Controls.Add(Me.Label4)
        Me.PanelNC4.Controls.Add(Me.Label5)
        Me.PanelNC4.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelNC4.Location = New System.Drawing.Point(324, 5)
        Me.PanelNC4.Name = "PanelNC4"
        Me.PanelNC4.Size = New System.Drawing.Size(73, 398)
        Me.PanelNC4.TabIndex = 0
        '
        'PanelBlueBorder2
        '
        Me.PanelBlueBorder2.Controls.Add(Me.PicBox_New)
        Me.PanelBlueBorder2.Dock = System.Windows.Forms.DockStyle.None
        Me.PanelBlueBorder2.Location = New System.Drawing.Point(17, 20)
        Me.PanelBlueBorder2.Name = "PanelBlueBorder2"
        Me.PanelBlueBorder2.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder2.Size = New System.Drawing.Size(38, 38)
        Me.PanelBlueBorder2.TabIndex = 627
        '
        'PicBox_New
        '
        Me.PicBox_New.BackColor = System.Drawing.Color.White
        Me.PicBox_New.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicBox_New.Location = New System.Drawing.Point(1, 1)
        Me.PicBox_New.Name = "PicBox_Current"
        Me.PicBox_New.Size = New System.Drawing.Size(36, 36)
        Me.PicBox_New.TabIndex = 623
        Me.PicBox_New.TabStop = False
        '
        'PanelBlueBorder3
        '
        Me.PanelBlueBorder3.Controls.Add(Me.PicBox_Current)
        Me.PanelBlueBorder3.Dock = System.Windows.Forms.DockStyle.None
        Me.PanelBlueBorder3.Location = New System.Drawing.Point(17, 62)
        Me.PanelBlueBorder3.Name = "PanelBlueBorder3"
        Me.PanelBlueBorder3.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder3.Size = New System.Drawing.Size(38, 38)
        Me.PanelBlueBorder3.TabIndex = 628
        '
        'PicBox_Current
        '
        Me.PicBox_Current.BackColor = System.Drawing.Color.White
        Me.PicBox_Current.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicBox_Current.Location = New System.Drawing.Point(1, 1)
        Me.PicBox_Current.Name = "PicBox_New"
        Me.PicBox_Current.Size = New System.Drawing.Size(36, 36)
        Me.PicBox_Current.TabIndex = 624
        Me.PicBox_Current.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 0)
        Me.Label4.Name = "Label5"
        Me.Label4.Size = New System.Drawing.Size(33, 16)
        Me.Label4.TabIndex = 625
        Me.Label4.Text = "New"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 104)
        Me.Label5.Name = "Label6"
        Me.Label5.Size = New System.Drawing.Size(51, 16)
        Me.Label5.TabIndex = 626
        Me.Label5.Text = "Current"
        '
        'PanelNC2
        '
        Me.PanelNC2.Controls.Add(Me.Btn_Save)
        Me.PanelNC2.Controls.Add(Me.CancelBtn)
        Me.PanelNC2.Controls.Add(Me.OkBtn)
        Me.PanelNC2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC2.Location = New System.Drawing.Point(5, 403)
        Me.PanelNC2.Name = "PanelNC7"
        Me.PanelNC2.Size = New System.Drawing.Size(392, 45)
        Me.PanelNC2.TabIndex = 1
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.Location = New System.Drawing.Point(287, 5)
        Me.CancelBtn.Name = "btn_ss"
        Me.CancelBtn.Size = New System.Drawing.Size(100, 35)
        Me.CancelBtn.TabIndex = 4
        Me.CancelBtn.Text = "Cancel"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'OkBtn
        '
        Me.OkBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkBtn.Location = New System.Drawing.Point(182, 5)
        Me.OkBtn.Name = "Panel1"
        Me.OkBtn.Size = New System.Drawing.Size(100, 35)
        Me.OkBtn.TabIndex = 3
        Me.OkBtn.Text = "OK"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'SymbolFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(397, 448)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SymbolFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Symbols"
        Me.ToolTipNC1.SetToolTip(Me, "Select enlargement percentage which will enlarge or decrease image size.")
        Me.PanelFormBack1.ResumeLayout(False)
        Me.PanelBlueBorder1.ResumeLayout(False)
        Me.PanelNC1.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop2.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop2.PerformLayout()
        CType(Me.Spin_BorderWidth0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spin_BorderColorTransparency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelHeadingUnderlineTop1.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop1.PerformLayout()
        CType(Me.Spin_FillTransparency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spin_Size0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC7.ResumeLayout(False)
        Me.PanelNC7.PerformLayout()
        Me.PanelNC4.ResumeLayout(False)
        Me.PanelNC4.PerformLayout()
        Me.PanelBlueBorder2.ResumeLayout(False)
        CType(Me.PicBox_New, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBlueBorder3.ResumeLayout(False)
        CType(Me.PicBox_Current, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OkBtn As Global.Controls.ButtonNC
    Friend WithEvents CancelBtn As Global.Controls.ButtonNC
    Friend WithEvents ToolTipNC1 As Global.Controls.ToolTipNC
    Friend WithEvents Btn_Save As Global.Controls.ButtonNC
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
    Friend WithEvents Spin_Size0 As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_BorderWidth0 As Global.Controls.SpinBoxNC
    Friend WithEvents Btn_BorderColor0 As Global.Controls.SplitButton
    Friend WithEvents Btn_Shape0 As Global.Controls.SplitButton
    Friend WithEvents Btn_SymFill0 As Global.Controls.SplitButton
    Friend WithEvents PanelNC4 As Global.Controls.PanelNC
    Friend WithEvents Label4 As Global.Controls.LabelNC
    Friend WithEvents Label5 As Global.Controls.LabelNC
    Friend WithEvents PicBox_Current As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox_New As Global.Controls.PictureBoxNC
    Friend WithEvents Label1 As Global.Controls.LabelNC
    Friend WithEvents Label8 As Global.Controls.LabelNC
    Friend WithEvents Label7 As Global.Controls.LabelNC
    Friend WithEvents Label6 As Global.Controls.LabelNC
    Friend WithEvents Label3 As Global.Controls.LabelNC
    Friend WithEvents Label2 As Global.Controls.LabelNC
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents Btn_PresetSymbols As Global.Controls.DropDownButton
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents Spin_FillTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents Label142 As Global.Controls.LabelNC
    Friend WithEvents Spin_BorderColorTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents PanelHeadingUnderlineTop1 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents PanelHeadingUnderlineTop2 As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents PanelBlueBorder2 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelBlueBorder3 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC7 As Global.Controls.PanelNC
    Friend WithEvents LabelNC11 As Global.Controls.LabelNC
End Class
End Namespace
