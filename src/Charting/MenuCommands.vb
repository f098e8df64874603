' Attaches shared click handlers, icons and Window-list slots to a form's menus.
' InitializeMainMenu takes a form late-bound. Procedure and Tools items are wired only for a
' PanelFrm or the main form, while Help items and the seventeen Window slots are wired for any
' form. Window items are first stored by slot number into an indexed form property, then read
' back, so WindowMenuItemClicked is attached only to slots that hold an item. Panel layout is
' applied after all menu wiring.
Namespace Charting
''' <summary>
''' The handlers wired here, such as WindowMenuItemClicked and HelpMenuClicked, are defined in this
''' module's other part.
''' </summary>
Friend Module MenuCommands
    ''' <summary>
    ''' Late-bound on purpose: d is either the main window or a panel window, and both must expose
    ''' every Menu_ member used here as Public, or the call fails at run time.
    ''' </summary>
    Public Sub InitializeMainMenu(ByVal d As Object)
        ' The procedure menus and the Tools menu are wired only for a PanelFrm or the main form itself;
        ' the Help menu and window list below are wired for any form passed in.
        If TypeOf d Is PASS_2010.PanelFrm Or d Is My.Forms.PassFrm Then
            ' Each direct child of the Procedures menu, and then of the Tools menu, goes to
            ' WireClickHandlers with its own MenuAction value.
            For Each e As ToolStripItem In CType(d.Menu_Procedures, ToolStripMenuItem).DropDownItems
                MenuIcons.WireClickHandlers(e, MenuIcons.MenuAction.OptionThree)
            Next

            For Each e As ToolStripItem In CType(d.Menu_Tools, ToolStripMenuItem).DropDownItems
                MenuIcons.WireClickHandlers(e, MenuIcons.MenuAction.OptionFour)
            Next

            MenuIcons.SetIconByIndex(CType(d.Menu_Tools_Simulator, ToolStripMenuItem), 199)
            MenuIcons.SetIconByIndex(CType(d.Menu_Tools_ChiSquare, ToolStripMenuItem), 138)
            MenuIcons.SetIconByIndex(CType(d.Menu_Tools_Means2Sm, ToolStripMenuItem), 75)
            MenuIcons.SetIconByIndex(CType(d.Menu_Tools_ORProp, ToolStripMenuItem), 144)
            MenuIcons.SetIconByIndex(CType(d.Menu_Tools_SDEstimator, ToolStripMenuItem), 137)
            MenuIcons.SetIconByIndex(CType(d.Menu_Tools_SurvivalConversion, ToolStripMenuItem), 305)
            MenuIcons.SetIconByIndex(CType(d.Menu_Tools_Macros_Play, ToolStripMenuItem), 305)
            ' Runs after the Tools items have been wired and given icons.
            MacroRunner.UpdateMenuItem(CType(d.Menu_Tools, ToolStripMenuItem))

        End If

        'Add shared handlers to main menu items in each form
        For Each e As ToolStripItem In CType(d.Menu_Help, ToolStripMenuItem).DropDownItems
            ' Help items get OptionSix on every form, and HelpMenuClicked accepts item names from
            ' both the main and the panel form.
            MenuIcons.WireClickHandlers(e, MenuIcons.MenuAction.OptionSix)
        Next

        ' Slots 0 to 16 of an indexed property receive the Window items in a fixed order. The
        ' property is named by a resource string and set late-bound by index. The loop below reads
        ' the same slots back, so both ranges must stay equal.
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 0, d.Menu_Window_PASSHome)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 1, d.Menu_Window_Output)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 2, d.Menu_Window_OutputGallery)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 3, d.Menu_Window_OutputSpreadsheet)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 4, d.Menu_Window_OutputSaved1)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 5, d.Menu_Window_OutputSaved2)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 6, d.Menu_Window_OutputSaved3)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 7, d.Menu_Window_OutputSaved4)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 8, d.Menu_Window_OutputSaved5)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 9, d.Menu_Window_Favorites)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 10, d.Menu_Window_Recent)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 11, d.Menu_Window_Last1)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 12, d.Menu_Window_Last2)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 13, d.Menu_Window_Last3)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 14, d.Menu_Window_Last4)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 15, d.Menu_Window_Last5)
        CallByName(d, StringTable5.GetResourceId(321304), CallType.Set, 16, d.Menu_Window_Last6)

        ' Copies a value read from the form, through a property named by a resource string, into a
        ' property of the Recent item and then of the Favorites item. Each item has its own source
        ' property.
        CallByName(d.Menu_Window_Recent, StringTable5.GetResourceId(327846), CallType.Set, CallByName(d, StringTable5.GetResourceId(321108), CallType.Get))
        CallByName(d.Menu_Window_Favorites, StringTable5.GetResourceId(327846), CallType.Set, CallByName(d, StringTable5.GetResourceId(321081), CallType.Get))

        ' A slot holding Nothing gets no handler. Every other slot's item is routed to
        ' WindowMenuItemClicked, which tells the items apart by Name.
        For j As Integer = 0 To 16
            If CallByName(d, StringTable5.GetResourceId(321304), CallType.Get, j) IsNot Nothing Then
                AddHandler CType(CallByName(d, StringTable5.GetResourceId(321304), CallType.Get, j), ToolStripMenuItem).Click, AddressOf WindowMenuItemClicked
            End If
        Next

        ' Only these six Window items get images here; the saved-output and Last items get none.
        MenuIcons.SetIcon(d.Menu_Window_PASSHome, ImageResources.Window_Home, 0.6)
        MenuIcons.SetIcon(d.Menu_Window_Output, ImageResources.Window_Output, 0.6)
        MenuIcons.SetIcon(d.Menu_Window_OutputGallery, ImageResources.Window_Gallery, 0.6)
        MenuIcons.SetIcon(d.Menu_Window_OutputSpreadsheet, ImageResources.Spreadsheet, 0.67)
        MenuIcons.SetIcon(d.Menu_Window_Favorites, ImageResources.Procs_Favorites, 0.6)
        MenuIcons.SetIcon(d.Menu_Window_Recent, ImageResources.Procs_Recent, 0.6)

        ' Panel state is set for three value kinds, then form properties are applied, after all
        ' the menus are wired.
        PanelLayout.SetPanelState(PanelLayout.ValueKind.Zero, d, True)
        PanelLayout.SetPanelState(PanelLayout.ValueKind.One, d, True)
        PanelLayout.SetPanelState(PanelLayout.ValueKind.Two, d, True)
        PanelLayout.SetFormProperties(d)

    End Sub

    ''' <summary>
    ''' HelpMenuClicked passes Support, Updates and PurchaseInfo. OpenHelpDocument also maps Manual
    ''' and Unknown to resource strings.
    ''' </summary>
    Enum HelpTopic
        Support
        Updates
        PurchaseInfo
        Manual
        Unknown
        Other
    End Enum

End Module

End Namespace
