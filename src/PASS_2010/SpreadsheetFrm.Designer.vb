Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpreadsheetFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso Not components Is Nothing Then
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
        Me.components = New System.ComponentModel.Container()
        Dim EnhancedColumnHeaderRenderer1 As FarPoint.Win.Spread.CellType.EnhancedColumnHeaderRenderer = New FarPoint.Win.Spread.CellType.EnhancedColumnHeaderRenderer()
        Dim EnhancedCornerRenderer1 As FarPoint.Win.Spread.CellType.EnhancedCornerRenderer
        Dim EnhancedFocusIndicatorRenderer1 As FarPoint.Win.Spread.EnhancedFocusIndicatorRenderer
        Dim EnhancedInterfaceRenderer1 As FarPoint.Win.Spread.EnhancedInterfaceRenderer
        Dim EnhancedRowHeaderRenderer1 As FarPoint.Win.Spread.CellType.EnhancedRowHeaderRenderer = New FarPoint.Win.Spread.CellType.EnhancedRowHeaderRenderer()
        Dim EnhancedScrollBarRenderer1 As FarPoint.Win.Spread.EnhancedScrollBarRenderer
        Dim GeneralCellType1 As FarPoint.Win.Spread.CellType.GeneralCellType
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("Spread_Font_Label_Titles")
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("Spread_RowHeader")
        Dim NamedStyle3 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("Spread_Corner")
        EnhancedCornerRenderer1 = New FarPoint.Win.Spread.CellType.EnhancedCornerRenderer()
        Dim NamedStyle4 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("Spread_DataArea")
        GeneralCellType1 = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager
        Dim SpreadSkin1 As FarPoint.Win.Spread.SpreadSkin = New FarPoint.Win.Spread.SpreadSkin()
        EnhancedFocusIndicatorRenderer1 = New FarPoint.Win.Spread.EnhancedFocusIndicatorRenderer()
        EnhancedInterfaceRenderer1 = New FarPoint.Win.Spread.EnhancedInterfaceRenderer()
        EnhancedScrollBarRenderer1 = New FarPoint.Win.Spread.EnhancedScrollBarRenderer()
        resources = New System.ComponentModel.ComponentResourceManager(GetType(SpreadsheetFrm))
        Me.PanelFormBack1 = New Global.Controls.PanelFormBack()
        Me.PanelBlueBorder1 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC2 = New Global.Controls.PanelNC()
        Me.PanelBlueBorder2 = New Global.Controls.PanelBlueBorder()
        Me.FpSpread1 = New FarPoint.Win.Spread.FpSpread()
        Me.Context_Edit_Data = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Data_Menu_Undo = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data_Menu_Redo = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data_Menu_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Data_Menu_Cut = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data_Menu_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data_Menu_Paste = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data_Menu_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Data_Menu_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data_Menu_Reset = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data_Menu_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Data_Menu_Rename = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data_Menu_AddRowsCols = New System.Windows.Forms.ToolStripMenuItem()
        Me.FpSpread1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.PanelNC3 = New Global.Controls.PanelNC()
        Me.Btn_DataResetTable = New Global.Controls.ButtonNC()
        Me.PanelNC1 = New Global.Controls.PanelNC()
        Me.Btn_Close = New Global.Controls.ButtonNC()
        Me.PanelNC4 = New Global.Controls.PanelNC()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Menu_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_File_New = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_File_Import = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_File_Export = New System.Windows.Forms.ToolStripMenuItem()
        Me._MnuFile_15 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_File_Close = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Edit = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Edit_Undo = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Edit_Redo = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Edit_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_Edit_Cut = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Edit_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Edit_Paste = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Edit_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_Edit_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Edit_Reset = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Edit_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Menu_Edit_AddRowsCols = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Edit_Rename = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Help_Spreadsheet = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Help_ViewPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel_Help = New Global.Controls.PanelNC()
        Me.Btn_PDF = New Global.Controls.ButtonOrange()
        Me.Btn_Help = New Global.Controls.ButtonOrange()
        Me.ToolTipNC1 = New Global.Controls.ToolTipNC()
        Me.PanelFormBack1.SuspendLayout()
        Me.PanelBlueBorder1.SuspendLayout()
        Me.PanelNC2.SuspendLayout()
        Me.PanelBlueBorder2.SuspendLayout()
        CType(Me.FpSpread1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Context_Edit_Data.SuspendLayout()
        CType(Me.FpSpread1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNC3.SuspendLayout()
        Me.PanelNC1.SuspendLayout()
        Me.PanelNC4.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel_Help.SuspendLayout()
        Me.SuspendLayout()
        '
        'EnhancedColumnHeaderRenderer1
        '
        EnhancedColumnHeaderRenderer1.Name = "Spread_ColumnHeaderRenderer"
        EnhancedColumnHeaderRenderer1.TextRotationAngle = 0.0R
        '
        'EnhancedRowHeaderRenderer1
        '
        EnhancedRowHeaderRenderer1.Name = "Spread_RowHeaderRenderer"
        EnhancedRowHeaderRenderer1.TextRotationAngle = 0.0R
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.PanelBlueBorder1)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC1)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC4)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(696, 422)
        Me.PanelFormBack1.TabIndex = 0
        '
        'PanelBlueBorder1
        '
        Me.PanelBlueBorder1.Controls.Add(Me.PanelNC2)
        Me.PanelBlueBorder1.Location = New System.Drawing.Point(5, 28)
        Me.PanelBlueBorder1.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder1.Size = New System.Drawing.Size(686, 349)
        Me.PanelBlueBorder1.TabIndex = 2
        '
        'PanelNC2
        '
        Me.PanelNC2.BackColor = System.Drawing.Color.White
        Me.PanelNC2.Controls.Add(Me.PanelBlueBorder2)
        Me.PanelNC2.Controls.Add(Me.PanelNC3)
        Me.PanelNC2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC2.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC2.Name = "PanelNC2"
        Me.PanelNC2.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelNC2.Size = New System.Drawing.Size(684, 347)
        Me.PanelNC2.TabIndex = 0
        '
        'PanelBlueBorder2
        '
        Me.PanelBlueBorder2.Controls.Add(Me.FpSpread1)
        Me.PanelBlueBorder2.Location = New System.Drawing.Point(10, 10)
        Me.PanelBlueBorder2.Name = "PanelBlueBorder2"
        Me.PanelBlueBorder2.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder2.Size = New System.Drawing.Size(664, 297)
        Me.PanelBlueBorder2.TabIndex = 1
        '
        'FpSpread1
        '
        Me.FpSpread1.AccessibleDescription = "Solver Output Table"
        Me.FpSpread1.AllowUserZoom = False
        Me.FpSpread1.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.FpSpread1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FpSpread1.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.FpSpread1.ContextMenuStrip = Me.Context_Edit_Data
        Me.FpSpread1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FpSpread1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.FpSpread1.Location = New System.Drawing.Point(1, 1)
        Me.FpSpread1.Name = "FpSpread1"
        NamedStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(233, Byte), Integer))
        NamedStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        NamedStyle1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle1.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle1.Renderer = EnhancedColumnHeaderRenderer1
        NamedStyle1.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        NamedStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(247, Byte), Integer))
        NamedStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        NamedStyle2.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle2.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle2.Renderer = EnhancedRowHeaderRenderer1
        NamedStyle2.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        NamedStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(233, Byte), Integer))
        NamedStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        NamedStyle3.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle3.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle3.Renderer = EnhancedCornerRenderer1
        NamedStyle3.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        NamedStyle4.BackColor = System.Drawing.SystemColors.Window
        NamedStyle4.CellType = GeneralCellType1
        NamedStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        NamedStyle4.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle4.Renderer = GeneralCellType1
        Me.FpSpread1.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle2, NamedStyle3, NamedStyle4})
        Me.FpSpread1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FpSpread1.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.FpSpread1.ScrollBarShowMax = False
        Me.FpSpread1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.FpSpread1_Sheet1})
        Me.FpSpread1.Size = New System.Drawing.Size(662, 295)
        SpreadSkin1.ColumnHeaderDefaultStyle = NamedStyle1
        SpreadSkin1.CornerDefaultStyle = NamedStyle3
        SpreadSkin1.DefaultStyle = NamedStyle4
        SpreadSkin1.FocusRenderer = EnhancedFocusIndicatorRenderer1
        EnhancedInterfaceRenderer1.GrayAreaColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(247, Byte), Integer))
        EnhancedInterfaceRenderer1.ScrollBoxBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(161, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(221, Byte), Integer))
        EnhancedInterfaceRenderer1.SheetTabLowerActiveColor = System.Drawing.Color.FromArgb(CType(CType(183, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(244, Byte), Integer))
        EnhancedInterfaceRenderer1.SheetTabLowerNormalColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        EnhancedInterfaceRenderer1.SheetTabUpperActiveColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(244, Byte), Integer))
        EnhancedInterfaceRenderer1.SheetTabUpperNormalColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(249, Byte), Integer))
        EnhancedInterfaceRenderer1.TabStripBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(161, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(221, Byte), Integer))
        SpreadSkin1.InterfaceRenderer = EnhancedInterfaceRenderer1
        SpreadSkin1.Name = "Spread_Skin"
        SpreadSkin1.RowHeaderDefaultStyle = NamedStyle2
        SpreadSkin1.ScrollBarRenderer = EnhancedScrollBarRenderer1
        SpreadSkin1.SelectionRenderer = New FarPoint.Win.Spread.DefaultSelectionRenderer()
        Me.FpSpread1.Skin = SpreadSkin1
        Me.FpSpread1.TabIndex = 0
        Me.FpSpread1.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'Context_Edit_Data
        '
        Me.Context_Edit_Data.Font = New System.Drawing.Font("Segoe UI", 7.6!)
        Me.Context_Edit_Data.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Data_Menu_Undo, Me.Data_Menu_Redo, Me.Data_Menu_Separator1, Me.Data_Menu_Cut, Me.Data_Menu_Copy, Me.Data_Menu_Paste, Me.Data_Menu_Separator2, Me.Data_Menu_Clear, Me.Data_Menu_Reset, Me.Data_Menu_Separator3, Me.Data_Menu_Rename, Me.Data_Menu_AddRowsCols})
        Me.Context_Edit_Data.Name = "Context_Edit_Data"
        Me.Context_Edit_Data.ShowImageMargin = False
        Me.Context_Edit_Data.Size = New System.Drawing.Size(187, 220)
        '
        'Data_Menu_Undo
        '
        Me.Data_Menu_Undo.Name = "Data_Menu_Undo"
        Me.Data_Menu_Undo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.Data_Menu_Undo.Size = New System.Drawing.Size(186, 22)
        Me.Data_Menu_Undo.Text = "Undo"
        '
        'Data_Menu_Redo
        '
        Me.Data_Menu_Redo.Name = "Data_Menu_Redo"
        Me.Data_Menu_Redo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.Data_Menu_Redo.Size = New System.Drawing.Size(186, 22)
        Me.Data_Menu_Redo.Text = "Redo"
        '
        'Data_Menu_Separator1
        '
        Me.Data_Menu_Separator1.Name = "Data_Menu_Separator1"
        Me.Data_Menu_Separator1.Size = New System.Drawing.Size(183, 6)
        '
        'Data_Menu_Cut
        '
        Me.Data_Menu_Cut.Name = "Data_Menu_Cut"
        Me.Data_Menu_Cut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.Data_Menu_Cut.Size = New System.Drawing.Size(186, 22)
        Me.Data_Menu_Cut.Text = "Cut"
        '
        'Data_Menu_Copy
        '
        Me.Data_Menu_Copy.Name = "Data_Menu_Copy"
        Me.Data_Menu_Copy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.Data_Menu_Copy.Size = New System.Drawing.Size(186, 22)
        Me.Data_Menu_Copy.Text = "Copy"
        '
        'Data_Menu_Paste
        '
        Me.Data_Menu_Paste.Name = "Data_Menu_Paste"
        Me.Data_Menu_Paste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.Data_Menu_Paste.Size = New System.Drawing.Size(186, 22)
        Me.Data_Menu_Paste.Text = "Paste"
        '
        'Data_Menu_Separator2
        '
        Me.Data_Menu_Separator2.Name = "Data_Menu_Separator2"
        Me.Data_Menu_Separator2.Size = New System.Drawing.Size(183, 6)
        '
        'Data_Menu_Clear
        '
        Me.Data_Menu_Clear.Name = "Data_Menu_Clear"
        Me.Data_Menu_Clear.Size = New System.Drawing.Size(186, 22)
        Me.Data_Menu_Clear.Text = "Clear Row/Col"
        '
        'Data_Menu_Reset
        '
        Me.Data_Menu_Reset.Name = "Data_Menu_Reset"
        Me.Data_Menu_Reset.Size = New System.Drawing.Size(186, 22)
        Me.Data_Menu_Reset.Text = "Reset Table"
        '
        'Data_Menu_Separator3
        '
        Me.Data_Menu_Separator3.Name = "Data_Menu_Separator3"
        Me.Data_Menu_Separator3.Size = New System.Drawing.Size(183, 6)
        '
        'Data_Menu_Rename
        '
        Me.Data_Menu_Rename.Name = "Data_Menu_Rename"
        Me.Data_Menu_Rename.Size = New System.Drawing.Size(186, 22)
        Me.Data_Menu_Rename.Text = "Rename Column"
        '
        'Data_Menu_AddRowsCols
        '
        Me.Data_Menu_AddRowsCols.Name = "Data_Menu_AddRowsCols"
        Me.Data_Menu_AddRowsCols.Size = New System.Drawing.Size(186, 22)
        Me.Data_Menu_AddRowsCols.Text = "Add Rows/Columns"
        '
        'FpSpread1_Sheet1
        '
        Me.FpSpread1_Sheet1.Reset()
        Me.FpSpread1_Sheet1.SheetName = "Sheet1"
        Me.FpSpread1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.FpSpread1_Sheet1.ColumnCount = 1000
        Me.FpSpread1_Sheet1.RowCount = 1000
        Me.FpSpread1_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.FpSpread1_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.FpSpread1_Sheet1.GrayAreaBackColor = System.Drawing.Color.Gray
        Me.FpSpread1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.FpSpread1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'PanelNC3
        '
        Me.PanelNC3.Controls.Add(Me.Btn_DataResetTable)
        Me.PanelNC3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC3.Location = New System.Drawing.Point(10, 307)
        Me.PanelNC3.Name = "PanelNC3"
        Me.PanelNC3.Size = New System.Drawing.Size(664, 30)
        Me.PanelNC3.TabIndex = 2
        '
        'Btn_DataResetTable
        '
        Me.Btn_DataResetTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_DataResetTable.Location = New System.Drawing.Point(507, 3)
        Me.Btn_DataResetTable.Name = "Btn_DataResetTable"
        Me.Btn_DataResetTable.Size = New System.Drawing.Size(158, 25)
        Me.Btn_DataResetTable.TabIndex = 2
        Me.Btn_DataResetTable.Tag = "Spread_Clear"
        Me.Btn_DataResetTable.Text = "Reset Table"
        Me.ToolTipNC1.SetToolTip(Me.Btn_DataResetTable, "Push this button to restore the original layout of t")
        Me.Btn_DataResetTable.UseVisualStyleBackColor = True
        '
        'PanelNC1
        '
        Me.PanelNC1.Controls.Add(Me.Btn_Close)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC1.Location = New System.Drawing.Point(5, 377)
        Me.PanelNC1.Name = "PanelNC1"
        Me.PanelNC1.Size = New System.Drawing.Size(686, 45)
        Me.PanelNC1.TabIndex = 1
        '
        'Btn_Close
        '
        Me.Btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Close.Location = New System.Drawing.Point(586, 5)
        Me.Btn_Close.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_Close.Name = "Btn_Close"
        Me.Btn_Close.Size = New System.Drawing.Size(100, 35)
        Me.Btn_Close.TabIndex = 1
        Me.Btn_Close.Tag = "Exit"
        Me.Btn_Close.Text = "Close"
        Me.Btn_Close.UseVisualStyleBackColor = True
        '
        'PanelNC4
        '
        Me.PanelNC4.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.PanelNC4.Controls.Add(Me.MenuStrip1)
        Me.PanelNC4.Controls.Add(Me.Panel_Help)
        Me.PanelNC4.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC4.Location = New System.Drawing.Point(5, 0)
        Me.PanelNC4.Name = "PanelNC4"
        Me.PanelNC4.Size = New System.Drawing.Size(686, 28)
        Me.PanelNC4.TabIndex = 67
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_File, Me.Menu_Edit, Me.Menu_Help})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(631, 28)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'Menu_File
        '
        Me.Menu_File.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Menu_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_File_New, Me.ToolStripMenuItem1, Me.Menu_File_Import, Me.Menu_File_Export, Me._MnuFile_15, Me.Menu_File_Close})
        Me.Menu_File.Name = "Menu_File"
        Me.Menu_File.Size = New System.Drawing.Size(43, 24)
        Me.Menu_File.Text = "File"
        '
        'Menu_File_New
        '
        Me.Menu_File_New.Image = Global.Charting.ImageResources.File_Reset
        Me.Menu_File_New.Name = "Menu_File_New"
        Me.Menu_File_New.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.Menu_File_New.Size = New System.Drawing.Size(328, 22)
        Me.Menu_File_New.Text = "New (reset) Spreadsheet"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(325, 6)
        '
        'Menu_File_Import
        '
        Me.Menu_File_Import.Name = "Menu_File_Import"
        Me.Menu_File_Import.Size = New System.Drawing.Size(328, 22)
        Me.Menu_File_Import.Text = "Import Values from File..."
        '
        'Menu_File_Export
        '
        Me.Menu_File_Export.Name = "Menu_File_Export"
        Me.Menu_File_Export.Size = New System.Drawing.Size(328, 22)
        Me.Menu_File_Export.Text = "Export Values to File..."
        '
        '_MnuFile_15
        '
        Me._MnuFile_15.Name = "_MnuFile_15"
        Me._MnuFile_15.Size = New System.Drawing.Size(325, 6)
        '
        'Menu_File_Close
        '
        Me.Menu_File_Close.Name = "Menu_File_Close"
        Me.Menu_File_Close.Size = New System.Drawing.Size(328, 22)
        Me.Menu_File_Close.Text = "Close"
        '
        'Menu_Edit
        '
        Me.Menu_Edit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Menu_Edit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Edit_Undo, Me.Menu_Edit_Redo, Me.Menu_Edit_Separator1, Me.Menu_Edit_Cut, Me.Menu_Edit_Copy, Me.Menu_Edit_Paste, Me.Menu_Edit_Separator2, Me.Menu_Edit_Clear, Me.Menu_Edit_Reset, Me.Menu_Edit_Separator3, Me.Menu_Edit_AddRowsCols, Me.Menu_Edit_Rename})
        Me.Menu_Edit.Name = "Menu_Edit"
        Me.Menu_Edit.Size = New System.Drawing.Size(45, 24)
        Me.Menu_Edit.Text = "Edit"
        '
        'Menu_Edit_Undo
        '
        Me.Menu_Edit_Undo.Image = Global.Charting.ImageResources.Edit_Undo
        Me.Menu_Edit_Undo.Name = "Menu_Edit_Undo"
        Me.Menu_Edit_Undo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.Menu_Edit_Undo.Size = New System.Drawing.Size(230, 22)
        Me.Menu_Edit_Undo.Text = "Undo"
        '
        'Menu_Edit_Redo
        '
        Me.Menu_Edit_Redo.Image = Global.Charting.ImageResources.Edit_Redo
        Me.Menu_Edit_Redo.Name = "Menu_Edit_Redo"
        Me.Menu_Edit_Redo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.Menu_Edit_Redo.Size = New System.Drawing.Size(230, 22)
        Me.Menu_Edit_Redo.Text = "Redo"
        '
        'Menu_Edit_Separator1
        '
        Me.Menu_Edit_Separator1.Name = "Menu_Edit_Separator1"
        Me.Menu_Edit_Separator1.Size = New System.Drawing.Size(227, 6)
        '
        'Menu_Edit_Cut
        '
        Me.Menu_Edit_Cut.Image = Global.Charting.ImageResources.Edit_Cut
        Me.Menu_Edit_Cut.Name = "Menu_Edit_Cut"
        Me.Menu_Edit_Cut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.Menu_Edit_Cut.Size = New System.Drawing.Size(230, 22)
        Me.Menu_Edit_Cut.Text = "Cut"
        '
        'Menu_Edit_Copy
        '
        Me.Menu_Edit_Copy.Image = Global.Charting.ImageResources.Edit_Copy
        Me.Menu_Edit_Copy.Name = "Menu_Edit_Copy"
        Me.Menu_Edit_Copy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.Menu_Edit_Copy.Size = New System.Drawing.Size(230, 22)
        Me.Menu_Edit_Copy.Text = "Copy"
        '
        'Menu_Edit_Paste
        '
        Me.Menu_Edit_Paste.Image = Global.Charting.ImageResources.Edit_Paste
        Me.Menu_Edit_Paste.Name = "Menu_Edit_Paste"
        Me.Menu_Edit_Paste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.Menu_Edit_Paste.Size = New System.Drawing.Size(230, 22)
        Me.Menu_Edit_Paste.Text = "Paste"
        '
        'Menu_Edit_Separator2
        '
        Me.Menu_Edit_Separator2.Name = "Menu_Edit_Separator2"
        Me.Menu_Edit_Separator2.Size = New System.Drawing.Size(227, 6)
        '
        'Menu_Edit_Clear
        '
        Me.Menu_Edit_Clear.Name = "Menu_Edit_Clear"
        Me.Menu_Edit_Clear.ShortcutKeyDisplayString = ""
        Me.Menu_Edit_Clear.Size = New System.Drawing.Size(230, 22)
        Me.Menu_Edit_Clear.Text = "Clear Row/Col"
        '
        'Menu_Edit_Reset
        '
        Me.Menu_Edit_Reset.Image = Global.Charting.ImageResources.File_Reset
        Me.Menu_Edit_Reset.Name = "Menu_Edit_Reset"
        Me.Menu_Edit_Reset.Size = New System.Drawing.Size(230, 22)
        Me.Menu_Edit_Reset.Text = "Reset Table"
        '
        'Menu_Edit_Separator3
        '
        Me.Menu_Edit_Separator3.Name = "Menu_Edit_Separator3"
        Me.Menu_Edit_Separator3.Size = New System.Drawing.Size(227, 6)
        '
        'Menu_Edit_AddRowsCols
        '
        Me.Menu_Edit_AddRowsCols.Name = "Menu_Edit_AddRowsCols"
        Me.Menu_Edit_AddRowsCols.Size = New System.Drawing.Size(230, 22)
        Me.Menu_Edit_AddRowsCols.Text = "Add Rows/Columns"
        '
        'Menu_Edit_Rename
        '
        Me.Menu_Edit_Rename.Name = "Menu_Edit_Rename"
        Me.Menu_Edit_Rename.Size = New System.Drawing.Size(230, 22)
        Me.Menu_Edit_Rename.Text = "Rename Column"
        '
        'Menu_Help
        '
        Me.Menu_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Help_Spreadsheet, Me.Menu_Help_ViewPDF})
        Me.Menu_Help.Name = "Menu_Help"
        Me.Menu_Help.Size = New System.Drawing.Size(49, 24)
        Me.Menu_Help.Text = "Help"
        '
        'Menu_Help_Spreadsheet
        '
        Me.Menu_Help_Spreadsheet.Image = Global.Charting.ImageResources.Help_Small
        Me.Menu_Help_Spreadsheet.Name = "Menu_Help_Spreadsheet"
        Me.Menu_Help_Spreadsheet.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.Menu_Help_Spreadsheet.Size = New System.Drawing.Size(284, 22)
        Me.Menu_Help_Spreadsheet.Text = "How to use this Spreadsheet..."
        '
        'Menu_Help_ViewPDF
        '
        Me.Menu_Help_ViewPDF.Image = Global.Charting.ImageResources.HelpPDF_Small
        Me.Menu_Help_ViewPDF.Name = "Menu_Help_ViewPDF"
        Me.Menu_Help_ViewPDF.Size = New System.Drawing.Size(284, 22)
        Me.Menu_Help_ViewPDF.Text = "View Spreadsheet User Guide (PDF)"
        '
        'Panel_Help
        '
        Me.Panel_Help.AutoSize = True
        Me.Panel_Help.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel_Help.Controls.Add(Me.Btn_PDF)
        Me.Panel_Help.Controls.Add(Me.Btn_Help)
        Me.Panel_Help.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel_Help.Location = New System.Drawing.Point(631, 0)
        Me.Panel_Help.Name = "Panel_Help"
        Me.Panel_Help.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Panel_Help.Size = New System.Drawing.Size(55, 28)
        Me.Panel_Help.TabIndex = 501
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
        Me.Btn_PDF.Image = Global.Charting.ImageResources.HelpPDF_Small
        Me.Btn_PDF.Location = New System.Drawing.Point(3, 1)
        Me.Btn_PDF.Name = "Btn_PDF"
        Me.Btn_PDF.Size = New System.Drawing.Size(26, 26)
        Me.Btn_PDF.TabIndex = 3
        Me.Btn_PDF.TabStop = False
        Me.ToolTipNC1.SetToolTip(Me.Btn_PDF, "Click here to view (or download and save) the PDF document for this menu")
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
        Me.Btn_Help.Image = Global.Charting.ImageResources.Help_Small
        Me.Btn_Help.Location = New System.Drawing.Point(29, 1)
        Me.Btn_Help.Name = "Btn_Help"
        Me.Btn_Help.Size = New System.Drawing.Size(26, 26)
        Me.Btn_Help.TabIndex = 4
        Me.Btn_Help.TabStop = False
        Me.ToolTipNC1.SetToolTip(Me.Btn_Help, "Click here to learn how to use this spreadsheet")
        Me.Btn_Help.UseVisualStyleBackColor = True
        '
        'SpreadsheetFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.Btn_Close
        Me.ClientSize = New System.Drawing.Size(696, 422)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SpreadsheetFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Spreadsheet"
        Me.PanelFormBack1.ResumeLayout(False)
        Me.PanelBlueBorder1.ResumeLayout(False)
        Me.PanelNC2.ResumeLayout(False)
        Me.PanelBlueBorder2.ResumeLayout(False)
        CType(Me.FpSpread1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Context_Edit_Data.ResumeLayout(False)
        CType(Me.FpSpread1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNC3.ResumeLayout(False)
        Me.PanelNC1.ResumeLayout(False)
        Me.PanelNC4.ResumeLayout(False)
        Me.PanelNC4.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel_Help.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents Btn_Close As Global.Controls.ButtonNC
    Friend WithEvents PanelBlueBorder2 As Global.Controls.PanelBlueBorder
    Friend WithEvents FpSpread1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents FpSpread1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Btn_DataResetTable As Global.Controls.ButtonNC
    Friend WithEvents Context_Edit_Data As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Data_Menu_Undo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data_Menu_Redo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data_Menu_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Data_Menu_Cut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data_Menu_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data_Menu_Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data_Menu_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Data_Menu_Clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data_Menu_Reset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
    Friend WithEvents PanelNC3 As Global.Controls.PanelNC
    Friend WithEvents PanelNC4 As Global.Controls.PanelNC
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Data_Menu_Rename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data_Menu_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Data_Menu_AddRowsCols As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_File As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_Edit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_Help As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_File_Export As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents _MnuFile_15 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents Menu_File_Close As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_Edit_Undo As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_Edit_Redo As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_Edit_Separator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents Menu_Edit_Cut As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_Edit_Copy As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_Edit_Paste As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_Edit_Separator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents Menu_Edit_Clear As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_Edit_AddRowsCols As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_Help_Spreadsheet As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_Help_ViewPDF As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_File_New As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Menu_File_Import As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Edit_Reset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Edit_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_Edit_Rename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel_Help As Global.Controls.PanelNC
    Friend WithEvents Btn_PDF As Global.Controls.ButtonOrange
    Friend WithEvents Btn_Help As Global.Controls.ButtonOrange
    Friend WithEvents ToolTipNC1 As Global.Controls.ToolTipNC
End Class
End Namespace
