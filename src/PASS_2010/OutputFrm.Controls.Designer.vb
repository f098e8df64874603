' Designer code of the output window: creates its menus and context menus, the tool bar, the page and
' zoom bar, the navigation tree and the text control with its ruler, and joins them to the handlers
' that serve them.
Namespace PASS_2010
Partial Public NotInheritable Class OutputFrm
    Inherits System.Windows.Forms.Form

    ' Controls the code reaches under these names and no other piece declares.
    Friend WithEvents NavigationTree As System.Windows.Forms.TreeView
    Friend WithEvents FirstButton As Global.Controls.ButtonOrange
    Friend WithEvents SecondButton2 As Global.Controls.ButtonOrange
    Friend WithEvents SixthButton As Global.Controls.ButtonOrange
    Friend WithEvents FifthButton2 As Global.Controls.ButtonOrange
    Friend WithEvents FourthButton As Global.Controls.ButtonOrange
    Friend WithEvents ThirdButton As Global.Controls.ButtonOrange
    Friend WithEvents SeventhButton As Global.Controls.ButtonOrange
    Friend WithEvents NinthButton As Global.Controls.ButtonOrange
    Friend WithEvents BackButton As Global.Controls.ButtonOrange
    Friend WithEvents EighthButton As Global.Controls.ButtonOrange
    Friend WithEvents HomeButton As Global.Controls.ButtonOrange
    Friend WithEvents ThirteenthButton As Global.Controls.ButtonOrange
    Friend WithEvents TenthButton As Global.Controls.ButtonOrange
    Friend WithEvents EleventhButton As Global.Controls.ButtonOrange
    Friend WithEvents TwelfthButton As Global.Controls.ButtonOrange
    Friend WithEvents FourteenthButton As Global.Controls.ButtonOrange
    Friend WithEvents ButtonOrange As Global.Controls.ButtonOrange
    Friend WithEvents FifthButton As Global.Controls.ButtonOrange
    Friend WithEvents SecondButton As Global.Controls.ButtonOrange
    Friend WithEvents ThirdButton2 As Global.Controls.ButtonOrange
    Friend WithEvents CloseButton As Global.Controls.ButtonOrange
    Friend WithEvents MinimizeButton As Global.Controls.ButtonOrange
    Friend WithEvents Button As Global.Controls.ButtonNC
    Friend WithEvents FirstNcButton As Global.Controls.ButtonNC
    Friend WithEvents SecondNcButton As Global.Controls.ButtonNC
    Friend WithEvents PrimaryPanel As Global.Controls.PanelNC
    Friend WithEvents SecondaryPanel As Global.Controls.PanelNC
    Friend WithEvents PanelNcB As Global.Controls.PanelNC
    Friend WithEvents FilterPanel As Global.Controls.PanelNC
    Friend WithEvents ContentPanel As Global.Controls.PanelNC
    Friend WithEvents ButtonPanel As Global.Controls.PanelNC
    Friend WithEvents TopPanel As Global.Controls.PanelNC
    Friend WithEvents NavPanel As Global.Controls.PanelNC
    Friend WithEvents SidePanel As Global.Controls.PanelNC
    Friend WithEvents BottomPanel As Global.Controls.PanelNC
    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents TextRuler As Global.TXTextControl.RulerBar
    Friend WithEvents Label As Global.Controls.LabelNC
    Friend WithEvents VersionLabel As Global.Controls.LabelNC
    Friend WithEvents StatusLabel As Global.Controls.LabelNC
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBox As Global.Controls.ComboBoxNC
    Friend WithEvents CheckBox As Global.Controls.CheckBoxNC
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents SecondTimer As System.Windows.Forms.Timer
    Friend WithEvents ThirdTimer As System.Windows.Forms.Timer
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SixthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeventhMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EighthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NinthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowMenuItemA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowMenuItemC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowMenuItemD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowMenuItemE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomMenuItem As System.Windows.Forms.ToolStripMenuItem
    ' Hides the form's own ContextMenu property, which the code does not use.
    Friend Shadows WithEvents ContextMenu As System.Windows.Forms.ContextMenuStrip

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.menuStrip1 = New System.Windows.Forms.MenuStrip() With {.Name = "menuStrip1", .Dock = DockStyle.Fill}
        Me.ContextMenuEdit = New System.Windows.Forms.ContextMenuStrip(Me.components) With {.Name = "ContextMenuEdit"}
        Me.ContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components) With {.Name = "ContextMenu"}
        Me.SuspendLayout()

        ' Menus; the zoom items show the zoom factor that ZoomItemClick reads from their text.
        Me.Menu_File = NewMenuItem("Menu_File")
        Me.Menu_Edit = NewMenuItem("Menu_Edit")
        Me.Menu_View = NewMenuItem("Menu_View")
        Me.WindowMenuItemA = NewMenuItem("WindowMenuItemA")
        Me.Menu_Help = NewMenuItem("Menu_Help")
        Me.ClickMenuItem3 = NewMenuItem("ClickMenuItem3")
        Me.TenthMenuItem = NewMenuItem("TenthMenuItem")
        Me.MenuItem = NewMenuItem("MenuItem")
        Me.ClickMenuItem6 = NewMenuItem("ClickMenuItem6")
        Me.MenuFileOpenInNewWindow = NewMenuItem("MenuFileOpenInNewWindow")
        Me.Separator4 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "Separator4"}
        Me.RecentFilesClearItem = NewMenuItem("RecentFilesClearItem")
        Me.FavoritesMenuItem = NewMenuItem("FavoritesMenuItem")
        Me.FavoritesClearItem = NewMenuItem("FavoritesClearItem")
        Me.WindowMenuItemE = NewMenuItem("WindowMenuItemE")
        Me.ClickMenuItem2 = NewMenuItem("ClickMenuItem2")
        Me.SaveMenuItem = NewMenuItem("SaveMenuItem")
        Me.CurrentsClearItem = NewMenuItem("CurrentsClearItem")
        Me.CurrentsSaveItem = NewMenuItem("CurrentsSaveItem")
        Me.openMenuItem = NewMenuItem("openMenuItem")
        Me.CurrentsMenuItem = NewMenuItem("CurrentsMenuItem")
        Me.ClickMenuItem4 = NewMenuItem("ClickMenuItem4")
        Me.MenuFileExit = NewMenuItem("MenuFileExit")
        Me.FavoritesAddItem = NewMenuItem("FavoritesAddItem")
        Me.FavoritesRemoveItem = NewMenuItem("FavoritesRemoveItem")
        Me.ExportMenuItem = NewMenuItem("ExportMenuItem")
        Me.ExportCsvItem = NewMenuItem("ExportCsvItem")
        Me.ExportPdfItem = NewMenuItem("ExportPdfItem")
        Me.Menu_Edit_Delete = NewMenuItem("Menu_Edit_Delete")
        Me.PrintPreviewItem = NewMenuItem("PrintPreviewItem")
        Me.ViewMenuItem = NewMenuItem("ViewMenuItem")
        Me.ViewZoomItem = NewMenuItem("ViewZoomItem")
        Me.ClickMenuItem5 = NewMenuItem("ClickMenuItem5")
        Me.FourthMenuItem = NewMenuItem("FourthMenuItem")
        Me.Separator8 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "Separator8"}
        Me.HelpMenuItem = NewMenuItem("HelpMenuItem")
        Me.FileMenuItem = NewMenuItem("FileMenuItem")
        Me.MenuViewStatusBar = NewMenuItem("MenuViewStatusBar")
        Me.MenuViewHorizontalRuler = NewMenuItem("MenuViewHorizontalRuler")
        Me.ThirdMenuItem = NewMenuItem("ThirdMenuItem")
        Me.WindowMenuItemC = NewMenuItem("WindowMenuItemC")
        Me.WindowMenuItemD = NewMenuItem("WindowMenuItemD")
        Me.HelpMenu = NewMenuItem("HelpMenu")
        Me.MenuViewPageLayout = NewMenuItem("MenuViewPageLayout")
        Me.MenuSeparator8 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "MenuSeparator8"}
        Me.MenuItem2 = NewMenuItem("MenuItem2")
        Me.SecondMenuItem = NewMenuItem("SecondMenuItem")
        Me.PrintMenuItem = NewMenuItem("PrintMenuItem")
        Me.SaveMenuItem2 = NewMenuItem("SaveMenuItem2")
        Me.ExitMenuItem = NewMenuItem("ExitMenuItem")
        Me.MenuViewZoom = NewMenuItem("MenuViewZoom")
        Me.MenuViewZoom25 = New System.Windows.Forms.ToolStripMenuItem("25") With {.Name = "MenuViewZoom25"}
        Me.MenuViewZoom50 = New System.Windows.Forms.ToolStripMenuItem("50") With {.Name = "MenuViewZoom50"}
        Me.MenuViewZoom75 = New System.Windows.Forms.ToolStripMenuItem("75") With {.Name = "MenuViewZoom75"}
        Me.MenuViewZoom100 = New System.Windows.Forms.ToolStripMenuItem("100") With {.Name = "MenuViewZoom100"}
        Me.MenuViewZoom125 = New System.Windows.Forms.ToolStripMenuItem("125") With {.Name = "MenuViewZoom125"}
        Me.MenuViewZoom150 = New System.Windows.Forms.ToolStripMenuItem("150") With {.Name = "MenuViewZoom150"}
        Me.MenuViewZoom200 = New System.Windows.Forms.ToolStripMenuItem("200") With {.Name = "MenuViewZoom200"}
        Me.Menu_Window_PASSHome = NewMenuItem("Menu_Window_PASSHome")
        Me.Menu_Window_Output = NewMenuItem("Menu_Window_Output")
        Me.Menu_Window_OutputGallery = NewMenuItem("Menu_Window_OutputGallery")
        Me.Menu_Window_OutputSpreadsheet = NewMenuItem("Menu_Window_OutputSpreadsheet")
        Me.Menu_Window_Separator2 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "Menu_Window_Separator2"}
        Me.Menu_Window_OutputSaved1 = NewMenuItem("Menu_Window_OutputSaved1")
        Me.Menu_Window_OutputSaved2 = NewMenuItem("Menu_Window_OutputSaved2")
        Me.Menu_Window_OutputSaved3 = NewMenuItem("Menu_Window_OutputSaved3")
        Me.Menu_Window_OutputSaved4 = NewMenuItem("Menu_Window_OutputSaved4")
        Me.Menu_Window_OutputSaved5 = NewMenuItem("Menu_Window_OutputSaved5")
        Me.Menu_Window_Favorites = NewMenuItem("Menu_Window_Favorites")
        Me.Menu_Window_Recent = NewMenuItem("Menu_Window_Recent")
        Me.Menu_Window_Separator = New System.Windows.Forms.ToolStripSeparator() With {.Name = "Menu_Window_Separator"}
        Me.Menu_Window_Last1 = NewMenuItem("Menu_Window_Last1")
        Me.Menu_Window_Last2 = NewMenuItem("Menu_Window_Last2")
        Me.Menu_Window_Last3 = NewMenuItem("Menu_Window_Last3")
        Me.Menu_Window_Last4 = NewMenuItem("Menu_Window_Last4")
        Me.Menu_Window_Last5 = NewMenuItem("Menu_Window_Last5")
        Me.Menu_Window_Last6 = NewMenuItem("Menu_Window_Last6")
        Me.Menu_Help_OutputHelp = NewMenuItem("Menu_Help_OutputHelp")
        Me.Menu_Help_ViewPDF_Output = NewMenuItem("Menu_Help_ViewPDF_Output")
        ' The shared Help items; InitializeMainMenu joins them to HelpMenuClicked, which serves them by name.
        Me.Menu_Help_ViewPDF = NewMenuItem("Menu_Help_ViewPDF")
        Me.Menu_Help_ViewPDF_QuickStart = NewMenuItem("Menu_Help_ViewPDF_QuickStart")
        Me.Menu_Help_ViewPDF_References = NewMenuItem("Menu_Help_ViewPDF_References")
        Me.Menu_Help_MoreHelp = NewMenuItem("Menu_Help_MoreHelp")
        Me.Menu_Help_MoreHelp_QuickStart = NewMenuItem("Menu_Help_MoreHelp_QuickStart")
        Me.Menu_Help_MoreHelp_References = NewMenuItem("Menu_Help_MoreHelp_References")
        Me.Menu_Help_Support = NewMenuItem("Menu_Help_Support")
        Me.Menu_Help_Updates = NewMenuItem("Menu_Help_Updates")
        Me.Menu_Help_Citation = NewMenuItem("Menu_Help_Citation")
        Me.Menu_Help_ContactUs = NewMenuItem("Menu_Help_ContactUs")
        Me.Menu_Help_PurchaseInfo = NewMenuItem("Menu_Help_PurchaseInfo")
        Me.Menu_Help_SerialNumber = NewMenuItem("Menu_Help_SerialNumber")
        Me.Menu_Help_About = NewMenuItem("Menu_Help_About")
        Me.ClickMenuItem8 = NewMenuItem("ClickMenuItem8")
        Me.ClickMenuItem9 = NewMenuItem("ClickMenuItem9")
        Me.ContextMenuEditCut = NewMenuItem("ContextMenuEditCut")
        Me.ContextMenuEditCopy = NewMenuItem("ContextMenuEditCopy")
        Me.ContextMenuEditPaste = NewMenuItem("ContextMenuEditPaste")
        Me.ClickMenuItem11 = NewMenuItem("ClickMenuItem11")
        Me.ClickMenuItem12 = NewMenuItem("ClickMenuItem12")
        Me.ClickMenuItem14 = NewMenuItem("ClickMenuItem14")
        Me.ClickMenuItem15 = NewMenuItem("ClickMenuItem15")
        Me.ClickMenuItem10 = NewMenuItem("ClickMenuItem10")
        Me.ClickMenuItem13 = NewMenuItem("ClickMenuItem13")
        Me.Separator7 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "Separator7"}
        Me.ClickMenuItem7 = NewMenuItem("ClickMenuItem7")
        Me.SixthMenuItem = NewMenuItem("SixthMenuItem")
        Me.NinthMenuItem = NewMenuItem("NinthMenuItem")
        Me.SeventhMenuItem = NewMenuItem("SeventhMenuItem")
        Me.EighthMenuItem = NewMenuItem("EighthMenuItem")
        Me.ZoomMenuItem = NewMenuItem("ZoomMenuItem")
        Me.PrintMenuItem2 = NewMenuItem("PrintMenuItem2")
        Me.menuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_File, Me.Menu_Edit, Me.Menu_View, Me.WindowMenuItemA, Me.Menu_Help})
        Me.Menu_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClickMenuItem3, Me.TenthMenuItem, Me.MenuItem, Me.ClickMenuItem6, Me.MenuFileOpenInNewWindow, Me.Separator4, Me.RecentFilesClearItem, Me.FavoritesMenuItem, Me.FavoritesClearItem, Me.WindowMenuItemE, Me.ClickMenuItem2, New System.Windows.Forms.ToolStripSeparator(), Me.SaveMenuItem, Me.CurrentsClearItem, Me.CurrentsSaveItem, New System.Windows.Forms.ToolStripSeparator(), Me.openMenuItem, Me.CurrentsMenuItem, New System.Windows.Forms.ToolStripSeparator(), Me.ClickMenuItem4, Me.MenuFileExit})
        Me.Menu_Edit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FavoritesAddItem, Me.FavoritesRemoveItem, New System.Windows.Forms.ToolStripSeparator(), Me.ExportMenuItem, Me.ExportCsvItem, Me.ExportPdfItem, Me.Menu_Edit_Delete, Me.PrintPreviewItem, New System.Windows.Forms.ToolStripSeparator(), Me.ViewMenuItem, Me.ViewZoomItem, New System.Windows.Forms.ToolStripSeparator(), Me.ClickMenuItem5, Me.FourthMenuItem, Me.Separator7, Me.ClickMenuItem7})
        Me.Menu_View.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.MenuViewStatusBar, Me.MenuViewHorizontalRuler, Me.ThirdMenuItem, Me.WindowMenuItemC, Me.WindowMenuItemD, New System.Windows.Forms.ToolStripSeparator(), Me.HelpMenu, Me.MenuViewPageLayout, Me.MenuSeparator8, Me.MenuItem2, Me.SecondMenuItem, New System.Windows.Forms.ToolStripSeparator(), Me.PrintMenuItem, Me.SaveMenuItem2, Me.ExitMenuItem, Me.MenuViewZoom})
        Me.MenuViewZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuViewZoom25, Me.MenuViewZoom50, Me.MenuViewZoom75, Me.MenuViewZoom100, Me.MenuViewZoom125, Me.MenuViewZoom150, Me.MenuViewZoom200})
        Me.WindowMenuItemA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Window_PASSHome, Me.Menu_Window_Output, Me.Menu_Window_OutputGallery, Me.Menu_Window_OutputSpreadsheet, Me.Menu_Window_Separator2, Me.Menu_Window_OutputSaved1, Me.Menu_Window_OutputSaved2, Me.Menu_Window_OutputSaved3, Me.Menu_Window_OutputSaved4, Me.Menu_Window_OutputSaved5, Me.Menu_Window_Favorites, Me.Menu_Window_Recent, Me.Menu_Window_Separator, Me.Menu_Window_Last1, Me.Menu_Window_Last2, Me.Menu_Window_Last3, Me.Menu_Window_Last4, Me.Menu_Window_Last5, Me.Menu_Window_Last6})
        Me.Menu_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Help_OutputHelp, Me.Menu_Help_ViewPDF_Output, Me.Menu_Help_ViewPDF, Me.Menu_Help_MoreHelp, New System.Windows.Forms.ToolStripSeparator(), Me.Menu_Help_Support, Me.Menu_Help_Updates, Me.Menu_Help_Citation, New System.Windows.Forms.ToolStripSeparator(), Me.Menu_Help_ContactUs, Me.Menu_Help_PurchaseInfo, Me.Menu_Help_SerialNumber, Me.Menu_Help_About})
        Me.Menu_Help_ViewPDF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Help_ViewPDF_QuickStart, Me.Menu_Help_ViewPDF_References})
        Me.Menu_Help_MoreHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Help_MoreHelp_QuickStart, Me.Menu_Help_MoreHelp_References})
        Me.ContextMenuEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClickMenuItem8, Me.ClickMenuItem9, New System.Windows.Forms.ToolStripSeparator(), Me.ContextMenuEditCut, Me.ContextMenuEditCopy, Me.ContextMenuEditPaste, Me.ClickMenuItem11, Me.ClickMenuItem12, New System.Windows.Forms.ToolStripSeparator(), Me.ClickMenuItem14, Me.ClickMenuItem15, New System.Windows.Forms.ToolStripSeparator(), Me.ClickMenuItem10, Me.ClickMenuItem13, Me.Separator8, Me.HelpMenuItem})
        Me.ContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SixthMenuItem, Me.NinthMenuItem, Me.SeventhMenuItem, Me.EighthMenuItem, New System.Windows.Forms.ToolStripSeparator(), Me.ZoomMenuItem, Me.PrintMenuItem2})
        AddHandler Me.ClickMenuItem3.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.TenthMenuItem.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.ClickMenuItem6.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.MenuFileOpenInNewWindow.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.RecentFilesClearItem.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.FavoritesMenuItem.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.FavoritesClearItem.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.WindowMenuItemE.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.ClickMenuItem2.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.SaveMenuItem.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.CurrentsClearItem.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.CurrentsSaveItem.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.openMenuItem.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.CurrentsMenuItem.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.ClickMenuItem4.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.MenuFileExit.Click, AddressOf Me.OnMenuItemClick
        AddHandler Me.FavoritesAddItem.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.FavoritesRemoveItem.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ExportMenuItem.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ExportCsvItem.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ExportPdfItem.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.Menu_Edit_Delete.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.PrintPreviewItem.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ViewMenuItem.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ViewZoomItem.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ClickMenuItem5.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.FourthMenuItem.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.HelpMenuItem.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ClickMenuItem8.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ClickMenuItem9.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ContextMenuEditCut.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ContextMenuEditCopy.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ContextMenuEditPaste.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ClickMenuItem11.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ClickMenuItem12.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ClickMenuItem14.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ClickMenuItem15.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ClickMenuItem10.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ClickMenuItem13.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.ClickMenuItem7.Click, AddressOf Me.EditMenuItemClick
        AddHandler Me.FileMenuItem.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.MenuViewStatusBar.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.MenuViewHorizontalRuler.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.ThirdMenuItem.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.WindowMenuItemC.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.WindowMenuItemD.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.HelpMenu.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.MenuViewPageLayout.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.MenuItem2.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.SecondMenuItem.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.PrintMenuItem.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.SaveMenuItem2.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.ExitMenuItem.Click, AddressOf Me.ViewMenuItemClick
        AddHandler Me.MenuViewZoom25.Click, AddressOf Me.ZoomItemClick
        AddHandler Me.MenuViewZoom50.Click, AddressOf Me.ZoomItemClick
        AddHandler Me.MenuViewZoom75.Click, AddressOf Me.ZoomItemClick
        AddHandler Me.MenuViewZoom100.Click, AddressOf Me.ZoomItemClick
        AddHandler Me.MenuViewZoom125.Click, AddressOf Me.ZoomItemClick
        AddHandler Me.MenuViewZoom150.Click, AddressOf Me.ZoomItemClick
        AddHandler Me.MenuViewZoom200.Click, AddressOf Me.ZoomItemClick
        AddHandler Me.Menu_File.DropDownOpening, AddressOf Me.OnRecentFilesOpening
        AddHandler Me.Menu_Edit.DropDownOpening, AddressOf Me.EditMenuOpening
        AddHandler Me.Menu_View.DropDownOpening, AddressOf Me.OnViewMenuOpening
        AddHandler Me.MenuViewZoom.DropDownOpening, AddressOf Me.UpdateZoomMenuChecks
        AddHandler Me.ContextMenuEdit.Opening, AddressOf Me.ContextMenuOpening

        ' The menu bar, with the button that shows and hides the tool bar at its right.
        Me.Panel8 = New Global.Controls.PanelNC() With {.Name = "Panel8", .Dock = DockStyle.Top, .Height = 26}
        Me.Button = New Global.Controls.ButtonNC() With {.Name = "Button", .Dock = DockStyle.Right, .Width = 30, .FlatStyle = FlatStyle.Flat, .Image = Global.Charting.ImageResources.ToggleToolbar1}
        Me.Button.FlatAppearance.BorderSize = 0
        AddHandler Me.Button.Click, AddressOf Me.HandleToolbarThreeToggle
        AddHandler Me.Button.MouseEnter, AddressOf Me.SetToolbarThreeIcon
        AddHandler Me.Button.MouseLeave, AddressOf Me.SetToolbarOneIcon
        AddHandler Me.Button.MouseDown, AddressOf Me.SetToolbarTwoIcon
        Me.Panel8.Controls.Add(Me.menuStrip1)
        Me.Panel8.Controls.Add(Me.Button)

        ' The tool bar. ArrangeControls hides what comes too near the help buttons at its right;
        ' NavPanel stands in its place while it is hidden.
        Me.PrimaryPanel = New Global.Controls.PanelNC() With {.Name = "PrimaryPanel", .Dock = DockStyle.Top, .Size = New Size(1000, 40)}
        Me.NavPanel = New Global.Controls.PanelNC() With {.Name = "NavPanel", .Dock = DockStyle.Top, .Height = 6, .Visible = False}
        Me.FirstButton = NewToolbarButton("FirstButton", 4, Global.Charting.ImageResources.OutputIcon.ToBitmap())
        Me.SecondButton2 = NewToolbarButton("SecondButton2", 44, Global.Charting.ImageResources.File_Print)
        Me.SixthButton = NewToolbarButton("SixthButton", 84, Global.Charting.ImageResources.Edit_Copy)
        Me.ThirdButton = NewToolbarButton("ThirdButton", 124, Global.Charting.ImageResources.Variable_Selection_Button)
        Me.ContentPanel = New Global.Controls.PanelNC() With {.Name = "ContentPanel", .Location = New Point(164, 4), .Size = New Size(4, 36)}
        Me.SecondButton = NewToolbarButton("SecondButton", 172, Global.Charting.ImageResources.Procs_Favorites_SendtoFavorites)
        Me.CheckBox = New Global.Controls.CheckBoxNC() With {.Name = "CheckBox", .Location = New Point(212, 12), .AutoSize = True, .Text = "CheckBox"}
        AddHandler Me.CheckBox.Click, AddressOf Me.OnPrimaryButtonClick
        Me.SeventhButton = NewToolbarButton("SeventhButton", 320, Global.Charting.ImageResources.Window_Home)
        Me.RecentButton = New Global.Controls.DropDownButtonOrange() With {.Name = "RecentButton", .Location = New Point(360, 4), .Size = New Size(48, 36), .Image = Global.Charting.ImageResources.Procs_Recent}
        Me.FavoritesButton = New Global.Controls.DropDownButtonOrange() With {.Name = "FavoritesButton", .Location = New Point(412, 4), .Size = New Size(48, 36), .Image = Global.Charting.ImageResources.Procs_Favorites}
        Me.CurrentButton = New Global.Controls.DropDownButtonOrange() With {.Name = "CurrentButton", .Location = New Point(464, 4), .Size = New Size(48, 36), .Image = Global.Charting.ImageResources.Procs_Favorites_SendtoFavorites}
        AddHandler Me.RecentButton.ButtonClicked, AddressOf Global.Charting.MenuCommands.RecentListSelected
        AddHandler Me.FavoritesButton.ButtonClicked, AddressOf Global.Charting.MenuCommands.FavoritesListSelected
        AddHandler Me.CurrentButton.ButtonClicked, AddressOf Global.Charting.MenuCommands.CurrentsListSelected
        Me.ThirdButton2 = NewToolbarButton("ThirdButton2", 520, Global.Charting.ImageResources.Window_Output)
        Me.OutputButton = NewToolbarButton("OutputButton", 560, Global.Charting.ImageResources.Window_Gallery)
        Me.SidePanel = New Global.Controls.PanelNC() With {.Name = "SidePanel", .Dock = DockStyle.Right, .Width = 4}
        ' The PDF button stands left of the help button: ArrangeControls keeps the shown tool-bar controls clear of it.
        Me.NinthButton = NewToolbarButton("NinthButton", 956, Global.Charting.ImageResources.Help_Small)
        Me.EighthButton = NewToolbarButton("EighthButton", 916, Global.Charting.ImageResources.HelpPDF_Small)
        Me.NinthButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.EighthButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.PrimaryPanel.Controls.AddRange(New Control() {Me.FirstButton, Me.SecondButton2, Me.SixthButton, Me.ThirdButton, Me.ContentPanel, Me.SecondButton, Me.CheckBox, Me.SeventhButton, Me.RecentButton, Me.FavoritesButton, Me.CurrentButton, Me.ThirdButton2, Me.OutputButton, Me.SidePanel, Me.EighthButton, Me.NinthButton})
        ' The scaled Load makes the bar 3 pixels higher than its buttons (ArrangeToolbarButtons), so its row
        ' stands 2 pixels from the top.
        For Each c As Control In Me.PrimaryPanel.Controls
            c.Top -= 2
        Next

        ' The page and zoom bar, shown and hidden with TopPanel and BottomPanel. PanelNcB holds
        ' the page buttons, which only the page view shows; Panel_Fit the fit buttons, so ArrangeControls
        ' leaves Fit to Window as SetViewMode sets it.
        Me.TopPanel = New Global.Controls.PanelNC() With {.Name = "TopPanel", .Dock = DockStyle.Top, .Height = 2}
        Me.SecondaryPanel = New Global.Controls.PanelNC() With {.Name = "SecondaryPanel", .Dock = DockStyle.Top, .Height = 34}
        Me.BottomPanel = New Global.Controls.PanelNC() With {.Name = "BottomPanel", .Dock = DockStyle.Bottom, .Height = 4}
        Me.Label = New Global.Controls.LabelNC() With {.Name = "Label", .Location = New Point(6, 9), .Size = New Size(150, 18)}
        Me.PanelNcB = New Global.Controls.PanelNC() With {.Name = "PanelNcB", .Location = New Point(170, 0), .Size = New Size(72, 34)}
        Me.FifthButton2 = NewToolbarButton("FifthButton2", 0, Global.Charting.ImageResources.Panel_Collapse_Light)
        Me.FourthButton = NewToolbarButton("FourthButton", 36, Global.Charting.ImageResources.Panel_Expand_Light)
        Me.FifthButton2.Size = New Size(32, 28)
        Me.FourthButton.Size = New Size(32, 28)
        Me.PanelNcB.Controls.AddRange(New Control() {Me.FifthButton2, Me.FourthButton})
        Me.MinimizeButton = NewToolbarButton("MinimizeButton", 256, Global.Charting.ImageResources.Quick_Fills)
        Me.CloseButton = NewToolbarButton("CloseButton", 292, Global.Charting.ImageResources.File_PrintPreview)
        Me.ButtonOrange = NewToolbarButton("ButtonOrange", 0, Global.Charting.ImageResources.Quick_Lines)
        Me.FourteenthButton = NewToolbarButton("FourteenthButton", 36, Global.Charting.ImageResources.Panel_Expand_Dark)
        Me.FifthButton = NewToolbarButton("FifthButton", 72, Global.Charting.ImageResources.Panel_Collapse_Dark)
        Me.Panel_Fit = New Global.Controls.PanelNC() With {.Name = "Panel_Fit", .Location = New Point(340, 0), .Size = New Size(104, 34)}
        Me.Panel_Fit.Controls.AddRange(New Control() {Me.ButtonOrange, Me.FourteenthButton, Me.FifthButton})
        For Each b As Global.Controls.ButtonOrange In New Global.Controls.ButtonOrange() {Me.MinimizeButton, Me.CloseButton, Me.ButtonOrange, Me.FourteenthButton, Me.FifthButton}
            b.Size = New Size(32, 28)
        Next
        Me.FirstNcButton = NewZoomButton("FirstNcButton", 460, Global.Charting.ImageResources.Zoom_Minus_White)
        ' The slider's steps are the zoom buttons' steps on it, 10 ticks held and 100 below 100% clicked (a step of 1 tick,
        ' 0.1% below 100% and a third of a percent above, the zoom, in whole percent, rounds back).
        Me.zoomTrackBar = New System.Windows.Forms.TrackBar() With {.Name = "zoomTrackBar", .Location = New Point(488, 2), .Size = New Size(160, 30), .Minimum = 100, .Maximum = 1900, .Value = 1000, .TickStyle = TickStyle.None, .SmallChange = 10, .LargeChange = 100}
        Me.SecondNcButton = NewZoomButton("SecondNcButton", 652, Global.Charting.ImageResources.Zoom_Plus_White)
        Me.ComboBox = New Global.Controls.ComboBoxNC() With {.Name = "ComboBox", .Location = New Point(684, 6), .Width = 70}
        AddHandler Me.FirstNcButton.MouseEnter, AddressOf Me.ZoomMinusEnter
        AddHandler Me.FirstNcButton.MouseLeave, AddressOf Me.ZoomMinusLeave
        AddHandler Me.FirstNcButton.MouseDown, AddressOf Me.ZoomMinusMouseDown
        AddHandler Me.FirstNcButton.MouseUp, AddressOf Me.ZoomMinusMouseUp
        AddHandler Me.FirstNcButton.MouseCaptureChanged, AddressOf Me.ZoomMinusMouseUp
        AddHandler Me.SecondNcButton.MouseEnter, AddressOf Me.ZoomPlusEnter
        AddHandler Me.SecondNcButton.MouseLeave, AddressOf Me.ZoomPlusLeave
        AddHandler Me.SecondNcButton.MouseDown, AddressOf Me.ZoomPlusMouseDown
        AddHandler Me.SecondNcButton.MouseUp, AddressOf Me.ZoomPlusMouseUp
        AddHandler Me.SecondNcButton.MouseCaptureChanged, AddressOf Me.ZoomPlusMouseUp
        AddHandler Me.zoomTrackBar.ValueChanged, AddressOf Me.ZoomSpinLeave
        AddHandler Me.ComboBox.KeyPress, AddressOf Me.ZoomComboKeyPress
        AddHandler Me.ComboBox.Enter, AddressOf Me.ZoomComboFocusChanged
        Me.SecondaryPanel.Controls.AddRange(New Control() {Me.Label, Me.PanelNcB, Me.MinimizeButton, Me.CloseButton, Me.Panel_Fit, Me.FirstNcButton, Me.zoomTrackBar, Me.SecondNcButton, Me.ComboBox})

        ' The navigation tree on the left, under its heading with the tree buttons; the ruler and
        ' the text control on the right, beside ButtonPanel, the strip that shows the tree button
        ' and the logo while the tree is hidden.
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer() With {.Name = "MainSplitContainer", .Dock = DockStyle.Fill, .Size = New Size(1000, 600), .FixedPanel = FixedPanel.Panel1, .SplitterDistance = 220}
        Me.MainSplitContainer.SuspendLayout()
        AddHandler Me.MainSplitContainer.SplitterMoved, AddressOf Me.OnSplitterMoved
        Me.PanelNavPane = New Global.Controls.PanelNC() With {.Name = "PanelNavPane", .Dock = DockStyle.Top, .Size = New Size(220, 34)}
        Me.StatusLabel = New Global.Controls.LabelNC() With {.Name = "StatusLabel", .Location = New Point(4, 9), .AutoSize = True}
        Me.EleventhButton = NewToolbarButton("EleventhButton", 100, Global.Charting.ImageResources.TreeCircle_Gold)
        Me.TwelfthButton = NewToolbarButton("TwelfthButton", 136, Global.Charting.ImageResources.TreeCircle_LightBlue)
        Me.ThirteenthButton = NewToolbarButton("ThirteenthButton", 172, Global.Charting.ImageResources.TreeCircle_Blue)
        ' The tree buttons keep to the pane's right edge, so they follow the splitter (OnSplitterMoved hides
        ' those that come near the status label).
        For Each b As Global.Controls.ButtonOrange In New Global.Controls.ButtonOrange() {Me.EleventhButton, Me.TwelfthButton, Me.ThirteenthButton}
            b.Size = New Size(32, 28)
            b.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Next
        Me.PanelNavPane.Controls.AddRange(New Control() {Me.StatusLabel, Me.EleventhButton, Me.TwelfthButton, Me.ThirteenthButton})
        Me.NavigationTree = New System.Windows.Forms.TreeView() With {.Name = "NavigationTree", .Dock = DockStyle.Fill, .HideSelection = False}
        AddHandler Me.NavigationTree.AfterSelect, AddressOf Me.TreeView_AfterSelect
        AddHandler Me.NavigationTree.MouseUp, AddressOf Me.TreeView_MouseUp
        Me.VersionLabel = New Global.Controls.LabelNC() With {.Name = "VersionLabel", .Dock = DockStyle.Bottom, .Height = 18}
        Me.MainSplitContainer.Panel1.Controls.AddRange(New Control() {Me.NavigationTree, Me.PanelNavPane, Me.VersionLabel})
        Me.ButtonPanel = New Global.Controls.PanelNC() With {.Name = "ButtonPanel", .Dock = DockStyle.Left, .Width = 31}
        Me.TenthButton = NewToolbarButton("TenthButton", 0, Global.Charting.ImageResources.TreeCircle_Blue)
        Me.BackButton = NewToolbarButton("BackButton", 0, Global.Charting.ImageResources.Help_Small)
        Me.HomeButton = NewToolbarButton("HomeButton", 0, Global.Charting.ImageResources.HelpPDF_Small)
        Me.TenthButton.Bounds = New Rectangle(0, 4, 30, 30)
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox() With {.Name = "LogoPictureBox", .Bounds = New Rectangle(0, 38, 30, 30), .BackgroundImage = Global.Charting.ImageResources.OutputIcon.ToBitmap(), .BackgroundImageLayout = ImageLayout.Zoom}
        ' The strip holds only the two controls SetTreeViewVisible hides as it narrows the strip to 10 pixels; the
        ' help and PDF twins of the tool bar's NinthButton and EighthButton stand on no container.
        Me.ButtonPanel.Controls.AddRange(New Control() {Me.TenthButton, Me.LogoPictureBox})
        Me.FilterPanel = New Global.Controls.PanelNC() With {.Name = "FilterPanel", .Dock = DockStyle.Fill, .BackColor = Color.Gray}
        Me.TextRuler = New Global.TXTextControl.RulerBar() With {.Name = "TextRuler", .Dock = DockStyle.Top}
        Me.textControl1 = New Global.TXTextControl.TextControl() With {.Name = "textControl1", .Dock = DockStyle.Fill, .ContextMenuStrip = Me.ContextMenuEdit}
        Me.FilterPanel.Controls.AddRange(New Control() {Me.textControl1, Me.TextRuler})
        Me.MainSplitContainer.Panel2.Controls.AddRange(New Control() {Me.FilterPanel, Me.ButtonPanel})

        ' Every tool-bar button goes through DispatchButtonClick, which picks the command by name.
        For Each b As Global.Controls.ButtonOrange In New Global.Controls.ButtonOrange() {Me.FirstButton, Me.SecondButton2, Me.SixthButton, Me.FifthButton2, Me.FourthButton, Me.ThirdButton, Me.SeventhButton, Me.NinthButton, Me.BackButton, Me.EighthButton, Me.HomeButton, Me.ThirteenthButton, Me.TenthButton, Me.EleventhButton, Me.TwelfthButton, Me.FourteenthButton, Me.ButtonOrange, Me.FifthButton, Me.SecondButton, Me.ThirdButton2, Me.OutputButton, Me.CloseButton, Me.MinimizeButton}
            AddHandler b.Click, AddressOf Me.DispatchButtonClick
        Next

        ' The timers that rebuild the tree and follow scrolling and the input position.
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.SecondTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ThirdTimer = New System.Windows.Forms.Timer(Me.components)
        AddHandler Me.Timer.Tick, AddressOf Me.BackTimer_Tick
        AddHandler Me.SecondTimer.Tick, AddressOf Me.Timer1_Tick
        AddHandler Me.ThirdTimer.Tick, AddressOf Me.TimerScrollBar_Tick

        ' The form. Controls docked later sit nearer the edge.
        Me.AutoScaleMode = AutoScaleMode.None
        Me.ClientSize = New Size(1000, 760)
        Me.Controls.Add(Me.MainSplitContainer)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.SecondaryPanel)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.NavPanel)
        Me.Controls.Add(Me.PrimaryPanel)
        Me.Controls.Add(Me.Panel8)
        ' After the text (the window's first stop), Tab takes the strips docked at the top from the top down (the tool bar
        ' toggle in the menu bar, the tool bar, the page and zoom bar), and the tree's heading before the tree.
        For Each strips As Control() In {New Control() {Me.MainSplitContainer, Me.Panel8, Me.PrimaryPanel, Me.SecondaryPanel}, New Control() {Me.PanelNavPane, Me.NavigationTree}}
            For i As Integer = 0 To strips.Length - 1 : strips(i).TabIndex = i : Next
        Next
        Me.MainMenuStrip = Me.menuStrip1
        Me.Name = "OutputFrm"
        Me.MainSplitContainer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>A square orange button at the given left edge.</summary>
    Private Shared Function NewToolbarButton(ByVal name As String, ByVal left As Integer, ByVal image As System.Drawing.Image) As Global.Controls.ButtonOrange
        Return New Global.Controls.ButtonOrange() With {.Name = name, .Location = New Point(left, 4), .Size = New Size(36, 36), .Image = image}
    End Function

    ''' <summary>A flat zoom button that shows its picture as BackgroundImage, as the zoom handlers
    ''' set it.</summary>
    Private Shared Function NewZoomButton(ByVal name As String, ByVal left As Integer, ByVal image As System.Drawing.Image) As Global.Controls.ButtonNC
        Dim button As New Global.Controls.ButtonNC() With {.Name = name, .Location = New Point(left, 5), .Size = New Size(24, 24), .FlatStyle = FlatStyle.Flat, .BackgroundImage = image, .BackgroundImageLayout = ImageLayout.Zoom}
        button.FlatAppearance.BorderSize = 0
        Return button
    End Function

End Class
End Namespace
