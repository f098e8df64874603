' Builds the controls for one field row of a form panel whose layout is driven by data, choosing
' the kind of control by a numeric control type. AddRowControls reads the field's record from
' Records(PanelNum) and creates text boxes, combo boxes, check boxes, labels, picture boxes,
' buttons or headings. It places them from the passed top, left, width and height and adds them to
' LayoutPanel1(LayPanelNum). Each new control is stored in a form array at index PanelNum and
' wired to a form event handler that many fields share. Later code can therefore reach a field's
' control through that index. Lock state, tab order, combo selection and label text all come from
' the record, so the record must be filled before the call.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class PanelFrm
    Inherits System.Windows.Forms.Form

#Region " Dynamic panel controls "


    ''' <summary>
    ''' Called once per field row. LayPanelNum picks the target layout panel, and PanelNum picks
    ''' both the record and the slot in every control array. TheTop, TheLeft, TheWidth and TheHeight
    ''' give the row geometry. TheAddLeft, when nonzero, replaces the fixed 280-pixel offset that
    ''' places an input control to the right of its label. Every parameter is passed ByVal, so the
    ''' change made to TheLeft below never reaches the caller. A control type with no Case adds
    ''' nothing, and neither do the types in the empty Case lists.
    ''' </summary>
    Private Sub AddRowControls(ByVal LayPanelNum As Integer, ByVal ControlType As Integer, ByVal PanelNum As Integer, ByVal par_name As String, ByVal TheTop As Integer, ByVal TheLeft As Integer, ByVal TheAddLeft As Integer, ByVal TheHeight As Integer, ByVal TheWidth As Integer)

        ' Filled by PanelModule.ParseLabelCode from the record in the cases that show record text.
        ' Its Name, ColorIndex and FontStyleBoldOrNot then set the control's text, colour and
        ' weight. Cases that never call ParseLabelCode leave it unused.
        Dim ParValue As PassStructures.NamedEntry
        ' Starts at the default of zero, which is FontStyle.Regular, and becomes Bold only when
        ' the parsed entry's FontStyleBoldOrNot is -1. A Font built from it is therefore regular
        ' unless the record asks for bold. Only one case runs per call, so no earlier setting
        ' carries over.
        Dim fr As FontStyle

        ' Used below only as the tab-index multiplier. Each record's TabIndex is multiplied by 20,
        ' which leaves room for companion controls at +1 and +2. A record with TabIndex 3 gives 60
        ' for its main control, 61 for its first button and 62 for a second one.
        Dim DynamicControlsTop As Integer = 20
        ' Default horizontal offset from the row's left edge to an input control when TheAddLeft
        ' is 0. It is also added to the position of the matching variable selection button, so
        ' that button stays beside its text box or combo box.
        Dim DynamicControlsWidth As Integer = 280
        ' Text boxes and combo boxes placed beside a label start 3 pixels above TheTop. Their 27
        ' by 26 variable selection buttons start 4 pixels above it.
        Dim DynamicControlVerticalBuffer As Integer = 3
        ' Subtracted from TheLeft once at the start, so every position computed below starts 10
        ' pixels left of the value the caller passed.
        Dim DynamicControlHorizontalBuffer As Integer = 10
        ' Equals 15. Only the new-style heading of type 36 uses it, to widen the heading past
        ' TheWidth.
        Dim DynamicControlHorizontalBufferForLabel As Integer = DynamicControlHorizontalBuffer + 5

        ' Example: a caller passing TheLeft 50 gets controls laid out from 40. With TheAddLeft 0 a
        ' text box then lands at 40 + 280 = 320, and with TheAddLeft 150 at 40 + 150 = 190. The
        ' shift happens before any AddFieldLabel call, so labels move with their fields.
        TheLeft = TheLeft - DynamicControlHorizontalBuffer

        ' Each case creates the controls for one family of control types, and types that share a
        ' case get the same layout and handlers. Types 22 and 37, the types in the final empty
        ' list and any type with no case create nothing.
        Select Case ControlType
            Case 0, 30
                ' The label takes the row's own top and left, and the text box is offset to its
                ' right, as in the other side-by-side cases.
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft, TheHeight, TheWidth)
                'add a textbox and a SpINSTEXTbUTTON 1
                Textbox1(PanelNum) = New TextBoxNC
                ' Marks the record as owning a text-type input. Only cases 0, 30, 1, 40, 42, 5,
                ' 13, 31, 49, 15 and 33 set this flag. The other text box and combo cases leave it
                ' as it was.
                Records(PanelNum).PanelHasTextTypeControls = 1
                With Textbox1(PanelNum)
                    ' Multiline lets the box take the height set below instead of the single-line
                    ' height that follows from the font. It also lets the vertical scroll bar set
                    ' later scroll the text when the text outgrows the box.
                    .Multiline = True
                    .Font = TextBoxNC.Font
                    .Top = TheTop - DynamicControlVerticalBuffer
                    Select Case TheAddLeft
                        Case Is = 0
                            .Left = TheLeft + DynamicControlsWidth
                        Case Else
                            .Left = TheLeft + TheAddLeft
                    End Select
                    ' The height is never below 24 pixels: a TheHeight of 20 gives 24, and 30
                    ' gives 30. SpecialFunctions.Maximum works on Double, hence the conversions
                    ' both ways.
                    .Height = CInt(SpecialFunctions.Maximum(CDbl(TheHeight), 24.0))
                    .Width = TheWidth
                    ' Tag holds the record's ItemName. The same handlers serve every field, so Tag
                    ' is what tells one field's control from another's.
                    .Tag = Records(PanelNum).ItemName
                    .Visible = True
                    .ScrollBars = ScrollBars.Vertical
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    ' A IsLocked value of 1 disables the control and gives it the disabled
                    ' back colour. Any other value leaves it enabled.
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    ' The control becomes a child of LayoutPanel1(LayPanelNum). The Textbox1 entry
                    ' at PanelNum keeps a second reference to it, which other code uses to reach
                    ' the control by record index.
                    LayoutPanel1(LayPanelNum).Controls.Add(Textbox1(PanelNum))

                    ' Typing goes to OnTextboxChanged and double-clicking goes to OnFieldEdit.
                    ' Handlers are attached last, so none of the property settings above reach
                    ' them.
                    AddHandler .TextChanged, AddressOf OnTextboxChanged
                    AddHandler .DoubleClick, AddressOf OnFieldEdit
                End With

                ' A square button is placed just after the text box. Example with TheLeft 40 after
                ' the shift, TheWidth 100 and TheAddLeft 0: the text box spans 320 to 420, and the
                ' button starts at 40 + 100 + 1 + 280 = 421, one pixel past the box edge.
                Button1(PanelNum) = New ButtonNC
                'can remove the variable selection button ...

                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop - DynamicControlVerticalBuffer - 1
                    Select Case TheAddLeft
                        Case Is = 0
                            .Left = TheLeft + TheWidth + 1 + DynamicControlsWidth
                        Case Else
                            .Left = TheLeft + TheWidth + 1 + TheAddLeft
                    End Select
                    .Width = 27 ' the variable selection button is 27 by 26 pixels
                    .Height = 26
                    .Visible = True
                    ' Tag is the fixed number 754 rather than the ItemName. Every button made here
                    ' and in case 5 therefore carries the same tag, whatever the record.
                    .Tag = 754
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    ' A locked record disables the button but keeps its normal back colour. A
                    ' locked text box also switches to SystemColors.Control.
                    If Records(PanelNum).IsLocked = 1 Then .Enabled = False
                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))

                    .Image = ScreenLayoutHelper.ResizeImage(ImageResources.Variable_Selection_Button, 1.0, True)

                    AddHandler .Click, AddressOf OnButton1Click

                End With

            ' Types 1, 40 and 42 show a fixed choice list. With DropDownList the user can only
            ' pick items already in the list and cannot type free text.
            Case 1, 40, 42
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft, TheHeight, TheWidth)
                'add an optioncombo
                Records(PanelNum).PanelHasTextTypeControls = 1
                Combobox1(PanelNum) = New ComboBoxNC()
                With Combobox1(PanelNum)
                    .Font = ComboBoxNC.Font
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Top = TheTop - DynamicControlVerticalBuffer
                    Select Case TheAddLeft
                        Case Is = 0
                            .Left = TheLeft + DynamicControlsWidth
                        Case Else
                            .Left = TheLeft + TheAddLeft
                    End Select
                    .Height = TheHeight
                    .Width = TheWidth
                    .Tag = Records(PanelNum).ItemName
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .Visible = True
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Combobox1(PanelNum))
                    AddHandler .SelectedIndexChanged, AddressOf OnComboBoxIndexChanged
                End With
                ' Runs after OnComboBoxIndexChanged is attached. Any selection change that
                ' LoadComboFromIndex makes while applying the record's Setting therefore reaches
                ' that handler.
                Call AppHelpers.LoadComboFromIndex(Combobox1(PanelNum), Records(PanelNum).Setting)

            ' Type 2 is a bare check box with no AddFieldLabel call. Its own Text, taken from the
            ' parsed label code, serves as the label. Its colour is the packed ARGB integer found
            ' in AppGlobals.ValueTable at the parsed ColorIndex.
            Case 2
                'add a checkbok
                Checkbox1(PanelNum) = New CheckBoxNC()
                With Checkbox1(PanelNum)
                    .Font = CheckBoxNC.Font
                    ' Placed at the row's top and shifted left with no buffers, unlike the
                    ' side-by-side text boxes.
                    .Top = TheTop
                    .Left = TheLeft
                    .Width = TheWidth
                    PanelModule.ParseLabelCode(Records(PanelNum), ParValue)
                    .Text = ParValue.Name
                    .Tag = Records(PanelNum).ItemName
                    .ForeColor = Color.FromArgb(AppGlobals.ValueTable(ParValue.ColorIndex))
                    ' The transparent back colour is replaced by the disabled colour when
                    ' IsLocked is 1.
                    .BackColor = Color.Transparent
                    If ParValue.FontStyleBoldOrNot = -1 Then
                        fr = FontStyle.Bold
                    End If
                    .Font = New Font(.Font, fr)
                    ' AutoSize lets the check box resize to fit its text, so the width set above
                    ' need not be the final width.
                    .AutoSize = True
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Checkbox1(PanelNum))
                    AddHandler .CheckStateChanged, AddressOf OnCheckBoxChanged
                End With


            ' Type 3 matches the type 0 text box in placement and size. It adds no button and does
            ' not set PanelHasTextTypeControls, and double-clicks go to OnTextboxEventIgnored1
            ' instead of OnFieldEdit.
            Case 3
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft, TheHeight, TheWidth)

                Textbox1(PanelNum) = New TextBoxNC
                With Textbox1(PanelNum)
                    .Multiline = True
                    .Font = TextBoxNC.Font
                    .Top = TheTop - DynamicControlVerticalBuffer
                    Select Case TheAddLeft
                        Case Is = 0
                            .Left = TheLeft + DynamicControlsWidth
                        Case Else
                            .Left = TheLeft + TheAddLeft
                    End Select
                    .Height = CInt(SpecialFunctions.Maximum(CDbl(TheHeight), 24.0))
                    .Width = TheWidth
                    .Tag = Records(PanelNum).ItemName
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .Visible = True
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Textbox1(PanelNum))
                    AddHandler .TextChanged, AddressOf OnTextboxChanged
                    AddHandler .DoubleClick, AddressOf OnTextboxEventIgnored1
                End With

            ' Types 4 and 41 keep the default drop-down style, so the user may type into the box
            ' as well as pick from it. Text edits reach OnComboBoxTextChanged and selection
            ' changes reach OnComboBoxLeave.
            Case 4, 41
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft, TheHeight, TheWidth)
                'add an combobox
                Combobox1(PanelNum) = New ComboBoxNC()
                With Combobox1(PanelNum)
                    .Font = ComboBoxNC.Font
                    .Top = TheTop - DynamicControlVerticalBuffer
                    Select Case TheAddLeft
                        Case Is = 0
                            .Left = TheLeft + DynamicControlsWidth
                        Case Else
                            .Left = TheLeft + TheAddLeft
                    End Select
                    .Height = TheHeight
                    .Width = TheWidth
                    .Tag = Records(PanelNum).ItemName
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .Visible = True
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Combobox1(PanelNum))
                    AddHandler .TextChanged, AddressOf OnComboBoxTextChanged
                    AddHandler .SelectedIndexChanged, AddressOf OnComboBoxLeave
                End With
                ' As in case 1, the stored Setting is applied only after both handlers are
                ' attached, so changes made while loading can reach them.
                Call AppHelpers.LoadComboFromIndex(Combobox1(PanelNum), Records(PanelNum).Setting)


            ' Types 5, 13, 31 and 49 build a text box with a variable selection button beside it.
            ' Only type 13 goes on to add a second, smaller button.
            Case 5, 13, 31, 49
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft, TheHeight, TheWidth)
                'add a textbox and a SpINSTEXTbUTTON 1
                Textbox1(PanelNum) = New TextBoxNC
                Records(PanelNum).PanelHasTextTypeControls = 1
                With Textbox1(PanelNum)
                    .Multiline = True
                    .Font = TextBoxNC.Font
                    .Top = TheTop - DynamicControlVerticalBuffer
                    Select Case TheAddLeft
                        Case Is = 0
                            .Left = TheLeft + DynamicControlsWidth
                        Case Else
                            .Left = TheLeft + TheAddLeft
                    End Select
                    .Height = CInt(SpecialFunctions.Maximum(CDbl(TheHeight), 24.0))
                    .Width = TheWidth
                    .Tag = Records(PanelNum).ItemName
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop

                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Textbox1(PanelNum))
                    ' Unlike type 0, typing goes to OnTextboxValidated and double-clicking goes to
                    ' OnTextboxClick.
                    AddHandler .TextChanged, AddressOf OnTextboxValidated
                    AddHandler .DoubleClick, AddressOf OnTextboxClick
                End With

                ' Here the gap is 3 pixels. With TheLeft 40, TheWidth 100 and TheAddLeft 0, the
                ' box ends at 420 and the button starts at 40 + 100 + 3 + 280 = 423.
                Button1(PanelNum) = New ButtonNC
                'can remove the variable selection button ...

                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop - DynamicControlVerticalBuffer - 1
                    Select Case TheAddLeft
                        Case Is = 0
                            .Left = TheLeft + TheWidth + 3 + DynamicControlsWidth
                        Case Else
                            .Left = TheLeft + TheWidth + 3 + TheAddLeft
                    End Select
                    .Width = 27 ' the variable selection button is 27 by 26 pixels
                    .Height = 26
                    .Visible = True
                    .Tag = 754
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    .Image = ScreenLayoutHelper.ResizeImage(ImageResources.Variable_Selection_Button, 1.0, True)
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))
                    AddHandler .Click, AddressOf OnButton1Click

                End With
                ' Every type in this case except 13 returns here, after the text box and first
                ' button, so only type 13 reaches Button2.
                If ControlType <> 13 Then
                    Exit Sub
                End If

                ' Button2 is placed from TheLeft and TheWidth alone and ignores both TheAddLeft
                ' and the 280-pixel offset. With TheLeft 40 and TheWidth 100 it sits at 169, at
                ' TheTop without the vertical buffer.
                Button2(PanelNum) = New ButtonNC

                With Button2(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop
                    .Left = TheLeft + TheWidth + 29

                    .Width = 21
                    .Height = 21
                    .Visible = True
                    .Tag = 775 ' this is the back space button
                    ' Tab slot +2 comes after the text box at +0 and the first button at +1.
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 2
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button2(PanelNum))

                    AddHandler .Click, AddressOf OnButton2Click

                End With


            ' Type 6 is a caption-only label with no input control, no tab index and no event
            ' handler.
            Case 6
                Label1(PanelNum) = New LabelNC
                With Label1(PanelNum)
                    .Font = LabelNCOne.Font
                    .Top = TheTop
                    .Left = TheLeft
                    .Height = 17

                    ' The colour is chosen by comparing the last five characters of Caption with
                    ' resource strings, two per colour. If none matches, the label keeps its
                    ' default colour. Strings.Right returns the whole string when it is shorter
                    ' than five characters, so a short Caption is compared in full.
                    Select Case Strings.Right(Records(PanelNum).Caption, 5)
                        Case StringTable5.GetResourceId(135963)
                            .ForeColor = Color.Brown
                        Case StringTable5.GetResourceId(135974)
                            .ForeColor = Color.Brown
                        Case StringTable5.GetResourceId(135985)
                            .ForeColor = Color.Blue
                        Case StringTable5.GetResourceId(135996)
                            .ForeColor = Color.Blue
                        Case StringTable5.GetResourceId(136007)
                            .ForeColor = Color.Green
                        Case StringTable5.GetResourceId(136018)
                            .ForeColor = Color.Green
                        Case StringTable5.GetResourceId(136029)
                            .ForeColor = Color.Purple
                        Case StringTable5.GetResourceId(136040)
                            .ForeColor = Color.Purple
                        Case StringTable5.GetResourceId(136051)
                            .ForeColor = Color.Red
                        Case StringTable5.GetResourceId(136062)
                            .ForeColor = Color.Red
                        Case StringTable5.GetResourceId(136073)
                            .ForeColor = Color.Orange
                        Case StringTable5.GetResourceId(136084)
                            .ForeColor = Color.Orange
                        Case StringTable5.GetResourceId(136095)
                            .ForeColor = Color.LightGray
                        Case StringTable5.GetResourceId(136106)
                            .ForeColor = Color.LightGray
                    End Select
                    ' The text shown is the parsed Name, not the raw Caption used for the colour
                    ' test above.
                    PanelModule.ParseLabelCode(Records(PanelNum), ParValue)
                    .Text = ParValue.Name
                    If ParValue.FontStyleBoldOrNot = -1 Then
                        fr = FontStyle.Bold
                    End If
                    .Font = New Font(.Font, fr)
                    .AutoSize = True
                    .Visible = True
                    If Records(PanelNum).IsLocked = 1 Then
                        ' A locked label is only disabled; its back colour is left unchanged.
                        Label1(PanelNum).Enabled = False
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Label1(PanelNum))
                End With

            ' Type 7 is a plain text box with no button, no PanelHasTextTypeControls flag and no
            ' double-click handler. Only text changes are wired, to SyncTextBoxValue.
            Case 7
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft, TheHeight, TheWidth)
                'add a textbox without a SpINSTEXTbUTTON 1
                Textbox1(PanelNum) = New TextBoxNC
                With Textbox1(PanelNum)
                    .Multiline = True
                    .Font = TextBoxNC.Font
                    .Top = TheTop - DynamicControlVerticalBuffer
                    Select Case TheAddLeft
                        Case Is = 0
                            .Left = TheLeft + DynamicControlsWidth
                        Case Else
                            .Left = TheLeft + TheAddLeft
                    End Select
                    .Height = CInt(SpecialFunctions.Maximum(CDbl(TheHeight), 24.0))
                    .Width = TheWidth
                    .Tag = Records(PanelNum).ItemName
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .Visible = True
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Textbox1(PanelNum))

                    AddHandler .TextChanged, AddressOf SyncTextBoxValue
                End With


            ' Types 8 to 12 put the label 20 pixels above and 3 pixels left of the field. The text
            ' box sits exactly at TheTop and the shifted TheLeft, so neither TheAddLeft nor the
            ' 280-pixel offset plays any part.
            Case 8, 9, 10, 11, 12
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop - 20, TheLeft - 3, TheHeight, TheWidth)
                Textbox1(PanelNum) = New TextBoxNC
                With Textbox1(PanelNum)
                    .Multiline = True
                    .Font = TextBoxNC.Font
                    .Top = TheTop
                    .Left = TheLeft
                    .Height = CInt(SpecialFunctions.Maximum(CDbl(TheHeight), 24.0))
                    .Width = TheWidth
                    .Tag = Records(PanelNum).ItemName
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .Visible = True
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Textbox1(PanelNum))
                    AddHandler .TextChanged, AddressOf OnTextboxChanged
                    AddHandler .DoubleClick, AddressOf OnTextboxEventIgnored1
                End With
                'NOTE: there is no spin button up or down for this particular dynamic frame
                Button1(PanelNum) = New ButtonNC

                ' The 21 by 21 button starts 4 pixels past the right edge of the text box. With
                ' TheLeft 40 and TheWidth 200, the box ends at 240 and the button begins at 244.
                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop
                    .Left = TheLeft + TheWidth + 4
                    .Width = 21
                    .Height = 21
                    .Visible = True
                    .Tag = 228 ' this is the file selection button  - which is used in the Raw Data module
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))

                    AddHandler .Click, AddressOf OnButton1Click

                End With


            ' Types 14 and 21 stack three controls. A check box labelled from the record sits at
            ' TheTop, and a 36 by 24 picture box sits 20 pixels lower. A 21 by 21 button starts 40
            ' pixels right of the picture's left edge, leaving a 4-pixel gap.
            Case 14, 21
                'add a checkbok
                Checkbox1(PanelNum) = New CheckBoxNC()
                With Checkbox1(PanelNum)
                    .Font = CheckBoxNC.Font
                    .Top = TheTop
                    .Left = TheLeft
                    .Height = 16
                    .Width = TheWidth
                    PanelModule.ParseLabelCode(Records(PanelNum), ParValue)
                    .Text = ParValue.Name
                    .Tag = Records(PanelNum).ItemName
                    .ForeColor = Color.FromArgb(AppGlobals.ValueTable(ParValue.ColorIndex))
                    If ParValue.FontStyleBoldOrNot = -1 Then
                        fr = FontStyle.Bold
                    End If
                    .Font = New Font(.Font, fr)
                    .AutoSize = True
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Checkbox1(PanelNum))
                    'handle the check changed here.
                    AddHandler .CheckStateChanged, AddressOf OnCheckBoxChanged
                End With

                Picturebox1(PanelNum) = New PictureBoxNC
                With Picturebox1(PanelNum)

                    .Font = PictureBoxNC.Font
                    ' Unlike the check box above, the picture box carries the fixed tag 777 rather
                    ' than the record's ItemName.
                    .Tag = 777
                    .Top = TheTop + 20
                    .Left = TheLeft
                    .Height = 24
                    .Width = 36

                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    .BackColor = Color.Firebrick

                    LayoutPanel1(LayPanelNum).Controls.Add(Picturebox1(PanelNum))
                    AddHandler .Click, AddressOf OnPictureBoxClick
                End With

                Button1(PanelNum) = New ButtonNC

                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop + 20
                    .Left = TheLeft + 40
                    .Width = 21
                    .Height = 21
                    .Visible = True
                    .Tag = 778
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 2
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))

                    ' Buttons paired with picture boxes are wired to OnButton1Activated, while
                    ' buttons paired with text boxes use OnButton1Click.
                    AddHandler .Click, AddressOf OnButton1Activated

                End With
            ' Type 15 follows the layout of types 8 to 12, but its text box sets
            ' PanelHasTextTypeControls. Its companion goes into Button2, with tag 775 and
            ' OnButton2Click, instead of Button1.
            Case 15
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop - 20, TheLeft - 3, TheHeight, TheWidth)
                'add a textbox and a SpINSTEXTbUTTON 1
                Textbox1(PanelNum) = New TextBoxNC
                Records(PanelNum).PanelHasTextTypeControls = 1
                With Textbox1(PanelNum)
                    .Multiline = True
                    .Font = TextBoxNC.Font
                    .Top = TheTop
                    .Left = TheLeft
                    .Height = CInt(SpecialFunctions.Maximum(CDbl(TheHeight), 24.0))
                    .Width = TheWidth
                    .Tag = Records(PanelNum).ItemName
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop

                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Textbox1(PanelNum))
                    AddHandler .TextChanged, AddressOf OnTextboxChanged
                    AddHandler .DoubleClick, AddressOf OnTextboxEventIgnored1
                End With

                Button2(PanelNum) = New ButtonNC

                With Button2(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop
                    ' The same 4-pixel gap applies: TheLeft 40 and TheWidth 200 put the button at
                    ' 244.
                    .Left = TheLeft + TheWidth + 4

                    .Width = 21
                    .Height = 21
                    .Visible = True
                    .Tag = 775 ' this is the back space button
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button2(PanelNum))

                    AddHandler .Click, AddressOf OnButton2Click

                End With


            ' Types 16, 18, 19 and 20 put the label at TheTop, 3 pixels left, and the picture box
            ' and its button 20 pixels below. Type 16 uses a 31 by 31 picture with the button 36
            ' pixels to the right, a 5-pixel gap. It tags both controls with the record's ItemName
            ' rather than fixed numbers.
            Case 16
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft - 3, TheHeight, TheWidth)
                Picturebox1(PanelNum) = New PictureBoxNC
                With Picturebox1(PanelNum)

                    .Font = PictureBoxNC.Font
                    .Tag = Records(PanelNum).ItemName
                    .Top = TheTop + 20
                    .Left = TheLeft
                    .Height = 31
                    .Width = 31
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .BackColor = Color.HotPink

                    LayoutPanel1(LayPanelNum).Controls.Add(Picturebox1(PanelNum))
                    AddHandler .Click, AddressOf OnPictureBoxClick
                End With

                Button1(PanelNum) = New ButtonNC

                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop + 20
                    .Left = TheLeft + 36
                    .Width = 21
                    .Height = 21
                    .Visible = True
                    .Tag = Records(PanelNum).ItemName
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))

                    AddHandler .Click, AddressOf OnButton1Activated

                End With

            ' Type 17 is a single stand-alone button with no label. Its final text, colour and
            ' weight come from the parsed label code. It fills Button2 rather than Button1 and is
            ' wired to OnButton2Click.
            Case 17
                Button2(PanelNum) = New ButtonNC
                With Button2(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop
                    .Left = TheLeft
                    .Height = 29
                    .Width = TheWidth
                    .Text = par_name
                    .Tag = Records(PanelNum).ItemName
                    .Visible = True
                    PanelModule.ParseLabelCode(Records(PanelNum), ParValue)
                    .Text = ParValue.Name
                    .Tag = Records(PanelNum).ItemName
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .ForeColor = Color.FromArgb(AppGlobals.ValueTable(ParValue.ColorIndex))
                    If ParValue.FontStyleBoldOrNot = -1 Then
                        fr = FontStyle.Bold
                    End If
                    .Font = New Font(.Font, fr)

                    LayoutPanel1(LayPanelNum).Controls.Add(Button2(PanelNum))
                    AddHandler .Click, AddressOf OnButton2Click
                End With

            ' Types 18, 19 and 20 share a 42 by 25 picture box with its button 46 pixels to the
            ' right, leaving a 4-pixel gap. Type 18 tags the picture with ItemName and colours it
            ' DarkGreen.
            Case 18
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft - 3, TheHeight, TheWidth)
                Picturebox1(PanelNum) = New PictureBoxNC
                With Picturebox1(PanelNum)

                    .Font = PictureBoxNC.Font
                    .Tag = Records(PanelNum).ItemName
                    .Top = TheTop + 20
                    .Left = TheLeft
                    .Height = 25
                    .Width = 42
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .BackColor = Color.DarkGreen

                    LayoutPanel1(LayPanelNum).Controls.Add(Picturebox1(PanelNum))
                    AddHandler .Click, AddressOf OnPictureBoxClick
                End With

                Button1(PanelNum) = New ButtonNC

                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop + 20
                    .Left = TheLeft + 46
                    .Width = 21
                    .Height = 21
                    .Visible = True
                    .Tag = 778
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))

                    AddHandler .Click, AddressOf OnButton1Activated

                End With

            ' The picture is tagged with the fixed number 777 and coloured DodgerBlue, unlike type
            ' 18's ItemName tag and DarkGreen.
            Case 19
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft - 3, TheHeight, TheWidth)
                Picturebox1(PanelNum) = New PictureBoxNC
                With Picturebox1(PanelNum)

                    .Font = PictureBoxNC.Font
                    .Tag = 777
                    .Top = TheTop + 20
                    .Left = TheLeft
                    .Height = 25
                    .Width = 42
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .BackColor = Color.DodgerBlue

                    LayoutPanel1(LayPanelNum).Controls.Add(Picturebox1(PanelNum))
                    AddHandler .Click, AddressOf OnPictureBoxClick
                End With

                Button1(PanelNum) = New ButtonNC

                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop + 20
                    .Left = TheLeft + 46
                    .Width = 21
                    .Height = 21
                    .Visible = True
                    .Tag = 778
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))

                    AddHandler .Click, AddressOf OnButton1Activated

                End With

            ' Builds exactly the same controls, sizes, tags and colours as type 19.
            Case 20

                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft - 3, TheHeight, TheWidth)
                Picturebox1(PanelNum) = New PictureBoxNC
                With Picturebox1(PanelNum)

                    .Font = PictureBoxNC.Font
                    .Tag = 777
                    .Top = TheTop + 20
                    .Left = TheLeft
                    .Height = 25
                    .Width = 42
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .BackColor = Color.DodgerBlue

                    LayoutPanel1(LayPanelNum).Controls.Add(Picturebox1(PanelNum))
                    AddHandler .Click, AddressOf OnPictureBoxClick
                End With

                Button1(PanelNum) = New ButtonNC

                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop + 20
                    .Left = TheLeft + 46
                    .Width = 21
                    .Height = 21
                    .Visible = True
                    .Tag = 778
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))

                    AddHandler .Click, AddressOf OnButton1Activated

                End With

            ' Type 22 leaves the Select without creating any control.
            Case 22

            ' Type 23 matches types 14 and 21 in its picture box and button sizes but has no check
            ' box.
            Case 23
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft - 3, TheHeight, TheWidth)
                Picturebox1(PanelNum) = New PictureBoxNC
                With Picturebox1(PanelNum)

                    .Font = PictureBoxNC.Font
                    ' An empty ItemName falls back to the fixed number 777, so Tag is never an
                    ' empty string; cases 34 and 39 do the same.
                    If Records(PanelNum).ItemName = "" Then
                        .Tag = 777
                    Else
                        .Tag = Records(PanelNum).ItemName
                    End If
                    .Top = TheTop + 20
                    .Left = TheLeft
                    .Height = 24
                    .Width = 36
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .BackColor = Color.Brown

                    LayoutPanel1(LayPanelNum).Controls.Add(Picturebox1(PanelNum))
                    AddHandler .Click, AddressOf OnPictureBoxClick
                End With

                Button1(PanelNum) = New ButtonNC

                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop + 20
                    .Left = TheLeft + 40
                    .Width = 21
                    .Height = 21
                    .Visible = True
                    .Tag = 778
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))

                    AddHandler .Click, AddressOf OnButton1Activated

                End With

            ' Types 24 and 48 create one image button sized by TheWidth and TheHeight. The image
            ' depends on Caption, and a caption that matches none of the tests leaves the button
            ' without an image.
            Case 24, 48
                Button1(PanelNum) = New ButtonNC
                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop
                    .Left = TheLeft
                    .Width = TheWidth
                    .Height = TheHeight
                    .Visible = True
                    .Tag = Records(PanelNum).ItemName
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    'render the jpg image of the the dynamic button frame
                    If Records(PanelNum).Caption = StringTable5.GetResourceId(136117) Or InStr(Records(PanelNum).Caption, StringTable5.GetResourceId(85578)) > 0 Then
                        .Image = ScreenLayoutHelper.ResizeImage(ImageResources.Spreadsheet, 1.0, True)
                        .Width = .Width + 4
                    Else
                        ' Only exact caption matches count in this list, unlike the containment
                        ' test above.
                        Select Case Records(PanelNum).Caption
                            Case StringTable5.GetResourceId(136128), StringTable5.GetResourceId(136133), StringTable5.GetResourceId(15404)
                                .Image = ScreenLayoutHelper.ResizeImage(ImageResources.Calculator_ChiSquare, 1.0, True)
                            Case StringTable5.GetResourceId(136182), StringTable5.GetResourceId(136187), StringTable5.GetResourceId(83512)
                                .Image = ScreenLayoutHelper.ResizeImage(ImageResources.Calculator_Props, 1.0, True)
                            Case StringTable5.GetResourceId(136190), StringTable5.GetResourceId(136195), StringTable5.GetResourceId(136236)
                                .Image = ScreenLayoutHelper.ResizeImage(ImageResources.Calculator_Survival, 1.0, True)
                            Case StringTable5.GetResourceId(136305)
                                .Image = ScreenLayoutHelper.ResizeImage(ImageResources.Calculator_Sm, 1.0, True)
                            Case StringTable5.GetResourceId(136360), StringTable5.GetResourceId(136365), StringTable5.GetResourceId(136390)
                                .Image = ScreenLayoutHelper.ResizeImage(ImageResources.Calculator_SD, 1.0, True)
                        End Select
                    End If
                    ' Overlay draws any button text on top of the image, and black is used for
                    ' that text.
                    .TextImageRelation = TextImageRelation.Overlay
                    .ForeColor = Color.Black

                    ' ToolTipMain is copied to a local, passed to SetTipTextSafely with the
                    ' Caption as tip text, then assigned back. ToolTipMain therefore ends up
                    ' holding whatever object the local holds after the call.
                    Dim ToolTipName As ToolTip = ToolTipMain
                    ToolTipStyler.SetTipTextSafely(ToolTipName, Button1(PanelNum), Records(PanelNum).Caption)
                    ToolTipMain = ToolTipName

                    If Records(PanelNum).IsLocked = 1 Then .Enabled = False
                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))
                    AddHandler .Click, AddressOf OnButton1Click
                    'only add this group button once, if the user puts in more then one button name in a row - only add the first one.
                    If ControlType = 48 And CurrentIndex = 0 Then
                        CurrentIndex = PanelNum
                        SpreadsheetEnabled = True
                    End If
                End With


            ' Type 32 puts the label above the field. Its text box is single-line, so its height
            ' follows the font rather than TheHeight, and it is 300 pixels narrower than TheWidth.
            Case 32

                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop - 20, TheLeft - 3, TheHeight, TheWidth)
                'add a textbox and a SpINSTEXTbUTTON 1
                Textbox1(PanelNum) = New TextBoxNC
                With Textbox1(PanelNum)
                    .Font = TextBoxNC.Font
                    .Top = TheTop
                    .Left = TheLeft
                    .Height = TheHeight
                    .Width = TheWidth - 300
                    .Tag = Records(PanelNum).ItemName
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .Visible = True
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Textbox1(PanelNum))
                    AddHandler .TextChanged, AddressOf OnTextboxChanged
                    AddHandler .DoubleClick, AddressOf OnTextboxEventIgnored1
                End With

                Button1(PanelNum) = New ButtonNC

                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop - 1
                    ' The button is placed at the far end of TheWidth, not right after the
                    ' shortened box. With TheLeft 40 and TheWidth 400, the box spans 40 to 140 and
                    ' the button starts at 40 + 400 - 21 = 419, ending at 440.
                    .Left = TheLeft + TheWidth - 21

                    .Width = 21
                    .Height = 21
                    ' Button1(PanelNum) is created in every case. It is shown, tagged, added to
                    ' the panel and given a click handler only when DefaultValues(1) is 0.
                    ' Code that finds Button1(PanelNum) set must not assume the button is on the
                    ' panel.
                    If Records(PanelNum).DefaultValues(1) = 0 Then

                        .Visible = True
                        .Tag = 2114
                        .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                        If Records(PanelNum).IsLocked = 1 Then .Enabled = False

                        LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))

                        AddHandler .Click, AddressOf OnButton1Click

                    End If

                End With

            ' Type 33 is a text box with the label above, as in types 8 to 12. It adds a vertical
            ' scroll bar and the PanelHasTextTypeControls flag, has no button, and sends
            ' double-clicks to OnTextboxEventIgnored3.
            Case 33
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop - 20, TheLeft - 3, TheHeight, TheWidth)
                Textbox1(PanelNum) = New TextBoxNC
                Records(PanelNum).PanelHasTextTypeControls = 1
                With Textbox1(PanelNum)
                    .Multiline = True
                    .Font = TextBoxNC.Font
                    .Top = TheTop
                    .Left = TheLeft
                    .Height = CInt(SpecialFunctions.Maximum(CDbl(TheHeight), 24.0))
                    .Width = TheWidth
                    .Tag = Records(PanelNum).ItemName
                    .Visible = True
                    .ScrollBars = ScrollBars.Vertical
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Textbox1(PanelNum))
                    AddHandler .TextChanged, AddressOf OnTextboxChanged
                    AddHandler .DoubleClick, AddressOf OnTextboxEventIgnored3

                End With
            ' Type 34 adds a label and a 36 by 19 orange picture box with no companion button. The
            ' label sits 20 pixels above TheTop and the picture 20 pixels below it, 40 pixels
            ' apart.
            Case 34
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop - 20, TheLeft - 3, TheHeight, TheWidth)
                Picturebox1(PanelNum) = New PictureBoxNC
                With Picturebox1(PanelNum)

                    .Font = PictureBoxNC.Font
                    If Records(PanelNum).ItemName = "" Then
                        .Tag = 777
                    Else
                        .Tag = Records(PanelNum).ItemName
                    End If
                    .Top = TheTop + 20
                    .Left = TheLeft
                    .Height = 19
                    .Width = 36
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .BackColor = Color.Orange

                    LayoutPanel1(LayPanelNum).Controls.Add(Picturebox1(PanelNum))
                    AddHandler .Click, AddressOf OnPictureBoxClick
                End With

            ' Type 35 is a lavender 42 by 25 picture box tagged with ItemName, again with no
            ' button.
            Case 35
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop - 20, TheLeft - 3, TheHeight, TheWidth)
                Picturebox1(PanelNum) = New PictureBoxNC
                With Picturebox1(PanelNum)

                    .Font = PictureBoxNC.Font
                    .Tag = Records(PanelNum).ItemName
                    .Top = TheTop + 20
                    .Left = TheLeft
                    .Height = 25
                    .Width = 42
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .BackColor = Color.Lavender

                    LayoutPanel1(LayPanelNum).Controls.Add(Picturebox1(PanelNum))
                    AddHandler .Click, AddressOf OnPictureBoxClick
                End With


            ' Type 36 draws a section heading instead of an input. If par_name contains one
            ' resource string, the underlined heading is used; otherwise the dotted-line heading
            ' is used.
            Case 36

                If InStr(par_name, StringTable5.GetResourceId(136447)) <> 0 Then
                    'NEW STYLE HEADING (just like in the output files.
                    HeadingPanel1(PanelNum) = New HeadingUnderline()
                    With HeadingPanel1(PanelNum)
                        ' TheLeft was already shifted 10 pixels left, so adding 5 puts the heading
                        ' 5 pixels left of the caller's value, and the width grows by 15. For a
                        ' caller's TheLeft 50 and TheWidth 300, the heading spans 45 to 360 and
                        ' starts 8 pixels above TheTop.
                        .Width = TheWidth + DynamicControlHorizontalBufferForLabel
                        .Top = TheTop - 8
                        .Left = TheLeft + 5
                        PanelModule.ParseLabelCode(Records(PanelNum), ParValue)
                        .LabelText = ParValue.Name
                        .LabelColor = Color.FromArgb(38, 89, 158)
                        LayoutPanel1(LayPanelNum).Controls.Add(HeadingPanel1(PanelNum))

                        .LineColor = Color.FromArgb(134, 173, 226)

                    End With
                Else
                    'OLD STYLE DOTTED LINE HEADING - this is retained for the demographics page
                    HeadingPanel2(PanelNum) = New HeadingLine()
                    With HeadingPanel2(PanelNum)
                        ' The label is blue when par_name contains the same resource string that
                        ' gives a blue caption suffix in type 6, and black otherwise.
                        If InStr(par_name, StringTable5.GetResourceId(135985)) = 0 Then
                            .LabelColor = Color.Black
                        Else
                            .LabelColor = Color.FromArgb(&H33, &H75, &HCE)
                        End If
                        .Width = TheWidth
                        .Top = TheTop
                        .Left = TheLeft
                        PanelModule.ParseLabelCode(Records(PanelNum), ParValue)
                        .LabelText = ParValue.Name
                        .LineColor = Color.FromArgb(&HC7, &HD9, &HF1)
                        .LineStyle = Drawing2D.DashStyle.Dot
                        If ParValue.FontStyleBoldOrNot = -1 Then
                            fr = FontStyle.Bold
                        End If
                        .LabelFont = New Font(.LabelFont, fr)
                        LayoutPanel1(LayPanelNum).Controls.Add(HeadingPanel2(PanelNum))
                    End With
                End If
                ' Both heading styles return here, so the heading case never reaches End Select.
                Exit Sub
            ' Type 37 returns at once and creates nothing.
            Case 37
                Exit Sub

            ' Type 38 stacks its controls vertically. A 16-pixel check box sits at TheTop, 6
            ' pixels in. A 29 by 29 cyan picture box starts 18 pixels down and ends at 47. A
            ' button starts at 52, leaving a 5-pixel gap, 4 pixels in.
            Case 38
                'add a checkbok
                Checkbox1(PanelNum) = New CheckBoxNC()
                With Checkbox1(PanelNum)
                    .Font = CheckBoxNC.Font
                    .Top = TheTop
                    .Left = TheLeft + 6
                    .Height = 16
                    .Width = 16
                    PanelModule.ParseLabelCode(Records(PanelNum), ParValue)
                    .Text = ParValue.Name
                    .Tag = Records(PanelNum).ItemName
                    .ForeColor = Color.FromArgb(AppGlobals.ValueTable(ParValue.ColorIndex))
                    If ParValue.FontStyleBoldOrNot = -1 Then
                        fr = FontStyle.Bold
                    End If
                    .Font = New Font(.Font, fr)
                    .AutoSize = True
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Checkbox1(PanelNum))
                    'handle the check changed here.
                    AddHandler .CheckStateChanged, AddressOf OnCheckBoxChanged
                End With

                Picturebox1(PanelNum) = New PictureBoxNC
                With Picturebox1(PanelNum)

                    .Font = PictureBoxNC.Font
                    .Tag = 777
                    .Top = TheTop + 18
                    .Left = TheLeft
                    .Height = 29
                    .Width = 29

                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    .BackColor = Color.Cyan

                    LayoutPanel1(LayPanelNum).Controls.Add(Picturebox1(PanelNum))
                    AddHandler .Click, AddressOf OnPictureBoxClick

                End With

                Button1(PanelNum) = New ButtonNC

                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop + 52
                    .Left = TheLeft + 4
                    .Width = 21
                    .Height = 21
                    .Visible = True
                    .Tag = 778
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 2
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))

                    AddHandler .Click, AddressOf OnButton1Activated

                End With

            ' Type 39 sizes its picture box from the row: TheHeight tall and TheWidth minus 25
            ' wide, with the button 3 pixels past its right edge. With TheLeft 40 and TheWidth
            ' 200, the picture spans 40 to 215 and the button starts at 218.
            Case 39

                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop - 20, TheLeft - 3, TheHeight, TheWidth)
                Picturebox1(PanelNum) = New PictureBoxNC
                With Picturebox1(PanelNum)

                    If Records(PanelNum).ItemName = "" Then
                        .Tag = 777
                    Else
                        .Tag = Records(PanelNum).ItemName
                    End If
                    .Top = TheTop + 20
                    .Left = TheLeft
                    .Height = TheHeight
                    .Width = TheWidth - 25
                    .Visible = True
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .BackColor = Color.PaleGreen

                    LayoutPanel1(LayPanelNum).Controls.Add(Picturebox1(PanelNum))
                    AddHandler .Click, AddressOf OnPictureBoxClick
                End With

                Button1(PanelNum) = New ButtonNC

                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop + 20
                    .Left = TheLeft + TheWidth - 22
                    .Width = 21
                    .Height = 21
                    .Visible = True
                    .Tag = 778
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))

                    AddHandler .Click, AddressOf OnButton1Activated

                End With

            ' Types 43 and 44 combine an editable combo box with a variable selection button.
            ' CBoxWidth is 0, so the subtractions leave widths and positions the same as the plain
            ' combo and the type 0 button layout.
            Case 43, 44
                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft, TheHeight, TheWidth)
                Dim CBoxWidth As Integer = 0
                'add an optioncombo

                Combobox1(PanelNum) = New ComboBoxNC()
                With Combobox1(PanelNum)
                    .Font = ComboBoxNC.Font
                    .Top = TheTop - DynamicControlVerticalBuffer
                    Select Case TheAddLeft
                        Case Is = 0
                            .Left = TheLeft + DynamicControlsWidth
                        Case Else
                            .Left = TheLeft + TheAddLeft
                    End Select
                    .Height = TheHeight
                    .Width = TheWidth - CBoxWidth
                    .Tag = Records(PanelNum).ItemName
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .Visible = True
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Combobox1(PanelNum))
                    AddHandler .TextChanged, AddressOf OnComboBoxTextChanged
                    AddHandler .SelectedIndexChanged, AddressOf OnComboBoxLeave
                End With
                Call AppHelpers.LoadComboFromIndex(Combobox1(PanelNum), Records(PanelNum).Setting)

                Button1(PanelNum) = New ButtonNC
                'can remove the variable selection button ...

                With Button1(PanelNum)
                    .Top = TheTop - DynamicControlVerticalBuffer - 1
                    Select Case TheAddLeft
                        Case Is = 0
                            .Left = TheLeft + TheWidth + 1 + DynamicControlsWidth - CBoxWidth
                        Case Else
                            .Left = TheLeft + TheWidth + 1 + TheAddLeft - CBoxWidth
                    End Select
                    .Width = 27 ' the variable selection button is 27 by 26 pixels
                    .Height = 26

                    .Visible = True
                    ' Both branches assign 2745, so types 43 and 44 get the same tag.
                    Select Case ControlType
                        Case Is = 43
                            .Tag = 2745
                        Case Else
                            .Tag = 2745
                    End Select
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop + 1
                    .Image = ScreenLayoutHelper.ResizeImage(ImageResources.Variable_Selection_Button, 1.0, True)
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                    End If

                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))

                    AddHandler .Click, AddressOf OnButton1Click

                End With
            ' Type 45 is an editable combo whose tag and selected index both depend on
            ' AppGlobals.TimeStamp.
            Case 45

                AddFieldLabel(LayPanelNum, PanelNum, par_name, TheTop, TheLeft, TheHeight, TheWidth)
                'add an optioncombo
                Combobox1(PanelNum) = New ComboBoxNC()
                With Combobox1(PanelNum)
                    .Font = ComboBoxNC.Font
                    .Top = TheTop - DynamicControlVerticalBuffer
                    Select Case TheAddLeft
                        Case Is = 0
                            .Left = TheLeft + DynamicControlsWidth
                        Case Else
                            .Left = TheLeft + TheAddLeft
                    End Select
                    .Height = TheHeight
                    .Width = TheWidth
                    ' When TimeStamp is not 0, ItemName is read as a number and one is added, so
                    ' ItemName 7 gives the tag "8". The form's own Tag serves as the working value
                    ' and still holds that number after the call.
                    If AppGlobals.TimeStamp = 0 Then
                        .Tag = Records(PanelNum).ItemName
                    Else
                        Me.Tag = SpecialFunctions.ToDoubleSafe(Records(PanelNum).ItemName)
                        Me.Tag = Me.Tag + 1
                        .Tag = CStr(Me.Tag)
                    End If
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .Visible = True
                    If Records(PanelNum).IsLocked = 1 Then
                        .Enabled = False
                        .BackColor = SystemColors.Control
                    End If
                    LayoutPanel1(LayPanelNum).Controls.Add(Combobox1(PanelNum))
                    AddHandler .TextChanged, AddressOf OnComboBoxTextChanged
                    AddHandler .SelectedIndexChanged, AddressOf OnComboBoxLeave
                End With
                ' The index loaded is the record's Setting plus one only when TimeStamp is exactly
                ' 1, while the tag above changes for any nonzero TimeStamp. A TimeStamp of 2
                ' therefore shifts the tag but not the index. Setting 3 with TimeStamp 1 loads
                ' index 4, and the class field _optionIndexC keeps that value after the call.
                _optionIndexC = Records(PanelNum).Setting
                If AppGlobals.TimeStamp = 1 Then
                    _optionIndexC += 1
                End If
                Call AppHelpers.LoadComboFromIndex(Combobox1(PanelNum), _optionIndexC)

            ' Types 46, 47 and 50 make a transparent image button with a plot image chosen by type
            ' and the record's Caption as its tooltip.
            Case 46, 47, 50
                Button1(PanelNum) = New ButtonNC
                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop
                    .Left = TheLeft
                    .Width = TheWidth
                    .Height = TheHeight
                    .Visible = True
                    .Tag = Records(PanelNum).ItemName
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    ' Dock None keeps the explicit Top, Left, Width and Height in force.
                    .Dock = DockStyle.None
                    'render the jpg image of the the dynamic button frame
                    .BackColor = Color.Transparent
                    Select Case ControlType
                        Case 46
                            .Image = ScreenLayoutHelper.ResizeImage(ImageResources.PlotSetup_Scatterplot, 1.0, True)

                        Case 47
                            .Image = ScreenLayoutHelper.ResizeImage(ImageResources.PlotSetup_Histogram, 1.0, True)

                        Case 50
                            .Image = ScreenLayoutHelper.ResizeImage(ImageResources.PlotSetup_GroupSequential, 1.0, True)

                    End Select

                    Dim ToolTipName As ToolTip = ToolTipMain
                    ToolTipStyler.SetTipTextSafely(ToolTipName, Button1(PanelNum), Records(PanelNum).Caption)
                    ToolTipMain = ToolTipName

                    If Records(PanelNum).IsLocked = 1 Then .Enabled = False
                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))
                    AddHandler .Click, AddressOf OnButton1Click

                End With

            ' Type 60 builds the same button as type 47, with the same histogram image.
            Case 60
                Button1(PanelNum) = New ButtonNC
                With Button1(PanelNum)
                    .Font = ButtonNCOne.Font
                    .Top = TheTop
                    .Left = TheLeft
                    .Width = TheWidth
                    .Height = TheHeight
                    .Visible = True
                    .Tag = Records(PanelNum).ItemName
                    .TabIndex = Records(PanelNum).TabIndex * DynamicControlsTop
                    .Dock = DockStyle.None
                    'render the jpg image of the the dynamic button frame
                    .BackColor = Color.Transparent
                    .Image = ScreenLayoutHelper.ResizeImage(ImageResources.PlotSetup_Histogram, 1.0, True)

                    Dim ToolTipName As ToolTip = ToolTipMain
                    ToolTipStyler.SetTipTextSafely(ToolTipName, Button1(PanelNum), Records(PanelNum).Caption)
                    ToolTipMain = ToolTipName
                    If Records(PanelNum).IsLocked = 1 Then .Enabled = False
                    LayoutPanel1(LayPanelNum).Controls.Add(Button1(PanelNum))
                    AddHandler .Click, AddressOf OnButton1Click

                End With
            ' These types are matched but create nothing, the same result as a type with no case
            ' at all.
            Case 25, 26, 27, 28, 29, 51, 52, 53, 54, 55, 56, 57, 58, 59
        End Select

    End Sub
#End Region

End Class
End Namespace
