' Wires and drives the form's toolbar buttons, tab strip and per-row text boxes.
' InitializeTabButtons attaches OnToolbarButtonClick to buttons and rescales their images, and
' that handler forwards each click to a menu item's PerformClick, so toolbar and menu run the same
' code. The tab handlers share ActiveTabIndex with the parallel arrays TabButton1,
' TabButtonPanel1, the spacer arrays and LayoutPanel1, all indexed by one tab number from 1 to
' NumTabs. Text box handlers find the row from the sender's position in Textbox1, write its text
' into the Records entry of the same index, then call PanelModule.DispatchPanelState.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public Class PanelFrm
    Inherits Form

    ''' <summary>
    ''' Declared WithEvents so their events can be bound with Handles clauses; InitializeTabButtons
    ''' rescales their images.
    ''' </summary>
    Public WithEvents RecentButton As DropDownButtonOrange
    Public WithEvents FavoritesButton As DropDownButtonOrange
    Public WithEvents CurrentButton As DropDownButtonOrange

    ''' <summary>
    ''' Meant to run once: every AddHandler here adds another subscription, so each repeated call
    ''' would make a click run OnToolbarButtonClick one more time.
    ''' </summary>
    Private Sub InitializeTabButtons()
        ' Must change mouse events on all containers so that the menubar responds like normal
        For Each Btn As Control In Me.MainPanel.Controls
            ' Only Button children of MainPanel are wired here; other controls in it keep their
            ' own handling.
            If TypeOf Btn Is Button Then
                AddHandler Btn.Click, AddressOf Me.OnToolbarButtonClick

                Dim bb As Button = CType(Btn, Button)
                ' Buttons without an image are skipped, so ResizeImage is not handed Nothing from
                ' this loop.
                If Not bb.Image Is Nothing Then
                    bb.Image = ScreenLayoutHelper.ResizeImage(bb.Image, 1, True)
                End If

            End If
        Next

        'resize the images on the common buttons to the correct relative size
        RecentButton.Image = ScreenLayoutHelper.ResizeImage(RecentButton.Image, 1, True)
        FavoritesButton.Image = ScreenLayoutHelper.ResizeImage(FavoritesButton.Image, 1, True)
        CurrentButton.Image = ScreenLayoutHelper.ResizeImage(CurrentButton.Image, 1, True)

        'resize image on toggle toolbar button
        ContentButton.Image = ScreenLayoutHelper.ResizeImage(ContentButton.Image, 1, True)

        'resize images on help buttons
        OrangeButton.Image = ScreenLayoutHelper.ResizeImage(OrangeButton.Image, 1, True)
        SecondOrangeButton.Image = ScreenLayoutHelper.ResizeImage(SecondOrangeButton.Image, 1, True)
        OrangeButtonTwo.Image = ScreenLayoutHelper.ResizeImage(OrangeButtonTwo.Image, 1, True)
        CloseButton.Image = ScreenLayoutHelper.ResizeImage(CloseButton.Image, 1, True)
        ApplyButton.Image = ScreenLayoutHelper.ResizeImage(ApplyButton.Image, 1, True)
        CancelButton.Image = ScreenLayoutHelper.ResizeImage(CancelButton.Image, 1, True)

        'add the buttons to the click event handler
        AddHandler OrangeButton.Click, AddressOf Me.OnToolbarButtonClick
        ' These subscriptions send the named buttons to OnToolbarButtonClick, which routes them by
        ' Name.
        AddHandler SecondOrangeButton.Click, AddressOf Me.OnToolbarButtonClick
        AddHandler GreenButton.Click, AddressOf Me.OnToolbarButtonClick
        AddHandler RedButton.Click, AddressOf Me.OnToolbarButtonClick
        AddHandler OrangeButtonTwo.Click, AddressOf Me.OnToolbarButtonClick
        AddHandler CloseButton.Click, AddressOf Me.OnToolbarButtonClick
        AddHandler ApplyButton.Click, AddressOf Me.OnToolbarButtonClick
        AddHandler CancelButton.Click, AddressOf Me.OnToolbarButtonClick

        ' The panel goes through a Panel local into ApplyPanelBackground and is assigned back with
        ' a cast, so the local must still hold a PanelNC afterwards or CType throws.
        Dim mainPanel As Panel = Me.MainPanel
        ScreenLayoutHelper.ApplyPanelBackground(mainPanel)
        Me.MainPanel = CType(mainPanel, PanelNC)
    End Sub

    ''' <summary>
    ''' Does nothing while MenuEnabled is False. Otherwise the sender's Name picks the menu item to
    ''' click; names compare as strings, so the first Case whose button has that Name wins, and a
    ''' button with no matching Case is ignored. The sender must be a Button or CType throws.
    ''' OrangeButtonTwo is the only case that calls code directly instead of a menu item.
    ''' </summary>
    Private Sub OnToolbarButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MenuEnabled = True Then
            Select Case CType(sender, Button).Name
                Case GreenButton.Name
                    PrintMenuItem.PerformClick()

                Case RedButton.Name
                    FirstMenuItem.PerformClick()

                Case BackButton.Name
                    HelpMenuItem2.PerformClick()

                Case NextButton.Name
                    ViewMenuItem.PerformClick()

                Case RunButton.Name
                    Menu_Window_PASSHome.PerformClick()

                Case StopButton.Name
                    Menu_Window_Output.PerformClick()

                ' Two buttons share each of these targets, so either one opens the same help item.
                Case HelpButton.Name, SecondOrangeButton.Name
                    Menu_Help_ThisProc.PerformClick()

                Case ResetButton.Name, OrangeButton.Name
                    Menu_Help_ThisProcPDF.PerformClick()

                Case CloseButton.Name
                    Menu_Help_GuideMe_Start.PerformClick()

                Case ApplyButton.Name
                    Menu_Help_GuideMe_Forward.PerformClick()

                Case CancelButton.Name
                    Menu_Help_GuideMe_Backward.PerformClick()

                Case CalculatorButton.Name
                    Menu_Window_OutputGallery.PerformClick()

                Case OrangeButtonOne.Name
                    FileMenuItem.PerformClick()

                Case OrangeButtonTwo.Name
                    RegisterCurrentProc()
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Runs the FifthMenuItem action first, then always shows the ToggleToolbar3 image on
    ''' ContentButton.
    ''' </summary>
    Private Sub OnToggleButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        FifthMenuItem.PerformClick()
        ContentButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar3, 1, True)

    End Sub

    ''' <summary>
    ''' These three handlers only swap ContentButton's image to the matching ToggleToolbar resource,
    ''' resized with the same arguments InitializeTabButtons uses.
    ''' </summary>
    Private Sub OnToolbar3ImageClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ContentButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar3, 1, True)
    End Sub

    Private Sub OnToolbar1ImageClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ContentButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar1, 1, True)
    End Sub

    Private Sub OnToolbar2ImageClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ContentButton.Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar2, 1, True)
    End Sub
    ''' <summary>
    ''' Flips the mode: _isClosing True means MainPanel is showing, so the call switches to
    ''' BottomPanel; False switches back to MainPanel.
    ''' </summary>
    Private Sub ToggleEditPanel()
        If _isClosing = True Then
            SwitchPanelMode(False)
        Else
            SwitchPanelMode(True)
        End If
    End Sub
    ''' <summary>
    ''' True shows MainPanel and hides BottomPanel, False does the reverse; _isClosing records which
    ''' one is up so ToggleEditPanel can invert it. FifthMenuItem's text swaps between two resource
    ''' strings and is then reused as ContentButton's tooltip, so after each call the menu caption
    ''' and tooltip match.
    ''' </summary>
    Private Sub SwitchPanelMode(ByVal state As Boolean)
        If state = True Then
            BottomPanel.Visible = False
            Me.MainPanel.Visible = True
            _isClosing = True


            FifthMenuItem.Text = StringTable5.GetResourceId(93049) 'make pin show the correct state
            ' The background is reapplied only when MainPanel becomes visible, with the same
            ' copy-and-cast-back pattern as InitializeTabButtons.
            Dim mainPanel As Panel = Me.MainPanel
            ScreenLayoutHelper.ApplyPanelBackground(mainPanel)
            Me.MainPanel = CType(mainPanel, PanelNC)
        Else
            MainPanel.Visible = False
            BottomPanel.Visible = True
            _isClosing = False


            FifthMenuItem.Text = StringTable5.GetResourceId(137467) 'make pin show the correct state
        End If

        ' Tooltip and button pass through locals and are written back, so Me.ContentButton must
        ' still hold a ButtonNC after SetTipTextSafely or the cast throws.
        Dim mainToolTip As ToolTip = ToolTipMain
        Dim contentButton As Control = Me.ContentButton
        ToolTipStyler.SetTipTextSafely(mainToolTip, contentButton, FifthMenuItem.Text)
        Me.ContentButton = CType(contentButton, ButtonNC)
        ToolTipMain = mainToolTip

    End Sub

    ''' <summary>
    ''' Non-left clicks are ignored. The tab number is the sender's position in TabButton1, so the
    ''' sender must be an element of it; ActiveTabIndex 0 is treated as no active tab, so nothing is
    ''' restyled then. Example: with tab 2 active, clicking tab 3 gives tab 2 a regular font,
    ''' transparent panel and hidden spacers, gives tab 3 a bold font, white panel and border,
    ''' brings LayoutPanel1(3) forward with focus, and disables panels 1, 2 and 4 up to NumTabs.
    ''' </summary>
    Public Sub TabButton_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then ' if the user left clicked, rather than right click on a button
            Dim i As Integer = Array.IndexOf(TabButton1, sender) 'which button number was clicked
            ' A mouse selection clears _keyHandled, so OnTabButtonHighlight will not underline the
            ' active tab until the flag is set True again.
            _keyHandled = False
            Const TabStopDefault As Boolean = False
            ' Clicking the tab that is already active restyles nothing but still pumps messages
            ' below.
            If Not i = ActiveTabIndex Then 'if the tab user clicked isn't currently active

                If ActiveTabIndex > 0 Then 'minimize the old active tab

                    TabButton1(ActiveTabIndex).TabStop = TabStopDefault
                    TabButton1(ActiveTabIndex).Font = New Font(PanelCurvedNCTwo.Font, FontStyle.Regular)
                    TabButtonPanel1(ActiveTabIndex).BackColor = Color.Transparent
                    TabButtonPanel1(ActiveTabIndex).BackColor2 = Color.Transparent
                    TabButtonPanel1(ActiveTabIndex).BorderStyle = BorderStyle.None
                    TabSpacerSilverInside1(ActiveTabIndex).BackColor = PanelCurvedNCFour.BackColor
                    TabSpacerSilverInside1(ActiveTabIndex).Refresh()
                    TabSpacerWhite1(ActiveTabIndex).Refresh()
                    TabSpacerSilver1(ActiveTabIndex).Visible = False
                    TabSpacerWhite1(ActiveTabIndex).Visible = False
                    TabButtonPanel1(ActiveTabIndex).Refresh()
                End If
                TabButton1(i).TabStop = True
                TabButton1(i).Font = New Font(PanelCurvedNCTwo.Font, FontStyle.Bold)
                TabButtonPanel1(i).BackColor = Color.White
                TabButtonPanel1(i).BackColor2 = Color.White
                TabButtonPanel1(i).BorderStyle = BorderStyle.FixedSingle
                TabSpacerSilverInside1(i).BackColor = Color.White
                TabSpacerSilverInside1(i).Refresh()
                TabSpacerWhite1(i).Refresh()
                TabSpacerSilver1(i).Visible = True
                TabSpacerWhite1(i).Visible = True
                TabButtonPanel1(i).Refresh()


                ' OnTabButtonEnter, OnTabButtonLeave and the next MouseDown read ActiveTabIndex to
                ' tell the active tab apart, so it changes only here, after the restyling.
                ActiveTabIndex = i
                _activeTabButton = TabButton1(i) 'resave as the currentbutton
                LayoutPanel1(i).Enabled = True
                LayoutPanel1(i).BringToFront()
                LayoutPanel1(i).Focus()
                LabelNCTwo.Text = TabButton1(i).Text 'show the group names

                ' Only the selected layout panel stays enabled, so controls on panels behind it
                ' get no input.
                For j As Integer = 1 To NumTabs
                    If Not j = i Then
                        LayoutPanel1(j).Enabled = False
                    End If
                Next

            End If
            ' Processes pending messages so the refreshed styling paints at once; this can also
            ' run other queued event handlers before MouseDown returns.
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Hover highlight for tabs other than the active one, which keeps its white styling;
    ''' OnTabButtonLeave sets these same properties back.
    ''' </summary>
    Private Sub OnTabButtonEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer = Array.IndexOf(TabButton1, sender) 'which button number was clicked
        If Not i = ActiveTabIndex Then
            'highlight the over tab
            With TabButtonPanel1(i)

                .BackColor = Color.WhiteSmoke
                .BorderStyle = BorderStyle.FixedSingle

            End With
            With TabSpacerSilver1(i)
                .Visible = True ' show spacers above and below
            End With
            With TabSpacerSilverInside1(i) ' make the silver disappear
                .BackColor = Color.WhiteSmoke
            End With


        End If


    End Sub

    ''' <summary>
    ''' Restores what MouseDown gives an inactive tab, except that TabSpacerSilverInside1 becomes
    ''' Transparent rather than PanelCurvedNCFour's color.
    ''' </summary>
    Private Sub OnTabButtonLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer = Array.IndexOf(TabButton1, sender) 'which button number was clicked
        If Not i = ActiveTabIndex Then
            'remove the highlight from the tab
            With TabButtonPanel1(i)

                .BackColor = Color.Transparent
                .BorderStyle = BorderStyle.None

            End With
            With TabSpacerSilver1(i)
                .Visible = False 'hide spacers
            End With
            With TabSpacerSilverInside1(i) ' hide spacer
                .BackColor = Color.Transparent
            End With

        End If

    End Sub

    ''' <summary>
    ''' Acts on the active tab, not the sender, and only while _keyHandled is True.
    ''' </summary>
    Private Sub OnTabButtonHighlight(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer = Array.IndexOf(TabButton1, sender) 'which button is selected
        If _keyHandled = True Then
            TabButton1(ActiveTabIndex).Font = New Font(TabButton1(ActiveTabIndex).Font, FontStyle.Bold Or FontStyle.Underline)
        End If
    End Sub

    Private Sub OnTabButtonFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Rebuilds the active tab's font as Bold only, which drops any underline added by
        ' OnTabButtonHighlight.
        TabButton1(ActiveTabIndex).Font = New Font(TabButton1(ActiveTabIndex).Font, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' _suspendDepth stops re-entry: assigning Textbox1(i).Text below raises TextChanged again, and
    ''' that nested call sees depth 1 and does nothing, so the record is written and dispatched once
    ''' with the final text. Each change drops the first occurrence of two resource strings from the
    ''' text.
    ''' </summary>
    Private Sub OnTextboxChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer = Array.IndexOf(Textbox1, sender) 'which box was changed
        If _suspendDepth = 0 Then
            _suspendDepth = 1
            Dim boxText As String = Textbox1(i).Text
            FormattingHelpers.RemoveFirst(boxText, StringTable5.GetResourceId(102634))
            FormattingHelpers.RemoveFirst(boxText, StringTable5.GetResourceId(137492))
            ' The caret keeps its distance from the end, so typing goes on after a removed character.
            ' A text left as it is keeps its selection (the whole value, selected as the field takes the focus).
            Dim fromEnd As Integer = Textbox1(i).TextLength - Textbox1(i).SelectionStart
            If boxText <> Textbox1(i).Text Then
                Textbox1(i).Text = boxText
                Textbox1(i).SelectionStart = Math.Max(0, Textbox1(i).TextLength - fromEnd)
            End If
            _suspendDepth = 0
            ' The raw text is stored on every change, and OnTextboxValidated later replaces it
            ' with a trimmed upper-case form. Disabled boxes and records with no blocks update the
            ' value but dispatch nothing; this path dispatches with 5, the validated one with 4.
            Records(i).Values(0) = Textbox1(i).Text
            If Records(i).NumBlocks > 0 AndAlso Textbox1(i).Enabled = True Then
                Call PanelModule.DispatchPanelState(5, CShort(i), Records, Me)
            End If
        End If
    End Sub

    Private Sub OnTextboxEventIgnored1(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnTextboxEventIgnored2(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnTextboxEventIgnored3(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnTextboxValidated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer = Array.IndexOf(Textbox1, sender) 'which box was clicked
        ' Only Records gets the trimmed, upper-cased value; the text box keeps showing what was
        ' typed.
        Records(i).Values(0) = UCase(Trim(Textbox1(i).Text))
        If Records(i).NumBlocks > 0 AndAlso Textbox1(i).Enabled = True Then
            Call PanelModule.DispatchPanelState(4, CShort(i), Records, Me)
        End If
    End Sub
    ''' <summary>
    ''' Opens the selector with the row's text box and label text; skipped while
    ''' AppGlobals.ErrorCount is not 0.
    ''' </summary>
    Private Sub OpenVariableSelector(ByRef index As Short, ByRef SpreadText As String)
        If AppGlobals.ErrorCount = 0 Then

            Call VarSelFrm.ShowVarSelDialog(Textbox1(index).Text, False, Label1(index).Text, SpreadText, Me)


        End If
    End Sub
    Private Sub OnTextboxClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim textboxIndex As Integer = Array.IndexOf(Textbox1, sender) 'which box was clicked
        Dim SpreadText As String

        If AppGlobals.ErrorCount = 0 Then
            ' For ProcIdNum 260 clicking box 9 passes Records(3).Values(0) as SpreadText and box 8
            ' passes Records(1).Values(0); boxes outside 6 to 15 pass an empty string.
            Select Case ProcIdNum
                Case 260
                    Select Case textboxIndex
                        Case 6, 8, 10, 12, 14
                            SpreadText = CStr(Records(1).Values(0))
                        Case 7, 9, 11, 13, 15
                            SpreadText = CStr(Records(3).Values(0))
                        Case Else
                            SpreadText = ""
                    End Select
                    Call OpenVariableSelector(CShort(textboxIndex), SpreadText)

                Case Else
                    Select Case Records(textboxIndex).ControlKind
                        ' Records with ControlKind 49 open the selector through the provider variant.
                        ' All others use the plain dialog.
                        Case 49
                            Call VarSelFrm.ShowVarSelDialogViaProvider(Textbox1(textboxIndex).Text, False, Label1(textboxIndex).Text, SpreadText, Me)
                        Case Else
                            Call VarSelFrm.ShowVarSelDialog(Textbox1(textboxIndex).Text, False, Label1(textboxIndex).Text, SpreadText, Me)
                    End Select
            End Select
        End If
    End Sub

End Class
End Namespace
