' Routes menu and drop-down selections to the forms and windows they open. The click handlers read
' a form number from the sender's Tag, Name or caption and pass it to
' PanelModule.OpenSelectedForm. The drop-down handlers turn a selected index into the matching
' list item, then either click it or forward it to MenuItemClicked. The named handlers compare the
' sender's Name with item names on the main form (GetPassForm) or the panel form (GetPanelForm),
' so a match depends only on equal names. FindOwningForm climbs from a menu item through its
' drop-downs to the hosting form.
Namespace Charting
Partial Friend Module MenuCommands

    ''' <summary>
    ''' Forwards the CurrentsList item at the selected index to MenuItemClicked as the sender. That
    ''' item must therefore be a ToolStripMenuItem whose Tag holds a form number, and an index
    ''' outside the list throws.
    ''' </summary>
    Public Sub CurrentsListSelected(ByVal d As Object, ByVal e As System.EventArgs)
        Dim g As Integer = CType(d, Controls.DropDownButtonOrange).SelectedIndex()
        MenuItemClicked(My.Forms.GetPassForm().CurrentsList.Items(g), e)
    End Sub

    Public Sub MenuItemClicked(ByVal d As Object, ByVal e As System.EventArgs)
        ' DoEvents lets pending window messages be processed before the wait cursor is shown and
        ' the form is opened; several handlers below start the same way.
        Application.DoEvents()
        PanelModule.ShowWaitCursor()
        ' CInt accepts either a numeric Tag or a numeric string, so 42 and "42" both open form 42;
        ' a non-numeric string throws InvalidCastException.
        Dim g = CInt(CType(d, ToolStripMenuItem).Tag)
        PanelModule.OpenSelectedForm(g)
    End Sub

    ''' <summary>
    ''' A SelectedIndex of -1, meaning nothing is chosen, opens the favorites dialog. Any other
    ''' index clicks that FavoritesList item, which runs whatever Click handlers the item carries.
    ''' </summary>
    Public Sub FavoritesListSelected(ByVal d As Object, ByVal e As System.EventArgs)
        Dim g As Integer = CType(d, Controls.DropDownButtonOrange).SelectedIndex()
        Select Case g
            Case -1
                My.Forms.GetFavoritesForm().ShowFavoritesDialog()
            Case Else
                My.Forms.GetPassForm().FavoritesList.Items(g).PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Has no -1 case, so the selected index must be a valid position in RecentList.Items.
    ''' </summary>
    Public Sub RecentListSelected(ByVal d As Object, ByVal e As System.EventArgs)
        Dim g As Integer = CType(d, Controls.DropDownButtonOrange).SelectedIndex()
        My.Forms.GetPassForm().RecentList.Items(g).PerformClick()
    End Sub

    ''' <summary>
    ''' The Tag's sign chooses the action. A positive value is a form number and -1 opens the
    ''' favorites dialog. Zero or any other negative value is made positive and used as an index
    ''' into AppGlobals.PanelForms, so -3 calls RegisterCurrentProc on PanelForms(3).
    ''' </summary>
    Public Sub WindowTagMenuClicked(ByVal d As Object, ByVal e As System.EventArgs)
        Application.DoEvents()
        PanelModule.ShowWaitCursor()
        Dim g As Integer = CType(d, ToolStripMenuItem).Tag
        If g > 0 Then PanelModule.OpenSelectedForm(g) : Exit Sub
        Select Case g
            Case -1
                My.Forms.GetFavoritesForm().ShowFavoritesDialog()
            Case Else
                AppGlobals.PanelForms(Math.Abs(g)).RegisterCurrentProc()
        End Select


    End Sub
    ''' <summary>
    ''' Passes the Tag straight through with no sign check, so zero or negative Tags also reach
    ''' OpenSelectedForm.
    ''' </summary>
    Public Sub TagMenuClicked(ByVal d As Object, ByVal e As System.EventArgs)
        Application.DoEvents()
        PanelModule.ShowWaitCursor()
        Dim g As Integer = CType(d, ToolStripMenuItem).Tag
        PanelModule.OpenSelectedForm(g)
    End Sub

    Public Sub NamedMenuItemClicked(ByVal d As Object, ByVal e As System.EventArgs)
        Application.DoEvents()
        PanelModule.ShowWaitCursor()
        Dim g As Integer
        Dim h As String = CType(d, ToolStripMenuItem).Name
        Dim m() As String

        ' SplitByAnyChar fills m by reference with the pieces of the item's Name.
        g = TextUtilities.SplitByAnyChar(h, "_", m)
        ' The form number is the second piece of the item name split at "_". A name with fewer pieces
        ' throws IndexOutOfRangeException, and a non-numeric piece throws InvalidCastException.
        Dim i As Integer = CType(m(2), Integer)
        PanelModule.OpenSelectedForm(i)
    End Sub

    ''' <summary>
    ''' Dispatches on the sender's Name. Any item whose Name equals one of the panel form's fixed
    ''' Window items takes that branch, on whichever form the item sits. Names matching none of them
    ''' fall through to a caption lookup.
    ''' </summary>
    Public Sub WindowMenuItemClicked(ByVal d As Object, ByVal e As System.EventArgs)
        Application.DoEvents()
        PanelModule.ShowWaitCursor()
        Dim g As String = CType(d, ToolStripMenuItem).Name
        Select Case g
            Case My.Forms.GetPanelForm().Menu_Window_PASSHome.Name
                ActivateMainWindow()
            Case My.Forms.GetPanelForm().Menu_Window_Output.Name
                MenuIcons.ShowSecondaryOutputWindow()
            Case My.Forms.GetPanelForm().Menu_Window_OutputGallery.Name
                MenuIcons.ShowOutputWindow()
            Case My.Forms.GetPanelForm().Menu_Window_OutputSpreadsheet.Name
                StatTransferBridge.ShowMainForm()
            Case My.Forms.GetPanelForm().Menu_Window_OutputSaved1.Name,
              My.Forms.GetPanelForm().Menu_Window_OutputSaved2.Name,
              My.Forms.GetPanelForm().Menu_Window_OutputSaved3.Name,
              My.Forms.GetPanelForm().Menu_Window_OutputSaved4.Name,
              My.Forms.GetPanelForm().Menu_Window_OutputSaved5.Name
                ' Saved output is matched by caption (listed with its ampersands doubled), starting at slot 1, so
                ' OutputForms(0) is never shown from here. The first window with that caption wins.
                For m = 1 To AppGlobals.OutputForms.Length - 1
                    If Not AppGlobals.OutputForms(m) Is Nothing AndAlso Replace(AppGlobals.OutputForms(m).Text, "&", "&&") = CType(d, ToolStripMenuItem).Text Then
                        AppHelpers.RestoreAndShow(AppGlobals.OutputForms(m))
                        Exit For
                    End If
                Next
            Case Else
                ' Any other Window item is matched by its caption against region record titles 1
                ' to MaxRecords. The matching record's index is the form number, so a title found
                ' at record 7 opens form 7; with no match nothing opens.
                Dim h As String = CType(d, ToolStripMenuItem).Text
                For m = 1 To AppGlobals.MaxRecords
                    If h = AppGlobals.RegionRecords(m).Title Then
                        PanelModule.OpenSelectedForm(m)
                        Exit For
                    End If
                Next
        End Select
        ' Restores the cursor set by ShowWaitCursor after whichever branch ran, unless that branch
        ' threw.
        Cursor.Current = Cursors.Default


    End Sub

    ''' <summary>
    ''' Any exception while opening a tool is caught and its message is shown to the user.
    ''' </summary>
    Public Sub ToolsMenuClicked(ByVal d As Object, ByVal e As System.EventArgs)
        Try

            Application.DoEvents()
            PanelModule.ShowWaitCursor()
            Dim g As String = CType(d, ToolStripMenuItem).Name
            Select Case g
                Case My.Forms.GetPassForm().Menu_Tools_Simulator.Name
                    ' Each tool item maps to a fixed form number. InitializeMainMenu gives the
                    ' same item the icon for that number through SetIconByIndex, for example 199
                    ' for the Simulator.
                    PanelModule.OpenSelectedForm(199)
                Case My.Forms.GetPassForm().Menu_Tools_ChiSquare.Name
                    PanelModule.OpenSelectedForm(138)
                Case My.Forms.GetPassForm().Menu_Tools_ORProp.Name
                    PanelModule.OpenSelectedForm(144)
                Case My.Forms.GetPassForm().Menu_Tools_Means2Sm.Name
                    PanelModule.OpenSelectedForm(75)
                Case My.Forms.GetPassForm().Menu_Tools_SDEstimator.Name
                    PanelModule.OpenSelectedForm(137)
                Case My.Forms.GetPassForm().Menu_Tools_SurvivalConversion.Name
                    PanelModule.OpenSelectedForm(305)
                Case My.Forms.GetPassForm().Menu_Tools_ProbCalculator.Name
                    PanelModule.OpenSelectedForm(72)
                Case My.Forms.GetPassForm().Menu_Tools_Macros_Home.Name
                    ' The macro form is shown and then stored back through SetMacroForm. The cast
                    ' to MacroFrm throws if a different form type comes back, and the Catch below
                    ' reports that.
                    Dim x As Form = My.Forms.GetMacroForm()
                    AppHelpers.RestoreAndShow(x)
                    My.Forms.SetMacroForm(CType(x, PASS_2010.MacroFrm))
                Case My.Forms.GetPassForm().Menu_Tools_Macros_Play.Name
                    MacroRunner.CheckMacroFile()
            End Select

        Catch ex As Exception
            ' Reset before MsgBox, because the box blocks and the reset after End Try would only
            ' run once it is closed.
            Cursor.Current = Cursors.Default
            MsgBox(ex.Message)

        End Try
        ' Runs on both the normal path and the caught path.
        Cursor.Current = Cursors.Default


    End Sub
    ''' <summary>
    ''' Most cases list both the main and the panel form item names, so one handler serves both
    ''' menus. Citation, contact and purchase items are listed under the main form's names, which
    ''' the panel's items share.
    ''' </summary>
    Public Sub HelpMenuClicked(ByVal d As Object, ByVal e As System.EventArgs)
        Try
            Application.DoEvents()
            Dim g As String = CType(d, ToolStripMenuItem).Name
            ' Unlike the other named handlers, this one sets no wait cursor. A name that matches
            ' no case does nothing.
            Select Case g
                Case My.Forms.GetPassForm().Menu_Help_MoreHelp_QuickStart.Name, My.Forms.GetPanelForm().Menu_Help_MoreHelp_QuickStart.Name

                    ' QuickStart and References items hand a resource string to
                    ' ApplyLabelTemplate, while the ViewPDF items pass theirs to
                    ' ShellHelper.OpenPath.
                    LabelFormatter.ApplyLabelTemplate(StringTable5.GetResourceId(327863), 0)

                Case My.Forms.GetPassForm().Menu_Help_MoreHelp_References.Name, My.Forms.GetPanelForm().Menu_Help_MoreHelp_References.Name
                    LabelFormatter.ApplyLabelTemplate(StringTable5.GetResourceId(327880), 0)

                Case My.Forms.GetPassForm().Menu_Help_ViewPDF_QuickStart.Name, My.Forms.GetPanelForm().Menu_Help_ViewPDF_QuickStart.Name
                    ShellHelper.OpenPath(0, (StringTable5.GetResourceId(327897)))
                Case My.Forms.GetPassForm().Menu_Help_ViewPDF_References.Name, My.Forms.GetPanelForm().Menu_Help_ViewPDF_Referencess.Name
                    ShellHelper.OpenPath(0, (StringTable5.GetResourceId(327930)))


                Case My.Forms.GetPassForm().Menu_Help_SerialNumber.Name, My.Forms.GetPanelForm().Menu_Help_SerialNumber.Name
                    My.Forms.GetRegistrationForm().ShowDialogAndDispose()
                Case My.Forms.GetPassForm().Menu_Help_Citation.Name
                    My.Forms.GetCitationForm().ShowAndDispose()
                Case My.Forms.GetPassForm().ContactUsMenuItem.Name
                    My.Forms.GetContactUsForm().ShowContactUs()
                Case My.Forms.GetPassForm().Menu_Help_Support.Name, My.Forms.GetPanelForm().Menu_Help_Support.Name
                    ' Support, updates and purchase info go through OpenHelpDocument, which
                    ' reports its own Process.Start failures instead of letting them reach the
                    ' Catch here.
                    OpenHelpDocument(MenuCommands.HelpTopic.Support)

                Case My.Forms.GetPassForm().Menu_Help_Updates.Name, My.Forms.GetPanelForm().Menu_Help_Updates.Name
                    OpenHelpDocument(MenuCommands.HelpTopic.Updates)
                Case My.Forms.GetPassForm().Menu_Help_PurchaseInfo.Name
                    OpenHelpDocument(MenuCommands.HelpTopic.PurchaseInfo)

                Case My.Forms.GetPassForm().Menu_Help_About.Name, My.Forms.GetPanelForm().Menu_Help_About.Name
                    My.Forms.GetAboutForm().ShowAbout()

            End Select


        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub
    Public Sub ShowOutputWindow()
        My.Forms.GetCitationForm().Show()
    End Sub

    ''' <summary>
    ''' Maps the topic to a resource string and hands it to Process.Start. Unknown resolves to the
    ''' same string as PurchaseInfo.
    ''' </summary>
    Public Sub OpenHelpDocument(ByVal d As HelpTopic)
        Dim e As String
        Select Case d
            Case HelpTopic.Manual
                e = StringTable5.GetResourceId(21436)
            Case HelpTopic.Support
                e = StringTable5.GetResourceId(20971)
            Case HelpTopic.Updates
                e = StringTable5.GetResourceId(327951)
            Case HelpTopic.PurchaseInfo
                e = StringTable5.GetResourceId(328034)
            Case HelpTopic.Unknown
                e = StringTable5.GetResourceId(328034)
        End Select

        Try
            Dim mySP As System.Diagnostics.Process
            mySP = System.Diagnostics.Process.Start(e)
        Catch ex As Exception
            ' On failure the user sees a resource prefix followed by the target quoted by
            ' QuoteText, which shows what could not be started.
            Dim msg As MsgBoxResult = MsgBox((StringTable5.GetResourceId(328119) + FormattingHelpers.QuoteText(e, False)))
        End Try

    End Sub

    ''' <summary>
    ''' Restoring only when minimized keeps a maximized window's size. BringToFront and Focus run in
    ''' every case.
    ''' </summary>
    Public Sub ActivateMainWindow()
        If My.Forms.GetPassForm().WindowState = FormWindowState.Minimized Then
            AppHelpers.RestoreWindow(My.Forms.GetPassForm())
        End If
        My.Forms.GetPassForm().BringToFront()
        My.Forms.GetPassForm().Focus()
    End Sub

    ''' <summary>
    ''' Climbs from a menu item to the form that hosts it. When the owner strip has a form, that
    ''' form is returned; otherwise the owner is cast to a drop-down and the search repeats from its
    ''' OwnerItem. For example, Help, MoreHelp, QuickStart climbs QuickStart to MoreHelp to Help,
    ''' whose menu strip yields the form. An item with no Owner returns Nothing, and an owner that
    ''' is neither on a form nor a ToolStripDropDown throws InvalidCastException.
    ''' </summary>
    Friend Function FindOwningForm(ByRef d As ToolStripMenuItem) As System.Windows.Forms.Form
        If d.Owner IsNot Nothing Then
            If d.Owner.FindForm() IsNot Nothing Then
                Return d.Owner.FindForm()
            End If
            Dim e As ToolStripDropDown = CType(d.Owner, ToolStripDropDown)
            Return FindOwningForm(e.OwnerItem)
        End If
        Return Nothing
    End Function

End Module
End Namespace
