' Builds a data-driven tabbed form at run time and keeps its controls from overlapping or spilling
' out of their panels. Panel_Init reads the records for ProcIdNum and splits a caption string into
' tab names. It then creates a layout page, a tab button panel and spacer panels for each tab, and
' places each field's controls on its page through AddRowControls. Last, it scales the form and
' loads the field values. ProcessCmdKey lets the Up and Down keys step between the tabs. Tab
' arrays run 1 to NumTabs and field arrays run 1 to NumFields, and slot 0 stays empty in both.
Option Strict Off
Option Explicit On

Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class PanelFrm
    Inherits System.Windows.Forms.Form

    'Call keyboard shortcut keys for navigating tabs
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Dim blnRet As Boolean
        blnRet = False

        ' Arrow handling applies only while the active tab button itself has focus; otherwise the
        ' keys fall through to the base class and other controls keep their normal arrow
        ' behaviour.
        If keyData = Keys.Up Or keyData = Keys.Down Then
            If _activeTabButton.Focused = True Then
                Select Case keyData
                    Case Keys.Up
                        ' Tabs are numbered 1 to NumTabs, so Up on tab 1 or Down on the last tab
                        ' changes nothing but still consumes the key.
                        If ActiveTabIndex > 1 Then
                            ' Switching is done by calling the mouse-down handler directly with a
                            ' synthetic left click, so the same tab-change logic runs as for a
                            ' real click.
                            TabButton_MouseDown(TabButton1(ActiveTabIndex - 1), New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                        End If
                    Case Keys.Down
                        If ActiveTabIndex < NumTabs Then
                            TabButton_MouseDown(TabButton1(ActiveTabIndex + 1), New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                        End If
                    Case Keys.Right
                End Select
                _keyHandled = True
                Call _activeTabButton.Focus()
                ' Returning True consumes the key, so the base class does not process it as well.
                blnRet = True
            End If
        ElseIf keyData = Keys.Tab Or keyData = Keys.Tab + Keys.Shift Then
            _keyHandled = True
        End If

        If Not blnRet Then blnRet = MyBase.ProcessCmdKey(msg, keyData)

        Return blnRet
    End Function

    ''' <summary>
    ''' Hides main-panel controls that come within 10 scaled pixels of the footer buttons, and
    ''' leaves ResetButton, HelpButton and MeansTwoIndGroupSeqSimNIPanelSecond untouched. For
    ''' example, with ResetButton.Left at 500 and a scale of 1, a control whose right edge is 495 is
    ''' hidden because 505 &gt; 500, and one ending at 489 can stay visible.
    ''' </summary>
    Private Sub HideOverlappingControls()
        Dim ctrl As Control
        For Each ctrl In Me.MainPanel.Controls
            If ctrl IsNot ResetButton And ctrl IsNot HelpButton And ctrl IsNot MeansTwoIndGroupSeqSimNIPanelSecond Then
                ' NextButton, OrangeButtonOne and BackButton are checked only against ResetButton;
                ' every other control is also hidden when NextButton's right edge reaches within
                ' 10 scaled pixels of its left edge.
                If ctrl IsNot NextButton And ctrl IsNot OrangeButtonOne And ctrl IsNot BackButton Then
                    If ResetButton.Left < ctrl.Right + ScreenLayoutHelper.ScaleX(10) Then
                        ctrl.Visible = False
                    ElseIf NextButton.Right > ctrl.Left - ScreenLayoutHelper.ScaleX(10) Then
                        ctrl.Visible = False
                    Else
                        ctrl.Visible = True
                    End If
                Else
                    If ResetButton.Left < ctrl.Right + ScreenLayoutHelper.ScaleX(10) Then
                        ctrl.Visible = False
                    Else
                        ctrl.Visible = True
                    End If
                End If
            End If

        Next
        ' The panel is styled through a local typed as Panel and cast back to PanelNC before being
        ' stored again; the refresh repaints the new visibility and background.
        Dim mainPanel As Panel = Me.MainPanel
        ScreenLayoutHelper.ApplyPanelBackground(mainPanel)
        Me.MainPanel = CType(mainPanel, Global.Controls.PanelNC)
        Me.MainPanel.Refresh()

    End Sub

    ''' <summary>
    ''' A child stays visible only if it lies more than 5 scaled pixels inside the panel's Left and
    ''' Right values. For example, with Left 0, Right 300 and a scale of 1, a child spanning 10 to
    ''' 296 is hidden because 296 &gt; 295.
    ''' </summary>
    Private Sub ShowControlsInBounds()
        Dim ctrl As Control
        For Each ctrl In PanelCurvedNCSix.Controls
            If ctrl.Right > PanelCurvedNCSix.Right - ScreenLayoutHelper.ScaleX(5) Or ctrl.Left < PanelCurvedNCSix.Left + ScreenLayoutHelper.ScaleX(5) Then
                ctrl.Visible = False
            Else
                ctrl.Visible = True
            End If
        Next
        PanelCurvedNCSix.Refresh()
    End Sub

    ''' <summary>
    ''' Does nothing if any error has been counted. Otherwise it resets the warnings, fills Records
    ''' from the spreadsheet and the resource-named source, and shows that same source name in the
    ''' notes box between two resource strings. Panel_Init calls it only after the field controls
    ''' exist and the form has been scaled.
    ''' </summary>
    Private Sub LoadFieldData()
        Dim WorkString As String
        If AppGlobals.ErrorCount <> 0 Then Exit Sub
        AppGlobals.WarningCount = 0
        WorkString = StringTable5.GetResourceId(135842)
        ScriptRunner.InitializeRecords(Records, NumFields, Spreadsheet)
        Call ScriptRunner.LoadRecords(WorkString, NumFields, ProcIdNum, Records)
        RichTextFormatter.SetFormattedText(RichTextBox_Notes, StringTable5.GetResourceId(135857) & WorkString & StringTable5.GetResourceId(135876))
        TempID = ""
        Call ScriptRunner.DisplayFields(Records, NumFields, Me)
    End Sub

    Public Sub Panel_Init()
        Dim TabCaptions() As String
        If AppGlobals.ErrorCount = 0 Then
            ScriptRunner.DispatchRecord(ProcIdNum, NumFields, Records, ITabCaption)
            If NumFields > 0 Then
                NumTabs = TextUtilities.SplitByAnyChar(ITabCaption, StringTable5.GetResourceId(78962), TabCaptions)
                System.Windows.Forms.Application.DoEvents()
                ThirdLabel.Text = StringTable5.GetResourceId(135927) & CStr(ProcIdNum)
                FourthLabel.Text = StringTable5.GetResourceId(135950) & AppGlobals.RegionRecords(ProcIdNum).Title
            End If
        End If

        ' ReDim to NumTabs gives indices 0 to NumTabs, and the loop fills only 1 to NumTabs.
        ReDim LayoutPanel1(NumTabs)
        ReDim TabButtonPanel1(NumTabs)
        ReDim TabButton1(NumTabs)
        ReDim TabSpacerSilver1(NumTabs)
        ReDim TabSpacerSilverInside1(NumTabs)
        ReDim TabSpacerWhite1(NumTabs)
        Dim I As Integer

        For I = 1 To NumTabs
            'Each increment of TabNum is another panel
            Me.LayoutPanel1(I) = New Global.Controls.PanelNC
            With Me.LayoutPanel1(I)
                .BackColor = System.Drawing.Color.Transparent
                .AutoScroll = True
                .Dock = System.Windows.Forms.DockStyle.Fill
                PanelNCEleven.Controls.Add(Me.LayoutPanel1(I))
                AddHandler .Click, AddressOf OnPanelEnter
            End With


            Me.TabButtonPanel1(I) = New Global.Controls.PanelCurvedNC
            With Me.TabButtonPanel1(I)
                .Visible = True
                .BackColor = PanelCurvedNCTwo.BackColor
                .BackColor2 = PanelCurvedNCTwo.BackColor2
                ' Tab button panels stack below the template PanelCurvedNCTwo with a 2-pixel gap;
                ' with the template at Top 10 and Height 30, tab 3 sits at 10 + 32 * 2 = 74.
                .Top = PanelCurvedNCTwo.Top + ((PanelCurvedNCTwo.Height + 2) * (I - 1))
                .Left = PanelCurvedNCTwo.Left
                .Height = PanelCurvedNCTwo.Height
                .Width = PanelCurvedNCTwo.Width
                .Curvature = PanelCurvedNCTwo.Curvature
                .CurveMode = PanelCurvedNCTwo.CurveMode
                .BorderColor = PanelCurvedNCTwo.BorderColor
                .BorderStyle = BorderStyle.None
            End With


            Me.TabButton1(I) = New Global.Controls.ButtonNC
            With Me.TabButton1(I)
                .Text = TabCaptions(I)
                ' TabIndex equals the tab number and TabStop is off, so the Tab key skips the tab
                ' buttons and the arrow handling in ProcessCmdKey moves between them.
                .TabIndex = I
                .TabStop = False
                .Dock = ButtonNCTwo.Dock
                .Font = ButtonNCTwo.Font
                .TextAlign = ButtonNCTwo.TextAlign
                .AutoSize = ButtonNCTwo.AutoSize
                .BackColor = ButtonNCTwo.BackColor
                .FlatStyle = ButtonNCTwo.FlatStyle
                .FlatAppearance.BorderSize = ButtonNCTwo.FlatAppearance.BorderSize
                .FlatAppearance.BorderColor = ButtonNCTwo.FlatAppearance.BorderColor
                .FlatAppearance.MouseDownBackColor = ButtonNCTwo.FlatAppearance.MouseDownBackColor
                .FlatAppearance.MouseOverBackColor = ButtonNCTwo.FlatAppearance.MouseOverBackColor
                Me.TabButtonPanel1(I).Controls.Add(Me.TabButton1(I))
                AddHandler .MouseDown, AddressOf TabButton_MouseDown
                AddHandler .MouseEnter, AddressOf OnTabButtonEnter
                AddHandler .MouseLeave, AddressOf OnTabButtonLeave
                AddHandler .LostFocus, AddressOf OnTabButtonFocus
                AddHandler .GotFocus, AddressOf OnTabButtonHighlight
            End With


            PanelNCOne.Controls.Add(Me.TabButtonPanel1(I))
            Me.TabSpacerSilverInside1(I) = New Global.Controls.PanelNC
            With Me.TabSpacerSilverInside1(I)
                .Visible = True
                .BackColor = PanelCurvedNCFour.BackColor
                .Dock = System.Windows.Forms.DockStyle.Fill
                PanelCurvedNCFour.Controls.Add(Me.TabSpacerSilver1(I))
            End With


            ' The silver spacer starts hidden and is as tall as its tab button. It is shifted down
            ' by PanelNCThirteen's height plus PanelCurvedNCThree's top padding so it lines up
            ' with that button.
            Me.TabSpacerSilver1(I) = New Global.Controls.PanelNC
            With Me.TabSpacerSilver1(I)
                .Visible = False
                .BackColor = Color.Silver
                .Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
                .Height = Me.TabButtonPanel1(I).Height
                .Width = ScreenLayoutHelper.ScaleX(25)
                .Top = Me.TabButtonPanel1(I).Top + PanelNCThirteen.Height + PanelCurvedNCThree.Padding.Top
                .Left = ScreenLayoutHelper.ScaleX(-2)
                .Controls.Add(Me.TabSpacerSilverInside1(I))
                PanelCurvedNCFour.Controls.Add(Me.TabSpacerSilver1(I))
            End With


            ' The white strip starts hidden, is two scaled pixels shorter than the tab button and
            ' starts one scaled pixel lower. It is brought to the front so it draws over
            ' SplitContainer.Panel1's other children.
            Me.TabSpacerWhite1(I) = New Global.Controls.PanelNC
            With Me.TabSpacerWhite1(I)
                .Visible = False
                .BackColor = Color.White
                .Height = Me.TabButtonPanel1(I).Height - ScreenLayoutHelper.ScaleY(2)
                .Width = ScreenLayoutHelper.ScaleX(10)
                .Top = Me.TabButtonPanel1(I).Top + PanelNCThirteen.Height + ScreenLayoutHelper.ScaleY(1)
                .Left = ScreenLayoutHelper.ScaleX(-3)
                SplitContainer.Panel1.Controls.Add(Me.TabSpacerWhite1(I))
                Me.TabSpacerWhite1(I).BringToFront()
            End With

        Next I
        ' The tab container ends at the last tab button's bottom plus twice its bottom padding,
        ' which needs NumTabs of at least 1 because slot 0 of TabButtonPanel1 is never filled;
        ' PanelNCNine is kept 2 pixels shorter and sent behind.
        PanelCurvedNCThree.Height = Me.TabButtonPanel1(NumTabs).Bottom + (2 * PanelCurvedNCThree.Padding.Bottom)
        PanelNCNine.Height = PanelCurvedNCThree.Height - 2
        PanelNCNine.Top = PanelCurvedNCThree.Top + PanelNCThirteen.Height + 1
        PanelNCNine.SendToBack()

        ReDim Textbox1(NumFields)
        ReDim Checkbox1(NumFields)
        ReDim Combobox1(NumFields)
        ReDim HeadingPanel1(NumFields)
        ReDim HeadingPanel2(NumFields)
        ReDim LineShape1(0)
        ReDim LineShapeContainer1(0)
        ReDim Listbox1(NumFields)
        ReDim Picturebox1(NumFields)
        ReDim Label1(NumFields)
        ReDim Button1(NumFields)
        ReDim Button2(NumFields)

        For I = 1 To NumFields
            ' Records with ControlKind -1 get no controls.
            If Records(I).ControlKind <> -1 Then
                ' PanelIndex is zero-based, so adding 1 selects the 1-based layout page. Controls are
                ' shifted 8 pixels left of the stored position.
                Call AddRowControls(Records(I).PanelIndex + 1, _
                Records(I).ControlKind, _
                I, _
                Records(I).Caption, _
                Records(I).Top, _
                Records(I).Left - 8, _
                Records(I).Width, _
                Records(I).Height, _
                Records(I).DefSize)
            End If
        Next I
        InitializeTabButtons()

        ' Scaling runs after all controls exist so it covers them, and it runs before the data is
        ' loaded.
        Call ScreenLayoutHelper.ScaleForm(Me)
        Call LoadFieldData()

        Call RichTextFormatter.AttachTipHandlers(Me)

        ' The tooltip goes through a local for styling and is then stored back into ToolTipMain.
        Dim tip As ToolTip = ToolTipMain
        ToolTipStyler.ConfigureToolTip(tip, Me)
        ToolTipMain = tip
        PanelModule.ShowWaitCursor()

    End Sub

    Private Sub AddFieldLabel(ByVal TabID As Integer, _
    ByVal I As Integer, _
    ByVal Text1 As String, _
    ByVal VertLoc As Integer, _
    ByVal HorzLoc As Integer, _
    ByVal Width1 As Integer, _
    ByVal Height1 As Integer)
        Dim LabelEntry As PassStructures.NamedEntry
        Dim FontStyle1 As System.Drawing.FontStyle

        'Create Label1
        Label1(I) = New Global.Controls.LabelNC
        With Me.Label1(I)
            .Font = LabelNCOne.Font
            .Top = VertLoc
            .Left = HorzLoc
            .Height = 17

            PanelModule.ParseLabelCode(Records(I), LabelEntry)
            .Text = LabelEntry.Name
            ' FontStyle1 starts as Regular (zero), so the font becomes bold only when the parsed
            ' flag is -1, Visual Basic's True value.
            If LabelEntry.FontStyleBoldOrNot = -1 Then FontStyle1 = FontStyle.Bold
            .Font = New Font(.Font, FontStyle1)
            .AutoSize = True

            .Visible = True
            If Records(I).IsLocked = 1 Then Me.Label1(I).Enabled = False

            ' TabID must be between 1 and NumTabs, because only those LayoutPanel1 slots hold
            ' panels.
            Me.LayoutPanel1(TabID).Controls.Add(Me.Label1(I))
        End With

    End Sub

End Class
End Namespace
