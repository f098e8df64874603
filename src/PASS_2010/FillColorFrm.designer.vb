Namespace PASS_2010
Partial Public NotInheritable Class FillColorFrm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Me.ColorPictureBox = New Global.Controls.PictureBoxNC
        Me.FillPanel = New Global.Controls.PanelNC
        Me.DrawingContainer = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.FirstLineShape = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.SecondLineShape = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.CircleShape = New Microsoft.VisualBasic.PowerPacks.OvalShape
        Me.FillContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FirstMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SecondMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorMenuSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FirstButton = New Global.Controls.ButtonNC
        Me.SecondButton = New Global.Controls.ButtonNC
        Me.SecondSpinBox = New Global.Controls.SpinBoxNC
        Me.PrimaryContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ColorItem01 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem02 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem03 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem04 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem05 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem06 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem07 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem08 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem09 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem10 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem11 = New System.Windows.Forms.ToolStripMenuItem
        Me.FirstComboBox = New Global.Controls.ComboBoxNC
        Me.ThirdComboBox = New Global.Controls.ComboBoxNC
        Me.FirstSpinBox = New Global.Controls.SpinBoxNC
        Me.ContextMenuB = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.MenuItem16 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem17 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem18 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem19 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem20 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem21 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorMenuItemOne = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorMenuItemTwo = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorMenuItemThree = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorMenuItemFour = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorMenuItemFive = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorMenuItemSix = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorMenuItemSeven = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorMenuItemEight = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorMenuItemNine = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorMenuItemTen = New System.Windows.Forms.ToolStripMenuItem
        Me.FirstLabel2 = New Global.Controls.LabelNC
        Me.ThirdButton = New Global.Controls.ButtonNC
        Me.FourthButton = New Global.Controls.ButtonNC
        Me.SecondPictureBox = New Global.Controls.PictureBoxNC
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.SecondRadioButton = New Global.Controls.RadioButtonNC
        Me.FirstRadioButton = New Global.Controls.RadioButtonNC
        Me.ThirdRadioButton = New Global.Controls.RadioButtonNC
        Me.ColorPreviewBox = New Global.Controls.PictureBoxNC
        Me.SecondComboBox = New Global.Controls.ComboBoxNC
        Me.SecondSpinBox2 = New Global.Controls.SpinBoxNC
        Me.ContextMenuA = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.MenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem10 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem11 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem12 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem13 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem14 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem15 = New System.Windows.Forms.ToolStripMenuItem
        Me.ValueSpinBox = New Global.Controls.SpinBoxNC
        Me.SecondaryContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.MenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem12 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem13 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem14 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem15 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem16 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem17 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem18 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem19 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem20 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem21 = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorItem22 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ApplySplitButton = New Global.Controls.SplitButton
        Me.ColorDropDownButton = New Global.Controls.DropDownButton
        Me.StyleDropDownButton = New Global.Controls.DropDownButton
        Me.OkButton = New Global.Controls.ButtonNC
        Me.CancelButton = New Global.Controls.ButtonNC
        Me.SwatchBox = New Global.Controls.PictureBoxNC
        Me.PreviewBox = New Global.Controls.PictureBoxNC
        Me.ResetButton = New Global.Controls.ButtonNC
        Me.ConfirmSplitButton = New Global.Controls.SplitButton
        Me.SecondLabel2 = New Global.Controls.LabelNC
        Me.ThirdLabel = New Global.Controls.LabelNC
        Me.TitleLabel = New Global.Controls.LabelNC
        Me.ValueLabel = New Global.Controls.LabelNC
        Me.ColorPanel = New Global.Controls.PanelNC
        Me.InfoLabel = New Global.Controls.LabelNC
        Me.StatusLabel = New Global.Controls.LabelNC
        Me.CaptionLabel = New Global.Controls.LabelNC
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.BorderPanel = New Global.Controls.PanelBlueBorder
        Me.FirstPanel = New Global.Controls.PanelNC
        Me.GradientPanel = New Global.Controls.PanelHeadingUnderlineTop
        Me.ContentPanel = New Global.Controls.PanelNC
        Me.ThirdLabel2 = New Global.Controls.LabelNC
        Me.HeadingUnderline = New Global.Controls.HeadingUnderline
        Me.SidePanel = New Global.Controls.PanelNC
        Me.FirstLabel = New Global.Controls.LabelNC
        Me.NoteLabel = New Global.Controls.LabelNC
        Me.SolidFillPanel = New Global.Controls.PanelNC
        Me.HintLabel = New Global.Controls.LabelNC
        Me.TypePanel = New Global.Controls.PanelNC
        Me.FourthLabel = New Global.Controls.LabelNC
        Me.SecondPanel = New Global.Controls.PanelNC
        Me.SecondLabel = New Global.Controls.LabelNC
        Me.BackPanel = New Global.Controls.PanelFormBack
        Me.HeaderPanel = New Global.Controls.PanelNC
        Me.FooterPanel = New Global.Controls.PanelNC
        CType(Me.ColorPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FillPanel.SuspendLayout()
        Me.FillContextMenu.SuspendLayout()
        CType(Me.SecondSpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PrimaryContextMenu.SuspendLayout()
        CType(Me.FirstSpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuB.SuspendLayout()
        CType(Me.SecondPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColorPreviewBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecondSpinBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuA.SuspendLayout()
        CType(Me.ValueSpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecondaryContextMenu.SuspendLayout()
        CType(Me.SwatchBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreviewBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ColorPanel.SuspendLayout()
        Me.BorderPanel.SuspendLayout()
        Me.FirstPanel.SuspendLayout()
        Me.GradientPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.SolidFillPanel.SuspendLayout()
        Me.TypePanel.SuspendLayout()
        Me.SecondPanel.SuspendLayout()
        Me.BackPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ColorPictureBox
        '
        Me.ColorPictureBox.BackColor = System.Drawing.Color.White
        Me.ColorPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColorPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ColorPictureBox.Location = New System.Drawing.Point(26, 69)
        Me.ColorPictureBox.Name = "PictureBoxNC1"
        Me.ColorPictureBox.Size = New System.Drawing.Size(300, 30)
        Me.ColorPictureBox.TabIndex = 29
        Me.ColorPictureBox.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.ColorPictureBox, "Click to get a menu of choices to select from." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Shift + click: Add to current selection" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "")
        '
        'FillPanel
        '
        Me.FillPanel.BackColor = System.Drawing.Color.Transparent
        Me.FillPanel.Controls.Add(Me.DrawingContainer)
        Me.FillPanel.Location = New System.Drawing.Point(20, 104)
        Me.FillPanel.Name = "PanelNC1"
        Me.FillPanel.Size = New System.Drawing.Size(318, 32)
        Me.FillPanel.TabIndex = 1
        Me.HelpToolTip.SetToolTip(Me.FillPanel, "Select to specify the Custom Color to use for the Fill." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "")
        '
        'DrawingContainer
        '
        Me.DrawingContainer.Location = New System.Drawing.Point(0, 0)
        Me.DrawingContainer.Margin = New System.Windows.Forms.Padding(0)
        Me.DrawingContainer.Name = "ShapeContainer2"
        Me.DrawingContainer.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.FirstLineShape, Me.SecondLineShape, Me.CircleShape})
        Me.DrawingContainer.Size = New System.Drawing.Size(318, 32)
        Me.DrawingContainer.TabIndex = 4
        Me.DrawingContainer.TabStop = False
        '
        'FirstLineShape
        '
        Me.FirstLineShape.BorderColor = System.Drawing.Color.DarkGray
        Me.FirstLineShape.Enabled = False
        Me.FirstLineShape.Name = "LineShape1"
        Me.FirstLineShape.X1 = 8
        Me.FirstLineShape.X2 = 300
        Me.FirstLineShape.Y1 = 7
        Me.FirstLineShape.Y2 = 7
        '
        'SecondLineShape
        '
        Me.SecondLineShape.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.SecondLineShape.BorderWidth = 3
        Me.SecondLineShape.Enabled = False
        Me.SecondLineShape.Name = "LineShape2"
        Me.SecondLineShape.X1 = 8
        Me.SecondLineShape.X2 = 300
        Me.SecondLineShape.Y1 = 9
        Me.SecondLineShape.Y2 = 9
        '
        'CircleShape
        '
        Me.CircleShape.BorderColor = System.Drawing.Color.Black
        Me.CircleShape.FillColor = System.Drawing.Color.WhiteSmoke
        Me.CircleShape.FillGradientColor = System.Drawing.Color.White
        Me.CircleShape.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.CircleShape.Location = New System.Drawing.Point(20, 19)
        Me.CircleShape.Name = "OvalShape1"
        Me.CircleShape.Size = New System.Drawing.Size(8, 8)
        '
        'FillContextMenu
        '
        Me.FillContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FirstMenuItem, Me.SecondMenuItem, Me.ColorMenuSeparator, Me.FileMenuItem, Me.EditMenuItem, Me.ViewMenuItem, Me.HelpMenuItem})
        Me.FillContextMenu.Name = "ContextMenuStripZoomTo"
        Me.FillContextMenu.ShowImageMargin = False
        Me.FillContextMenu.Size = New System.Drawing.Size(185, 154)
        '
        'FirstMenuItem
        '
        Me.FirstMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.FirstMenuItem.Name = "To25ToolStripMenuItem"
        Me.FirstMenuItem.Size = New System.Drawing.Size(184, 24)
        Me.FirstMenuItem.Text = "To 25%"
        '
        'SecondMenuItem
        '
        Me.SecondMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SecondMenuItem.Name = "To50ToolStripMenuItem"
        Me.SecondMenuItem.Size = New System.Drawing.Size(184, 24)
        Me.SecondMenuItem.Text = "To 50%"
        '
        'ColorMenuSeparator
        '
        Me.ColorMenuSeparator.Name = "ToolStripSeparator1"
        Me.ColorMenuSeparator.Size = New System.Drawing.Size(181, 6)
        '
        'FileMenuItem
        '
        Me.FileMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.FileMenuItem.Name = "ToPageToolStripMenuItem"
        Me.FileMenuItem.Size = New System.Drawing.Size(184, 24)
        Me.FileMenuItem.Text = "To Width"
        '
        'EditMenuItem
        '
        Me.EditMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.EditMenuItem.Name = "ToPageW___H_ToolStripMenuItem"
        Me.EditMenuItem.Size = New System.Drawing.Size(184, 24)
        Me.EditMenuItem.Text = "To Height"
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ViewMenuItem.Name = "ToNextToolStripMenuItem"
        Me.ViewMenuItem.Size = New System.Drawing.Size(184, 24)
        Me.ViewMenuItem.Text = "To Next"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.HelpMenuItem.Name = "ToPrevToolStripMenuItem"
        Me.HelpMenuItem.Size = New System.Drawing.Size(184, 24)
        Me.HelpMenuItem.Text = "To Previous"
        '
        'FirstButton
        '
        Me.FirstButton.Location = New System.Drawing.Point(172, 147)
        Me.FirstButton.Margin = New System.Windows.Forms.Padding(5)
        Me.FirstButton.Name = "ButtonNC_CustomFill"
        Me.FirstButton.Size = New System.Drawing.Size(75, 26)
        Me.FirstButton.TabIndex = 4
        Me.FirstButton.Text = "Custom"
        Me.FirstButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpToolTip.SetToolTip(Me.FirstButton, "Select to specify the Custom Color to use for the Fill.")
        Me.FirstButton.UseVisualStyleBackColor = True
        '
        'SecondButton
        '
        Me.SecondButton.AutoSize = True
        Me.SecondButton.Location = New System.Drawing.Point(93, 147)
        Me.SecondButton.Margin = New System.Windows.Forms.Padding(5)
        Me.SecondButton.Name = "ButtonNC_CustomBorder"
        Me.SecondButton.Size = New System.Drawing.Size(75, 26)
        Me.SecondButton.TabIndex = 3
        Me.SecondButton.Text = "Custom"
        Me.HelpToolTip.SetToolTip(Me.SecondButton, "Select to specify the Custom Border Color")
        Me.SecondButton.UseVisualStyleBackColor = True
        '
        'SecondSpinBox
        '
        Me.SecondSpinBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SecondSpinBox.ContextMenuStrip = Me.PrimaryContextMenu
        Me.SecondSpinBox.Location = New System.Drawing.Point(77, 230)
        Me.SecondSpinBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SecondSpinBox.Name = "SpinBoxNC_BorderThickness"
        Me.SecondSpinBox.Size = New System.Drawing.Size(52, 24)
        Me.SecondSpinBox.TabIndex = 10
        Me.HelpToolTip.SetToolTip(Me.SecondSpinBox, "Enter or select the thickness size of the Custom Border.")
        Me.SecondSpinBox.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'PrimaryContextMenu
        '
        Me.PrimaryContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ColorItem01, Me.ColorItem02, Me.ColorItem03, Me.ColorItem04, Me.ColorItem05, Me.ColorItem06, Me.ColorItem07, Me.ColorItem08, Me.ColorItem09, Me.ColorItem10, Me.ColorItem11})
        Me.PrimaryContextMenu.Name = "ContextMenuStripZoomTo"
        Me.PrimaryContextMenu.ShowImageMargin = False
        Me.PrimaryContextMenu.Size = New System.Drawing.Size(78, 268)
        '
        'ColorItem01
        '
        Me.ColorItem01.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem01.Name = "To25ToolStripMenuItem1"
        Me.ColorItem01.Size = New System.Drawing.Size(77, 24)
        Me.ColorItem01.Text = "75%"
        '
        'ColorItem02
        '
        Me.ColorItem02.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem02.Name = "To50ToolStripMenuItem1"
        Me.ColorItem02.Size = New System.Drawing.Size(77, 24)
        Me.ColorItem02.Text = "100%"
        '
        'ColorItem03
        '
        Me.ColorItem03.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem03.Name = "To75ToolStripMenuItem1"
        Me.ColorItem03.Size = New System.Drawing.Size(77, 24)
        Me.ColorItem03.Text = "125%"
        '
        'ColorItem04
        '
        Me.ColorItem04.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem04.Name = "To100ToolStripMenuItem1"
        Me.ColorItem04.Size = New System.Drawing.Size(77, 24)
        Me.ColorItem04.Text = "150%"
        '
        'ColorItem05
        '
        Me.ColorItem05.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem05.Name = "To400TpToolStripMenuItem1"
        Me.ColorItem05.Size = New System.Drawing.Size(77, 24)
        Me.ColorItem05.Text = "200%"
        '
        'ColorItem06
        '
        Me.ColorItem06.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem06.Name = "To150ToolStripMenuItem1"
        Me.ColorItem06.Size = New System.Drawing.Size(77, 24)
        Me.ColorItem06.Text = "300%"
        '
        'ColorItem07
        '
        Me.ColorItem07.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem07.Name = "To200ToolStripMenuItem1"
        Me.ColorItem07.Size = New System.Drawing.Size(77, 24)
        Me.ColorItem07.Text = "350%"
        '
        'ColorItem08
        '
        Me.ColorItem08.Name = "To400ToolStripMenuItem1"
        Me.ColorItem08.Size = New System.Drawing.Size(77, 24)
        Me.ColorItem08.Text = "400%"
        '
        'ColorItem09
        '
        Me.ColorItem09.Name = "ToNextToolStripMenuItem1"
        Me.ColorItem09.Size = New System.Drawing.Size(77, 24)
        Me.ColorItem09.Text = "450%"
        '
        'ColorItem10
        '
        Me.ColorItem10.Name = "ToPrevToolStripMenuItem1"
        Me.ColorItem10.Size = New System.Drawing.Size(77, 24)
        Me.ColorItem10.Text = "500%"
        '
        'ColorItem11
        '
        Me.ColorItem11.Name = "ToPageToolStripMenuItem1"
        Me.ColorItem11.Size = New System.Drawing.Size(77, 24)
        Me.ColorItem11.Text = "550%"
        '
        'FirstComboBox
        '
        Me.FirstComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FirstComboBox.FormatString = "N0"
        Me.FirstComboBox.FormattingEnabled = True
        Me.FirstComboBox.Location = New System.Drawing.Point(10, 148)
        Me.FirstComboBox.Margin = New System.Windows.Forms.Padding(5)
        Me.FirstComboBox.MaxDropDownItems = 20
        Me.FirstComboBox.Name = "ComboBoxNC_FillColor"
        Me.FirstComboBox.Size = New System.Drawing.Size(74, 24)
        Me.FirstComboBox.TabIndex = 2
        Me.HelpToolTip.SetToolTip(Me.FirstComboBox, "Click to get a list of colors to select from.")
        '
        'ThirdComboBox
        '
        Me.ThirdComboBox.FormattingEnabled = True
        Me.ThirdComboBox.Items.AddRange(New Object() {"None", "25%", "35%", "45%", "50%", "60%", "65%", "70%", "75%", "80%", "85%", "90%", "Custom Shade A", "Custom Shade B", "Custom Shade C", "Custom Shade D", "Custom Shade E", "Custom Shade F", "Custom Shade G", "Custom Shade H", "Custom Shade I", "Custom Shade J", "Custom Shade K", "Custom Shade L"})
        Me.ThirdComboBox.Location = New System.Drawing.Point(287, 148)
        Me.ThirdComboBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ThirdComboBox.Name = "ComboBox_Shading"
        Me.ThirdComboBox.Size = New System.Drawing.Size(62, 24)
        Me.ThirdComboBox.TabIndex = 6
        Me.HelpToolTip.SetToolTip(Me.ThirdComboBox, "Select the amount of shading to use to add depth to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the selected Fill Color.")
        '
        'FirstSpinBox
        '
        Me.FirstSpinBox.ContextMenuStrip = Me.ContextMenuB
        Me.FirstSpinBox.Location = New System.Drawing.Point(77, 75)
        Me.FirstSpinBox.Margin = New System.Windows.Forms.Padding(5)
        Me.FirstSpinBox.Maximum = New Decimal(New Integer() {361, 0, 0, 0})
        Me.FirstSpinBox.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.FirstSpinBox.Name = "SpinBoxNC_WhiteLevel"
        Me.FirstSpinBox.Size = New System.Drawing.Size(48, 24)
        Me.FirstSpinBox.TabIndex = 53
        Me.HelpToolTip.SetToolTip(Me.FirstSpinBox, "Select the degree of drawing ""position"" of the shading to add depth to the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "selected fill color. Select from 1 to 360.")
        '
        'ContextMenuB
        '
        Me.ContextMenuB.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem16, Me.MenuItem17, Me.MenuItem18, Me.MenuItem19, Me.MenuItem20, Me.MenuItem21, Me.ColorMenuItemOne, Me.ColorMenuItemTwo, Me.ColorMenuItemThree, Me.ColorMenuItemFour, Me.ColorMenuItemFive, Me.ColorMenuItemSix, Me.ColorMenuItemSeven, Me.ColorMenuItemEight, Me.ColorMenuItemNine, Me.ColorMenuItemTen})
        Me.ContextMenuB.Name = "ContextMenuStripZoomTo"
        Me.ContextMenuB.ShowImageMargin = False
        Me.ContextMenuB.Size = New System.Drawing.Size(78, 388)
        '
        'MenuItem16
        '
        Me.MenuItem16.Name = "To25ToolStripMenuItem2"
        Me.MenuItem16.Size = New System.Drawing.Size(77, 24)
        Me.MenuItem16.Text = "75%"
        '
        'MenuItem17
        '
        Me.MenuItem17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem17.Name = "To50ToolStripMenuItem2"
        Me.MenuItem17.Size = New System.Drawing.Size(77, 24)
        Me.MenuItem17.Text = "100%"
        '
        'MenuItem18
        '
        Me.MenuItem18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem18.Name = "To75ToolStripMenuItem2"
        Me.MenuItem18.Size = New System.Drawing.Size(77, 24)
        Me.MenuItem18.Text = "125%"
        '
        'MenuItem19
        '
        Me.MenuItem19.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem19.Name = "To100ToolStripMenuItem2"
        Me.MenuItem19.Size = New System.Drawing.Size(77, 24)
        Me.MenuItem19.Text = "150%"
        '
        'MenuItem20
        '
        Me.MenuItem20.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem20.Name = "To400TpToolStripMenuItem2"
        Me.MenuItem20.Size = New System.Drawing.Size(77, 24)
        Me.MenuItem20.Text = "200%"
        '
        'MenuItem21
        '
        Me.MenuItem21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem21.Name = "To150ToolStripMenuItem2"
        Me.MenuItem21.Size = New System.Drawing.Size(77, 24)
        Me.MenuItem21.Text = "300%"
        '
        'ColorMenuItemOne
        '
        Me.ColorMenuItemOne.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorMenuItemOne.Name = "To200ToolStripMenuItem2"
        Me.ColorMenuItemOne.Size = New System.Drawing.Size(77, 24)
        Me.ColorMenuItemOne.Text = "350%"
        '
        'ColorMenuItemTwo
        '
        Me.ColorMenuItemTwo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorMenuItemTwo.Name = "To400ToolStripMenuItem2"
        Me.ColorMenuItemTwo.Size = New System.Drawing.Size(77, 24)
        Me.ColorMenuItemTwo.Text = "400%"
        '
        'ColorMenuItemThree
        '
        Me.ColorMenuItemThree.Name = "ToNextToolStripMenuItem2"
        Me.ColorMenuItemThree.Size = New System.Drawing.Size(77, 24)
        Me.ColorMenuItemThree.Text = "450%"
        '
        'ColorMenuItemFour
        '
        Me.ColorMenuItemFour.Name = "ToPrevToolStripMenuItem2"
        Me.ColorMenuItemFour.Size = New System.Drawing.Size(77, 24)
        Me.ColorMenuItemFour.Text = "500%"
        '
        'ColorMenuItemFive
        '
        Me.ColorMenuItemFive.Name = "ToPageToolStripMenuItem2"
        Me.ColorMenuItemFive.Size = New System.Drawing.Size(77, 24)
        Me.ColorMenuItemFive.Text = "550%"
        '
        'ColorMenuItemSix
        '
        Me.ColorMenuItemSix.Name = "ToPageW___H_ToolStripMenuItem2"
        Me.ColorMenuItemSix.Size = New System.Drawing.Size(77, 24)
        Me.ColorMenuItemSix.Text = "600%"
        '
        'ColorMenuItemSeven
        '
        Me.ColorMenuItemSeven.Name = "To90ToolStripMenuItem"
        Me.ColorMenuItemSeven.Size = New System.Drawing.Size(77, 24)
        Me.ColorMenuItemSeven.Text = "90 Deg"
        '
        'ColorMenuItemEight
        '
        Me.ColorMenuItemEight.Name = "To180ToolStripMenuItem"
        Me.ColorMenuItemEight.Size = New System.Drawing.Size(77, 24)
        Me.ColorMenuItemEight.Text = "180 Deg"
        '
        'ColorMenuItemNine
        '
        Me.ColorMenuItemNine.Name = "To270ToolStripMenuItem"
        Me.ColorMenuItemNine.Size = New System.Drawing.Size(77, 24)
        Me.ColorMenuItemNine.Text = "270 Deg"
        '
        'ColorMenuItemTen
        '
        Me.ColorMenuItemTen.Name = Global.Charting.StringTable5.GetResourceId(24776)
        Me.ColorMenuItemTen.Size = New System.Drawing.Size(77, 24)
        Me.ColorMenuItemTen.Text = Global.Charting.StringTable5.GetResourceId(24793)
        '
        'FirstLabel2
        '
        Me.FirstLabel2.AutoSize = True
        Me.FirstLabel2.Location = New System.Drawing.Point(7, 77)
        Me.FirstLabel2.Margin = New System.Windows.Forms.Padding(5)
        Me.FirstLabel2.Name = Global.Charting.StringTable5.GetResourceId(6696)
        Me.FirstLabel2.Size = New System.Drawing.Size(60, 16)
        Me.FirstLabel2.TabIndex = 52
        Me.FirstLabel2.Text = Global.Charting.StringTable5.GetResourceId(24800)
        '
        'ThirdButton
        '
        Me.ThirdButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThirdButton.Location = New System.Drawing.Point(289, 5)
        Me.ThirdButton.Margin = New System.Windows.Forms.Padding(5)
        Me.ThirdButton.Name = Global.Charting.StringTable5.GetResourceId(2454)
        Me.ThirdButton.Size = New System.Drawing.Size(100, 35)
        Me.ThirdButton.TabIndex = 3
        Me.ThirdButton.Text = Global.Charting.StringTable5.GetResourceId(2467)
        Me.HelpToolTip.SetToolTip(Me.ThirdButton, Global.Charting.StringTable5.GetResourceId(24819))
        Me.ThirdButton.UseVisualStyleBackColor = True
        '
        'FourthButton
        '
        Me.FourthButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FourthButton.Location = New System.Drawing.Point(394, 5)
        Me.FourthButton.Margin = New System.Windows.Forms.Padding(5)
        Me.FourthButton.Name = Global.Charting.StringTable5.GetResourceId(2418)
        Me.FourthButton.Size = New System.Drawing.Size(100, 35)
        Me.FourthButton.TabIndex = 4
        Me.FourthButton.Text = Global.Charting.StringTable5.GetResourceId(2439)
        Me.HelpToolTip.SetToolTip(Me.FourthButton, Global.Charting.StringTable5.GetResourceId(24896))
        Me.FourthButton.UseVisualStyleBackColor = True
        '
        'SecondPictureBox
        '
        Me.SecondPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.SecondPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SecondPictureBox.Location = New System.Drawing.Point(24, 22)
        Me.SecondPictureBox.Name = Global.Charting.StringTable5.GetResourceId(24975)
        Me.SecondPictureBox.Size = New System.Drawing.Size(90, 90)
        Me.SecondPictureBox.TabIndex = 55
        Me.SecondPictureBox.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.SecondPictureBox, Global.Charting.StringTable5.GetResourceId(24996))
        '
        'HelpToolTip
        '
        Me.HelpToolTip.AutomaticDelay = 200
        Me.HelpToolTip.AutoPopDelay = 4000
        Me.HelpToolTip.InitialDelay = 500
        Me.HelpToolTip.ReshowDelay = 500
        '
        'SecondRadioButton
        '
        Me.SecondRadioButton.AutoSize = True
        Me.SecondRadioButton.Location = New System.Drawing.Point(155, 8)
        Me.SecondRadioButton.Margin = New System.Windows.Forms.Padding(5)
        Me.SecondRadioButton.Name = Global.Charting.StringTable5.GetResourceId(25067)
        Me.SecondRadioButton.Size = New System.Drawing.Size(57, 20)
        Me.SecondRadioButton.TabIndex = 1
        Me.SecondRadioButton.TabStop = True
        Me.SecondRadioButton.Text = Global.Charting.StringTable5.GetResourceId(25098)
        Me.HelpToolTip.SetToolTip(Me.SecondRadioButton, Global.Charting.StringTable5.GetResourceId(25109))
        Me.SecondRadioButton.UseVisualStyleBackColor = True
        '
        'FirstRadioButton
        '
        Me.FirstRadioButton.AutoSize = True
        Me.FirstRadioButton.Location = New System.Drawing.Point(232, 8)
        Me.FirstRadioButton.Margin = New System.Windows.Forms.Padding(5)
        Me.FirstRadioButton.Name = Global.Charting.StringTable5.GetResourceId(25166)
        Me.FirstRadioButton.Size = New System.Drawing.Size(77, 20)
        Me.FirstRadioButton.TabIndex = 2
        Me.FirstRadioButton.TabStop = True
        Me.FirstRadioButton.Text = Global.Charting.StringTable5.GetResourceId(25203)
        Me.HelpToolTip.SetToolTip(Me.FirstRadioButton, Global.Charting.StringTable5.GetResourceId(25220))
        Me.FirstRadioButton.UseVisualStyleBackColor = True
        '
        'ThirdRadioButton
        '
        Me.ThirdRadioButton.AutoSize = True
        Me.ThirdRadioButton.Location = New System.Drawing.Point(77, 8)
        Me.ThirdRadioButton.Margin = New System.Windows.Forms.Padding(5)
        Me.ThirdRadioButton.Name = Global.Charting.StringTable5.GetResourceId(25305)
        Me.ThirdRadioButton.Size = New System.Drawing.Size(58, 20)
        Me.ThirdRadioButton.TabIndex = 0
        Me.ThirdRadioButton.TabStop = True
        Me.ThirdRadioButton.Text = Global.Charting.StringTable5.GetResourceId(25330)
        Me.HelpToolTip.SetToolTip(Me.ThirdRadioButton, Global.Charting.StringTable5.GetResourceId(25339))
        Me.ThirdRadioButton.UseVisualStyleBackColor = True
        '
        'ColorPreviewBox
        '
        Me.ColorPreviewBox.BackColor = System.Drawing.Color.Transparent
        Me.ColorPreviewBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ColorPreviewBox.Location = New System.Drawing.Point(6, 4)
        Me.ColorPreviewBox.Name = Global.Charting.StringTable5.GetResourceId(25390)
        Me.ColorPreviewBox.Size = New System.Drawing.Size(128, 128)
        Me.ColorPreviewBox.TabIndex = 133
        Me.ColorPreviewBox.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.ColorPreviewBox, Global.Charting.StringTable5.GetResourceId(25421))
        '
        'SecondComboBox
        '
        Me.SecondComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecondComboBox.FormatString = "N0"
        Me.SecondComboBox.FormattingEnabled = True
        Me.SecondComboBox.Items.AddRange(New Object() {Global.Charting.StringTable5.GetResourceId(25526), Global.Charting.StringTable5.GetResourceId(25539), Global.Charting.StringTable5.GetResourceId(25556), Global.Charting.StringTable5.GetResourceId(25575), Global.Charting.StringTable5.GetResourceId(25592), Global.Charting.StringTable5.GetResourceId(25607), Global.Charting.StringTable5.GetResourceId(25624), Global.Charting.StringTable5.GetResourceId(25639)})
        Me.SecondComboBox.Location = New System.Drawing.Point(77, 33)
        Me.SecondComboBox.Margin = New System.Windows.Forms.Padding(5)
        Me.SecondComboBox.MaxDropDownItems = 20
        Me.SecondComboBox.Name = Global.Charting.StringTable5.GetResourceId(25652)
        Me.SecondComboBox.Size = New System.Drawing.Size(140, 24)
        Me.SecondComboBox.TabIndex = 1
        Me.HelpToolTip.SetToolTip(Me.SecondComboBox, Global.Charting.StringTable5.GetResourceId(25691))
        '
        'SecondSpinBox2
        '
        Me.SecondSpinBox2.ContextMenuStrip = Me.ContextMenuA
        Me.SecondSpinBox2.DecimalPlaces = 1
        Me.SecondSpinBox2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.SecondSpinBox2.Location = New System.Drawing.Point(134, 127)
        Me.SecondSpinBox2.Margin = New System.Windows.Forms.Padding(5)
        Me.SecondSpinBox2.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.SecondSpinBox2.Minimum = New Decimal(New Integer() {150, 0, 0, -2147483648})
        Me.SecondSpinBox2.Name = "SpinBoxNC_ShadeDegrees"
        Me.SecondSpinBox2.Size = New System.Drawing.Size(51, 24)
        Me.SecondSpinBox2.TabIndex = 117
        Me.HelpToolTip.SetToolTip(Me.SecondSpinBox2, "Enter or select the percentage of the shading to use to add depth to the selected" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Fill Color. 10%, used for shading, prevents all white fills from appearing gray.")
        Me.SecondSpinBox2.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'ContextMenuA
        '
        Me.ContextMenuA.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7, Me.MenuItem8, Me.MenuItem9, Me.MenuItem10, Me.MenuItem11, Me.MenuItem12, Me.MenuItem13, Me.MenuItem14, Me.MenuItem15})
        Me.ContextMenuA.Name = "ContextMenuStripZoomTo"
        Me.ContextMenuA.ShowImageMargin = False
        Me.ContextMenuA.Size = New System.Drawing.Size(87, 316)
        '
        'MenuItem3
        '
        Me.MenuItem3.Name = "To25ToolStripMenuItem3"
        Me.MenuItem3.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem3.Text = "75%"
        '
        'MenuItem4
        '
        Me.MenuItem4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem4.Name = "To50ToolStripMenuItem3"
        Me.MenuItem4.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem4.Text = "100%"
        '
        'MenuItem5
        '
        Me.MenuItem5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem5.Name = "To75ToolStripMenuItem3"
        Me.MenuItem5.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem5.Text = "125%"
        '
        'MenuItem6
        '
        Me.MenuItem6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem6.Name = "To100ToolStripMenuItem3"
        Me.MenuItem6.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem6.Text = "150%"
        '
        'MenuItem7
        '
        Me.MenuItem7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem7.Name = "To400TpToolStripMenuItem3"
        Me.MenuItem7.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem7.Text = "200%"
        '
        'MenuItem8
        '
        Me.MenuItem8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem8.Name = "To150ToolStripMenuItem3"
        Me.MenuItem8.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem8.Text = "300%"
        '
        'MenuItem9
        '
        Me.MenuItem9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem9.Name = "To200ToolStripMenuItem3"
        Me.MenuItem9.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem9.Text = "350%"
        '
        'MenuItem10
        '
        Me.MenuItem10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem10.Name = "To400ToolStripMenuItem3"
        Me.MenuItem10.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem10.Text = "400%"
        '
        'MenuItem11
        '
        Me.MenuItem11.Name = "ToNextToolStripMenuItem3"
        Me.MenuItem11.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem11.Text = "450%"
        '
        'MenuItem12
        '
        Me.MenuItem12.Name = "ToPrevToolStripMenuItem3"
        Me.MenuItem12.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem12.Text = "500%"
        '
        'MenuItem13
        '
        Me.MenuItem13.Name = "ToPageToolStripMenuItem3"
        Me.MenuItem13.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem13.Text = "550%"
        '
        'MenuItem14
        '
        Me.MenuItem14.Name = "ToPageW___H_ToolStripMenuItem3"
        Me.MenuItem14.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem14.Text = "600%"
        '
        'MenuItem15
        '
        Me.MenuItem15.Name = Global.Charting.StringTable5.GetResourceId(26194)
        Me.MenuItem15.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem15.Text = "550%"
        '
        'ValueSpinBox
        '
        Me.ValueSpinBox.ContextMenuStrip = Me.SecondaryContextMenu
        Me.ValueSpinBox.DecimalPlaces = 1
        Me.ValueSpinBox.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.ValueSpinBox.Location = New System.Drawing.Point(77, 127)
        Me.ValueSpinBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ValueSpinBox.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.ValueSpinBox.Minimum = New Decimal(New Integer() {150, 0, 0, -2147483648})
        Me.ValueSpinBox.Name = Global.Charting.StringTable5.GetResourceId(26211)
        Me.ValueSpinBox.Size = New System.Drawing.Size(51, 24)
        Me.ValueSpinBox.TabIndex = 113
        Me.HelpToolTip.SetToolTip(Me.ValueSpinBox, Global.Charting.StringTable5.GetResourceId(26236))
        Me.ValueSpinBox.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'SecondaryContextMenu
        '
        Me.SecondaryContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem2, Me.ColorItem12, Me.ColorItem13, Me.ColorItem14, Me.ColorItem15, Me.ColorItem16, Me.ColorItem17, Me.ColorItem18, Me.ColorItem19, Me.ColorItem20, Me.ColorItem21, Me.ColorItem22, Me.MenuItem1})
        Me.SecondaryContextMenu.Name = "ContextMenuStripZoomTo"
        Me.SecondaryContextMenu.ShowImageMargin = False
        Me.SecondaryContextMenu.Size = New System.Drawing.Size(87, 316)
        '
        'MenuItem2
        '
        Me.MenuItem2.Name = Global.Charting.StringTable5.GetResourceId(26357)
        Me.MenuItem2.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem2.Text = "75%"
        '
        'ColorItem12
        '
        Me.ColorItem12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem12.Name = Global.Charting.StringTable5.GetResourceId(26378)
        Me.ColorItem12.Size = New System.Drawing.Size(86, 24)
        Me.ColorItem12.Text = "100%"
        '
        'ColorItem13
        '
        Me.ColorItem13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem13.Name = Global.Charting.StringTable5.GetResourceId(26397)
        Me.ColorItem13.Size = New System.Drawing.Size(86, 24)
        Me.ColorItem13.Text = "125%"
        '
        'ColorItem14
        '
        Me.ColorItem14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem14.Name = Global.Charting.StringTable5.GetResourceId(26416)
        Me.ColorItem14.Size = New System.Drawing.Size(86, 24)
        Me.ColorItem14.Text = "150%"
        '
        'ColorItem15
        '
        Me.ColorItem15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem15.Name = Global.Charting.StringTable5.GetResourceId(26435)
        Me.ColorItem15.Size = New System.Drawing.Size(86, 24)
        Me.ColorItem15.Text = "200%"
        '
        'ColorItem16
        '
        Me.ColorItem16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem16.Name = Global.Charting.StringTable5.GetResourceId(26454)
        Me.ColorItem16.Size = New System.Drawing.Size(86, 24)
        Me.ColorItem16.Text = "300%"
        '
        'ColorItem17
        '
        Me.ColorItem17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem17.Name = Global.Charting.StringTable5.GetResourceId(26473)
        Me.ColorItem17.Size = New System.Drawing.Size(86, 24)
        Me.ColorItem17.Text = "350%"
        '
        'ColorItem18
        '
        Me.ColorItem18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ColorItem18.Name = Global.Charting.StringTable5.GetResourceId(26488)
        Me.ColorItem18.Size = New System.Drawing.Size(86, 24)
        Me.ColorItem18.Text = "400%"
        '
        'ColorItem19
        '
        Me.ColorItem19.Name = Global.Charting.StringTable5.GetResourceId(26505)
        Me.ColorItem19.Size = New System.Drawing.Size(86, 24)
        Me.ColorItem19.Text = "450%"
        '
        'ColorItem20
        '
        Me.ColorItem20.Name = Global.Charting.StringTable5.GetResourceId(26522)
        Me.ColorItem20.Size = New System.Drawing.Size(86, 24)
        Me.ColorItem20.Text = "500%"
        '
        'ColorItem21
        '
        Me.ColorItem21.Name = Global.Charting.StringTable5.GetResourceId(26539)
        Me.ColorItem21.Size = New System.Drawing.Size(86, 24)
        Me.ColorItem21.Text = "550%"
        '
        'ColorItem22
        '
        Me.ColorItem22.Name = Global.Charting.StringTable5.GetResourceId(26556)
        Me.ColorItem22.Size = New System.Drawing.Size(86, 24)
        Me.ColorItem22.Text = "600%"
        '
        'MenuItem1
        '
        Me.MenuItem1.Name = Global.Charting.StringTable5.GetResourceId(26573)
        Me.MenuItem1.Size = New System.Drawing.Size(86, 24)
        Me.MenuItem1.Text = "550%"
        '
        'ApplySplitButton
        '
        Me.ApplySplitButton.ButtonCount = 36
        Me.ApplySplitButton.ButtonHeight = 30
        Me.ApplySplitButton.ButtonTextColor = System.Drawing.Color.Red
        Me.ApplySplitButton.ButtonTextFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ApplySplitButton.ButtonWidth = 30
        Me.ApplySplitButton.ColumnCount = 9
        Me.ApplySplitButton.CustomButtonHeight = 30
        Me.ApplySplitButton.CustomButtonShow = True
        Me.ApplySplitButton.Location = New System.Drawing.Point(77, 184)
        Me.ApplySplitButton.Margin = New System.Windows.Forms.Padding(5)
        Me.ApplySplitButton.Name = "SplitButtonNC_Colors"
        Me.ApplySplitButton.Padding = New System.Windows.Forms.Padding(4, 2, 10, 2)
        Me.ApplySplitButton.popupHelper = Nothing
        Me.ApplySplitButton.SeparatorColor = System.Drawing.Color.Black
        Me.ApplySplitButton.SeparatorHeight = 2
        Me.ApplySplitButton.Size = New System.Drawing.Size(56, 36)
        Me.ApplySplitButton.TabIndex = 8
        Me.HelpToolTip.SetToolTip(Me.ApplySplitButton, "NEW: Click to get a menu of additional colors shades to select form for the selec" & _
                "ted" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Fill color to give definition to written text and form objects." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "")
        Me.ApplySplitButton.UseVisualStyleBackColor = True
        '
        'ColorDropDownButton
        '
        Me.ColorDropDownButton.ButtonCount = 36
        Me.ColorDropDownButton.ButtonHeight = 30
        Me.ColorDropDownButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.ColorDropDownButton.ButtonWidth = 30
        Me.ColorDropDownButton.ColumnCount = 9
        Me.ColorDropDownButton.Image = Global.Charting.ImageResources.Quick_Gradients
        Me.ColorDropDownButton.Location = New System.Drawing.Point(119, 11)
        Me.ColorDropDownButton.Margin = New System.Windows.Forms.Padding(5)
        Me.ColorDropDownButton.Name = "DropDownButtonNC_Fills"
        Me.ColorDropDownButton.popupHelper = Nothing
        Me.ColorDropDownButton.Size = New System.Drawing.Size(56, 36)
        Me.ColorDropDownButton.TabIndex = 0
        Me.HelpToolTip.SetToolTip(Me.ColorDropDownButton, "NEW! Click to get a menu of additional color shades to select form for the select" & _
                "ed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Fill color to give depth to text and form objects." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "")
        Me.ColorDropDownButton.UseVisualStyleBackColor = True
        '
        'StyleDropDownButton
        '
        Me.StyleDropDownButton.ButtonCount = 36
        Me.StyleDropDownButton.ButtonHeight = 30
        Me.StyleDropDownButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.StyleDropDownButton.ButtonWidth = 30
        Me.StyleDropDownButton.ColumnCount = 9
        Me.StyleDropDownButton.Image = Global.Charting.ImageResources.Quick_Fills
        Me.StyleDropDownButton.Location = New System.Drawing.Point(77, 1)
        Me.StyleDropDownButton.Margin = New System.Windows.Forms.Padding(5)
        Me.StyleDropDownButton.Name = "DropDownButtonNC_BorderColor"
        Me.StyleDropDownButton.popupHelper = Nothing
        Me.StyleDropDownButton.Size = New System.Drawing.Size(56, 36)
        Me.StyleDropDownButton.TabIndex = 1
        Me.HelpToolTip.SetToolTip(Me.StyleDropDownButton, "NEW: Click to get a drop down of additional standard color shades. Click the left" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "side arrow to get to get a me" & _
                "nu of custom colors to select from the selected" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Border color to give definitio" & _
                "n to written text and form objects." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "")
        Me.StyleDropDownButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OkButton.FlatAppearance.BorderSize = 0
        Me.OkButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.OkButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.OkButton.Location = New System.Drawing.Point(175, 202)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(5)
        Me.OkButton.Name = "ButtonNC_BorderColor"
        Me.OkButton.Size = New System.Drawing.Size(160, 35)
        Me.OkButton.TabIndex = 12
        Me.OkButton.Text = "Close"
        Me.OkButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.OkButton, "Select to close this menu of choices.")
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CancelButton.FlatAppearance.BorderSize = 0
        Me.CancelButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.CancelButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.CancelButton.Location = New System.Drawing.Point(0, 5)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelButton.Name = "ButtonNC_ShadeColor"
        Me.CancelButton.Size = New System.Drawing.Size(160, 35)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Text = "Close"
        Me.CancelButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.CancelButton, "Select to close this menu of choices.")
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'SwatchBox
        '
        Me.SwatchBox.BackColor = System.Drawing.Color.White
        Me.SwatchBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SwatchBox.Location = New System.Drawing.Point(5, 20)
        Me.SwatchBox.Name = "PictureBoxNC_BorderColor"
        Me.SwatchBox.Size = New System.Drawing.Size(91, 91)
        Me.SwatchBox.TabIndex = 124
        Me.SwatchBox.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.SwatchBox, "Click to get a menu of choices to select from.")
        '
        'PreviewBox
        '
        Me.PreviewBox.BackColor = System.Drawing.Color.White
        Me.PreviewBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PreviewBox.Location = New System.Drawing.Point(5, 118)
        Me.PreviewBox.Name = "PictureBoxNC_Shading"
        Me.PreviewBox.Size = New System.Drawing.Size(91, 91)
        Me.PreviewBox.TabIndex = 126
        Me.PreviewBox.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.PreviewBox, "Click to get a menu of choices to select from.")
        '
        'ResetButton
        '
        Me.ResetButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ResetButton.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ResetButton.Location = New System.Drawing.Point(76, 156)
        Me.ResetButton.Margin = New System.Windows.Forms.Padding(5)
        Me.ResetButton.Name = "ButtonNC_FillColor"
        Me.ResetButton.Size = New System.Drawing.Size(51, 27)
        Me.ResetButton.TabIndex = 518
        Me.ResetButton.Text = "Color"
        Me.HelpToolTip.SetToolTip(Me.ResetButton, "No Longer used. Retained on form for rules processing.")
        Me.ResetButton.UseVisualStyleBackColor = True
        Me.ResetButton.Visible = False
        '
        'ConfirmSplitButton
        '
        Me.ConfirmSplitButton.ButtonCount = 36
        Me.ConfirmSplitButton.ButtonHeight = 30
        Me.ConfirmSplitButton.ButtonTextColor = System.Drawing.SystemColors.ControlText
        Me.ConfirmSplitButton.ButtonWidth = 30
        Me.ConfirmSplitButton.ColumnCount = 9
        Me.ConfirmSplitButton.CustomButtonShow = True
        Me.ConfirmSplitButton.Location = New System.Drawing.Point(77, 10)
        Me.ConfirmSplitButton.Margin = New System.Windows.Forms.Padding(5)
        Me.ConfirmSplitButton.Name = "SplitButtonNC_FillColor"
        Me.ConfirmSplitButton.Padding = New System.Windows.Forms.Padding(4, 2, 10, 2)
        Me.ConfirmSplitButton.popupHelper = Nothing
        Me.ConfirmSplitButton.Size = New System.Drawing.Size(56, 36)
        Me.ConfirmSplitButton.TabIndex = 2
        Me.HelpToolTip.SetToolTip(Me.ConfirmSplitButton, "NEW: Click to get a drop-down of additional standard color shades. Click the left" & _
                "-most" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "side arrow to get a menu of custom colors to select from.")
        Me.ConfirmSplitButton.UseVisualStyleBackColor = True
        '
        'SecondLabel2
        '
        Me.SecondLabel2.AutoSize = True
        Me.SecondLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SecondLabel2.Location = New System.Drawing.Point(7, 232)
        Me.SecondLabel2.Margin = New System.Windows.Forms.Padding(5)
        Me.SecondLabel2.Name = "LabelNC1"
        Me.SecondLabel2.Size = New System.Drawing.Size(57, 16)
        Me.SecondLabel2.TabIndex = 9
        Me.SecondLabel2.Text = "Border:"
        '
        'ThirdLabel
        '
        Me.ThirdLabel.AutoSize = True
        Me.ThirdLabel.Location = New System.Drawing.Point(7, 194)
        Me.ThirdLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.ThirdLabel.Name = "LabelNC2"
        Me.ThirdLabel.Size = New System.Drawing.Size(43, 16)
        Me.ThirdLabel.TabIndex = 7
        Me.ThirdLabel.Text = "Fill To:"
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(74, 108)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.TitleLabel.Name = "LabelNC3"
        Me.TitleLabel.Size = New System.Drawing.Size(21, 16)
        Me.TitleLabel.TabIndex = 137
        Me.TitleLabel.Text = "to"
        '
        'ValueLabel
        '
        Me.ValueLabel.AutoSize = True
        Me.ValueLabel.Location = New System.Drawing.Point(131, 108)
        Me.ValueLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.ValueLabel.Name = "LabelNC4"
        Me.ValueLabel.Size = New System.Drawing.Size(20, 16)
        Me.ValueLabel.TabIndex = 136
        Me.ValueLabel.Text = "at"
        '
        'ColorPanel
        '
        Me.ColorPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ColorPanel.BackColor = System.Drawing.Color.Transparent
        Me.ColorPanel.Controls.Add(Me.SecondPictureBox)
        Me.ColorPanel.Controls.Add(Me.ColorPreviewBox)
        Me.ColorPanel.Location = New System.Drawing.Point(226, 27)
        Me.ColorPanel.Name = "PanelNC9"
        Me.ColorPanel.Size = New System.Drawing.Size(144, 137)
        Me.ColorPanel.TabIndex = 134
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Location = New System.Drawing.Point(7, 129)
        Me.InfoLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.InfoLabel.Name = "LabelNC_BorderWidth"
        Me.InfoLabel.Size = New System.Drawing.Size(51, 16)
        Me.InfoLabel.TabIndex = 125
        Me.InfoLabel.Text = "Shade:"
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(11, 0)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.StatusLabel.Name = "LabelNC_Middle1"
        Me.StatusLabel.Size = New System.Drawing.Size(73, 16)
        Me.StatusLabel.TabIndex = 125
        Me.StatusLabel.Text = "Shade"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(17, 212)
        Me.CaptionLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.CaptionLabel.Name = "LabelNC_Middle2"
        Me.CaptionLabel.Size = New System.Drawing.Size(67, 20)
        Me.CaptionLabel.TabIndex = 127
        Me.CaptionLabel.Text = "Border"
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Enabled = True
        Me.RefreshTimer.Interval = 80
        '
        'BorderPanel
        '
        Me.BorderPanel.Controls.Add(Me.FirstPanel)
        Me.BorderPanel.Location = New System.Drawing.Point(5, 5)
        Me.BorderPanel.Name = "PanelBlueBorder1"
        Me.BorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BorderPanel.Size = New System.Drawing.Size(398, 712)
        Me.BorderPanel.TabIndex = 0
        '
        'FirstPanel
        '
        Me.FirstPanel.BackColor = System.Drawing.Color.White
        Me.FirstPanel.Controls.Add(Me.GradientPanel)
        Me.FirstPanel.Controls.Add(Me.SolidFillPanel)
        Me.FirstPanel.Controls.Add(Me.TypePanel)
        Me.FirstPanel.Controls.Add(Me.SecondPanel)
        Me.FirstPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FirstPanel.Location = New System.Drawing.Point(1, 1)
        Me.FirstPanel.Name = "PanelNC2"
        Me.FirstPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.FirstPanel.Size = New System.Drawing.Size(396, 710)
        Me.FirstPanel.TabIndex = 0
        '
        'GradientPanel
        '
        Me.GradientPanel.Controls.Add(Me.ContentPanel)
        Me.GradientPanel.Controls.Add(Me.SidePanel)
        Me.GradientPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientPanel.LabelText = "Shade"
        Me.GradientPanel.Location = New System.Drawing.Point(10, 177)
        Me.GradientPanel.Name = "PanelHeadingUnderlineTop1"
        Me.GradientPanel.Size = New System.Drawing.Size(376, 486)
        Me.GradientPanel.TabIndex = 126
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.ColorPanel)
        Me.ContentPanel.Controls.Add(Me.ThirdLabel2)
        Me.ContentPanel.Controls.Add(Me.FirstLabel2)
        Me.ContentPanel.Controls.Add(Me.ValueSpinBox)
        Me.ContentPanel.Controls.Add(Me.HeadingUnderline)
        Me.ContentPanel.Controls.Add(Me.FirstSpinBox)
        Me.ContentPanel.Controls.Add(Me.SecondComboBox)
        Me.ContentPanel.Controls.Add(Me.SecondSpinBox2)
        Me.ContentPanel.Controls.Add(Me.TitleLabel)
        Me.ContentPanel.Controls.Add(Me.ResetButton)
        Me.ContentPanel.Controls.Add(Me.ValueLabel)
        Me.ContentPanel.Controls.Add(Me.InfoLabel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContentPanel.Location = New System.Drawing.Point(1, 289)
        Me.ContentPanel.Name = "PanelNC10"
        Me.ContentPanel.Size = New System.Drawing.Size(374, 192)
        Me.ContentPanel.TabIndex = 4
        '
        'ThirdLabel2
        '
        Me.ThirdLabel2.AutoSize = True
        Me.ThirdLabel2.Location = New System.Drawing.Point(7, 36)
        Me.ThirdLabel2.Margin = New System.Windows.Forms.Padding(5)
        Me.ThirdLabel2.Name = "LabelNC_Shade"
        Me.ThirdLabel2.Size = New System.Drawing.Size(49, 16)
        Me.ThirdLabel2.TabIndex = 33
        Me.ThirdLabel2.Text = "Shading"
        '
        'HeadingUnderline
        '
        Me.HeadingUnderline.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline.LabelText = "Border"
        Me.HeadingUnderline.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline.Name = "HeadingUnderline1"
        Me.HeadingUnderline.Size = New System.Drawing.Size(374, 21)
        Me.HeadingUnderline.TabIndex = 32
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.FirstLabel)
        Me.SidePanel.Controls.Add(Me.NoteLabel)
        Me.SidePanel.Controls.Add(Me.OkButton)
        Me.SidePanel.Controls.Add(Me.ColorPictureBox)
        Me.SidePanel.Controls.Add(Me.ColorDropDownButton)
        Me.SidePanel.Controls.Add(Me.FillPanel)
        Me.SidePanel.Controls.Add(Me.SecondLabel2)
        Me.SidePanel.Controls.Add(Me.ThirdLabel)
        Me.SidePanel.Controls.Add(Me.SecondButton)
        Me.SidePanel.Controls.Add(Me.FirstComboBox)
        Me.SidePanel.Controls.Add(Me.ApplySplitButton)
        Me.SidePanel.Controls.Add(Me.ThirdComboBox)
        Me.SidePanel.Controls.Add(Me.FirstButton)
        Me.SidePanel.Controls.Add(Me.SecondSpinBox)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SidePanel.Location = New System.Drawing.Point(1, 19)
        Me.SidePanel.Name = "PanelNC3"
        Me.SidePanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 20)
        Me.SidePanel.Size = New System.Drawing.Size(374, 270)
        Me.SidePanel.TabIndex = 3
        '
        'FirstLabel
        '
        Me.FirstLabel.AutoSize = True
        Me.FirstLabel.Location = New System.Drawing.Point(7, 21)
        Me.FirstLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.FirstLabel.Name = "LabelNC_BorderUnder"
        Me.FirstLabel.Size = New System.Drawing.Size(102, 16)
        Me.FirstLabel.TabIndex = 30
        Me.FirstLabel.Text = "Border Colors"
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Location = New System.Drawing.Point(257, 151)
        Me.NoteLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.NoteLabel.Name = "LabelFor"
        Me.NoteLabel.Size = New System.Drawing.Size(19, 16)
        Me.NoteLabel.TabIndex = 5
        Me.NoteLabel.Text = "for"
        '
        'SolidFillPanel
        '
        Me.SolidFillPanel.Controls.Add(Me.ConfirmSplitButton)
        Me.SolidFillPanel.Controls.Add(Me.HintLabel)
        Me.SolidFillPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SolidFillPanel.Location = New System.Drawing.Point(10, 114)
        Me.SolidFillPanel.Name = Global.Charting.StringTable5.GetResourceId(28098)
        Me.SolidFillPanel.Size = New System.Drawing.Size(376, 63)
        Me.SolidFillPanel.TabIndex = 2
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.Location = New System.Drawing.Point(-2, 20)
        Me.HintLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.HintLabel.Name = "LabelNC_Border"
        Me.HintLabel.Size = New System.Drawing.Size(43, 16)
        Me.HintLabel.TabIndex = 1
        Me.HintLabel.Text = "Fill To:"
        '
        'TypePanel
        '
        Me.TypePanel.Controls.Add(Me.FourthLabel)
        Me.TypePanel.Controls.Add(Me.ThirdRadioButton)
        Me.TypePanel.Controls.Add(Me.SecondRadioButton)
        Me.TypePanel.Controls.Add(Me.FirstRadioButton)
        Me.TypePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TypePanel.Location = New System.Drawing.Point(10, 66)
        Me.TypePanel.Name = "PanelNC4"
        Me.TypePanel.Size = New System.Drawing.Size(376, 48)
        Me.TypePanel.TabIndex = 1
        '
        'FourthLabel
        '
        Me.FourthLabel.AutoSize = True
        Me.FourthLabel.Location = New System.Drawing.Point(-3, 10)
        Me.FourthLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.FourthLabel.Name = "LabelNC_FillUnder"
        Me.FourthLabel.Size = New System.Drawing.Size(61, 16)
        Me.FourthLabel.TabIndex = 32
        Me.FourthLabel.Text = "Fill Colors"
        '
        'SecondPanel
        '
        Me.SecondPanel.Controls.Add(Me.SecondLabel)
        Me.SecondPanel.Controls.Add(Me.StyleDropDownButton)
        Me.SecondPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SecondPanel.Location = New System.Drawing.Point(10, 10)
        Me.SecondPanel.Name = "PanelNC5"
        Me.SecondPanel.Size = New System.Drawing.Size(376, 56)
        Me.SecondPanel.TabIndex = 0
        '
        'SecondLabel
        '
        Me.SecondLabel.AutoSize = True
        Me.SecondLabel.Location = New System.Drawing.Point(-3, 11)
        Me.SecondLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.SecondLabel.Name = "LabelFor"
        Me.SecondLabel.Size = New System.Drawing.Size(70, 16)
        Me.SecondLabel.TabIndex = 31
        Me.SecondLabel.Text = "Fill Shading"
        '
        'BackPanel
        '
        Me.BackPanel.Controls.Add(Me.BorderPanel)
        Me.BackPanel.Controls.Add(Me.HeaderPanel)
        Me.BackPanel.Controls.Add(Me.FooterPanel)
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "PanelFormBack1"
        Me.BackPanel.Padding = New System.Windows.Forms.Padding(5, 5, 0, 0)
        Me.BackPanel.Size = New System.Drawing.Size(504, 762)
        Me.BackPanel.TabIndex = 0
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.PreviewBox)
        Me.HeaderPanel.Controls.Add(Me.SwatchBox)
        Me.HeaderPanel.Controls.Add(Me.StatusLabel)
        Me.HeaderPanel.Controls.Add(Me.CaptionLabel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.HeaderPanel.Location = New System.Drawing.Point(403, 5)
        Me.HeaderPanel.Name = "PanelNC7"
        Me.HeaderPanel.Size = New System.Drawing.Size(101, 712)
        Me.HeaderPanel.TabIndex = 1
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.ThirdButton)
        Me.FooterPanel.Controls.Add(Me.CancelButton)
        Me.FooterPanel.Controls.Add(Me.FourthButton)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(5, 717)
        Me.FooterPanel.Name = "PanelNC8"
        Me.FooterPanel.Size = New System.Drawing.Size(499, 45)
        Me.FooterPanel.TabIndex = 2
        '
        'FillColorFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(504, 762)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FillColorFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "The Fill Colors Form"
        Me.HelpToolTip.SetToolTip(Me, "Select to specify the Custom Border Color")
        CType(Me.ColorPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FillPanel.ResumeLayout(False)
        Me.FillContextMenu.ResumeLayout(False)
        CType(Me.SecondSpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PrimaryContextMenu.ResumeLayout(False)
        CType(Me.FirstSpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuB.ResumeLayout(False)
        CType(Me.SecondPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColorPreviewBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecondSpinBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuA.ResumeLayout(False)
        CType(Me.ValueSpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecondaryContextMenu.ResumeLayout(False)
        CType(Me.SwatchBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreviewBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ColorPanel.ResumeLayout(False)
        Me.BorderPanel.ResumeLayout(False)
        Me.FirstPanel.ResumeLayout(False)
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.SidePanel.ResumeLayout(False)
        Me.SidePanel.PerformLayout()
        Me.SolidFillPanel.ResumeLayout(False)
        Me.SolidFillPanel.PerformLayout()
        Me.TypePanel.ResumeLayout(False)
        Me.TypePanel.PerformLayout()
        Me.SecondPanel.ResumeLayout(False)
        Me.SecondPanel.PerformLayout()
        Me.BackPanel.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
