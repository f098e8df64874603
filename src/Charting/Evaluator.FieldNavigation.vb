Namespace Charting
Partial Module Evaluator
    ''' <summary>
    ''' Moves focus to the next or previous usable field by walking the step table. Direction 1
    ''' moves forward and 2 moves back. Step kinds not handled below end the walk where they stand.
    ''' </summary>
    Public Sub NavigateFields(ByRef direction As Integer, ByRef nav As PassStructures.ColorSet, ByRef fields() As PassStructures.WorksheetData, ByRef panel As PASS_2010.PanelFrm)
        Dim result As Integer
        Dim emptyColor As Color
        ' Only an end step sets Completed again, so callers can read it as "this call reached the
        ' end".
        nav.Completed = 0
        If direction = 2 Then
            ' Lands one step before the recorded back-link, because the loop below always adds one
            ' first. For example, PreviousStep 5 sets CurrentGroup to 4 and the walk starts at 5.
            nav.CurrentGroup = nav.Groups(nav.CurrentGroup).PreviousStep - 1
        End If
NextStep:
        ' Each pass moves one step; a step that sets skip makes the loop try the following one.
        Dim stepIndex, skip As Integer
        skip = 0
        nav.CurrentGroup = nav.CurrentGroup + 1
        Select Case nav.Groups(nav.CurrentGroup).ItemType
            Case 1
                If fields(nav.Groups(nav.CurrentGroup).ItemValue).IsEnabled = 1 Then
                    ' Un-highlight the field of the last visited step before PreviousStep is
                    ' overwritten. emptyColor is never assigned, so it holds the default Color
                    ' value.
                    HighlightField( _
                            nav.Groups(nav.PreviousStep).ItemValue, nav.DefaultBackColor, emptyColor, fields, panel)
                    If direction = 1 Then
                        ' Back-links are recorded only when moving forward, so stepping back does
                        ' not rewrite the chain it follows.
                        nav.Groups(nav.CurrentGroup).PreviousStep = nav.PreviousStep
                    End If
                    FocusField( _
                        nav.Groups(nav.CurrentGroup).ItemValue, fields, panel)
                    ' The next call un-highlights this step's field, so this must stay in step
                    ' with the focus just set.
                    nav.PreviousStep = nav.CurrentGroup
                    HighlightField( _
                            nav.Groups(nav.CurrentGroup).ItemValue, nav.FocusBackColor, nav.DefaultBackColor, fields, panel)
                Else
                    skip = 1
                    ' Stepping back onto a field disabled since it was visited goes on along its own back-link.
                    If direction = 2 Then nav.CurrentGroup = nav.Groups(nav.CurrentGroup).PreviousStep - 1
                End If
            Case 2
                skip = 1
            Case 3
                ' Jumps to the kind-2 step with the same ItemValue. The skip then resumes just
                ' after that marker.
                For stepIndex = 1 To nav.GroupCount
                    If nav.Groups(stepIndex).ItemType = 2 Then
                        If nav.Groups(stepIndex).ItemValue = _
                                nav.Groups(nav.CurrentGroup).ItemValue Then
                            nav.CurrentGroup = stepIndex
                            skip = 1
                            Exit For
                        End If
                    End If
                Next
            Case 4
                nav.Groups(nav.CurrentGroup).PreviousStep = nav.PreviousStep
                nav.Completed = 1
            Case 11
                ' A result of 0 passes over this step; otherwise it acts like a kind-1 field step.
                Execute(result, fields, nav)
                If result = 0 Then
                    skip = 1
                ElseIf fields(nav.Groups(nav.CurrentGroup).ItemValue).IsEnabled = 1 Then
                    HighlightField( _
                            nav.Groups(nav.PreviousStep).ItemValue, nav.DefaultBackColor, emptyColor, fields, panel)
                    If direction = 1 Then
                        nav.Groups(nav.CurrentGroup).PreviousStep = nav.PreviousStep
                    End If
                    FocusField( _
                        nav.Groups(nav.CurrentGroup).ItemValue, fields, panel)
                    nav.PreviousStep = nav.CurrentGroup
                    HighlightField( _
                            nav.Groups(nav.CurrentGroup).ItemValue, nav.FocusBackColor, nav.DefaultBackColor, fields, panel)
                Else
                    skip = 1
                End If
            Case 13
                ' A result of 0 passes over this step; otherwise it makes the same jump as kind 3.
                Execute(result, fields, nav)
                If result = 0 Then
                    skip = 1
                Else
                    For stepIndex = 1 To nav.GroupCount
                        If nav.Groups(stepIndex).ItemType = 2 Then
                            If nav.Groups(stepIndex).ItemValue = _
                                    nav.Groups(nav.CurrentGroup).ItemValue Then
                                nav.CurrentGroup = stepIndex
                                skip = 1
                                Exit For
                            End If
                        End If
                    Next
                End If
            Case 14
                Execute(result, fields, nav)
                If result = 0 Then
                    skip = 1
                Else
                    nav.Completed = 1
                End If
            Case 5, 6, 7, 8, 9, 10, 12
        End Select
        If skip = 1 Then GoTo NextStep

    End Sub


    ''' <summary>
    ''' Shows the field's tab if needed, then focuses its control. Item types without a control here
    ''' keep the current focus, but the tab switch still happens.
    ''' </summary>
    Public Sub FocusField(ByRef index As Integer, ByRef fields() As PassStructures.WorksheetData, ByRef panel As PASS_2010.PanelFrm)
        With panel
            ' PanelIndex counts from 0 while tab buttons count from 1. A simulated left mouse-down
            ' reuses the panel's own tab-switch handler.
            If fields(index).PanelIndex <> .ActiveTabIndex - 1 Then .TabButton_MouseDown(.TabButton1(fields(index).PanelIndex + 1), New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
            Select Case fields(index).ControlKind
                Case 0, 30
                    .Textbox1(index).Focus()
                Case 1, 40, 42
                    .Combobox1(index).Focus()
                Case 2
                    .Checkbox1(index).Focus()
                Case 3, 32
                    .Textbox1(index).Focus()
                Case 33
                    .Textbox1(index).Focus()
                Case 4, 41, 43, 44, 45
                    .Combobox1(index).Focus()
                Case 5, 13, 15, 31, 49
                    .Textbox1(index).Focus()
                Case 6
                Case 7
                    .Textbox1(index).Focus()
                Case 8, 9, 10, 11, 12
                    .Textbox1(index).Focus()
                Case 14, 21, 38
                    .Checkbox1(index).Focus()
                Case 16
                    .Picturebox1(index).Focus()
                Case 17
                Case 18
                    .Picturebox1(index).Focus()
                Case 19
                    .Picturebox1(index).Focus()
                Case 20
                    .Picturebox1(index).Focus()
                Case 22
                Case 23
                    .Picturebox1(index).Focus()
                Case 24, 25, 26, 27, 28, 29
                Case 34, 35, 36, 37, 39
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Sets the back colour of the field's control to newColor and returns the colour it had in
    ''' oldColor, so a second call with that colour undoes the first. An empty colour gives the
    ''' control its default back colour. Fields without a control are left alone.
    ''' </summary>
    Public Sub HighlightField(ByVal index As Integer, ByVal newColor As Color, ByRef oldColor As Color, ByRef fields() As PassStructures.WorksheetData, ByRef panel As PASS_2010.PanelFrm)
        Dim target As Control = Nothing
        If index < 1 Or index > panel.NumFields Then Exit Sub
        If panel.Textbox1(index) IsNot Nothing Then
            target = panel.Textbox1(index)
        ElseIf panel.Combobox1(index) IsNot Nothing Then
            target = panel.Combobox1(index)
        ElseIf panel.Checkbox1(index) IsNot Nothing Then
            target = panel.Checkbox1(index)
        ElseIf panel.Picturebox1(index) IsNot Nothing Then
            target = panel.Picturebox1(index)
        End If
        If target Is Nothing Then Exit Sub
        oldColor = target.BackColor
        target.BackColor = newColor
    End Sub

    ''' <summary>
    ''' The Guide Me script of a procedure, in the step lines LoadPanelItems reads: "A" and the
    ''' field number for each field of the open panel that has an input control, in field order,
    ''' then "B" for the end. The first step is the marker "F0": LoadPanelItems leaves CurrentGroup
    ''' at 1, so the first walk starts after it, as every later one does.
    ''' </summary>
    Public Sub ReadProcedureLines(ByVal procId As Integer, ByRef lineCount As Integer, ByRef lines() As String)
        Dim panel As PASS_2010.PanelFrm = AppGlobals.PanelForms(procId)
        Dim index As Integer
        lineCount = 1
        ReDim lines(panel.NumFields + 2)
        lines(1) = "F0"
        For index = 1 To panel.NumFields
            If panel.Textbox1(index) IsNot Nothing Or panel.Combobox1(index) IsNot Nothing Or panel.Checkbox1(index) IsNot Nothing Then
                lineCount = lineCount + 1
                lines(lineCount) = "A" & CStr(index)
            End If
        Next index
        lineCount = lineCount + 1
        lines(lineCount) = "B"
    End Sub

End Module
End Namespace
