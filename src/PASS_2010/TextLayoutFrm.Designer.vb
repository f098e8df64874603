Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextLayoutFrm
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
        Me.FormBackPanel = New Global.Controls.PanelFormBack()
        Me.OuterBorder = New Global.Controls.PanelBlueBorder()
        Me.InnerBorder = New Global.Controls.PanelBlueBorder()
        Me.ContentPanel = New Global.Controls.PanelNC()
        Me.ShiftPanel = New Global.Controls.PanelNC()
        Me.ShiftInputPanel = New Global.Controls.PanelNC()
        Me.ShiftVSpinBox = New Global.Controls.SpinBoxNC()
        Me.ShiftHSpinBox = New Global.Controls.SpinBoxNC()
        Me.LeftPanel = New Global.Controls.PanelNC()
        Me.OffsetLabel = New Global.Controls.LabelNC()
        Me.ContentLabel = New Global.Controls.LabelNC()
        Me.ShiftHeading = New Global.Controls.HeadingUnderline()
        Me.MarginPanel = New Global.Controls.PanelNC()
        Me.MarginInputPanel = New Global.Controls.PanelNC()
        Me.MarginBelowSpinBox = New Global.Controls.SpinBoxNC()
        Me.MarginAboveSpinBox = New Global.Controls.SpinBoxNC()
        Me.MarginCaptionPanel = New Global.Controls.PanelNC()
        Me.MarginHeaderLabel = New Global.Controls.LabelNC()
        Me.MarginCaptionLabel = New Global.Controls.LabelNC()
        Me.MarginHeading = New Global.Controls.HeadingUnderline()
        Me.RotationPanel = New Global.Controls.PanelNC()
        Me.RotationInputPanel = New Global.Controls.PanelNC()
        Me.RotationCombo = New Global.Controls.ComboBoxNC()
        Me.RotationLabelPanel = New Global.Controls.PanelNC()
        Me.RotationLabel = New Global.Controls.LabelNC()
        Me.RotationHeading = New Global.Controls.HeadingUnderline()
        Me.AnglePanel = New Global.Controls.PanelNC()
        Me.AngleInputPanel = New Global.Controls.PanelNC()
        Me.AngleSpinBox = New Global.Controls.SpinBoxNC()
        Me.AngleLabelPanel = New Global.Controls.PanelNC()
        Me.AngleLabel = New Global.Controls.LabelNC()
        Me.AngleHeading = New Global.Controls.HeadingUnderline()
        Me.TextAlignmentPanel = New Global.Controls.PanelNC()
        Me.AlignmentInputPanel = New Global.Controls.PanelNC()
        Me.HorizontalAlignCombo = New Global.Controls.ComboBoxNC()
        Me.AlignmentLabelPanel = New Global.Controls.PanelNC()
        Me.AlignmentLabel = New Global.Controls.LabelNC()
        Me.AlignmentHeading = New Global.Controls.HeadingUnderline()
        Me.LocationPanel = New Global.Controls.PanelNC()
        Me.LocationInputPanel = New Global.Controls.PanelNC()
        Me.LocationHTextBox = New Global.Controls.TextBoxNC()
        Me.LocationVTextBox = New Global.Controls.TextBoxNC()
        Me.LocationLabelPanel = New Global.Controls.PanelNC()
        Me.LocationHLabel = New Global.Controls.LabelNC()
        Me.LocationVLabel = New Global.Controls.LabelNC()
        Me.LocationHeading = New Global.Controls.HeadingUnderline()
        Me.BottomPanel = New Global.Controls.PanelNC()
        Me.CancelButton = New Global.Controls.ButtonNC()
        Me.OkButton = New Global.Controls.ButtonNC()
        Me.FormBackPanel.SuspendLayout()
        Me.OuterBorder.SuspendLayout()
        Me.InnerBorder.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.ShiftPanel.SuspendLayout()
        Me.ShiftInputPanel.SuspendLayout()
        CType(Me.ShiftVSpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShiftHSpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LeftPanel.SuspendLayout()
        Me.MarginPanel.SuspendLayout()
        Me.MarginInputPanel.SuspendLayout()
        CType(Me.MarginBelowSpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarginAboveSpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MarginCaptionPanel.SuspendLayout()
        Me.RotationPanel.SuspendLayout()
        Me.RotationInputPanel.SuspendLayout()
        Me.RotationLabelPanel.SuspendLayout()
        Me.AnglePanel.SuspendLayout()
        Me.AngleInputPanel.SuspendLayout()
        CType(Me.AngleSpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AngleLabelPanel.SuspendLayout()
        Me.TextAlignmentPanel.SuspendLayout()
        Me.AlignmentInputPanel.SuspendLayout()
        Me.AlignmentLabelPanel.SuspendLayout()
        Me.LocationPanel.SuspendLayout()
        Me.LocationInputPanel.SuspendLayout()
        Me.LocationLabelPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormBackPanel
        '
        Me.FormBackPanel.AutoSize = True
        Me.FormBackPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FormBackPanel.BackColor = System.Drawing.Color.Transparent
        Me.FormBackPanel.Controls.Add(Me.OuterBorder)
        Me.FormBackPanel.Controls.Add(Me.BottomPanel)
        Me.FormBackPanel.Location = New System.Drawing.Point(0, 0)
        Me.FormBackPanel.Name = "PanelFormBack1"
        Me.FormBackPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.FormBackPanel.Size = New System.Drawing.Size(404, 614)
        Me.FormBackPanel.TabIndex = 0
        '
        'OuterBorder
        '
        Me.OuterBorder.AutoSize = True
        Me.OuterBorder.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.OuterBorder.BackColor = System.Drawing.Color.Transparent
        Me.OuterBorder.Controls.Add(Me.InnerBorder)
        Me.OuterBorder.Location = New System.Drawing.Point(5, 5)
        Me.OuterBorder.Name = "BlueBorder1"
        Me.OuterBorder.Padding = New System.Windows.Forms.Padding(1)
        Me.OuterBorder.Size = New System.Drawing.Size(394, 564)
        Me.OuterBorder.TabIndex = 0
        '
        'InnerBorder
        '
        Me.InnerBorder.AutoSize = True
        Me.InnerBorder.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.InnerBorder.Controls.Add(Me.ContentPanel)
        Me.InnerBorder.Location = New System.Drawing.Point(1, 1)
        Me.InnerBorder.Name = "PanelBlueBorder1"
        Me.InnerBorder.Padding = New System.Windows.Forms.Padding(1)
        Me.InnerBorder.Size = New System.Drawing.Size(392, 562)
        Me.InnerBorder.TabIndex = 1
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.White
        Me.ContentPanel.Controls.Add(Me.ShiftPanel)
        Me.ContentPanel.Controls.Add(Me.MarginPanel)
        Me.ContentPanel.Controls.Add(Me.RotationPanel)
        Me.ContentPanel.Controls.Add(Me.AnglePanel)
        Me.ContentPanel.Controls.Add(Me.TextAlignmentPanel)
        Me.ContentPanel.Controls.Add(Me.LocationPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(1, 1)
        Me.ContentPanel.Name = "PanelNC1"
        Me.ContentPanel.Size = New System.Drawing.Size(390, 560)
        Me.ContentPanel.TabIndex = 558
        '
        'ShiftPanel
        '
        Me.ShiftPanel.Controls.Add(Me.ShiftInputPanel)
        Me.ShiftPanel.Controls.Add(Me.LeftPanel)
        Me.ShiftPanel.Controls.Add(Me.ShiftHeading)
        Me.ShiftPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ShiftPanel.Location = New System.Drawing.Point(0, 432)
        Me.ShiftPanel.Name = "Panel_Shift"
        Me.ShiftPanel.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.ShiftPanel.Size = New System.Drawing.Size(390, 106)
        Me.ShiftPanel.TabIndex = 6
        '
        'ShiftInputPanel
        '
        Me.ShiftInputPanel.Controls.Add(Me.ShiftVSpinBox)
        Me.ShiftInputPanel.Controls.Add(Me.ShiftHSpinBox)
        Me.ShiftInputPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShiftInputPanel.Location = New System.Drawing.Point(110, 31)
        Me.ShiftInputPanel.Name = "PanelNC6"
        Me.ShiftInputPanel.Size = New System.Drawing.Size(270, 75)
        Me.ShiftInputPanel.TabIndex = 3
        '
        'ShiftVSpinBox
        '
        Me.ShiftVSpinBox.Location = New System.Drawing.Point(5, 43)
        Me.ShiftVSpinBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ShiftVSpinBox.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.ShiftVSpinBox.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.ShiftVSpinBox.Name = "Spin_ShiftV"
        Me.ShiftVSpinBox.Size = New System.Drawing.Size(70, 24)
        Me.ShiftVSpinBox.TabIndex = 2
        Me.ShiftVSpinBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ShiftHSpinBox
        '
        Me.ShiftHSpinBox.Location = New System.Drawing.Point(5, 9)
        Me.ShiftHSpinBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ShiftHSpinBox.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.ShiftHSpinBox.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.ShiftHSpinBox.Name = "Spin_ShiftH"
        Me.ShiftHSpinBox.Size = New System.Drawing.Size(70, 24)
        Me.ShiftHSpinBox.TabIndex = 1
        Me.ShiftHSpinBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LeftPanel
        '
        Me.LeftPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LeftPanel.Controls.Add(Me.OffsetLabel)
        Me.LeftPanel.Controls.Add(Me.ContentLabel)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Location = New System.Drawing.Point(10, 31)
        Me.LeftPanel.Name = "PanelNC5"
        Me.LeftPanel.Size = New System.Drawing.Size(100, 75)
        Me.LeftPanel.TabIndex = 2
        '
        'OffsetLabel
        '
        Me.OffsetLabel.AutoSize = True
        Me.OffsetLabel.Location = New System.Drawing.Point(3, 45)
        Me.OffsetLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.OffsetLabel.Name = "Label2"
        Me.OffsetLabel.Size = New System.Drawing.Size(89, 16)
        Me.OffsetLabel.TabIndex = 2
        Me.OffsetLabel.Text = "Spin_ShiftV:"
        '
        'ContentLabel
        '
        Me.ContentLabel.Location = New System.Drawing.Point(3, 11)
        Me.ContentLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.ContentLabel.Name = "Label1"
        Me.ContentLabel.Size = New System.Drawing.Size(100, 18)
        Me.ContentLabel.TabIndex = 1
        Me.ContentLabel.Text = "Spin_ShiftH:"
        '
        'ShiftHeading
        '
        Me.ShiftHeading.Dock = System.Windows.Forms.DockStyle.Top
        Me.ShiftHeading.LabelText = "Text Alignment"
        Me.ShiftHeading.Location = New System.Drawing.Point(10, 10)
        Me.ShiftHeading.Name = "HeadingUnderline1"
        Me.ShiftHeading.Size = New System.Drawing.Size(370, 21)
        Me.ShiftHeading.TabIndex = 1
        '
        'MarginPanel
        '
        Me.MarginPanel.Controls.Add(Me.MarginInputPanel)
        Me.MarginPanel.Controls.Add(Me.MarginCaptionPanel)
        Me.MarginPanel.Controls.Add(Me.MarginHeading)
        Me.MarginPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.MarginPanel.Location = New System.Drawing.Point(0, 326)
        Me.MarginPanel.Name = "Panel_Margin"
        Me.MarginPanel.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.MarginPanel.Size = New System.Drawing.Size(390, 106)
        Me.MarginPanel.TabIndex = 5
        '
        'MarginInputPanel
        '
        Me.MarginInputPanel.Controls.Add(Me.MarginBelowSpinBox)
        Me.MarginInputPanel.Controls.Add(Me.MarginAboveSpinBox)
        Me.MarginInputPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MarginInputPanel.Location = New System.Drawing.Point(160, 31)
        Me.MarginInputPanel.Name = "PanelNC3"
        Me.MarginInputPanel.Size = New System.Drawing.Size(220, 75)
        Me.MarginInputPanel.TabIndex = 3
        '
        'MarginBelowSpinBox
        '
        Me.MarginBelowSpinBox.Location = New System.Drawing.Point(5, 43)
        Me.MarginBelowSpinBox.Margin = New System.Windows.Forms.Padding(5)
        Me.MarginBelowSpinBox.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.MarginBelowSpinBox.Name = "Spin_MarginBelow"
        Me.MarginBelowSpinBox.Size = New System.Drawing.Size(46, 24)
        Me.MarginBelowSpinBox.TabIndex = 2
        Me.MarginBelowSpinBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MarginBelowSpinBox.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'MarginAboveSpinBox
        '
        Me.MarginAboveSpinBox.Location = New System.Drawing.Point(5, 9)
        Me.MarginAboveSpinBox.Margin = New System.Windows.Forms.Padding(5)
        Me.MarginAboveSpinBox.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.MarginAboveSpinBox.Name = "Spin_MarginAbove"
        Me.MarginAboveSpinBox.Size = New System.Drawing.Size(46, 24)
        Me.MarginAboveSpinBox.TabIndex = 1
        Me.MarginAboveSpinBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MarginAboveSpinBox.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'MarginCaptionPanel
        '
        Me.MarginCaptionPanel.AutoSize = True
        Me.MarginCaptionPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.MarginCaptionPanel.Controls.Add(Me.MarginHeaderLabel)
        Me.MarginCaptionPanel.Controls.Add(Me.MarginCaptionLabel)
        Me.MarginCaptionPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.MarginCaptionPanel.Location = New System.Drawing.Point(10, 31)
        Me.MarginCaptionPanel.Name = "PanelNC7"
        Me.MarginCaptionPanel.Size = New System.Drawing.Size(150, 75)
        Me.MarginCaptionPanel.TabIndex = 2
        '
        'MarginHeaderLabel
        '
        Me.MarginHeaderLabel.AutoSize = True
        Me.MarginHeaderLabel.Location = New System.Drawing.Point(3, 11)
        Me.MarginHeaderLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.MarginHeaderLabel.Name = "LabelNC2"
        Me.MarginHeaderLabel.Size = New System.Drawing.Size(142, 16)
        Me.MarginHeaderLabel.TabIndex = 3
        Me.MarginHeaderLabel.Text = "TextBox LocationV:"
        '
        'MarginCaptionLabel
        '
        Me.MarginCaptionLabel.AutoSize = True
        Me.MarginCaptionLabel.Location = New System.Drawing.Point(3, 45)
        Me.MarginCaptionLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.MarginCaptionLabel.Name = "LabelNC1"
        Me.MarginCaptionLabel.Size = New System.Drawing.Size(141, 16)
        Me.MarginCaptionLabel.TabIndex = 2
        Me.MarginCaptionLabel.Text = ""
        '
        'MarginHeading
        '
        Me.MarginHeading.Dock = System.Windows.Forms.DockStyle.Top
        Me.MarginHeading.LabelText = "Render"
        Me.MarginHeading.Location = New System.Drawing.Point(10, 10)
        Me.MarginHeading.Name = "HeadingUnderline2"
        Me.MarginHeading.Size = New System.Drawing.Size(370, 21)
        Me.MarginHeading.TabIndex = 1
        '
        'RotationPanel
        '
        Me.RotationPanel.Controls.Add(Me.RotationInputPanel)
        Me.RotationPanel.Controls.Add(Me.RotationLabelPanel)
        Me.RotationPanel.Controls.Add(Me.RotationHeading)
        Me.RotationPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RotationPanel.Location = New System.Drawing.Point(0, 254)
        Me.RotationPanel.Name = "Panel_Rotation"
        Me.RotationPanel.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.RotationPanel.Size = New System.Drawing.Size(390, 72)
        Me.RotationPanel.TabIndex = 4
        '
        'RotationInputPanel
        '
        Me.RotationInputPanel.Controls.Add(Me.RotationCombo)
        Me.RotationInputPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RotationInputPanel.Location = New System.Drawing.Point(83, 31)
        Me.RotationInputPanel.Name = "PanelNC12"
        Me.RotationInputPanel.Size = New System.Drawing.Size(297, 41)
        Me.RotationInputPanel.TabIndex = 3
        '
        'RotationCombo
        '
        Me.RotationCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RotationCombo.FormattingEnabled = True
        Me.RotationCombo.Items.AddRange(New Object() {"Vertical (top to bottom)", "Vertical (bottom to top)", "Horizontal"})
        Me.RotationCombo.Location = New System.Drawing.Point(20, 8)
        Me.RotationCombo.Margin = New System.Windows.Forms.Padding(5)
        Me.RotationCombo.Name = "DropDown_Rotation"
        Me.RotationCombo.Size = New System.Drawing.Size(95, 24)
        Me.RotationCombo.TabIndex = 1
        '
        'RotationLabelPanel
        '
        Me.RotationLabelPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RotationLabelPanel.Controls.Add(Me.RotationLabel)
        Me.RotationLabelPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.RotationLabelPanel.Location = New System.Drawing.Point(10, 31)
        Me.RotationLabelPanel.Name = "PanelNC13"
        Me.RotationLabelPanel.Size = New System.Drawing.Size(73, 41)
        Me.RotationLabelPanel.TabIndex = 2
        '
        'RotationLabel
        '
        Me.RotationLabel.Location = New System.Drawing.Point(3, 11)
        Me.RotationLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.RotationLabel.Name = "Label7"
        Me.RotationLabel.Size = New System.Drawing.Size(73, 21)
        Me.RotationLabel.TabIndex = 1
        Me.RotationLabel.Text = "Rotation:"
        '
        'RotationHeading
        '
        Me.RotationHeading.Dock = System.Windows.Forms.DockStyle.Top
        Me.RotationHeading.LabelText = "Text Location"
        Me.RotationHeading.Location = New System.Drawing.Point(10, 10)
        Me.RotationHeading.Name = "HeadingUnderline4"
        Me.RotationHeading.Size = New System.Drawing.Size(370, 21)
        Me.RotationHeading.TabIndex = 1
        '
        'AnglePanel
        '
        Me.AnglePanel.Controls.Add(Me.AngleInputPanel)
        Me.AnglePanel.Controls.Add(Me.AngleLabelPanel)
        Me.AnglePanel.Controls.Add(Me.AngleHeading)
        Me.AnglePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AnglePanel.Location = New System.Drawing.Point(0, 182)
        Me.AnglePanel.Name = "Panel_Angle"
        Me.AnglePanel.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.AnglePanel.Size = New System.Drawing.Size(390, 72)
        Me.AnglePanel.TabIndex = 3
        '
        'AngleInputPanel
        '
        Me.AngleInputPanel.Controls.Add(Me.AngleSpinBox)
        Me.AngleInputPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AngleInputPanel.Location = New System.Drawing.Point(64, 31)
        Me.AngleInputPanel.Name = "PanelNC15"
        Me.AngleInputPanel.Size = New System.Drawing.Size(316, 41)
        Me.AngleInputPanel.TabIndex = 3
        '
        'AngleSpinBox
        '
        Me.AngleSpinBox.Location = New System.Drawing.Point(8, 9)
        Me.AngleSpinBox.Margin = New System.Windows.Forms.Padding(5)
        Me.AngleSpinBox.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.AngleSpinBox.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.AngleSpinBox.Name = "Spin_Angle"
        Me.AngleSpinBox.Size = New System.Drawing.Size(57, 24)
        Me.AngleSpinBox.TabIndex = 1
        Me.AngleSpinBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AngleLabelPanel
        '
        Me.AngleLabelPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AngleLabelPanel.Controls.Add(Me.AngleLabel)
        Me.AngleLabelPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.AngleLabelPanel.Location = New System.Drawing.Point(10, 31)
        Me.AngleLabelPanel.Name = "PanelNC16"
        Me.AngleLabelPanel.Size = New System.Drawing.Size(54, 41)
        Me.AngleLabelPanel.TabIndex = 2
        '
        'AngleLabel
        '
        Me.AngleLabel.Location = New System.Drawing.Point(3, 11)
        Me.AngleLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.AngleLabel.Name = "Label8"
        Me.AngleLabel.Size = New System.Drawing.Size(73, 18)
        Me.AngleLabel.TabIndex = 1
        Me.AngleLabel.Text = "Spin_Angle:"
        '
        'AngleHeading
        '
        Me.AngleHeading.Dock = System.Windows.Forms.DockStyle.Top
        Me.AngleHeading.LabelText = "Render"
        Me.AngleHeading.Location = New System.Drawing.Point(10, 10)
        Me.AngleHeading.Name = "HeadingUnderline5"
        Me.AngleHeading.Size = New System.Drawing.Size(370, 21)
        Me.AngleHeading.TabIndex = 2
        '
        'TextAlignmentPanel
        '
        Me.TextAlignmentPanel.Controls.Add(Me.AlignmentInputPanel)
        Me.TextAlignmentPanel.Controls.Add(Me.AlignmentLabelPanel)
        Me.TextAlignmentPanel.Controls.Add(Me.AlignmentHeading)
        Me.TextAlignmentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextAlignmentPanel.Location = New System.Drawing.Point(0, 109)
        Me.TextAlignmentPanel.Name = "Panel_TextAlignment"
        Me.TextAlignmentPanel.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.TextAlignmentPanel.Size = New System.Drawing.Size(390, 73)
        Me.TextAlignmentPanel.TabIndex = 2
        '
        'AlignmentInputPanel
        '
        Me.AlignmentInputPanel.Controls.Add(Me.HorizontalAlignCombo)
        Me.AlignmentInputPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlignmentInputPanel.Location = New System.Drawing.Point(95, 31)
        Me.AlignmentInputPanel.Name = "PanelNC9"
        Me.AlignmentInputPanel.Size = New System.Drawing.Size(285, 42)
        Me.AlignmentInputPanel.TabIndex = 1
        '
        'HorizontalAlignCombo
        '
        Me.HorizontalAlignCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HorizontalAlignCombo.FormattingEnabled = True
        Me.HorizontalAlignCombo.Items.AddRange(New Object() {"Left", "Centre", "Right"})
        Me.HorizontalAlignCombo.Location = New System.Drawing.Point(8, 8)
        Me.HorizontalAlignCombo.Margin = New System.Windows.Forms.Padding(5)
        Me.HorizontalAlignCombo.Name = "DropDown_HAlign"
        Me.HorizontalAlignCombo.Size = New System.Drawing.Size(95, 24)
        Me.HorizontalAlignCombo.TabIndex = 1
        '
        'AlignmentLabelPanel
        '
        Me.AlignmentLabelPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AlignmentLabelPanel.Controls.Add(Me.AlignmentLabel)
        Me.AlignmentLabelPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.AlignmentLabelPanel.Location = New System.Drawing.Point(10, 31)
        Me.AlignmentLabelPanel.Name = "PanelNC10"
        Me.AlignmentLabelPanel.Size = New System.Drawing.Size(85, 42)
        Me.AlignmentLabelPanel.TabIndex = 0
        '
        'AlignmentLabel
        '
        Me.AlignmentLabel.Location = New System.Drawing.Point(3, 11)
        Me.AlignmentLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.AlignmentLabel.Name = "Label5"
        Me.AlignmentLabel.Size = New System.Drawing.Size(73, 21)
        Me.AlignmentLabel.TabIndex = 1
        Me.AlignmentLabel.Text = "Alignment:"
        '
        'AlignmentHeading
        '
        Me.AlignmentHeading.Dock = System.Windows.Forms.DockStyle.Top
        Me.AlignmentHeading.LabelText = "Render"
        Me.AlignmentHeading.Location = New System.Drawing.Point(10, 10)
        Me.AlignmentHeading.Name = "HeadingUnderline3"
        Me.AlignmentHeading.Size = New System.Drawing.Size(370, 21)
        Me.AlignmentHeading.TabIndex = 1
        '
        'LocationPanel
        '
        Me.LocationPanel.Controls.Add(Me.LocationInputPanel)
        Me.LocationPanel.Controls.Add(Me.LocationLabelPanel)
        Me.LocationPanel.Controls.Add(Me.LocationHeading)
        Me.LocationPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LocationPanel.Location = New System.Drawing.Point(0, 0)
        Me.LocationPanel.Name = "Panel_Location"
        Me.LocationPanel.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.LocationPanel.Size = New System.Drawing.Size(390, 109)
        Me.LocationPanel.TabIndex = 1
        '
        'LocationInputPanel
        '
        Me.LocationInputPanel.Controls.Add(Me.LocationHTextBox)
        Me.LocationInputPanel.Controls.Add(Me.LocationVTextBox)
        Me.LocationInputPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LocationInputPanel.Location = New System.Drawing.Point(184, 31)
        Me.LocationInputPanel.Name = "PanelNC8"
        Me.LocationInputPanel.Size = New System.Drawing.Size(196, 78)
        Me.LocationInputPanel.TabIndex = 3
        '
        'LocationHTextBox
        '
        Me.LocationHTextBox.Location = New System.Drawing.Point(8, 9)
        Me.LocationHTextBox.Margin = New System.Windows.Forms.Padding(5)
        Me.LocationHTextBox.Name = "TextBox_LocationH"
        Me.LocationHTextBox.Size = New System.Drawing.Size(135, 24)
        Me.LocationHTextBox.TabIndex = 1
        '
        'LocationVTextBox
        '
        Me.LocationVTextBox.Location = New System.Drawing.Point(8, 43)
        Me.LocationVTextBox.Margin = New System.Windows.Forms.Padding(5)
        Me.LocationVTextBox.Name = "TextBox_LocationV"
        Me.LocationVTextBox.Size = New System.Drawing.Size(135, 24)
        Me.LocationVTextBox.TabIndex = 2
        '
        'LocationLabelPanel
        '
        Me.LocationLabelPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LocationLabelPanel.Controls.Add(Me.LocationHLabel)
        Me.LocationLabelPanel.Controls.Add(Me.LocationVLabel)
        Me.LocationLabelPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LocationLabelPanel.Location = New System.Drawing.Point(10, 31)
        Me.LocationLabelPanel.Name = "PanelNC11"
        Me.LocationLabelPanel.Size = New System.Drawing.Size(174, 78)
        Me.LocationLabelPanel.TabIndex = 2
        '
        'LocationHLabel
        '
        Me.LocationHLabel.AutoSize = True
        Me.LocationHLabel.Location = New System.Drawing.Point(3, 46)
        Me.LocationHLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.LocationHLabel.Name = "Label3"
        Me.LocationHLabel.Size = New System.Drawing.Size(116, 16)
        Me.LocationHLabel.TabIndex = 2
        Me.LocationHLabel.Text = "Location:"
        '
        'LocationVLabel
        '
        Me.LocationVLabel.Location = New System.Drawing.Point(3, 12)
        Me.LocationVLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.LocationVLabel.Name = "Label6"
        Me.LocationVLabel.Size = New System.Drawing.Size(155, 18)
        Me.LocationVLabel.TabIndex = 1
        Me.LocationVLabel.Text = "TextBox LocationH:"
        '
        'LocationHeading
        '
        Me.LocationHeading.Dock = System.Windows.Forms.DockStyle.Top
        Me.LocationHeading.LabelText = "Margins"
        Me.LocationHeading.Location = New System.Drawing.Point(10, 10)
        Me.LocationHeading.Name = "HeadingUnderline6"
        Me.LocationHeading.Size = New System.Drawing.Size(370, 21)
        Me.LocationHeading.TabIndex = 1
        '
        'BottomPanel
        '
        Me.BottomPanel.AutoSize = True
        Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
        Me.BottomPanel.Controls.Add(Me.CancelButton)
        Me.BottomPanel.Controls.Add(Me.OkButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(5, 569)
        Me.BottomPanel.Name = "Panel1"
        Me.BottomPanel.Size = New System.Drawing.Size(394, 45)
        Me.BottomPanel.TabIndex = 2
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(294, 5)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelButton.Name = "Button1"
        Me.CancelButton.Size = New System.Drawing.Size(100, 35)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(189, 5)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(5)
        Me.OkButton.Name = "Button2"
        Me.OkButton.Size = New System.Drawing.Size(100, 35)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'TextLayoutFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(404, 614)
        Me.Controls.Add(Me.FormBackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TextLayoutFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Text Layout"
        Me.FormBackPanel.ResumeLayout(False)
        Me.FormBackPanel.PerformLayout()
        Me.OuterBorder.ResumeLayout(False)
        Me.OuterBorder.PerformLayout()
        Me.InnerBorder.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ShiftPanel.ResumeLayout(False)
        Me.ShiftInputPanel.ResumeLayout(False)
        CType(Me.ShiftVSpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShiftHSpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LeftPanel.ResumeLayout(False)
        Me.LeftPanel.PerformLayout()
        Me.MarginPanel.ResumeLayout(False)
        Me.MarginPanel.PerformLayout()
        Me.MarginInputPanel.ResumeLayout(False)
        CType(Me.MarginBelowSpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarginAboveSpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MarginCaptionPanel.ResumeLayout(False)
        Me.MarginCaptionPanel.PerformLayout()
        Me.RotationPanel.ResumeLayout(False)
        Me.RotationInputPanel.ResumeLayout(False)
        Me.RotationLabelPanel.ResumeLayout(False)
        Me.AnglePanel.ResumeLayout(False)
        Me.AngleInputPanel.ResumeLayout(False)
        CType(Me.AngleSpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AngleLabelPanel.ResumeLayout(False)
        Me.TextAlignmentPanel.ResumeLayout(False)
        Me.AlignmentInputPanel.ResumeLayout(False)
        Me.AlignmentLabelPanel.ResumeLayout(False)
        Me.LocationPanel.ResumeLayout(False)
        Me.LocationInputPanel.ResumeLayout(False)
        Me.LocationInputPanel.PerformLayout()
        Me.LocationLabelPanel.ResumeLayout(False)
        Me.LocationLabelPanel.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormBackPanel As Global.Controls.PanelFormBack
    Friend WithEvents OuterBorder As Global.Controls.PanelBlueBorder
    Friend WithEvents InnerBorder As Global.Controls.PanelBlueBorder
    Friend WithEvents ContentPanel As Global.Controls.PanelNC
    Friend WithEvents ContentLabel As Global.Controls.LabelNC
    Friend WithEvents BottomPanel As Global.Controls.PanelNC
    Friend Shadows WithEvents CancelButton As Global.Controls.ButtonNC
    Friend WithEvents OkButton As Global.Controls.ButtonNC
    Friend WithEvents ShiftVSpinBox As Global.Controls.SpinBoxNC
    Friend WithEvents ShiftHSpinBox As Global.Controls.SpinBoxNC
    Friend WithEvents OffsetLabel As Global.Controls.LabelNC
    Friend WithEvents ShiftPanel As Global.Controls.PanelNC
    Friend WithEvents LeftPanel As Global.Controls.PanelNC
    Friend WithEvents ShiftInputPanel As Global.Controls.PanelNC
    Friend WithEvents MarginPanel As Global.Controls.PanelNC
    Friend WithEvents MarginInputPanel As Global.Controls.PanelNC
    Friend WithEvents MarginAboveSpinBox As Global.Controls.SpinBoxNC
    Friend WithEvents MarginCaptionPanel As Global.Controls.PanelNC
    Friend WithEvents MarginHeading As Global.Controls.HeadingUnderline
    Friend WithEvents ShiftHeading As Global.Controls.HeadingUnderline
    Friend WithEvents TextAlignmentPanel As Global.Controls.PanelNC
    Friend WithEvents AlignmentInputPanel As Global.Controls.PanelNC
    Friend WithEvents HorizontalAlignCombo As Global.Controls.ComboBoxNC
    Friend WithEvents AlignmentLabelPanel As Global.Controls.PanelNC
    Friend WithEvents AlignmentLabel As Global.Controls.LabelNC
    Friend WithEvents AlignmentHeading As Global.Controls.HeadingUnderline
    Friend WithEvents AnglePanel As Global.Controls.PanelNC
    Friend WithEvents AngleInputPanel As Global.Controls.PanelNC
    Friend WithEvents AngleSpinBox As Global.Controls.SpinBoxNC
    Friend WithEvents AngleLabelPanel As Global.Controls.PanelNC
    Friend WithEvents AngleLabel As Global.Controls.LabelNC
    Friend WithEvents AngleHeading As Global.Controls.HeadingUnderline
    Friend WithEvents RotationPanel As Global.Controls.PanelNC
    Friend WithEvents RotationInputPanel As Global.Controls.PanelNC
    Friend WithEvents RotationCombo As Global.Controls.ComboBoxNC
    Friend WithEvents RotationLabelPanel As Global.Controls.PanelNC
    Friend WithEvents RotationLabel As Global.Controls.LabelNC
    Friend WithEvents RotationHeading As Global.Controls.HeadingUnderline
    Friend WithEvents LocationPanel As Global.Controls.PanelNC
    Friend WithEvents LocationInputPanel As Global.Controls.PanelNC
    Friend WithEvents LocationLabelPanel As Global.Controls.PanelNC
    Friend WithEvents LocationHLabel As Global.Controls.LabelNC
    Friend WithEvents LocationVLabel As Global.Controls.LabelNC
    Friend WithEvents LocationHeading As Global.Controls.HeadingUnderline
    Friend WithEvents LocationHTextBox As Global.Controls.TextBoxNC
    Friend WithEvents LocationVTextBox As Global.Controls.TextBoxNC
    Friend WithEvents MarginCaptionLabel As Global.Controls.LabelNC
    Friend WithEvents MarginBelowSpinBox As Global.Controls.SpinBoxNC
    Friend WithEvents MarginHeaderLabel As Global.Controls.LabelNC
End Class
End Namespace
