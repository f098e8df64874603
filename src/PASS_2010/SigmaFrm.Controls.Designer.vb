' Designer code of the form's controls: creates each control the form's code reaches, by field
' or through an accessor, and sets what the code does not set itself (parent, place, size, name and
' a text placeholder: the form's own texts are hidden strings that the code sets where it has them).
Namespace PASS_2010
Partial Class SigmaFrm

    Friend WithEvents CodeTextBox As Controls.TextBoxNC
    Friend WithEvents NameTextBox2 As Controls.TextBoxNC
    Friend WithEvents NameTextBox As Controls.TextBoxNC
    Friend WithEvents PrimaryRadio As Controls.RadioButtonNC
    Friend WithEvents DetailTextBox As Controls.TextBoxNC
    Friend WithEvents EntryTextBox As Controls.TextBoxNC
    Friend WithEvents SearchTextBox2 As Controls.TextBoxNC
    Friend WithEvents TextBoxNc1 As Controls.TextBoxNC
    Friend WithEvents RadioButtonNc1 As Controls.RadioButtonNC
    Friend WithEvents TextBoxNc5 As Controls.TextBoxNC
    Friend WithEvents TextBoxNc4 As Controls.TextBoxNC
    Friend WithEvents TextBoxNc7 As Controls.TextBoxNC
    Friend WithEvents TextBoxNc6 As Controls.TextBoxNC
    Friend WithEvents TextBox1 As Controls.TextBoxNC
    Friend WithEvents TextBox4 As Controls.TextBoxNC
    Friend WithEvents TextBox3 As Controls.TextBoxNC
    Friend WithEvents TextBox2 As Controls.TextBoxNC
    Friend WithEvents TextBox7 As Controls.TextBoxNC
    Friend WithEvents TextBox6 As Controls.TextBoxNC
    Friend WithEvents TextBox5 As Controls.TextBoxNC
    Friend WithEvents TextBox8 As Controls.TextBoxNC
    Friend WithEvents SecondaryRadio As Controls.RadioButtonNC
    Friend WithEvents TextBoxNc3 As Controls.TextBoxNC
    Friend WithEvents TextBoxNc2 As Controls.TextBoxNC
    Friend WithEvents RadioButtonNc2 As Controls.RadioButtonNC
    Friend WithEvents Label6 As Controls.LabelNC
    Friend WithEvents Label10 As Controls.LabelNC
    Friend WithEvents DataSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents DataSheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents GridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents MainTabControl As Global.Controls.TabControlNC
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveButton As Global.Controls.ButtonNC


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.CodeTextBox = New Controls.TextBoxNC()
        Me.NameTextBox2 = New Controls.TextBoxNC()
        Me.NameTextBox = New Controls.TextBoxNC()
        Me.PrimaryRadio = New Controls.RadioButtonNC()
        Me.DetailTextBox = New Controls.TextBoxNC()
        Me.EntryTextBox = New Controls.TextBoxNC()
        Me.SearchTextBox2 = New Controls.TextBoxNC()
        Me.TextBoxNc1 = New Controls.TextBoxNC()
        Me.RadioButtonNc1 = New Controls.RadioButtonNC()
        Me.TextBoxNc5 = New Controls.TextBoxNC()
        Me.TextBoxNc4 = New Controls.TextBoxNC()
        Me.TextBoxNc7 = New Controls.TextBoxNC()
        Me.TextBoxNc6 = New Controls.TextBoxNC()
        Me.TextBox1 = New Controls.TextBoxNC()
        Me.TextBox4 = New Controls.TextBoxNC()
        Me.TextBox3 = New Controls.TextBoxNC()
        Me.TextBox2 = New Controls.TextBoxNC()
        Me.TextBox7 = New Controls.TextBoxNC()
        Me.TextBox6 = New Controls.TextBoxNC()
        Me.TextBox5 = New Controls.TextBoxNC()
        Me.TextBox8 = New Controls.TextBoxNC()
        Me.SecondaryRadio = New Controls.RadioButtonNC()
        Me.TextBoxNc3 = New Controls.TextBoxNC()
        Me.TextBoxNc2 = New Controls.TextBoxNC()
        Me.RadioButtonNc2 = New Controls.RadioButtonNC()
        Me.Label6 = New Controls.LabelNC()
        Me.Label10 = New Controls.LabelNC()
        Me.splitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tabControlNC1 = New Global.Controls.TabControlNC()
        Me.tabPage1 = New System.Windows.Forms.TabPage()
        Me.btnDataResetTable = New Global.Controls.ButtonNC()
        Me.contextEditData = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.dataMenuUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.dataMenuRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.dataMenuSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.dataMenuCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.dataMenuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.dataMenuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.dataMenuSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.dataMenuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.dataMenuReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchTextBox = New Global.Controls.TextBoxNC()
        Me.CaptionLabel = New Global.Controls.LabelNC()
        Me.InputTextBox = New Global.Controls.TextBoxNC()
        Me.NoteTextBox = New Global.Controls.TextBoxNC()
        Me.FooterPanel = New Global.Controls.PanelNC()
        Me.ValueTextBox = New Global.Controls.TextBoxNC()
        Me.ReferenceTextBox = New Global.Controls.TextBoxNC()
        Me.PathTextBox = New Global.Controls.TextBoxNC()
        Me.OptionRadioButton = New Global.Controls.RadioButtonNC()
        Me.AltOptionRadioButton = New Global.Controls.RadioButtonNC()
        Me.ExpiryLabel = New Global.Controls.LabelNC()
        Me.InfoToolTip = New Global.Controls.ToolTipNC()
        Me._components.Add(Me.InfoToolTip)
        Me.PrimaryButton = New Global.Controls.ButtonOrange()
        Me.SecondaryButton = New Global.Controls.ButtonOrange()
        Me.TertiaryButton = New Global.Controls.ButtonOrange()
        Me.btnClose = New Global.Controls.ButtonNC()
        Me.labelNC2 = New Global.Controls.LabelNC()
        Me.tabPage3 = New System.Windows.Forms.TabPage()
        Me.tabPage4 = New System.Windows.Forms.TabPage()
        Me.tabPage5 = New System.Windows.Forms.TabPage()
        Me.tabPage6 = New System.Windows.Forms.TabPage()
        Me.tabPage7 = New System.Windows.Forms.TabPage()
        Me.tabPage2 = New System.Windows.Forms.TabPage()
        Me.labelNC3 = New Global.Controls.LabelNC()
        Me.labelNC1 = New Global.Controls.LabelNC()
        Me.fpSpread1 = New FarPoint.Win.Spread.FpSpread()
        Me.fpSpread1Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.fpSpread1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.fpSpread1Sheet1})
        Me.DataSpread = Me.fpSpread1
        Me.DataSheet = Me.fpSpread1Sheet1
        Me.GridContextMenu = Me.contextEditData
        Me.MainSplitter = Me.splitContainer1
        Me.MainTabControl = Me.tabControlNC1
        Me.PrintMenuItem = Me.dataMenuUndo
        Me.ExportMenuItem = Me.dataMenuRedo
        Me.CloseMenuItem = Me.dataMenuCut
        Me.HelpMenuItem = Me.dataMenuCopy
        Me.UndoMenuItem = Me.dataMenuPaste
        Me.RedoMenuItem = Me.dataMenuDelete
        Me.PasteMenuItem = Me.dataMenuReset
        Me.SecondSeparator = Me.dataMenuSeparator2
        Me.SaveButton = Me.btnDataResetTable
        Me.SuspendLayout()
        Me.splitContainer1.Name = "splitContainer1"
        Me.splitContainer1.Dock = DockStyle.Fill
        Me.splitContainer1.Size = New System.Drawing.Size(848, 677)
        ' The pages stand in the first panel, which the code keeps at its designer width and which takes the whole window when it is
        ' narrower (OnResizeLayout, SetSplitPanelCollapsed; the tab control's least width 578); the side buttons stand in the second.
        Me.splitContainer1.SplitterDistance = 599
        Me.Controls.Add(Me.splitContainer1)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Dock = DockStyle.Fill
        Me.FooterPanel.Padding = New Padding(10, 8, 10, 8)
        Me.FooterPanel.AutoScroll = True
        Me.splitContainer1.Panel1.Controls.Add(Me.FooterPanel)
        Me.tabControlNC1.Name = "tabControlNC1"
        Me.tabControlNC1.Dock = DockStyle.Fill
        Me.FooterPanel.Controls.Add(Me.tabControlNC1)
        Me.contextEditData.SuspendLayout()
        Me.contextEditData.Items.AddRange(New ToolStripItem() {Me.dataMenuUndo, Me.dataMenuRedo, Me.dataMenuSeparator1, Me.dataMenuCut, Me.dataMenuCopy, Me.dataMenuPaste, Me.dataMenuSeparator2, Me.dataMenuDelete, Me.dataMenuReset})
        AddHandler Me.contextEditData.Opening, AddressOf frmPass11_FormClosing
        Me.fpSpread1.ContextMenuStrip = Me.contextEditData
        Me.dataMenuUndo.Name = "dataMenuUndo"
        Me.dataMenuUndo.Text = "dataMenuUndo"
        ' The grid menu's keys, set while its layout is suspended, as on the chi-square and table-of-means grids (Mono takes the
        ' keys of items that stand laid out in a menu for the whole window, so Ctrl+C in a box on another page ran the grid's Copy).
        Me.dataMenuUndo.ShortcutKeys = Keys.Control Or Keys.Z
        AddHandler Me.dataMenuUndo.Click, AddressOf HandleEditMenuClick
        Me.dataMenuRedo.Name = "dataMenuRedo"
        Me.dataMenuRedo.Text = "dataMenuRedo"
        Me.dataMenuRedo.ShortcutKeys = Keys.Control Or Keys.Y
        AddHandler Me.dataMenuRedo.Click, AddressOf HandleEditMenuClick
        Me.dataMenuCut.Name = "dataMenuCut"
        Me.dataMenuCut.Text = "dataMenuCut"
        Me.dataMenuCut.ShortcutKeys = Keys.Control Or Keys.X
        AddHandler Me.dataMenuCut.Click, AddressOf HandleEditMenuClick
        Me.dataMenuCopy.Name = "dataMenuCopy"
        Me.dataMenuCopy.Text = "dataMenuCopy"
        Me.dataMenuCopy.ShortcutKeys = Keys.Control Or Keys.C
        AddHandler Me.dataMenuCopy.Click, AddressOf HandleEditMenuClick
        Me.dataMenuPaste.Name = "dataMenuPaste"
        Me.dataMenuPaste.Text = "dataMenuPaste"
        Me.dataMenuPaste.ShortcutKeys = Keys.Control Or Keys.V
        AddHandler Me.dataMenuPaste.Click, AddressOf HandleEditMenuClick
        Me.dataMenuDelete.Name = "dataMenuDelete"
        Me.dataMenuDelete.Text = "dataMenuDelete"
        AddHandler Me.dataMenuDelete.Click, AddressOf HandleEditMenuClick
        Me.dataMenuReset.Name = "dataMenuReset"
        Me.dataMenuReset.Text = "dataMenuReset"
        AddHandler Me.dataMenuReset.Click, AddressOf HandleEditMenuClick
        Me.dataMenuSeparator2.Name = "dataMenuSeparator2"
        Me.contextEditData.ResumeLayout(False)
        Me.tabPage1.Name = "tabPage1"
        Me.tabPage1.AutoScroll = True
        Me.tabControlNC1.TabPages.Add(Me.tabPage1)
        Me.tabPage2.Name = "tabPage2"
        Me.tabPage2.AutoScroll = True
        Me.tabControlNC1.TabPages.Add(Me.tabPage2)
        Me.tabPage3.Name = "tabPage3"
        Me.tabPage3.AutoScroll = True
        Me.tabControlNC1.TabPages.Add(Me.tabPage3)
        Me.tabPage4.Name = "tabPage4"
        Me.tabPage4.AutoScroll = True
        Me.tabControlNC1.TabPages.Add(Me.tabPage4)
        Me.tabPage5.Name = "tabPage5"
        Me.tabPage5.AutoScroll = True
        Me.tabControlNC1.TabPages.Add(Me.tabPage5)
        Me.tabPage6.Name = "tabPage6"
        Me.tabPage6.AutoScroll = True
        Me.tabControlNC1.TabPages.Add(Me.tabPage6)
        Me.tabPage7.Name = "tabPage7"
        Me.tabPage7.AutoScroll = True
        Me.tabControlNC1.TabPages.Add(Me.tabPage7)
        ' Each page's name stands as its tab's caption until the program sets one; a tab without a
        ' caption is drawn a few pixels high and can hardly be picked.
        For Each page As TabPage In Me.tabControlNC1.TabPages
            page.Text = page.Name
        Next
        Me.TertiaryButton.Name = "TertiaryButton"
        Me.TertiaryButton.Text = "TertiaryButton"
        Me.TertiaryButton.Image = Global.Charting.ImageResources.Help_Small
        Me.TertiaryButton.Dock = DockStyle.Top
        Me.TertiaryButton.Height = 28
        Me.splitContainer1.Panel2.Controls.Add(Me.TertiaryButton)
        Me.SecondaryButton.Name = "SecondaryButton"
        Me.SecondaryButton.Text = "SecondaryButton"
        Me.SecondaryButton.Image = Global.Charting.ImageResources.HelpPDF_Small
        Me.SecondaryButton.Dock = DockStyle.Top
        Me.SecondaryButton.Height = 28
        Me.splitContainer1.Panel2.Controls.Add(Me.SecondaryButton)
        Me.PrimaryButton.Name = "PrimaryButton"
        Me.PrimaryButton.Text = "PrimaryButton"
        Me.PrimaryButton.Image = Global.Charting.ImageResources.Procs_Favorites_Add
        Me.PrimaryButton.Dock = DockStyle.Top
        Me.PrimaryButton.Height = 28
        Me.splitContainer1.Panel2.Controls.Add(Me.PrimaryButton)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "btnClose"
        Me.btnClose.Dock = DockStyle.Bottom
        Me.btnClose.Height = 28
        Me.splitContainer1.Panel2.Controls.Add(Me.btnClose)
        ' The buttons docked at the top stand in the reverse of the order they were added; Tab takes them from the top down.
        Me.PrimaryButton.TabIndex = 0
        Me.SecondaryButton.TabIndex = 1
        Me.TertiaryButton.TabIndex = 2
        AddHandler Me.btnClose.Click, AddressOf OnExitClick
        ' Escape closes the window through its close button, as in the other calculators' windows.
        Me.CancelButton = Me.btnClose
        ' The grid comes before the reset button in the tab order: Tab from the grid goes to the button (ProcessCmdKey).
        PlaceControl(Me.fpSpread1, "fpSpread1", Me.tabPage1, 6, 56, 300, 420)
        PlaceControl(Me.btnDataResetTable, "btnDataResetTable", Me.tabPage1, 6, 24, 100, 26)
        PlaceControl(Me.CodeTextBox, "CodeTextBox", Me.tabPage1, 320, 56, 170, 24)
        PlaceControl(Me.NameTextBox2, "NameTextBox2", Me.tabPage1, 320, 86, 170, 24)
        PlaceControl(Me.NameTextBox, "NameTextBox", Me.tabPage1, 320, 116, 170, 24)
        PlaceControl(Me.PrimaryRadio, "PrimaryRadio", Me.tabPage1, 320, 146, 170, 22)
        PlaceControl(Me.DetailTextBox, "DetailTextBox", Me.tabPage2, 6, 24, 170, 24)
        PlaceControl(Me.EntryTextBox, "EntryTextBox", Me.tabPage2, 182, 24, 170, 24)
        PlaceControl(Me.SearchTextBox2, "SearchTextBox2", Me.tabPage2, 358, 24, 170, 24)
        PlaceControl(Me.SecondaryRadio, "SecondaryRadio", Me.tabPage1, 320, 172, 170, 22)
        PlaceControl(Me.SearchTextBox, "SearchTextBox", Me.tabPage6, 6, 24, 170, 24)
        PlaceControl(Me.TextBox7, "TextBox7", Me.tabPage6, 182, 24, 170, 24)
        PlaceControl(Me.TextBox6, "TextBox6", Me.tabPage6, 358, 24, 170, 24)
        PlaceControl(Me.TextBox5, "TextBox5", Me.tabPage6, 6, 54, 170, 24)
        PlaceControl(Me.TextBox8, "TextBox8", Me.tabPage6, 182, 54, 170, 24)
        PlaceControl(Me.PathTextBox, "PathTextBox", Me.tabPage7, 6, 24, 170, 24)
        PlaceControl(Me.ReferenceTextBox, "ReferenceTextBox", Me.tabPage7, 182, 24, 170, 24)
        PlaceControl(Me.ValueTextBox, "ValueTextBox", Me.tabPage7, 358, 24, 170, 24)
        PlaceControl(Me.NoteTextBox, "NoteTextBox", Me.tabPage7, 6, 54, 170, 24)
        PlaceControl(Me.InputTextBox, "InputTextBox", Me.tabPage7, 182, 54, 170, 24)
        PlaceControl(Me.OptionRadioButton, "OptionRadioButton", Me.tabPage7, 358, 54, 170, 22)
        PlaceControl(Me.RadioButtonNc2, "RadioButtonNc2", Me.tabPage3, 6, 24, 170, 22)
        PlaceControl(Me.TextBoxNc2, "TextBoxNc2", Me.tabPage3, 182, 24, 170, 24)
        PlaceControl(Me.TextBoxNc3, "TextBoxNc3", Me.tabPage3, 358, 24, 170, 24)
        PlaceControl(Me.labelNC1, "labelNC1", Me.tabPage3, 6, 54, 170, 20)
        PlaceControl(Me.labelNC2, "labelNC2", Me.tabPage3, 182, 54, 170, 20)
        PlaceControl(Me.labelNC3, "labelNC3", Me.tabPage3, 358, 54, 170, 20)
        PlaceControl(Me.TextBoxNc1, "TextBoxNc1", Me.tabPage3, 6, 80, 170, 24)
        PlaceControl(Me.RadioButtonNc1, "RadioButtonNc1", Me.tabPage3, 182, 80, 170, 22)
        PlaceControl(Me.TextBoxNc5, "TextBoxNc5", Me.tabPage4, 6, 24, 170, 24)
        PlaceControl(Me.TextBoxNc4, "TextBoxNc4", Me.tabPage4, 182, 24, 170, 24)
        PlaceControl(Me.TextBoxNc7, "TextBoxNc7", Me.tabPage4, 6, 54, 170, 24)
        PlaceControl(Me.TextBoxNc6, "TextBoxNc6", Me.tabPage4, 182, 54, 170, 24)
        PlaceControl(Me.TextBox1, "TextBox1", Me.tabPage4, 358, 54, 170, 24)
        PlaceControl(Me.TextBox4, "TextBox4", Me.tabPage5, 6, 24, 170, 24)
        PlaceControl(Me.TextBox3, "TextBox3", Me.tabPage5, 182, 24, 170, 24)
        PlaceControl(Me.TextBox2, "TextBox2", Me.tabPage5, 358, 24, 170, 24)
        PlaceControl(Me.Label6, "Label6", Me.tabPage6, 6, 84, 170, 20)
        PlaceControl(Me.Label10, "Label10", Me.tabPage6, 182, 84, 170, 20)
        PlaceControl(Me.CaptionLabel, "CaptionLabel", Me.tabPage1, 320, 24, 170, 20)
        PlaceControl(Me.AltOptionRadioButton, "AltOptionRadioButton", Me.tabPage7, 358, 84, 170, 22)
        PlaceControl(Me.ExpiryLabel, "ExpiryLabel", Me.tabPage7, 6, 114, 170, 20)
        AddHandler Me.PrimaryRadio.CheckedChanged, AddressOf Combo1_CheckedChanged
        AddHandler Me.SecondaryRadio.CheckedChanged, AddressOf Combo1_CheckedChanged
        AddHandler Me.RadioButtonNc1.CheckedChanged, AddressOf cmb2_CheckedChanged
        AddHandler Me.RadioButtonNc2.CheckedChanged, AddressOf cmb2_CheckedChanged
        AddHandler Me.OptionRadioButton.CheckedChanged, AddressOf optExpiry_CheckedChanged
        AddHandler Me.AltOptionRadioButton.CheckedChanged, AddressOf optExpiry_CheckedChanged
        Me.ClientSize = New System.Drawing.Size(848, 677)
        Me.Name = "SigmaFrm"
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
