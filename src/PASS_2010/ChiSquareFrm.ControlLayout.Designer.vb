Namespace PASS_2010
Partial NotInheritable Class ChiSquareFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChiSquareFrm))
        Me.FormBackPanel = New Global.Controls.PanelFormBack()
        Me.MainSplitter = New System.Windows.Forms.SplitContainer()
        Me.BlueBorderPanel = New Global.Controls.PanelBlueBorder()
        Me.ResultsPanel = New Global.Controls.PanelNC()
        Me.InputPanel = New Global.Controls.PanelNC()
        Me.MainTabs = New Global.Controls.TabControlNC()
        Me.FirstTab = New System.Windows.Forms.TabPage()
        Me.PanelBlueBorder7 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC4 = New Global.Controls.PanelNC()
        Me.HeadingPanel = New Global.Controls.PanelHeadingUnderlineTop()
        Me.FooterBorderPanel = New Global.Controls.PanelBlueBorder()
        Me.DataSheet = New FarPoint.Win.Spread.FpSpread()
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemTwo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemThree = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemFour = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFive = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActiveSheet = New FarPoint.Win.Spread.SheetView()
        Me.PanelNC10 = New Global.Controls.PanelNC()
        Me.CalculateButton = New Global.Controls.ButtonNC()
        Me.PanelNC2 = New Global.Controls.PanelNC()
        Me.LabelNC1 = New Global.Controls.LabelNC()
        Me.PanelNC13 = New Global.Controls.PanelNC()
        Me.PanelBlueBorder8 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC12 = New Global.Controls.PanelNC()
        Me.PanelHeadingUnderlineTop1 = New Global.Controls.PanelHeadingUnderlineTop()
        Me.ButtonOne = New Global.Controls.ButtonNC()
        Me.DegreesTextBox = New Global.Controls.TextBoxNC()
        Me.ChiLabel = New Global.Controls.LabelNC()
        Me.UnitLabel = New Global.Controls.LabelNC()
        Me.TitleLabel = New Global.Controls.LabelNC()
        Me.NameTextBox = New Global.Controls.TextBoxNC()
        Me.TotalTextBox = New Global.Controls.TextBoxNC()
        Me.ValueTextBox = New Global.Controls.TextBoxNC()
        Me.FormulaLabel = New Global.Controls.LabelNC()
        Me.SampleTextBox = New Global.Controls.TextBoxNC()
        Me.PValueLabel = New Global.Controls.LabelNC()
        Me.ResultTextBox = New Global.Controls.TextBoxNC()
        Me.StatusLabel = New Global.Controls.LabelNC()
        Me.ExpectedTextBox = New Global.Controls.TextBoxNC()
        Me.NoteLabel = New Global.Controls.LabelNC()
        Me.SecondTab = New System.Windows.Forms.TabPage()
        Me.PanelBlueBorder6 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC11 = New Global.Controls.PanelNC()
        Me.PanelHeadingUnderlineTop2 = New Global.Controls.PanelHeadingUnderlineTop()
        Me.ButtonThree = New Global.Controls.ButtonNC()
        Me.TextBoxOne = New Global.Controls.TextBoxNC()
        Me.LabelFour = New Global.Controls.LabelNC()
        Me.LabelTwo = New Global.Controls.LabelNC()
        Me.LabelSeven = New Global.Controls.LabelNC()
        Me.TextBoxTwo = New Global.Controls.TextBoxNC()
        Me.TextBoxSix = New Global.Controls.TextBoxNC()
        Me.TextBoxThree = New Global.Controls.TextBoxNC()
        Me.LabelSix = New Global.Controls.LabelNC()
        Me.TextBoxFour = New Global.Controls.TextBoxNC()
        Me.LabelFive = New Global.Controls.LabelNC()
        Me.TextBoxFive = New Global.Controls.TextBoxNC()
        Me.LabelThree = New Global.Controls.LabelNC()
        Me.PanelNC14 = New Global.Controls.PanelNC()
        Me.PanelBlueBorder5 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC3 = New Global.Controls.PanelNC()
        Me.GridHeadingPanel = New Global.Controls.PanelHeadingUnderlineTop()
        Me.PanelTwo = New Global.Controls.PanelNC()
        Me.GridBorderPanel = New Global.Controls.PanelBlueBorder()
        Me.SpreadSheet = New FarPoint.Win.Spread.FpSpread()
        Me.SheetContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.MenuItemSix = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemSeven = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mult_Menu_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Mult_Menu_Cut = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mult_Menu_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mult_Menu_Paste = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mult_Menu_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Mult_Menu_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mult_Menu_Reset = New System.Windows.Forms.ToolStripMenuItem()
        Me.SheetView = New FarPoint.Win.Spread.SheetView()
        Me.PanelOne = New Global.Controls.PanelNC()
        Me.SpinBox = New Global.Controls.SpinBoxNC()
        Me.ButtonTwo = New Global.Controls.ButtonNC()
        Me.LabelOne = New Global.Controls.LabelNC()
        Me.PanelNC9 = New Global.Controls.PanelNC()
        Me.LabelNC2 = New Global.Controls.LabelNC()
        Me.HeaderBorderPanel = New Global.Controls.PanelBlueBorder()
        Me.PanelNC17 = New Global.Controls.PanelNC()
        Me.RichTextBox_Notes = New System.Windows.Forms.RichTextBox()
        Me.ContentPanel = New Global.Controls.PanelNC()
        Me.Btn_AddtoFav = New Global.Controls.ButtonOrange()
        Me.RunButton = New Global.Controls.ButtonNC()
        Me.Panel_Help = New Global.Controls.PanelNC()
        Me.Btn_PDF = New Global.Controls.ButtonOrange()
        Me.Btn_Help = New Global.Controls.ButtonOrange()
        Me.ToolTipNC1 = New Global.Controls.ToolTipNC()
        Me.FormBackPanel.SuspendLayout()
        Me.MainSplitter.Panel1.SuspendLayout()
        Me.MainSplitter.Panel2.SuspendLayout()
        Me.MainSplitter.SuspendLayout()
        Me.BlueBorderPanel.SuspendLayout()
        Me.ResultsPanel.SuspendLayout()
        Me.InputPanel.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.FirstTab.SuspendLayout()
        Me.PanelBlueBorder7.SuspendLayout()
        Me.PanelNC4.SuspendLayout()
        Me.HeadingPanel.SuspendLayout()
        Me.FooterBorderPanel.SuspendLayout()
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GridContextMenu.SuspendLayout()
        CType(Me.ActiveSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC10.SuspendLayout()
        Me.PanelNC2.SuspendLayout()
        Me.PanelBlueBorder8.SuspendLayout()
        Me.PanelNC12.SuspendLayout()
        Me.PanelHeadingUnderlineTop1.SuspendLayout()
        Me.SecondTab.SuspendLayout()
        Me.PanelBlueBorder6.SuspendLayout()
        Me.PanelNC11.SuspendLayout()
        Me.PanelHeadingUnderlineTop2.SuspendLayout()
        Me.PanelBlueBorder5.SuspendLayout()
        Me.PanelNC3.SuspendLayout()
        Me.GridHeadingPanel.SuspendLayout()
        Me.PanelTwo.SuspendLayout()
        Me.GridBorderPanel.SuspendLayout()
        CType(Me.SpreadSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SheetContextMenu.SuspendLayout()
        CType(Me.SheetView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOne.SuspendLayout()
        CType(Me.SpinBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC9.SuspendLayout()
        Me.HeaderBorderPanel.SuspendLayout()
        Me.PanelNC17.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.Panel_Help.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormBackPanel
        '
        Me.FormBackPanel.Controls.Add(Me.MainSplitter)
        Me.FormBackPanel.Controls.Add(Me.ContentPanel)
        Me.FormBackPanel.Controls.Add(Me.Panel_Help)
        Me.FormBackPanel.Location = New System.Drawing.Point(0, 0)
        Me.FormBackPanel.Name = Charting.StringTable5.GetResourceId(182)
        Me.FormBackPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.FormBackPanel.Size = New System.Drawing.Size(840, 637)
        Me.FormBackPanel.TabIndex = 0
        '
        'MainSplitter
        '
        Me.MainSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitter.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.MainSplitter.Location = New System.Drawing.Point(5, 28)
        Me.MainSplitter.Name = Charting.StringTable5.GetResourceId(7674)
        '
        'MainSplitter.Panel1
        '
        Me.MainSplitter.Panel1.AutoScroll = True
        Me.MainSplitter.Panel1.Controls.Add(Me.BlueBorderPanel)
        Me.MainSplitter.Panel1MinSize = 0
        '
        'MainSplitter.Panel2
        '
        Me.MainSplitter.Panel2.Controls.Add(Me.HeaderBorderPanel)
        Me.MainSplitter.Panel2MinSize = 0
        Me.MainSplitter.Size = New System.Drawing.Size(830, 564)
        Me.MainSplitter.SplitterDistance = 599
        Me.MainSplitter.SplitterWidth = 5
        Me.MainSplitter.TabIndex = 0
        '
        'BlueBorderPanel
        '
        Me.BlueBorderPanel.Controls.Add(Me.ResultsPanel)
        Me.BlueBorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.BlueBorderPanel.Name = Charting.StringTable5.GetResourceId(211)
        Me.BlueBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel.Size = New System.Drawing.Size(599, 564)
        Me.BlueBorderPanel.TabIndex = 2
        '
        'ResultsPanel
        '
        Me.ResultsPanel.AutoScroll = True
        Me.ResultsPanel.BackColor = System.Drawing.Color.White
        Me.ResultsPanel.Controls.Add(Me.InputPanel)
        Me.ResultsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsPanel.Location = New System.Drawing.Point(1, 1)
        Me.ResultsPanel.Name = Charting.StringTable5.GetResourceId(2585)
        Me.ResultsPanel.Size = New System.Drawing.Size(597, 562)
        Me.ResultsPanel.TabIndex = 1
        '
        'InputPanel
        '
        Me.InputPanel.AutoScroll = True
        Me.InputPanel.Controls.Add(Me.MainTabs)
        Me.InputPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InputPanel.Location = New System.Drawing.Point(0, 0)
        Me.InputPanel.Name = Charting.StringTable5.GetResourceId(2602)
        Me.InputPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.InputPanel.Size = New System.Drawing.Size(597, 562)
        Me.InputPanel.TabIndex = 0
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.FirstTab)
        Me.MainTabs.Controls.Add(Me.SecondTab)
        Me.MainTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabs.Location = New System.Drawing.Point(10, 10)
        Me.MainTabs.Margin = New System.Windows.Forms.Padding(5)
        Me.MainTabs.Name = Charting.StringTable5.GetResourceId(12389)
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(577, 542)
        Me.MainTabs.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.MainTabs.TabIndex = 0
        '
        'FirstTab
        '
        Me.FirstTab.Controls.Add(Me.PanelBlueBorder7)
        Me.FirstTab.Controls.Add(Me.PanelNC13)
        Me.FirstTab.Controls.Add(Me.PanelBlueBorder8)
        Me.FirstTab.Location = New System.Drawing.Point(4, 25)
        Me.FirstTab.Name = Charting.StringTable5.GetResourceId(12416)
        Me.FirstTab.Padding = New System.Windows.Forms.Padding(5)
        Me.FirstTab.Size = New System.Drawing.Size(569, 513)
        Me.FirstTab.TabIndex = 0
        Me.FirstTab.Text = Charting.StringTable5.GetResourceId(12433)
        Me.FirstTab.UseVisualStyleBackColor = True
        '
        'PanelBlueBorder7
        '
        Me.PanelBlueBorder7.Controls.Add(Me.PanelNC4)
        Me.PanelBlueBorder7.Location = New System.Drawing.Point(5, 5)
        Me.PanelBlueBorder7.Name = Charting.StringTable5.GetResourceId(12468)
        Me.PanelBlueBorder7.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder7.Size = New System.Drawing.Size(559, 308)
        Me.PanelBlueBorder7.TabIndex = 2
        '
        'PanelNC4
        '
        Me.PanelNC4.BackColor = System.Drawing.Color.White
        Me.PanelNC4.Controls.Add(Me.HeadingPanel)
        Me.PanelNC4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC4.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC4.Name = Charting.StringTable5.GetResourceId(1452)
        Me.PanelNC4.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelNC4.Size = New System.Drawing.Size(557, 306)
        Me.PanelNC4.TabIndex = 0
        '
        'HeadingPanel
        '
        Me.HeadingPanel.Controls.Add(Me.FooterBorderPanel)
        Me.HeadingPanel.Controls.Add(Me.PanelNC10)
        Me.HeadingPanel.Controls.Add(Me.PanelNC2)
        Me.HeadingPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeadingPanel.LabelText = Charting.StringTable5.GetResourceId(12501)
        Me.HeadingPanel.Location = New System.Drawing.Point(10, 10)
        Me.HeadingPanel.Name = Charting.StringTable5.GetResourceId(12512)
        Me.HeadingPanel.Padding = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.HeadingPanel.Size = New System.Drawing.Size(537, 286)
        Me.HeadingPanel.TabIndex = 1
        '
        'FooterBorderPanel
        '
        Me.FooterBorderPanel.Controls.Add(Me.DataSheet)
        Me.FooterBorderPanel.Location = New System.Drawing.Point(4, 47)
        Me.FooterBorderPanel.Name = Charting.StringTable5.GetResourceId(12553)
        Me.FooterBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.FooterBorderPanel.Size = New System.Drawing.Size(529, 205)
        Me.FooterBorderPanel.TabIndex = 1
        '
        'DataSheet
        '
        Me.DataSheet.AccessibleDescription = ""
        Me.DataSheet.AllowUserZoom = False
        Me.DataSheet.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataSheet.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.DataSheet.ContextMenuStrip = Me.GridContextMenu
        Me.DataSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataSheet.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.DataSheet.Location = New System.Drawing.Point(1, 1)
        Me.DataSheet.Name = Charting.StringTable5.GetResourceId(12586)
        Me.DataSheet.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.DataSheet.ScrollBarShowMax = False
        Me.DataSheet.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.ActiveSheet})
        Me.DataSheet.Size = New System.Drawing.Size(527, 203)
        Me.DataSheet.TabIndex = 1
        Me.DataSheet.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'GridContextMenu
        '
        Me.GridContextMenu.Font = New System.Drawing.Font(Charting.StringTable5.GetResourceId(261), 7.6!)
        Me.GridContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyMenuItem, Me.PasteMenuItem, Me.MenuSeparator, Me.PrintMenuItem, Me.MenuItemTwo, Me.MenuItemThree, Me.SeparatorOne, Me.MenuItemFour, Me.MenuItemFive})
        Me.GridContextMenu.Name = Charting.StringTable5.GetResourceId(12605)
        Me.GridContextMenu.ShowImageMargin = False
        Me.GridContextMenu.Size = New System.Drawing.Size(187, 170)
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = Charting.StringTable5.GetResourceId(12640)
        Me.CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.CopyMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.CopyMenuItem.Text = Charting.StringTable5.GetResourceId(12679)
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Name = Charting.StringTable5.GetResourceId(12690)
        Me.PasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.PasteMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.PasteMenuItem.Text = Charting.StringTable5.GetResourceId(12729)
        '
        'MenuSeparator
        '
        Me.MenuSeparator.Name = Charting.StringTable5.GetResourceId(12740)
        Me.MenuSeparator.Size = New System.Drawing.Size(183, 6)
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = Charting.StringTable5.GetResourceId(12791)
        Me.PrintMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.PrintMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.PrintMenuItem.Text = Charting.StringTable5.GetResourceId(12828)
        '
        'MenuItemTwo
        '
        Me.MenuItemTwo.Name = Charting.StringTable5.GetResourceId(12837)
        Me.MenuItemTwo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.MenuItemTwo.Size = New System.Drawing.Size(186, 22)
        Me.MenuItemTwo.Text = Charting.StringTable5.GetResourceId(12876)
        '
        'MenuItemThree
        '
        Me.MenuItemThree.Name = Charting.StringTable5.GetResourceId(12887)
        Me.MenuItemThree.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.MenuItemThree.Size = New System.Drawing.Size(186, 22)
        Me.MenuItemThree.Text = Charting.StringTable5.GetResourceId(12928)
        '
        'SeparatorOne
        '
        Me.SeparatorOne.Name = Charting.StringTable5.GetResourceId(12941)
        Me.SeparatorOne.Size = New System.Drawing.Size(183, 6)
        '
        'MenuItemFour
        '
        Me.MenuItemFour.Name = Charting.StringTable5.GetResourceId(12992)
        Me.MenuItemFour.Size = New System.Drawing.Size(186, 22)
        Me.MenuItemFour.Text = Charting.StringTable5.GetResourceId(13035)
        '
        'MenuItemFive
        '
        Me.MenuItemFive.Name = Charting.StringTable5.GetResourceId(13084)
        Me.MenuItemFive.Size = New System.Drawing.Size(186, 22)
        Me.MenuItemFive.Text = Charting.StringTable5.GetResourceId(13125)
        '
        'ActiveSheet
        '
        Me.ActiveSheet.Reset()
        Me.ActiveSheet.SheetName = Charting.StringTable5.GetResourceId(13150)
        Me.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.ActiveSheet.ColumnCount = 1000
        Me.ActiveSheet.RowCount = 1000
        Me.ActiveSheet.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.ActiveSheet.GrayAreaBackColor = System.Drawing.Color.Gray
        Me.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'PanelNC10
        '
        Me.PanelNC10.Controls.Add(Me.CalculateButton)
        Me.PanelNC10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC10.Location = New System.Drawing.Point(4, 252)
        Me.PanelNC10.Name = Charting.StringTable5.GetResourceId(9496)
        Me.PanelNC10.Size = New System.Drawing.Size(529, 33)
        Me.PanelNC10.TabIndex = 4
        '
        'CalculateButton
        '
        Me.CalculateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CalculateButton.Location = New System.Drawing.Point(430, 2)
        Me.CalculateButton.Name = Charting.StringTable5.GetResourceId(13163)
        Me.CalculateButton.Size = New System.Drawing.Size(100, 28)
        Me.CalculateButton.TabIndex = 1
        Me.CalculateButton.Tag = Charting.StringTable5.GetResourceId(13200)
        Me.CalculateButton.Text = Charting.StringTable5.GetResourceId(13207)
        Me.CalculateButton.UseVisualStyleBackColor = True
        '
        'PanelNC2
        '
        Me.PanelNC2.Controls.Add(Me.LabelNC1)
        Me.PanelNC2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC2.Location = New System.Drawing.Point(4, 29)
        Me.PanelNC2.Name = Charting.StringTable5.GetResourceId(244)
        Me.PanelNC2.Size = New System.Drawing.Size(529, 18)
        Me.PanelNC2.TabIndex = 3
        '
        'LabelNC1
        '
        Me.LabelNC1.AutoSize = True
        Me.LabelNC1.Location = New System.Drawing.Point(-3, 0)
        Me.LabelNC1.Name = Charting.StringTable5.GetResourceId(500)
        Me.LabelNC1.Size = New System.Drawing.Size(271, 16)
        Me.LabelNC1.TabIndex = 0
        Me.LabelNC1.Text = Charting.StringTable5.GetResourceId(13232)
        '
        'PanelNC13
        '
        Me.PanelNC13.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC13.Location = New System.Drawing.Point(5, 313)
        Me.PanelNC13.Name = Charting.StringTable5.GetResourceId(9363)
        Me.PanelNC13.Size = New System.Drawing.Size(559, 5)
        Me.PanelNC13.TabIndex = 4
        '
        'PanelBlueBorder8
        '
        Me.PanelBlueBorder8.Controls.Add(Me.PanelNC12)
        Me.PanelBlueBorder8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBlueBorder8.Location = New System.Drawing.Point(5, 318)
        Me.PanelBlueBorder8.Name = Charting.StringTable5.GetResourceId(13321)
        Me.PanelBlueBorder8.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder8.Size = New System.Drawing.Size(559, 190)
        Me.PanelBlueBorder8.TabIndex = 3
        '
        'PanelNC12
        '
        Me.PanelNC12.BackColor = System.Drawing.Color.White
        Me.PanelNC12.Controls.Add(Me.PanelHeadingUnderlineTop1)
        Me.PanelNC12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC12.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC12.Name = Charting.StringTable5.GetResourceId(9224)
        Me.PanelNC12.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelNC12.Size = New System.Drawing.Size(557, 188)
        Me.PanelNC12.TabIndex = 0
        '
        'PanelHeadingUnderlineTop1
        '
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.DegreesTextBox)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.ButtonOne)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.ChiLabel)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.UnitLabel)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.TitleLabel)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.NameTextBox)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.TotalTextBox)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.ValueTextBox)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.FormulaLabel)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.SampleTextBox)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.PValueLabel)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.ResultTextBox)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.StatusLabel)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.ExpectedTextBox)
        Me.PanelHeadingUnderlineTop1.Controls.Add(Me.NoteLabel)
        Me.PanelHeadingUnderlineTop1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelHeadingUnderlineTop1.LabelText = Charting.StringTable5.GetResourceId(13354)
        Me.PanelHeadingUnderlineTop1.Location = New System.Drawing.Point(10, 10)
        Me.PanelHeadingUnderlineTop1.Name = Charting.StringTable5.GetResourceId(13367)
        Me.PanelHeadingUnderlineTop1.Size = New System.Drawing.Size(537, 168)
        Me.PanelHeadingUnderlineTop1.TabIndex = 5
        '
        'ButtonOne
        '
        Me.ButtonOne.Location = New System.Drawing.Point(412, 125)
        Me.ButtonOne.Name = Charting.StringTable5.GetResourceId(13418)
        Me.ButtonOne.Size = New System.Drawing.Size(53, 26)
        Me.ButtonOne.TabIndex = 16
        Me.ButtonOne.Tag = Charting.StringTable5.GetResourceId(13455)
        Me.ButtonOne.Text = Charting.StringTable5.GetResourceId(13462)
        Me.ButtonOne.UseVisualStyleBackColor = True
        '
        'DegreesTextBox
        '
        Me.DegreesTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.DegreesTextBox.Location = New System.Drawing.Point(88, 66)
        Me.DegreesTextBox.Name = Charting.StringTable5.GetResourceId(13473)
        Me.DegreesTextBox.ReadOnly = True
        Me.DegreesTextBox.Size = New System.Drawing.Size(95, 24)
        Me.DegreesTextBox.TabIndex = 5
        Me.DegreesTextBox.TabStop = False
        '
        'ChiLabel
        '
        Me.ChiLabel.AutoSize = True
        Me.ChiLabel.Location = New System.Drawing.Point(20, 39)
        Me.ChiLabel.Name = Charting.StringTable5.GetResourceId(2742)
        Me.ChiLabel.Size = New System.Drawing.Size(21, 16)
        Me.ChiLabel.TabIndex = 2
        Me.ChiLabel.Text = Charting.StringTable5.GetResourceId(13496)
        Me.ChiLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UnitLabel
        '
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.Location = New System.Drawing.Point(20, 68)
        Me.UnitLabel.Name = Charting.StringTable5.GetResourceId(2705)
        Me.UnitLabel.Size = New System.Drawing.Size(44, 16)
        Me.UnitLabel.TabIndex = 4
        Me.UnitLabel.Text = Charting.StringTable5.GetResourceId(13501)
        Me.UnitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(205, 39)
        Me.TitleLabel.Name = Charting.StringTable5.GetResourceId(1552)
        Me.TitleLabel.Size = New System.Drawing.Size(77, 16)
        Me.TitleLabel.TabIndex = 8
        Me.TitleLabel.Text = Charting.StringTable5.GetResourceId(13512)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NameTextBox
        '
        Me.NameTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.NameTextBox.Location = New System.Drawing.Point(88, 36)
        Me.NameTextBox.Name = Charting.StringTable5.GetResourceId(13535)
        Me.NameTextBox.ReadOnly = True
        Me.NameTextBox.Size = New System.Drawing.Size(95, 24)
        Me.NameTextBox.TabIndex = 3
        Me.NameTextBox.TabStop = False
        '
        'TotalTextBox
        '
        Me.TotalTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.TotalTextBox.Location = New System.Drawing.Point(311, 36)
        Me.TotalTextBox.Name = Charting.StringTable5.GetResourceId(13552)
        Me.TotalTextBox.ReadOnly = True
        Me.TotalTextBox.Size = New System.Drawing.Size(95, 24)
        Me.TotalTextBox.TabIndex = 9
        Me.TotalTextBox.TabStop = False
        '
        'ValueTextBox
        '
        Me.ValueTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValueTextBox.Location = New System.Drawing.Point(88, 96)
        Me.ValueTextBox.Name = Charting.StringTable5.GetResourceId(13585)
        Me.ValueTextBox.ReadOnly = True
        Me.ValueTextBox.Size = New System.Drawing.Size(95, 24)
        Me.ValueTextBox.TabIndex = 7
        Me.ValueTextBox.TabStop = False
        '
        'FormulaLabel
        '
        Me.FormulaLabel.AutoSize = True
        Me.FormulaLabel.Location = New System.Drawing.Point(206, 68)
        Me.FormulaLabel.Name = Charting.StringTable5.GetResourceId(2762)
        Me.FormulaLabel.Size = New System.Drawing.Size(28, 16)
        Me.FormulaLabel.TabIndex = 10
        Me.FormulaLabel.Text = Charting.StringTable5.GetResourceId(13608)
        Me.FormulaLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SampleTextBox
        '
        Me.SampleTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.SampleTextBox.Location = New System.Drawing.Point(311, 96)
        Me.SampleTextBox.Name = Charting.StringTable5.GetResourceId(13615)
        Me.SampleTextBox.ReadOnly = True
        Me.SampleTextBox.Size = New System.Drawing.Size(95, 24)
        Me.SampleTextBox.TabIndex = 13
        Me.SampleTextBox.TabStop = False
        '
        'PValueLabel
        '
        Me.PValueLabel.AutoSize = True
        Me.PValueLabel.Location = New System.Drawing.Point(206, 98)
        Me.PValueLabel.Name = Charting.StringTable5.GetResourceId(5574)
        Me.PValueLabel.Size = New System.Drawing.Size(72, 16)
        Me.PValueLabel.TabIndex = 12
        Me.PValueLabel.Text = Charting.StringTable5.GetResourceId(13648)
        Me.PValueLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ResultTextBox
        '
        Me.ResultTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResultTextBox.Location = New System.Drawing.Point(311, 126)
        Me.ResultTextBox.Name = Charting.StringTable5.GetResourceId(13671)
        Me.ResultTextBox.ReadOnly = True
        Me.ResultTextBox.Size = New System.Drawing.Size(95, 24)
        Me.ResultTextBox.TabIndex = 15
        Me.ResultTextBox.TabStop = False
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(20, 99)
        Me.StatusLabel.Name = Charting.StringTable5.GetResourceId(2722)
        Me.StatusLabel.Size = New System.Drawing.Size(62, 16)
        Me.StatusLabel.TabIndex = 6
        Me.StatusLabel.Text = Charting.StringTable5.GetResourceId(13706)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ExpectedTextBox
        '
        Me.ExpectedTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExpectedTextBox.Location = New System.Drawing.Point(311, 66)
        Me.ExpectedTextBox.Name = Charting.StringTable5.GetResourceId(13723)
        Me.ExpectedTextBox.ReadOnly = True
        Me.ExpectedTextBox.Size = New System.Drawing.Size(95, 24)
        Me.ExpectedTextBox.TabIndex = 11
        Me.ExpectedTextBox.TabStop = False
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Location = New System.Drawing.Point(206, 129)
        Me.NoteLabel.Name = Charting.StringTable5.GetResourceId(2685)
        Me.NoteLabel.Size = New System.Drawing.Size(99, 16)
        Me.NoteLabel.TabIndex = 14
        Me.NoteLabel.Text = Charting.StringTable5.GetResourceId(13742)
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SecondTab
        '
        Me.SecondTab.Controls.Add(Me.PanelBlueBorder6)
        Me.SecondTab.Controls.Add(Me.PanelNC14)
        Me.SecondTab.Controls.Add(Me.PanelBlueBorder5)
        Me.SecondTab.Location = New System.Drawing.Point(4, 25)
        Me.SecondTab.Name = Charting.StringTable5.GetResourceId(13775)
        Me.SecondTab.Padding = New System.Windows.Forms.Padding(5)
        Me.SecondTab.Size = New System.Drawing.Size(570, 513)
        Me.SecondTab.TabIndex = 1
        Me.SecondTab.Text = Charting.StringTable5.GetResourceId(13792)
        Me.SecondTab.UseVisualStyleBackColor = True
        '
        'PanelBlueBorder6
        '
        Me.PanelBlueBorder6.Controls.Add(Me.PanelNC11)
        Me.PanelBlueBorder6.Location = New System.Drawing.Point(330, 5)
        Me.PanelBlueBorder6.Name = Charting.StringTable5.GetResourceId(13825)
        Me.PanelBlueBorder6.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder6.Size = New System.Drawing.Size(235, 503)
        Me.PanelBlueBorder6.TabIndex = 5
        '
        'PanelNC11
        '
        Me.PanelNC11.BackColor = System.Drawing.Color.White
        Me.PanelNC11.Controls.Add(Me.PanelHeadingUnderlineTop2)
        Me.PanelNC11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC11.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC11.Name = Charting.StringTable5.GetResourceId(9205)
        Me.PanelNC11.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelNC11.Size = New System.Drawing.Size(233, 501)
        Me.PanelNC11.TabIndex = 0
        '
        'PanelHeadingUnderlineTop2
        '
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.ButtonThree)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.TextBoxOne)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.LabelFour)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.LabelTwo)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.LabelSeven)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.TextBoxTwo)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.TextBoxSix)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.TextBoxThree)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.LabelSix)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.TextBoxFour)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.LabelFive)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.TextBoxFive)
        Me.PanelHeadingUnderlineTop2.Controls.Add(Me.LabelThree)
        Me.PanelHeadingUnderlineTop2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelHeadingUnderlineTop2.LabelText = Charting.StringTable5.GetResourceId(13354)
        Me.PanelHeadingUnderlineTop2.Location = New System.Drawing.Point(10, 10)
        Me.PanelHeadingUnderlineTop2.Name = Charting.StringTable5.GetResourceId(13858)
        Me.PanelHeadingUnderlineTop2.Size = New System.Drawing.Size(213, 481)
        Me.PanelHeadingUnderlineTop2.TabIndex = 0
        '
        'ButtonThree
        '
        Me.ButtonThree.Location = New System.Drawing.Point(106, 233)
        Me.ButtonThree.Name = Charting.StringTable5.GetResourceId(13909)
        Me.ButtonThree.Size = New System.Drawing.Size(95, 60)
        Me.ButtonThree.TabIndex = 13
        Me.ButtonThree.Tag = Charting.StringTable5.GetResourceId(13455)
        Me.ButtonThree.Text = Charting.StringTable5.GetResourceId(13946)
        Me.ButtonThree.UseVisualStyleBackColor = True
        '
        'TextBoxOne
        '
        Me.TextBoxOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBoxOne.Location = New System.Drawing.Point(106, 59)
        Me.TextBoxOne.Name = Charting.StringTable5.GetResourceId(14015)
        Me.TextBoxOne.ReadOnly = True
        Me.TextBoxOne.Size = New System.Drawing.Size(95, 24)
        Me.TextBoxOne.TabIndex = 4
        Me.TextBoxOne.TabStop = False
        '
        'LabelFour
        '
        Me.LabelFour.AutoSize = True
        Me.LabelFour.Location = New System.Drawing.Point(1, 32)
        Me.LabelFour.Name = Charting.StringTable5.GetResourceId(14048)
        Me.LabelFour.Size = New System.Drawing.Size(21, 16)
        Me.LabelFour.TabIndex = 1
        Me.LabelFour.Text = Charting.StringTable5.GetResourceId(13496)
        Me.LabelFour.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTwo
        '
        Me.LabelTwo.AutoSize = True
        Me.LabelTwo.Location = New System.Drawing.Point(1, 62)
        Me.LabelTwo.Name = Charting.StringTable5.GetResourceId(14067)
        Me.LabelTwo.Size = New System.Drawing.Size(44, 16)
        Me.LabelTwo.TabIndex = 3
        Me.LabelTwo.Text = Charting.StringTable5.GetResourceId(13501)
        Me.LabelTwo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSeven
        '
        Me.LabelSeven.AutoSize = True
        Me.LabelSeven.Location = New System.Drawing.Point(1, 109)
        Me.LabelSeven.Name = Charting.StringTable5.GetResourceId(14086)
        Me.LabelSeven.Size = New System.Drawing.Size(77, 16)
        Me.LabelSeven.TabIndex = 5
        Me.LabelSeven.Text = Charting.StringTable5.GetResourceId(13512)
        Me.LabelSeven.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxTwo
        '
        Me.TextBoxTwo.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBoxTwo.Location = New System.Drawing.Point(106, 29)
        Me.TextBoxTwo.Name = Charting.StringTable5.GetResourceId(14105)
        Me.TextBoxTwo.ReadOnly = True
        Me.TextBoxTwo.Size = New System.Drawing.Size(95, 24)
        Me.TextBoxTwo.TabIndex = 2
        Me.TextBoxTwo.TabStop = False
        '
        'TextBoxSix
        '
        Me.TextBoxSix.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBoxSix.Location = New System.Drawing.Point(106, 106)
        Me.TextBoxSix.Name = Charting.StringTable5.GetResourceId(14132)
        Me.TextBoxSix.ReadOnly = True
        Me.TextBoxSix.Size = New System.Drawing.Size(95, 24)
        Me.TextBoxSix.TabIndex = 6
        Me.TextBoxSix.TabStop = False
        '
        'TextBoxThree
        '
        Me.TextBoxThree.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBoxThree.Location = New System.Drawing.Point(106, 166)
        Me.TextBoxThree.Name = Charting.StringTable5.GetResourceId(14175)
        Me.TextBoxThree.ReadOnly = True
        Me.TextBoxThree.Size = New System.Drawing.Size(95, 24)
        Me.TextBoxThree.TabIndex = 10
        Me.TextBoxThree.TabStop = False
        '
        'LabelSix
        '
        Me.LabelSix.AutoSize = True
        Me.LabelSix.Location = New System.Drawing.Point(1, 139)
        Me.LabelSix.Name = Charting.StringTable5.GetResourceId(14218)
        Me.LabelSix.Size = New System.Drawing.Size(28, 16)
        Me.LabelSix.TabIndex = 7
        Me.LabelSix.Text = Charting.StringTable5.GetResourceId(13608)
        Me.LabelSix.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxFour
        '
        Me.TextBoxFour.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBoxFour.Location = New System.Drawing.Point(106, 196)
        Me.TextBoxFour.Name = Charting.StringTable5.GetResourceId(14237)
        Me.TextBoxFour.ReadOnly = True
        Me.TextBoxFour.Size = New System.Drawing.Size(95, 24)
        Me.TextBoxFour.TabIndex = 12
        Me.TextBoxFour.TabStop = False
        '
        'LabelFive
        '
        Me.LabelFive.AutoSize = True
        Me.LabelFive.Location = New System.Drawing.Point(1, 169)
        Me.LabelFive.Name = Charting.StringTable5.GetResourceId(14282)
        Me.LabelFive.Size = New System.Drawing.Size(72, 16)
        Me.LabelFive.TabIndex = 9
        Me.LabelFive.Text = Charting.StringTable5.GetResourceId(13648)
        Me.LabelFive.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxFive
        '
        Me.TextBoxFive.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBoxFive.Location = New System.Drawing.Point(106, 136)
        Me.TextBoxFive.Name = Charting.StringTable5.GetResourceId(14301)
        Me.TextBoxFive.ReadOnly = True
        Me.TextBoxFive.Size = New System.Drawing.Size(95, 24)
        Me.TextBoxFive.TabIndex = 8
        Me.TextBoxFive.TabStop = False
        '
        'LabelThree
        '
        Me.LabelThree.AutoSize = True
        Me.LabelThree.Location = New System.Drawing.Point(1, 199)
        Me.LabelThree.Name = Charting.StringTable5.GetResourceId(14330)
        Me.LabelThree.Size = New System.Drawing.Size(99, 16)
        Me.LabelThree.TabIndex = 11
        Me.LabelThree.Text = Charting.StringTable5.GetResourceId(13742)
        Me.LabelThree.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelNC14
        '
        Me.PanelNC14.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelNC14.Location = New System.Drawing.Point(325, 5)
        Me.PanelNC14.Name = Charting.StringTable5.GetResourceId(8226)
        Me.PanelNC14.Size = New System.Drawing.Size(5, 503)
        Me.PanelNC14.TabIndex = 6
        '
        'PanelBlueBorder5
        '
        Me.PanelBlueBorder5.Controls.Add(Me.PanelNC3)
        Me.PanelBlueBorder5.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelBlueBorder5.Location = New System.Drawing.Point(5, 5)
        Me.PanelBlueBorder5.Name = Charting.StringTable5.GetResourceId(14349)
        Me.PanelBlueBorder5.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder5.Size = New System.Drawing.Size(320, 503)
        Me.PanelBlueBorder5.TabIndex = 4
        '
        'PanelNC3
        '
        Me.PanelNC3.BackColor = System.Drawing.Color.White
        Me.PanelNC3.Controls.Add(Me.GridHeadingPanel)
        Me.PanelNC3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC3.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC3.Name = Charting.StringTable5.GetResourceId(6450)
        Me.PanelNC3.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelNC3.Size = New System.Drawing.Size(318, 501)
        Me.PanelNC3.TabIndex = 0
        '
        'GridHeadingPanel
        '
        Me.GridHeadingPanel.Controls.Add(Me.PanelTwo)
        Me.GridHeadingPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridHeadingPanel.LabelText = Charting.StringTable5.GetResourceId(12501)
        Me.GridHeadingPanel.Location = New System.Drawing.Point(10, 10)
        Me.GridHeadingPanel.Name = Charting.StringTable5.GetResourceId(14382)
        Me.GridHeadingPanel.Padding = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.GridHeadingPanel.Size = New System.Drawing.Size(298, 481)
        Me.GridHeadingPanel.TabIndex = 1
        '
        'PanelTwo
        '
        Me.PanelTwo.Controls.Add(Me.GridBorderPanel)
        Me.PanelTwo.Controls.Add(Me.PanelOne)
        Me.PanelTwo.Controls.Add(Me.PanelNC9)
        Me.PanelTwo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTwo.Location = New System.Drawing.Point(4, 29)
        Me.PanelTwo.Name = Charting.StringTable5.GetResourceId(5691)
        Me.PanelTwo.Size = New System.Drawing.Size(290, 451)
        Me.PanelTwo.TabIndex = 2
        '
        'GridBorderPanel
        '
        Me.GridBorderPanel.Controls.Add(Me.SpreadSheet)
        Me.GridBorderPanel.Location = New System.Drawing.Point(0, 18)
        Me.GridBorderPanel.Name = Charting.StringTable5.GetResourceId(14413)
        Me.GridBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.GridBorderPanel.Size = New System.Drawing.Size(290, 354)
        Me.GridBorderPanel.TabIndex = 1
        '
        'SpreadSheet
        '
        Me.SpreadSheet.AccessibleDescription = Charting.StringTable5.GetResourceId(14446)
        Me.SpreadSheet.AllowUserZoom = False
        Me.SpreadSheet.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.SpreadSheet.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SpreadSheet.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Always
        Me.SpreadSheet.ContextMenuStrip = Me.SheetContextMenu
        Me.SpreadSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpreadSheet.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.SpreadSheet.Location = New System.Drawing.Point(1, 1)
        Me.SpreadSheet.Name = Charting.StringTable5.GetResourceId(14519)
        Me.SpreadSheet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SpreadSheet.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Always
        Me.SpreadSheet.ScrollBarShowMax = False
        Me.SpreadSheet.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SheetView})
        Me.SpreadSheet.Size = New System.Drawing.Size(288, 352)
        Me.SpreadSheet.TabIndex = 1
        Me.SpreadSheet.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'SheetContextMenu
        '
        Me.SheetContextMenu.Font = New System.Drawing.Font(Charting.StringTable5.GetResourceId(261), 7.6!)
        Me.SheetContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemSix, Me.MenuItemSeven, Me.Mult_Menu_Separator1, Me.Mult_Menu_Cut, Me.Mult_Menu_Copy, Me.Mult_Menu_Paste, Me.Mult_Menu_Separator2, Me.Mult_Menu_Delete, Me.Mult_Menu_Reset})
        Me.SheetContextMenu.Name = Charting.StringTable5.GetResourceId(12605)
        Me.SheetContextMenu.ShowImageMargin = False
        Me.SheetContextMenu.Size = New System.Drawing.Size(187, 170)
        '
        'MenuItemSix
        '
        Me.MenuItemSix.Name = Charting.StringTable5.GetResourceId(14538)
        Me.MenuItemSix.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.MenuItemSix.Size = New System.Drawing.Size(186, 22)
        Me.MenuItemSix.Text = Charting.StringTable5.GetResourceId(12679)
        '
        'MenuItemSeven
        '
        Me.MenuItemSeven.Name = Charting.StringTable5.GetResourceId(14567)
        Me.MenuItemSeven.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.MenuItemSeven.Size = New System.Drawing.Size(186, 22)
        Me.MenuItemSeven.Text = Charting.StringTable5.GetResourceId(12729)
        '
        'Mult_Menu_Separator1
        '
        Me.Mult_Menu_Separator1.Name = Charting.StringTable5.GetResourceId(14596)
        Me.Mult_Menu_Separator1.Size = New System.Drawing.Size(183, 6)
        '
        'Mult_Menu_Cut
        '
        Me.Mult_Menu_Cut.Name = Charting.StringTable5.GetResourceId(14637)
        Me.Mult_Menu_Cut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.Mult_Menu_Cut.Size = New System.Drawing.Size(186, 22)
        Me.Mult_Menu_Cut.Text = Charting.StringTable5.GetResourceId(12828)
        '
        'Mult_Menu_Copy
        '
        Me.Mult_Menu_Copy.Name = Charting.StringTable5.GetResourceId(14664)
        Me.Mult_Menu_Copy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.Mult_Menu_Copy.Size = New System.Drawing.Size(186, 22)
        Me.Mult_Menu_Copy.Text = Charting.StringTable5.GetResourceId(12876)
        '
        'Mult_Menu_Paste
        '
        Me.Mult_Menu_Paste.Name = Charting.StringTable5.GetResourceId(14693)
        Me.Mult_Menu_Paste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.Mult_Menu_Paste.Size = New System.Drawing.Size(186, 22)
        Me.Mult_Menu_Paste.Text = Charting.StringTable5.GetResourceId(12928)
        '
        'Mult_Menu_Separator2
        '
        Me.Mult_Menu_Separator2.Name = Charting.StringTable5.GetResourceId(14724)
        Me.Mult_Menu_Separator2.Size = New System.Drawing.Size(183, 6)
        '
        'Mult_Menu_Delete
        '
        Me.Mult_Menu_Delete.Name = Charting.StringTable5.GetResourceId(14765)
        Me.Mult_Menu_Delete.Size = New System.Drawing.Size(186, 22)
        Me.Mult_Menu_Delete.Text = Charting.StringTable5.GetResourceId(13035)
        '
        'Mult_Menu_Reset
        '
        Me.Mult_Menu_Reset.Name = Charting.StringTable5.GetResourceId(14798)
        Me.Mult_Menu_Reset.Size = New System.Drawing.Size(186, 22)
        Me.Mult_Menu_Reset.Text = Charting.StringTable5.GetResourceId(13125)
        '
        'SheetView
        '
        Me.SheetView.Reset()
        Me.SheetView.SheetName = Charting.StringTable5.GetResourceId(13150)
        Me.SheetView.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.SheetView.ColumnCount = 2
        Me.SheetView.RowCount = 1000
        Me.SheetView.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.SheetView.ColumnHeader.Cells.Get(0, 0).Value = Charting.StringTable5.GetResourceId(14829)
        Me.SheetView.ColumnHeader.Cells.Get(0, 1).Value = Charting.StringTable5.GetResourceId(14852)
        Me.SheetView.Columns.Get(0).Label = Charting.StringTable5.GetResourceId(14829)
        Me.SheetView.Columns.Get(0).Width = 120.0!
        Me.SheetView.Columns.Get(1).Label = Charting.StringTable5.GetResourceId(14852)
        Me.SheetView.Columns.Get(1).Width = 133.0!
        Me.SheetView.GrayAreaBackColor = System.Drawing.Color.Gray
        Me.SheetView.RowHeader.Columns.Default.Resizable = False
        Me.SheetView.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'PanelOne
        '
        Me.PanelOne.Controls.Add(Me.SpinBox)
        Me.PanelOne.Controls.Add(Me.ButtonTwo)
        Me.PanelOne.Controls.Add(Me.LabelOne)
        Me.PanelOne.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelOne.Location = New System.Drawing.Point(0, 372)
        Me.PanelOne.Name = Charting.StringTable5.GetResourceId(5980)
        Me.PanelOne.Size = New System.Drawing.Size(290, 79)
        Me.PanelOne.TabIndex = 2
        '
        'SpinBox
        '
        Me.SpinBox.Location = New System.Drawing.Point(225, 48)
        Me.SpinBox.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.SpinBox.Name = Charting.StringTable5.GetResourceId(14901)
        Me.SpinBox.Size = New System.Drawing.Size(53, 24)
        Me.SpinBox.TabIndex = 3
        Me.SpinBox.Tag = Charting.StringTable5.GetResourceId(14934)
        '
        'ButtonTwo
        '
        Me.ButtonTwo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonTwo.Location = New System.Drawing.Point(191, 2)
        Me.ButtonTwo.Name = Charting.StringTable5.GetResourceId(14941)
        Me.ButtonTwo.Size = New System.Drawing.Size(100, 28)
        Me.ButtonTwo.TabIndex = 1
        Me.ButtonTwo.Tag = Charting.StringTable5.GetResourceId(13200)
        Me.ButtonTwo.Text = Charting.StringTable5.GetResourceId(13207)
        Me.ButtonTwo.UseVisualStyleBackColor = True
        '
        'LabelOne
        '
        Me.LabelOne.AutoSize = True
        Me.LabelOne.Location = New System.Drawing.Point(16, 50)
        Me.LabelOne.Name = Charting.StringTable5.GetResourceId(14978)
        Me.LabelOne.Size = New System.Drawing.Size(203, 16)
        Me.LabelOne.TabIndex = 2
        Me.LabelOne.Text = Charting.StringTable5.GetResourceId(14997)
        Me.LabelOne.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelNC9
        '
        Me.PanelNC9.Controls.Add(Me.LabelNC2)
        Me.PanelNC9.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC9.Location = New System.Drawing.Point(0, 0)
        Me.PanelNC9.Name = Charting.StringTable5.GetResourceId(8869)
        Me.PanelNC9.Size = New System.Drawing.Size(290, 18)
        Me.PanelNC9.TabIndex = 4
        '
        'LabelNC2
        '
        Me.LabelNC2.AutoSize = True
        Me.LabelNC2.Location = New System.Drawing.Point(-3, 0)
        Me.LabelNC2.Name = Charting.StringTable5.GetResourceId(464)
        Me.LabelNC2.Size = New System.Drawing.Size(288, 16)
        Me.LabelNC2.TabIndex = 0
        Me.LabelNC2.Text = Charting.StringTable5.GetResourceId(15060)
        '
        'HeaderBorderPanel
        '
        Me.HeaderBorderPanel.Controls.Add(Me.PanelNC17)
        Me.HeaderBorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderBorderPanel.Name = Charting.StringTable5.GetResourceId(9886)
        Me.HeaderBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.HeaderBorderPanel.Size = New System.Drawing.Size(226, 564)
        Me.HeaderBorderPanel.TabIndex = 3
        '
        'PanelNC17
        '
        Me.PanelNC17.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.PanelNC17.Controls.Add(Me.RichTextBox_Notes)
        Me.PanelNC17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC17.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC17.Name = Charting.StringTable5.GetResourceId(9919)
        Me.PanelNC17.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelNC17.Size = New System.Drawing.Size(224, 562)
        Me.PanelNC17.TabIndex = 4
        '
        'RichTextBox_Notes
        '
        Me.RichTextBox_Notes.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.RichTextBox_Notes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox_Notes.DetectUrls = False
        Me.RichTextBox_Notes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox_Notes.Location = New System.Drawing.Point(5, 5)
        Me.RichTextBox_Notes.Name = Charting.StringTable5.GetResourceId(9938)
        Me.RichTextBox_Notes.ReadOnly = True
        Me.RichTextBox_Notes.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox_Notes.Size = New System.Drawing.Size(214, 552)
        Me.RichTextBox_Notes.TabIndex = 0
        Me.RichTextBox_Notes.TabStop = False
        Me.RichTextBox_Notes.Text = ""
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.Btn_AddtoFav)
        Me.ContentPanel.Controls.Add(Me.RunButton)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ContentPanel.Location = New System.Drawing.Point(5, 592)
        Me.ContentPanel.Name = Charting.StringTable5.GetResourceId(1496)
        Me.ContentPanel.Size = New System.Drawing.Size(830, 45)
        Me.ContentPanel.TabIndex = 1
        '
        'Btn_AddtoFav
        '
        Me.Btn_AddtoFav.BackColor = System.Drawing.Color.Transparent
        Me.Btn_AddtoFav.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_AddtoFav.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Btn_AddtoFav.FlatAppearance.BorderSize = 0
        Me.Btn_AddtoFav.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Btn_AddtoFav.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.Btn_AddtoFav.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_AddtoFav.Image = Charting.ImageResources.Procs_Favorites_Add
        Me.Btn_AddtoFav.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_AddtoFav.Location = New System.Drawing.Point(0, 5)
        Me.Btn_AddtoFav.Name = Charting.StringTable5.GetResourceId(15155)
        Me.Btn_AddtoFav.Size = New System.Drawing.Size(155, 35)
        Me.Btn_AddtoFav.TabIndex = 0
        Me.Btn_AddtoFav.Tag = ""
        Me.Btn_AddtoFav.Text = Charting.StringTable5.GetResourceId(15180)
        Me.Btn_AddtoFav.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTipNC1.SetToolTip(Me.Btn_AddtoFav, Charting.StringTable5.GetResourceId(15215))
        Me.Btn_AddtoFav.UseVisualStyleBackColor = True
        '
        'RunButton
        '
        Me.RunButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RunButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.RunButton.Location = New System.Drawing.Point(730, 5)
        Me.RunButton.Margin = New System.Windows.Forms.Padding(5)
        Me.RunButton.Name = Charting.StringTable5.GetResourceId(1513)
        Me.RunButton.Size = New System.Drawing.Size(100, 35)
        Me.RunButton.TabIndex = 2
        Me.RunButton.Tag = Charting.StringTable5.GetResourceId(1532)
        Me.RunButton.Text = Charting.StringTable5.GetResourceId(1539)
        Me.RunButton.UseVisualStyleBackColor = True
        '
        'Panel_Help
        '
        Me.Panel_Help.Controls.Add(Me.Btn_PDF)
        Me.Panel_Help.Controls.Add(Me.Btn_Help)
        Me.Panel_Help.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_Help.Location = New System.Drawing.Point(5, 0)
        Me.Panel_Help.Name = Charting.StringTable5.GetResourceId(15294)
        Me.Panel_Help.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Panel_Help.Size = New System.Drawing.Size(830, 28)
        Me.Panel_Help.TabIndex = 502
        '
        'Btn_PDF
        '
        Me.Btn_PDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_PDF.BackColor = System.Drawing.Color.Transparent
        Me.Btn_PDF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Btn_PDF.FlatAppearance.BorderSize = 0
        Me.Btn_PDF.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Btn_PDF.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.Btn_PDF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_PDF.Image = Charting.ImageResources.HelpPDF_Small
        Me.Btn_PDF.Location = New System.Drawing.Point(778, 1)
        Me.Btn_PDF.Name = Charting.StringTable5.GetResourceId(15315)
        Me.Btn_PDF.Size = New System.Drawing.Size(26, 26)
        Me.Btn_PDF.TabIndex = 1
        Me.ToolTipNC1.SetToolTip(Me.Btn_PDF, Charting.StringTable5.GetResourceId(15330))
        Me.Btn_PDF.UseVisualStyleBackColor = True
        '
        'Btn_Help
        '
        Me.Btn_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Help.BackColor = System.Drawing.Color.Transparent
        Me.Btn_Help.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Btn_Help.FlatAppearance.BorderSize = 0
        Me.Btn_Help.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Btn_Help.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.Btn_Help.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_Help.Image = Charting.ImageResources.Help_Small
        Me.Btn_Help.Location = New System.Drawing.Point(804, 1)
        Me.Btn_Help.Name = Charting.StringTable5.GetResourceId(15353)
        Me.Btn_Help.Size = New System.Drawing.Size(26, 26)
        Me.Btn_Help.TabIndex = 2
        Me.ToolTipNC1.SetToolTip(Me.Btn_Help, Charting.StringTable5.GetResourceId(15370))
        Me.Btn_Help.UseVisualStyleBackColor = True
        '
        'ChiSquareFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.RunButton
        Me.ClientSize = New System.Drawing.Size(840, 637)
        Me.Controls.Add(Me.FormBackPanel)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject(Charting.StringTable5.GetResourceId(6893)), System.Drawing.Icon)
        Me.Name = Charting.StringTable5.GetResourceId(15379)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = Charting.StringTable5.GetResourceId(15404)
        Me.FormBackPanel.ResumeLayout(False)
        Me.MainSplitter.Panel1.ResumeLayout(False)
        Me.MainSplitter.Panel2.ResumeLayout(False)
        Me.MainSplitter.ResumeLayout(False)
        Me.BlueBorderPanel.ResumeLayout(False)
        Me.ResultsPanel.ResumeLayout(False)
        Me.InputPanel.ResumeLayout(False)
        Me.MainTabs.ResumeLayout(False)
        Me.FirstTab.ResumeLayout(False)
        Me.PanelBlueBorder7.ResumeLayout(False)
        Me.PanelNC4.ResumeLayout(False)
        Me.HeadingPanel.ResumeLayout(False)
        Me.HeadingPanel.PerformLayout()
        Me.FooterBorderPanel.ResumeLayout(False)
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridContextMenu.ResumeLayout(False)
        CType(Me.ActiveSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC10.ResumeLayout(False)
        Me.PanelNC2.ResumeLayout(False)
        Me.PanelNC2.PerformLayout()
        Me.PanelBlueBorder8.ResumeLayout(False)
        Me.PanelNC12.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop1.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop1.PerformLayout()
        Me.SecondTab.ResumeLayout(False)
        Me.PanelBlueBorder6.ResumeLayout(False)
        Me.PanelNC11.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop2.ResumeLayout(False)
        Me.PanelHeadingUnderlineTop2.PerformLayout()
        Me.PanelBlueBorder5.ResumeLayout(False)
        Me.PanelNC3.ResumeLayout(False)
        Me.GridHeadingPanel.ResumeLayout(False)
        Me.GridHeadingPanel.PerformLayout()
        Me.PanelTwo.ResumeLayout(False)
        Me.GridBorderPanel.ResumeLayout(False)
        CType(Me.SpreadSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SheetContextMenu.ResumeLayout(False)
        CType(Me.SheetView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOne.ResumeLayout(False)
        Me.PanelOne.PerformLayout()
        CType(Me.SpinBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC9.ResumeLayout(False)
        Me.PanelNC9.PerformLayout()
        Me.HeaderBorderPanel.ResumeLayout(False)
        Me.PanelNC17.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.Panel_Help.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
