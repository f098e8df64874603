Namespace PASS_2010
Partial NotInheritable Class Means2SmFrm
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Means2SmFrm))
        Me.BackgroundPanel = New Global.Controls.PanelFormBack()
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.SplitPanel = New System.Windows.Forms.SplitContainer()
        Me.BlueBorderPanel2 = New Global.Controls.PanelBlueBorder()
        Me.HeaderPanel = New Global.Controls.PanelNC()
        Me.HeadingUnderlinePanel = New Global.Controls.PanelHeadingUnderlineTop()
        Me.LayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelThird = New Global.Controls.LabelNC()
        Me.SideBorderPanel = New Global.Controls.PanelBlueBorder()
        Me.DataSpread = New FarPoint.Win.Spread.FpSpread()
        Me.RowContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataSheetView = New FarPoint.Win.Spread.SheetView()
        Me.LabelFourth = New Global.Controls.LabelNC()
        Me.PanelFirst = New Global.Controls.PanelNC()
        Me.LabelSecond = New Global.Controls.LabelNC()
        Me.PanelSecond = New Global.Controls.PanelNC()
        Me.CancelButton = New Global.Controls.ButtonNC()
        Me.BlueBorderPanel = New Global.Controls.PanelBlueBorder()
        Me.ContentPanel2 = New Global.Controls.PanelNC()
        Me.FooterPanel = New Global.Controls.PanelNC()
        Me.TitleUnderlinePanel = New Global.Controls.PanelHeadingUnderlineTop()
        Me.LayoutPanelSecond = New System.Windows.Forms.TableLayoutPanel()
        Me.FooterBorderPanel = New Global.Controls.PanelBlueBorder()
        Me.Spread = New FarPoint.Win.Spread.FpSpread()
        Me.ContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ClickMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sheet = New FarPoint.Win.Spread.SheetView()
        Me.LabelFifth = New Global.Controls.LabelNC()
        Me.LabelSixth = New Global.Controls.LabelNC()
        Me.PanelFourth = New Global.Controls.PanelNC()
        Me.LabelFirst = New Global.Controls.LabelNC()
        Me.SpinBoxSecond = New Global.Controls.SpinBoxNC()
        Me.SubtitleLabel = New Global.Controls.LabelNC()
        Me.SpinBoxThird = New Global.Controls.SpinBoxNC()
        Me.PanelThird = New Global.Controls.PanelNC()
        Me.HeadingLineSecond = New Global.Controls.HeadingLine()
        Me.NameTextBox = New Global.Controls.TextBoxNC()
        Me.NoteLabel = New Global.Controls.LabelNC()
        Me.CodeTextBox = New Global.Controls.TextBoxNC()
        Me.ButtonFirst = New Global.Controls.ButtonNC()
        Me.SubtitleLabel2 = New Global.Controls.LabelNC()
        Me.ButtonSecond = New Global.Controls.ButtonNC()
        Me.TitleLabel2 = New Global.Controls.LabelNC()
        Me.TitleLabel = New Global.Controls.LabelNC()
        Me.SaveButton = New Global.Controls.ButtonNC()
        Me.SpinBoxFirst = New Global.Controls.SpinBoxNC()
        Me.RemarkTextBox = New Global.Controls.TextBoxNC()
        Me.HeadingLine = New Global.Controls.HeadingLine()
        Me.TopBorderPanel = New Global.Controls.PanelBlueBorder()
        Me.FooterPanel2 = New Global.Controls.PanelNC()
        Me.NotesBox = New System.Windows.Forms.RichTextBox()
        Me.MainPanel = New Global.Controls.PanelNC()
        Me.OrangeButtonThree = New Global.Controls.ButtonOrange()
        Me.ConfirmButton = New Global.Controls.ButtonNC()
        Me.ContentPanel = New Global.Controls.PanelNC()
        Me.OrangeButtonOne = New Global.Controls.ButtonOrange()
        Me.OrangeButtonTwo = New Global.Controls.ButtonOrange()
        Me.ToolTip = New Global.Controls.ToolTipNC()
        Me.BackgroundPanel.SuspendLayout()
        Me.MainSplitContainer.Panel1.SuspendLayout()
        Me.MainSplitContainer.Panel2.SuspendLayout()
        Me.MainSplitContainer.SuspendLayout()
        Me.SplitPanel.Panel1.SuspendLayout()
        Me.SplitPanel.Panel2.SuspendLayout()
        Me.SplitPanel.SuspendLayout()
        Me.BlueBorderPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.HeadingUnderlinePanel.SuspendLayout()
        Me.LayoutPanel.SuspendLayout()
        Me.SideBorderPanel.SuspendLayout()
        CType(Me.DataSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RowContextMenu.SuspendLayout()
        CType(Me.DataSheetView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFirst.SuspendLayout()
        Me.PanelSecond.SuspendLayout()
        Me.BlueBorderPanel2.SuspendLayout()
        Me.ContentPanel2.SuspendLayout()
        Me.FooterPanel2.SuspendLayout()
        Me.TitleUnderlinePanel.SuspendLayout()
        Me.LayoutPanelSecond.SuspendLayout()
        Me.FooterBorderPanel.SuspendLayout()
        CType(Me.Spread, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu.SuspendLayout()
        CType(Me.Sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFourth.SuspendLayout()
        CType(Me.SpinBoxSecond, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinBoxThird, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelThird.SuspendLayout()
        CType(Me.SpinBoxFirst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopBorderPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackgroundPanel
        '
        Me.BackgroundPanel.Controls.Add(Me.MainSplitContainer)
        Me.BackgroundPanel.Controls.Add(Me.MainPanel)
        Me.BackgroundPanel.Controls.Add(Me.ContentPanel)
        Me.BackgroundPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackgroundPanel.Name = "PanelFormBack"
        Me.BackgroundPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.BackgroundPanel.Size = New System.Drawing.Size(931, 814)
        Me.BackgroundPanel.TabIndex = 0
        '
        'MainSplitContainer
        '
        Me.MainSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.MainSplitContainer.Location = New System.Drawing.Point(5, 28)
        Me.MainSplitContainer.Name = "Splitter"
        '
        'MainSplitContainer.Panel1
        '
        Me.MainSplitContainer.Panel1.AutoScroll = True
        Me.MainSplitContainer.Panel1.Controls.Add(Me.SplitPanel)
        Me.MainSplitContainer.Panel1MinSize = 0
        '
        'MainSplitContainer.Panel2
        '
        Me.MainSplitContainer.Panel2.Controls.Add(Me.TopBorderPanel)
        Me.MainSplitContainer.Panel2MinSize = 0
        Me.MainSplitContainer.Size = New System.Drawing.Size(921, 741)
        Me.MainSplitContainer.SplitterDistance = 655
        Me.MainSplitContainer.SplitterWidth = 5
        Me.MainSplitContainer.TabIndex = 0
        '
        'SplitPanel
        '
        Me.SplitPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitPanel.Location = New System.Drawing.Point(0, 0)
        Me.SplitPanel.Name = "SplitterL"
        Me.SplitPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitPanel.Panel1
        '
        Me.SplitPanel.Panel1.Controls.Add(Me.BlueBorderPanel)
        '
        'SplitPanel.Panel2
        '
        Me.SplitPanel.Panel2.Controls.Add(Me.BlueBorderPanel2)
        Me.SplitPanel.Size = New System.Drawing.Size(655, 741)
        Me.SplitPanel.SplitterDistance = 291
        Me.SplitPanel.SplitterWidth = 5
        Me.SplitPanel.TabIndex = 3
        '
        'BlueBorderPanel
        '
        Me.BlueBorderPanel.Controls.Add(Me.HeaderPanel)
        Me.BlueBorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.BlueBorderPanel.Name = "PanelData"
        Me.BlueBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel.Size = New System.Drawing.Size(655, 291)
        Me.BlueBorderPanel.TabIndex = 1
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.White
        Me.HeaderPanel.Controls.Add(Me.HeadingUnderlinePanel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(1, 1)
        Me.HeaderPanel.Name = "PanelDataBack"
        Me.HeaderPanel.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.HeaderPanel.Size = New System.Drawing.Size(653, 289)
        Me.HeaderPanel.TabIndex = 0
        '
        'HeadingUnderlinePanel
        '
        Me.HeadingUnderlinePanel.Controls.Add(Me.LayoutPanel)
        Me.HeadingUnderlinePanel.Controls.Add(Me.PanelFirst)
        Me.HeadingUnderlinePanel.Controls.Add(Me.PanelSecond)
        Me.HeadingUnderlinePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeadingUnderlinePanel.LabelText = "Variables"
        Me.HeadingUnderlinePanel.Location = New System.Drawing.Point(10, 10)
        Me.HeadingUnderlinePanel.Name = "PanelHeadingData"
        Me.HeadingUnderlinePanel.Padding = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.HeadingUnderlinePanel.Size = New System.Drawing.Size(633, 279)
        Me.HeadingUnderlinePanel.TabIndex = 1
        '
        'LayoutPanel
        '
        Me.LayoutPanel.ColumnCount = 2
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayoutPanel.Controls.Add(Me.LabelThird, 0, 1)
        Me.LayoutPanel.Controls.Add(Me.SideBorderPanel, 1, 1)
        Me.LayoutPanel.Controls.Add(Me.LabelFourth, 1, 0)
        Me.LayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel.Location = New System.Drawing.Point(4, 47)
        Me.LayoutPanel.Name = "tlpAxisPoints"
        Me.LayoutPanel.RowCount = 2
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayoutPanel.Size = New System.Drawing.Size(625, 198)
        Me.LayoutPanel.TabIndex = 1
        '
        'LabelThird
        '
        Me.LabelThird.AutoSize = True
        Me.LabelThird.Dock = System.Windows.Forms.DockStyle.Right
        Me.LabelThird.Font = New System.Drawing.Font("Arial", 7.6!, System.Drawing.FontStyle.Bold)
        Me.LabelThird.Location = New System.Drawing.Point(4, 23)
        Me.LabelThird.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelThird.Name = "lblAxisPoints"
        Me.LabelThird.Size = New System.Drawing.Size(63, 172)
        Me.LabelThird.TabIndex = 3
        Me.LabelThird.Text = "Group: "
        Me.LabelThird.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SideBorderPanel
        '
        Me.SideBorderPanel.Controls.Add(Me.DataSpread)
        Me.SideBorderPanel.Location = New System.Drawing.Point(70, 20)
        Me.SideBorderPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.SideBorderPanel.Name = "PanelAxisPointsValue"
        Me.SideBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.SideBorderPanel.Size = New System.Drawing.Size(555, 178)
        Me.SideBorderPanel.TabIndex = 1
        '
        'DataSpread
        '
        Me.DataSpread.AccessibleDescription = ""
        Me.DataSpread.AllowUserZoom = False
        Me.DataSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataSpread.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.DataSpread.ContextMenuStrip = Me.RowContextMenu
        Me.DataSpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataSpread.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.DataSpread.Location = New System.Drawing.Point(1, 1)
        Me.DataSpread.Name = "ssAxisPoints"
        Me.DataSpread.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.DataSpread.ScrollBarShowMax = False
        Me.DataSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.DataSheetView})
        Me.DataSpread.Size = New System.Drawing.Size(553, 176)
        Me.DataSpread.TabIndex = 1
        Me.DataSpread.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'RowContextMenu
        '
        Me.RowContextMenu.Font = New System.Drawing.Font("Arial", 7.6!)
        Me.RowContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.EditMenuItem, Me.FirstSeparator, Me.ViewMenuItem, Me.PrintMenuItem, Me.ExportMenuItem, Me.SecondSeparator, Me.HelpMenuItem, Me.ExitMenuItem})
        Me.RowContextMenu.Name = "ContextMenuStripAxis1"
        Me.RowContextMenu.ShowImageMargin = False
        Me.RowContextMenu.Size = New System.Drawing.Size(187, 170)
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Name = "MnuSpd_Undo"
        Me.FileMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.FileMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.FileMenuItem.Text = "U&ndo"
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = "MnuSpd_Redo"
        Me.EditMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.EditMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.EditMenuItem.Text = "&Redo"
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "MnuSpd_Sep1"
        Me.FirstSeparator.Size = New System.Drawing.Size(183, 6)
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.Name = "MnuSpd_Cut"
        Me.ViewMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.ViewMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ViewMenuItem.Text = "Cu&t"
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = "MnuSpd_Copy"
        Me.PrintMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.PrintMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.PrintMenuItem.Text = "&Copy"
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = "MnuSpd_Paste"
        Me.ExportMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.ExportMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ExportMenuItem.Text = "&Paste"
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "MnuSpd_Sep2"
        Me.SecondSeparator.Size = New System.Drawing.Size(183, 6)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = "MnuSpd_Edit"
        Me.HelpMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.HelpMenuItem.Text = "&Edit"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "MnuSpd_Delete"
        Me.ExitMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ExitMenuItem.Text = "&Delete"
        '
        'DataSheetView
        '
        Me.DataSheetView.Reset()
        Me.DataSheetView.SheetName = "Sheet1"
        Me.DataSheetView.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.DataSheetView.ColumnCount = 1000
        Me.DataSheetView.RowCount = 1000
        Me.DataSheetView.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Numbers
        Me.DataSheetView.Columns.Default.Width = 80.0!
        Me.DataSheetView.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.DataSheetView.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.DataSheetView.DefaultStyle.Parent = "Normal"
        Me.DataSheetView.GrayAreaBackColor = System.Drawing.Color.Gray
        Me.DataSheetView.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'LabelFourth
        '
        Me.LabelFourth.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelFourth.Font = New System.Drawing.Font("Arial", 7.6!, System.Drawing.FontStyle.Bold)
        Me.LabelFourth.Location = New System.Drawing.Point(73, 0)
        Me.LabelFourth.Name = "lblGroupIDVar"
        Me.LabelFourth.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.LabelFourth.Size = New System.Drawing.Size(549, 20)
        Me.LabelFourth.TabIndex = 2
        Me.LabelFourth.Text = "Data in 1 column, or Group ID Variable"
        Me.LabelFourth.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'PanelFirst
        '
        Me.PanelFirst.Controls.Add(Me.LabelSecond)
        Me.PanelFirst.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFirst.Location = New System.Drawing.Point(4, 29)
        Me.PanelFirst.Name = "PanelGroupIDVar"
        Me.PanelFirst.Size = New System.Drawing.Size(625, 18)
        Me.PanelFirst.TabIndex = 6
        '
        'LabelSecond
        '
        Me.LabelSecond.AutoSize = True
        Me.LabelSecond.Location = New System.Drawing.Point(-3, 0)
        Me.LabelSecond.Name = "lblRow"
        Me.LabelSecond.Size = New System.Drawing.Size(205, 16)
        Me.LabelSecond.TabIndex = 0
        Me.LabelSecond.Text = "Data in 1 Row, or Group Number"
        '
        'PanelSecond
        '
        Me.PanelSecond.Controls.Add(Me.CancelButton)
        Me.PanelSecond.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSecond.Location = New System.Drawing.Point(4, 245)
        Me.PanelSecond.Name = "PanelRow"
        Me.PanelSecond.Size = New System.Drawing.Size(625, 33)
        Me.PanelSecond.TabIndex = 2
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(526, 2)
        Me.CancelButton.Name = "btnBringSelection"
        Me.CancelButton.Size = New System.Drawing.Size(100, 28)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Tag = "Bring a variable to the selected field from the data set."
        Me.CancelButton.Text = "From Data"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'BlueBorderPanel2
        '
        Me.BlueBorderPanel2.Controls.Add(Me.ContentPanel2)
        Me.BlueBorderPanel2.Location = New System.Drawing.Point(0, 0)
        Me.BlueBorderPanel2.Name = "PanelGroupID"
        Me.BlueBorderPanel2.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel2.Size = New System.Drawing.Size(655, 445)
        Me.BlueBorderPanel2.TabIndex = 2
        '
        'ContentPanel2
        '
        Me.ContentPanel2.AutoScroll = True
        Me.ContentPanel2.BackColor = System.Drawing.Color.White
        Me.ContentPanel2.Controls.Add(Me.FooterPanel2)
        Me.ContentPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel2.Location = New System.Drawing.Point(1, 1)
        Me.ContentPanel2.Name = "PanelGroupIDBack"
        Me.ContentPanel2.Size = New System.Drawing.Size(653, 443)
        Me.ContentPanel2.TabIndex = 1
        '
        'FooterPanel2
        '
        Me.FooterPanel2.AutoScroll = True
        Me.FooterPanel2.Controls.Add(Me.TitleUnderlinePanel)
        Me.FooterPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FooterPanel2.Location = New System.Drawing.Point(0, 0)
        Me.FooterPanel2.Name = "PanelRowGroupId"
        Me.FooterPanel2.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.FooterPanel2.Size = New System.Drawing.Size(653, 443)
        Me.FooterPanel2.TabIndex = 0
        '
        'TitleUnderlinePanel
        '
        Me.TitleUnderlinePanel.Controls.Add(Me.LayoutPanelSecond)
        Me.TitleUnderlinePanel.Controls.Add(Me.PanelFourth)
        Me.TitleUnderlinePanel.Controls.Add(Me.PanelThird)
        Me.TitleUnderlinePanel.Controls.Add(Me.HeadingLine)
        Me.TitleUnderlinePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TitleUnderlinePanel.LabelText = "Data Input"
        Me.TitleUnderlinePanel.Location = New System.Drawing.Point(10, 10)
        Me.TitleUnderlinePanel.Name = "PanelHeadingAxis"
        Me.TitleUnderlinePanel.Padding = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.TitleUnderlinePanel.Size = New System.Drawing.Size(633, 433)
        Me.TitleUnderlinePanel.TabIndex = 1
        '
        'LayoutPanelSecond
        '
        Me.LayoutPanelSecond.ColumnCount = 2
        Me.LayoutPanelSecond.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.LayoutPanelSecond.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayoutPanelSecond.Controls.Add(Me.FooterBorderPanel, 1, 1)
        Me.LayoutPanelSecond.Controls.Add(Me.LabelFifth, 0, 1)
        Me.LayoutPanelSecond.Controls.Add(Me.LabelSixth, 1, 0)
        Me.LayoutPanelSecond.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanelSecond.Location = New System.Drawing.Point(4, 45)
        Me.LayoutPanelSecond.Name = "tlpResp"
        Me.LayoutPanelSecond.RowCount = 2
        Me.LayoutPanelSecond.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.LayoutPanelSecond.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayoutPanelSecond.Size = New System.Drawing.Size(625, 218)
        Me.LayoutPanelSecond.TabIndex = 1
        '
        'FooterBorderPanel
        '
        Me.FooterBorderPanel.Controls.Add(Me.Spread)
        Me.FooterBorderPanel.Location = New System.Drawing.Point(70, 20)
        Me.FooterBorderPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.FooterBorderPanel.Name = "PanelRespValue"
        Me.FooterBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.FooterBorderPanel.Size = New System.Drawing.Size(555, 198)
        Me.FooterBorderPanel.TabIndex = 1
        '
        'Spread
        '
        Me.Spread.AccessibleDescription = "ssMeans_Sheet1, Sheet1, Row 0, Column 0, "
        Me.Spread.AllowUndo = False
        Me.Spread.AllowUserZoom = False
        Me.Spread.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.Spread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Spread.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Always
        Me.Spread.ContextMenuStrip = Me.ContextMenu
        Me.Spread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Spread.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.Spread.Location = New System.Drawing.Point(1, 1)
        Me.Spread.Name = "ssResponse"
        Me.Spread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Spread.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Always
        Me.Spread.ScrollBarShowMax = False
        Me.Spread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.Sheet})
        Me.Spread.Size = New System.Drawing.Size(553, 196)
        Me.Spread.TabIndex = 1
        Me.Spread.TabStop = False
        Me.Spread.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'ContextMenu
        '
        Me.ContextMenu.Font = New System.Drawing.Font("Arial", 7.6!)
        Me.ContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClickMenuItem})
        Me.ContextMenu.Name = "ContextMenuStripAxis1"
        Me.ContextMenu.ShowImageMargin = False
        Me.ContextMenu.Size = New System.Drawing.Size(124, 26)
        '
        'ClickMenuItem
        '
        Me.ClickMenuItem.Name = "MnuSpd_Resp1_del"
        Me.ClickMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ClickMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.ClickMenuItem.Text = "&Copy"
        '
        'Sheet
        '
        Me.Sheet.Reset()
        Me.Sheet.SheetName = "Sheet1"
        Me.Sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.Sheet.ColumnCount = 2000
        Me.Sheet.RowCount = 2000
        Me.Sheet.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Justify
        Me.Sheet.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Numbers
        Me.Sheet.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.Sheet.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.Sheet.DefaultStyle.Parent = "Normal"
        Me.Sheet.GrayAreaBackColor = System.Drawing.Color.Gray
        Me.Sheet.RowHeader.Columns.Default.Resizable = False
        Me.Sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'LabelFifth
        '
        Me.LabelFifth.AutoSize = True
        Me.LabelFifth.Dock = System.Windows.Forms.DockStyle.Right
        Me.LabelFifth.Font = New System.Drawing.Font("Arial", 7.6!, System.Drawing.FontStyle.Bold)
        Me.LabelFifth.Location = New System.Drawing.Point(4, 23)
        Me.LabelFifth.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelFifth.Name = "lblResp"
        Me.LabelFifth.Size = New System.Drawing.Size(63, 192)
        Me.LabelFifth.TabIndex = 3
        Me.LabelFifth.Text = "Group: "
        Me.LabelFifth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSixth
        '
        Me.LabelSixth.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelSixth.Font = New System.Drawing.Font("Arial", 7.6!, System.Drawing.FontStyle.Bold)
        Me.LabelSixth.Location = New System.Drawing.Point(73, 0)
        Me.LabelSixth.Name = "lblRespAxis"
        Me.LabelSixth.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.LabelSixth.Size = New System.Drawing.Size(549, 20)
        Me.LabelSixth.TabIndex = 2
        Me.LabelSixth.Text = "Data in 1 column, or Group ID Variable"
        Me.LabelSixth.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'PanelFourth
        '
        Me.PanelFourth.Controls.Add(Me.LabelFirst)
        Me.PanelFourth.Controls.Add(Me.SpinBoxSecond)
        Me.PanelFourth.Controls.Add(Me.SubtitleLabel)
        Me.PanelFourth.Controls.Add(Me.SpinBoxThird)
        Me.PanelFourth.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelFourth.Location = New System.Drawing.Point(4, 263)
        Me.PanelFourth.Name = "PanelRowGroupBack"
        Me.PanelFourth.Size = New System.Drawing.Size(625, 48)
        Me.PanelFourth.TabIndex = 2
        '
        'LabelFirst
        '
        Me.LabelFirst.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFirst.AutoSize = True
        Me.LabelFirst.Location = New System.Drawing.Point(305, 7)
        Me.LabelFirst.Name = "lblGroupNo"
        Me.LabelFirst.Size = New System.Drawing.Size(93, 16)
        Me.LabelFirst.TabIndex = 19
        Me.LabelFirst.Text = "Group #: "
        Me.LabelFirst.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SpinBoxSecond
        '
        Me.SpinBoxSecond.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpinBoxSecond.Location = New System.Drawing.Point(586, 5)
        Me.SpinBoxSecond.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.SpinBoxSecond.Name = "tbGroupId"
        Me.SpinBoxSecond.Size = New System.Drawing.Size(39, 24)
        Me.SpinBoxSecond.TabIndex = 2
        Me.SpinBoxSecond.Tag = "ID of observation (1-Alphanumeric) (required)"
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.Location = New System.Drawing.Point(474, 7)
        Me.SubtitleLabel.Name = "lblRowGroupNo"
        Me.SubtitleLabel.Size = New System.Drawing.Size(106, 16)
        Me.SubtitleLabel.TabIndex = 8
        Me.SubtitleLabel.Text = "Rows in Group: "
        Me.SubtitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SpinBoxThird
        '
        Me.SpinBoxThird.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpinBoxThird.Location = New System.Drawing.Point(404, 5)
        Me.SpinBoxThird.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.SpinBoxThird.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SpinBoxThird.Name = "tbRowGroupNo"
        Me.SpinBoxThird.Size = New System.Drawing.Size(47, 24)
        Me.SpinBoxThird.TabIndex = 1
        Me.SpinBoxThird.Tag = "Numer of subjects (1-Numeric) (required)"
        Me.SpinBoxThird.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'PanelThird
        '
        Me.PanelThird.AutoScroll = True
        Me.PanelThird.Controls.Add(Me.HeadingLineSecond)
        Me.PanelThird.Controls.Add(Me.NameTextBox)
        Me.PanelThird.Controls.Add(Me.NoteLabel)
        Me.PanelThird.Controls.Add(Me.CodeTextBox)
        Me.PanelThird.Controls.Add(Me.ButtonFirst)
        Me.PanelThird.Controls.Add(Me.SubtitleLabel2)
        Me.PanelThird.Controls.Add(Me.ButtonSecond)
        Me.PanelThird.Controls.Add(Me.TitleLabel2)
        Me.PanelThird.Controls.Add(Me.TitleLabel)
        Me.PanelThird.Controls.Add(Me.SaveButton)
        Me.PanelThird.Controls.Add(Me.SpinBoxFirst)
        Me.PanelThird.Controls.Add(Me.RemarkTextBox)
        Me.PanelThird.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelThird.Location = New System.Drawing.Point(4, 311)
        Me.PanelThird.Name = "PanelResp"
        Me.PanelThird.Size = New System.Drawing.Size(625, 121)
        Me.PanelThird.TabIndex = 8
        '
        'HeadingLineSecond
        '
        Me.HeadingLineSecond.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingLineSecond.LabelColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.HeadingLineSecond.LabelText = "Frequency Variable/Value"
        Me.HeadingLineSecond.LineColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.HeadingLineSecond.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.HeadingLineSecond.Location = New System.Drawing.Point(0, 0)
        Me.HeadingLineSecond.Name = "HeadingLine1"
        Me.HeadingLineSecond.Size = New System.Drawing.Size(625, 16)
        Me.HeadingLineSecond.TabIndex = 23
        '
        'NameTextBox
        '
        Me.NameTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.NameTextBox.Location = New System.Drawing.Point(63, 30)
        Me.NameTextBox.Name = "tbFreqVar"
        Me.NameTextBox.ReadOnly = True
        Me.NameTextBox.Size = New System.Drawing.Size(153, 24)
        Me.NameTextBox.TabIndex = 3
        Me.NameTextBox.TabStop = False
        Me.NameTextBox.Tag = "Frequency Variable (0-one variable)(optional)"
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Location = New System.Drawing.Point(4, 33)
        Me.NoteLabel.Name = "lblFreqVar"
        Me.NoteLabel.Size = New System.Drawing.Size(50, 16)
        Me.NoteLabel.TabIndex = 2
        Me.NoteLabel.Text = "Freq: "
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.CodeTextBox.Location = New System.Drawing.Point(366, 30)
        Me.CodeTextBox.Name = "tbMeasureVar"
        Me.CodeTextBox.ReadOnly = True
        Me.CodeTextBox.Size = New System.Drawing.Size(153, 24)
        Me.CodeTextBox.TabIndex = 7
        Me.CodeTextBox.TabStop = False
        Me.CodeTextBox.Tag = "Measurement Variable(s) (1+ numeric varaibles) (required)"
        '
        'ButtonFirst
        '
        Me.ButtonFirst.Location = New System.Drawing.Point(525, 29)
        Me.ButtonFirst.Name = "btnSetMeasureVar"
        Me.ButtonFirst.Size = New System.Drawing.Size(53, 26)
        Me.ButtonFirst.TabIndex = 3
        Me.ButtonFirst.Tag = "Move selected variable to Response."
        Me.ButtonFirst.Text = "Set"
        Me.ButtonFirst.UseVisualStyleBackColor = True
        '
        'SubtitleLabel2
        '
        Me.SubtitleLabel2.AutoSize = True
        Me.SubtitleLabel2.Location = New System.Drawing.Point(300, 33)
        Me.SubtitleLabel2.Name = "lblMeasureVar"
        Me.SubtitleLabel2.Size = New System.Drawing.Size(57, 16)
        Me.SubtitleLabel2.TabIndex = 6
        Me.SubtitleLabel2.Text = "Resp: "
        Me.SubtitleLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonSecond
        '
        Me.ButtonSecond.Location = New System.Drawing.Point(222, 61)
        Me.ButtonSecond.Name = "btnSetFreqVar"
        Me.ButtonSecond.Size = New System.Drawing.Size(53, 26)
        Me.ButtonSecond.TabIndex = 2
        Me.ButtonSecond.Tag = "Move selected variable to Response."
        Me.ButtonSecond.Text = "Set"
        Me.ButtonSecond.UseVisualStyleBackColor = True
        '
        'TitleLabel2
        '
        Me.TitleLabel2.AutoSize = True
        Me.TitleLabel2.Location = New System.Drawing.Point(4, 65)
        Me.TitleLabel2.Name = "lblGroupVar"
        Me.TitleLabel2.Size = New System.Drawing.Size(49, 16)
        Me.TitleLabel2.TabIndex = 4
        Me.TitleLabel2.Text = "Group:"
        Me.TitleLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(300, 65)
        Me.TitleLabel.Name = "lblOr"
        Me.TitleLabel.Size = New System.Drawing.Size(87, 16)
        Me.TitleLabel.TabIndex = 9
        Me.TitleLabel.Text = "or"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(222, 29)
        Me.SaveButton.Name = "btnFromDataFile"
        Me.SaveButton.Size = New System.Drawing.Size(53, 26)
        Me.SaveButton.TabIndex = 1
        Me.SaveButton.Tag = "Move selected variable to Response."
        Me.SaveButton.Text = "Set"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'SpinBoxFirst
        '
        Me.SpinBoxFirst.Location = New System.Drawing.Point(396, 63)
        Me.SpinBoxFirst.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.SpinBoxFirst.Name = "tbOrderNo"
        Me.SpinBoxFirst.Size = New System.Drawing.Size(39, 24)
        Me.SpinBoxFirst.TabIndex = 4
        Me.SpinBoxFirst.Tag = "Group ID variable Order #1-16 (Numeric)(optional, Default=1)"
        '
        'RemarkTextBox
        '
        Me.RemarkTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.RemarkTextBox.Location = New System.Drawing.Point(63, 62)
        Me.RemarkTextBox.Name = "tbGroupVar"
        Me.RemarkTextBox.ReadOnly = True
        Me.RemarkTextBox.Size = New System.Drawing.Size(153, 24)
        Me.RemarkTextBox.TabIndex = 5
        Me.RemarkTextBox.TabStop = False
        Me.RemarkTextBox.Tag = "Display Variable(s) (0+ variables in spread, data)(optional)"
        '
        'HeadingLine
        '
        Me.HeadingLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingLine.LabelColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.HeadingLine.LabelText = "Display Variable(s)"
        Me.HeadingLine.LineColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.HeadingLine.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.HeadingLine.Location = New System.Drawing.Point(4, 29)
        Me.HeadingLine.Name = "HeadingLine3"
        Me.HeadingLine.Size = New System.Drawing.Size(625, 16)
        Me.HeadingLine.TabIndex = 2
        '
        'TopBorderPanel
        '
        Me.TopBorderPanel.Controls.Add(Me.FooterPanel)
        Me.TopBorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopBorderPanel.Name = "PanelOutput"
        Me.TopBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.TopBorderPanel.Size = New System.Drawing.Size(261, 741)
        Me.TopBorderPanel.TabIndex = 3
        '
        'FooterPanel
        '
        Me.FooterPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.FooterPanel.Controls.Add(Me.NotesBox)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FooterPanel.Location = New System.Drawing.Point(1, 1)
        Me.FooterPanel.Name = "PanelOutputBack"
        Me.FooterPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.FooterPanel.Size = New System.Drawing.Size(259, 739)
        Me.FooterPanel.TabIndex = 4
        '
        'NotesBox
        '
        Me.NotesBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.NotesBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesBox.DetectUrls = False
        Me.NotesBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesBox.Location = New System.Drawing.Point(5, 5)
        Me.NotesBox.Name = "txtOutput"
        Me.NotesBox.ReadOnly = True
        Me.NotesBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.NotesBox.Size = New System.Drawing.Size(249, 729)
        Me.NotesBox.TabIndex = 0
        Me.NotesBox.TabStop = False
        Me.NotesBox.Text = ""
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.OrangeButtonThree)
        Me.MainPanel.Controls.Add(Me.ConfirmButton)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MainPanel.Location = New System.Drawing.Point(5, 769)
        Me.MainPanel.Name = "PanelButtons"
        Me.MainPanel.Size = New System.Drawing.Size(921, 45)
        Me.MainPanel.TabIndex = 3
        '
        'OrangeButtonThree
        '
        Me.OrangeButtonThree.BackColor = System.Drawing.Color.Transparent
        Me.OrangeButtonThree.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OrangeButtonThree.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OrangeButtonThree.FlatAppearance.BorderSize = 0
        Me.OrangeButtonThree.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.OrangeButtonThree.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.OrangeButtonThree.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OrangeButtonThree.Image = CType(Global.Charting.ImageResources.Procs_Favorites_Add, System.Drawing.Image)
        Me.OrangeButtonThree.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OrangeButtonThree.Location = New System.Drawing.Point(0, 5)
        Me.OrangeButtonThree.Name = "btnHelp"
        Me.OrangeButtonThree.Size = New System.Drawing.Size(155, 35)
        Me.OrangeButtonThree.TabIndex = 0
        Me.OrangeButtonThree.Tag = ""
        Me.OrangeButtonThree.Text = "      Add to Favorites"
        Me.OrangeButtonThree.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip.SetToolTip(Me.OrangeButtonThree, "Procedure help and video tutorials")
        Me.OrangeButtonThree.UseVisualStyleBackColor = True
        '
        'ConfirmButton
        '
        Me.ConfirmButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConfirmButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ConfirmButton.Location = New System.Drawing.Point(821, 5)
        Me.ConfirmButton.Margin = New System.Windows.Forms.Padding(5)
        Me.ConfirmButton.Name = "btnOK"
        Me.ConfirmButton.Size = New System.Drawing.Size(100, 35)
        Me.ConfirmButton.TabIndex = 2
        Me.ConfirmButton.Tag = "Cancel the current procedure"
        Me.ConfirmButton.Text = "&Run"
        Me.ConfirmButton.UseVisualStyleBackColor = True
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.OrangeButtonOne)
        Me.ContentPanel.Controls.Add(Me.OrangeButtonTwo)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContentPanel.Location = New System.Drawing.Point(5, 0)
        Me.ContentPanel.Name = "PanelCommands"
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.ContentPanel.Size = New System.Drawing.Size(921, 28)
        Me.ContentPanel.TabIndex = 502
        '
        'OrangeButtonOne
        '
        Me.OrangeButtonOne.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OrangeButtonOne.BackColor = System.Drawing.Color.Transparent
        Me.OrangeButtonOne.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OrangeButtonOne.FlatAppearance.BorderSize = 0
        Me.OrangeButtonOne.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.OrangeButtonOne.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.OrangeButtonOne.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OrangeButtonOne.Image = CType(Global.Charting.ImageResources.HelpPDF_Small, System.Drawing.Image)
        Me.OrangeButtonOne.Location = New System.Drawing.Point(869, 1)
        Me.OrangeButtonOne.Name = "btnReset"
        Me.OrangeButtonOne.Size = New System.Drawing.Size(26, 26)
        Me.OrangeButtonOne.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.OrangeButtonOne, "Settings")
        Me.OrangeButtonOne.UseVisualStyleBackColor = True
        '
        'OrangeButtonTwo
        '
        Me.OrangeButtonTwo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OrangeButtonTwo.BackColor = System.Drawing.Color.Transparent
        Me.OrangeButtonTwo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OrangeButtonTwo.FlatAppearance.BorderSize = 0
        Me.OrangeButtonTwo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.OrangeButtonTwo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.OrangeButtonTwo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OrangeButtonTwo.Image = CType(Global.Charting.ImageResources.Help_Small, System.Drawing.Image)
        Me.OrangeButtonTwo.Location = New System.Drawing.Point(895, 1)
        Me.OrangeButtonTwo.Name = "btnCancel"
        Me.OrangeButtonTwo.Size = New System.Drawing.Size(26, 26)
        Me.OrangeButtonTwo.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.OrangeButtonTwo, "Procedure help and video tutorials")
        Me.OrangeButtonTwo.UseVisualStyleBackColor = True
        '
        'Means2SmFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Peru
        MyBase.CancelButton = Me.ConfirmButton
        Me.ClientSize = New System.Drawing.Size(931, 814)
        Me.Controls.Add(Me.BackgroundPanel)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Means2SmFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Two-Sample t-Tests, Z-Tests, and F-Tests (2-Sample Data)"
        Me.BackgroundPanel.ResumeLayout(False)
        Me.MainSplitContainer.Panel1.ResumeLayout(False)
        Me.MainSplitContainer.Panel2.ResumeLayout(False)
        Me.MainSplitContainer.ResumeLayout(False)
        Me.SplitPanel.Panel1.ResumeLayout(False)
        Me.SplitPanel.Panel2.ResumeLayout(False)
        Me.SplitPanel.ResumeLayout(False)
        Me.BlueBorderPanel.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeadingUnderlinePanel.ResumeLayout(False)
        Me.HeadingUnderlinePanel.PerformLayout()
        Me.LayoutPanel.ResumeLayout(False)
        Me.LayoutPanel.PerformLayout()
        Me.SideBorderPanel.ResumeLayout(False)
        CType(Me.DataSpread, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RowContextMenu.ResumeLayout(False)
        CType(Me.DataSheetView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFirst.ResumeLayout(False)
        Me.PanelFirst.PerformLayout()
        Me.PanelSecond.ResumeLayout(False)
        Me.BlueBorderPanel2.ResumeLayout(False)
        Me.ContentPanel2.ResumeLayout(False)
        Me.FooterPanel2.ResumeLayout(False)
        Me.TitleUnderlinePanel.ResumeLayout(False)
        Me.TitleUnderlinePanel.PerformLayout()
        Me.LayoutPanelSecond.ResumeLayout(False)
        Me.LayoutPanelSecond.PerformLayout()
        Me.FooterBorderPanel.ResumeLayout(False)
        CType(Me.Spread, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu.ResumeLayout(False)
        CType(Me.Sheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFourth.ResumeLayout(False)
        Me.PanelFourth.PerformLayout()
        CType(Me.SpinBoxSecond, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinBoxThird, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelThird.ResumeLayout(False)
        Me.PanelThird.PerformLayout()
        CType(Me.SpinBoxFirst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopBorderPanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackgroundPanel As Global.Controls.PanelFormBack
    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitPanel As System.Windows.Forms.SplitContainer
    Friend WithEvents BlueBorderPanel2 As Global.Controls.PanelBlueBorder
    Friend WithEvents HeaderPanel As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderlinePanel As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents LayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelThird As Global.Controls.LabelNC
    Friend WithEvents SideBorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents DataSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents RowContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataSheetView As FarPoint.Win.Spread.SheetView
    Friend WithEvents LabelFourth As Global.Controls.LabelNC
    Friend WithEvents PanelFirst As Global.Controls.PanelNC
    Friend WithEvents LabelSecond As Global.Controls.LabelNC
    Friend WithEvents PanelSecond As Global.Controls.PanelNC
    Friend Shadows WithEvents CancelButton As Global.Controls.ButtonNC
    Friend WithEvents BlueBorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents ContentPanel2 As Global.Controls.PanelNC
    Friend WithEvents FooterPanel As Global.Controls.PanelNC
    Friend WithEvents TitleUnderlinePanel As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents LayoutPanelSecond As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FooterBorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents Spread As FarPoint.Win.Spread.FpSpread
    Friend Shadows WithEvents ContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ClickMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents LabelFifth As Global.Controls.LabelNC
    Friend WithEvents LabelSixth As Global.Controls.LabelNC
    Friend WithEvents PanelFourth As Global.Controls.PanelNC
    Friend WithEvents LabelFirst As Global.Controls.LabelNC
    Friend WithEvents SpinBoxSecond As Global.Controls.SpinBoxNC
    Friend WithEvents SubtitleLabel As Global.Controls.LabelNC
    Friend WithEvents SpinBoxThird As Global.Controls.SpinBoxNC
    Friend WithEvents PanelThird As Global.Controls.PanelNC
    Friend WithEvents HeadingLineSecond As Global.Controls.HeadingLine
    Friend WithEvents NameTextBox As Global.Controls.TextBoxNC
    Friend WithEvents NoteLabel As Global.Controls.LabelNC
    Friend WithEvents CodeTextBox As Global.Controls.TextBoxNC
    Friend WithEvents ButtonFirst As Global.Controls.ButtonNC
    Friend WithEvents SubtitleLabel2 As Global.Controls.LabelNC
    Friend WithEvents ButtonSecond As Global.Controls.ButtonNC
    Friend WithEvents TitleLabel2 As Global.Controls.LabelNC
    Friend WithEvents TitleLabel As Global.Controls.LabelNC
    Friend WithEvents SaveButton As Global.Controls.ButtonNC
    Friend WithEvents SpinBoxFirst As Global.Controls.SpinBoxNC
    Friend WithEvents RemarkTextBox As Global.Controls.TextBoxNC
    Friend WithEvents HeadingLine As Global.Controls.HeadingLine
    Friend WithEvents TopBorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents FooterPanel2 As Global.Controls.PanelNC
    Friend WithEvents NotesBox As System.Windows.Forms.RichTextBox
    Friend WithEvents MainPanel As Global.Controls.PanelNC
    Friend WithEvents OrangeButtonThree As Global.Controls.ButtonOrange
    Friend WithEvents ConfirmButton As Global.Controls.ButtonNC
    Friend WithEvents ContentPanel As Global.Controls.PanelNC
    Friend WithEvents OrangeButtonOne As Global.Controls.ButtonOrange
    Friend WithEvents OrangeButtonTwo As Global.Controls.ButtonOrange
    Friend WithEvents ToolTip As Global.Controls.ToolTipNC
End Class
End Namespace
