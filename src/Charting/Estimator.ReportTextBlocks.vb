' Writes the fixed block of heading text that opens a report section, picking one of five layouts
' by textType. Every case runs the same preamble: it sets tab stops from rulers(1), copies
' grid.Title into the page title, and calls WriteReport with the global margins zeroed for that
' call only. The body lines are written between SetScrollDirections(layout, 1, 1) and
' SetScrollDirections(layout, 0, 0), and grid.TextFlag is then set to 1. Cases 1 and 4 build their
' first line from the cell's label, and cases 3 and 5 clear grid.ConditionText instead.
Namespace Charting
Partial Module Estimator

  ''' <summary>
  ''' Only cases 1 and 4 read from cells(e, g, i). Each case needs rulers(1) plus one more entry:
  ''' rulers(6) for cases 1 and 4, rulers(4) for case 2, and rulers(7) for cases 3 and 5. A shorter
  ''' array throws before the block finishes. The parameter j is never read.
  ''' </summary>
  Public Sub WriteStage(ByRef textType As Int32, ByRef e As Int32, ByRef g As Int32, ByRef i As Integer, ByRef j As Integer, ByRef cells As Model2.ValueCell(,,), ByRef grid As Model2.Grid, ByRef layout As PassStructures.PlotLayout, ByRef rulers() As PassStructures.RulerType)
    '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '--- initialize text
    Dim count1 As Int32
    Dim count2 As Int32
    Dim str3 As String

    ' Only values 1 to 5 write anything. Any other value writes nothing and leaves grid.TextFlag as
    ' it was.
    Select Case textType

      ' The preamble up to SetScrollDirections is the same in all five cases, so a change to it
      ' must be made in each case.
      Case 1 '   TextType = Header

        ' Tab stops from rulers(1) are applied both before and after WriteReport, so the text
        ' written next starts from rulers(1).
        Call ReportWriter.ApplyTabStops(rulers(1), layout)
        layout.Ruler = rulers(1)
        layout.PageTitle.Line1a = grid.Title
        ' The margins are saved before they are zeroed and restored right after WriteReport, so
        ' callers see their own margins again once this block is done.
        count1 = AppGlobals.MarginLeft
        count2 = AppGlobals.MarginTop
        AppGlobals.MarginLeft = 0
        AppGlobals.MarginTop = 0
        Call ReportWriter.WriteReport(layout)
        AppGlobals.MarginTop = count2
        AppGlobals.MarginLeft = count1
        Call ReportWriter.ApplyTabStops(rulers(1), layout)
        Call ReportWriter.SetScrollDirections(layout, 1, 1)

        '--- hard-coded text lines 1 to n

        '--- response type
        With cells(e, g, i)
          ' Example: with ResponseType = 1 and CategoryCount = 3, str3 becomes the first resource
          ' piece, then Label, then the second piece, then "3", then the closing piece. Any other
          ' response type gives a different prefix followed by Label alone.
          Select Case .ResponseType
            Case 1
              str3 = StringTable5.GetResourceId(1058682) & .Label & StringTable5.GetResourceId(1423508) & CStr(.CategoryCount) & StringTable5.GetResourceId(55617)
            Case Else
              str3 = StringTable5.GetResourceId(1343669) & .Label
          End Select
        End With
        ' A further resource string is placed in front of either form before the line is written.
        str3 = StringTable5.GetResourceId(1423529) & str3
        ' This overload takes a second text argument. After it runs, the tab stops switch to
        ' rulers(6) for the column rows below.
        Call ReportWriter.AppendTextAndReset(str3, StringTable5.GetResourceId(1423554), 0, layout)
        Call ReportWriter.ApplyTabStops(rulers(6), layout)

        '--- line 2
        Call ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(1291294), 0, StringTable5.GetResourceId(1423593), 0, StringTable5.GetResourceId(20288), 0, layout)

        ' InvokeLateCall takes its text in (string, 0) pairs with layout last. The empty leading
        ' strings push the real text to the later pairs of the row.
        Call ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(80402), 0, StringTable5.GetResourceId(80387), 0, StringTable5.GetResourceId(983821), 0, StringTable5.GetResourceId(1186610), 0, layout)

        '--- line 3
        Call ReportWriter.InvokeLateCall(StringTable5.GetResourceId(142842), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(1189526), 0, StringTable5.GetResourceId(320582), 0, StringTable5.GetResourceId(1291324), 0, StringTable5.GetResourceId(1189529), 0, StringTable5.GetResourceId(1221334), 0, StringTable5.GetResourceId(983861), 0, StringTable5.GetResourceId(1104439), 0, StringTable5.GetResourceId(267660), 0, "", 0, layout)
        ' This undoes SetScrollDirections(layout, 1, 1) from the preamble. Every case pairs the two
        ' calls.
        Call ReportWriter.SetScrollDirections(layout, 0, 0)

        '--- line 4: unit

        grid.TextFlag = 1

      ' Case 2 reads no cell data. Its title line is a single resource string, and its column rows
      ' use rulers(4).
      Case 2 '   TextType = Unit

        Call ReportWriter.ApplyTabStops(rulers(1), layout)
        layout.Ruler = rulers(1)
        layout.PageTitle.Line1a = grid.Title
        count1 = AppGlobals.MarginLeft
        count2 = AppGlobals.MarginTop
        AppGlobals.MarginLeft = 0
        AppGlobals.MarginTop = 0
        Call ReportWriter.WriteReport(layout)
        AppGlobals.MarginTop = count2
        AppGlobals.MarginLeft = count1
        Call ReportWriter.ApplyTabStops(rulers(1), layout)
        Call ReportWriter.SetScrollDirections(layout, 1, 1)

        '--- line 1: unit (box = 1. mm)

        Call ReportWriter.AppendTextAndReset(StringTable5.GetResourceId(1423604), 0, layout)
        Call ReportWriter.ApplyTabStops(rulers(4), layout)

        '--- line 2
        Call ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, StringTable5.GetResourceId(1423691), 0, "", 0, "", 0, layout)

        '--- line 3
        Call ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1423708), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(1104439), 0, StringTable5.GetResourceId(268006), 0, StringTable5.GetResourceId(1423735), 0, StringTable5.GetResourceId(1423748), 0, StringTable5.GetResourceId(1423763), 0, StringTable5.GetResourceId(1423778), 0, StringTable5.GetResourceId(1154662), 0, layout)
        ' This closes the scroll bracket opened after the preamble, before TextFlag is set.
        Call ReportWriter.SetScrollDirections(layout, 0, 0)

        '--- line 4: unit

        grid.TextFlag = 1

      ' Case 3 takes nothing from the cell in its With block. It blanks grid.ConditionText and
      ' writes one fixed line with the single-text overload of AppendTextAndReset.
      Case 3 '   TextType = Explanation

        Call ReportWriter.ApplyTabStops(rulers(1), layout)
        layout.Ruler = rulers(1)
        layout.PageTitle.Line1a = grid.Title
        count1 = AppGlobals.MarginLeft
        count2 = AppGlobals.MarginTop
        AppGlobals.MarginLeft = 0
        AppGlobals.MarginTop = 0
        Call ReportWriter.WriteReport(layout)
        AppGlobals.MarginTop = count2
        AppGlobals.MarginLeft = count1
        Call ReportWriter.ApplyTabStops(rulers(1), layout)
        Call ReportWriter.SetScrollDirections(layout, 1, 1)

        '--- response type
        With cells(e, g, i)
          str3 = StringTable5.GetResourceId(1423799)
          grid.ConditionText = ""
          Call ReportWriter.AppendTextAndReset(str3, 0, layout)
          ' From here on, rulers(7) sets the tab stops for the rows of this case.
          Call ReportWriter.ApplyTabStops(rulers(7), layout)
        End With

        '--- line 1: explanation
        Call ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(1291294), 0, StringTable5.GetResourceId(1423593), 0, StringTable5.GetResourceId(20288), 0, layout)

        Call ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(80402), 0, StringTable5.GetResourceId(80387), 0, StringTable5.GetResourceId(983821), 0, StringTable5.GetResourceId(1186610), 0, layout)

        '--- line 2
        Call ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1063537), 0, StringTable5.GetResourceId(142842), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(1189526), 0, StringTable5.GetResourceId(320582), 0, StringTable5.GetResourceId(1291324), 0, StringTable5.GetResourceId(1189529), 0, StringTable5.GetResourceId(1221334), 0, StringTable5.GetResourceId(983861), 0, StringTable5.GetResourceId(1104439), 0, StringTable5.GetResourceId(267660), 0, layout)
        Call ReportWriter.SetScrollDirections(layout, 0, 0)

        '--- line 3: unit

        grid.TextFlag = 1

      ' Case 4 builds its title like case 1, but the bracketed form is chosen for ResponseType = 2
      ' and shows .Maximum instead of .CategoryCount.
      Case 4 '   TextType = question with reference to Unit

        Call ReportWriter.ApplyTabStops(rulers(1), layout)
        layout.Ruler = rulers(1)
        layout.PageTitle.Line1a = grid.Title
        count1 = AppGlobals.MarginLeft
        count2 = AppGlobals.MarginTop
        AppGlobals.MarginLeft = 0
        AppGlobals.MarginTop = 0
        Call ReportWriter.WriteReport(layout)
        AppGlobals.MarginTop = count2
        AppGlobals.MarginLeft = count1
        Call ReportWriter.ApplyTabStops(rulers(1), layout)
        Call ReportWriter.SetScrollDirections(layout, 1, 1)

        '--- response type

        '--- line 1: question
        With cells(e, g, i)
          Select Case .ResponseType
            Case 2
              ' Example: with ResponseType = 2 and Maximum = 10, the text in brackets carries
              ' "10". CStr formats the value by the current culture.
              str3 = StringTable5.GetResourceId(1058682) & .Label & StringTable5.GetResourceId(1423508) & CStr(.Maximum) & StringTable5.GetResourceId(55617)
            Case Else
              str3 = StringTable5.GetResourceId(1343669) & .Label
          End Select
        End With
        str3 = StringTable5.GetResourceId(1423529) & str3
        Call ReportWriter.AppendTextAndReset(str3, StringTable5.GetResourceId(1423554), 0, layout)
        ' Case 4 shares rulers(6) with case 1, but its second and third rows use different
        ' resource strings.
        Call ReportWriter.ApplyTabStops(rulers(6), layout)

        '--- line 2
        Call ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(1291294), 0, "", 0, StringTable5.GetResourceId(1423828), 0, layout)

        '--- line 3
        Call ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(80402), 0, StringTable5.GetResourceId(142842), 0, StringTable5.GetResourceId(268006), 0, "", 0, layout)

        '--- line 4
        Dim input1 = StringTable5.GetResourceId(142842)
        Dim input2 = StringTable5.GetResourceId(326675)
        Dim input3 = StringTable5.GetResourceId(1189526)
        Dim input4 = StringTable5.GetResourceId(320582)
        Dim input5 = StringTable5.GetResourceId(1291324)
        Dim input6 = StringTable5.GetResourceId(1056751)
        Dim input7 = StringTable5.GetResourceId(1056751)
        Dim input8 = StringTable5.GetResourceId(1423843)
        Dim input9 = StringTable5.GetResourceId(1104439)
        Dim input10 = StringTable5.GetResourceId(267660)
        Dim output = ""

        ' input6 and input7 come from the same resource ID, so two neighbouring pairs carry the
        ' same text. output is an empty string passed as the last text pair.
        Call ReportWriter.InvokeLateCall(input1, 0, input2, 0, input3, 0, input4, 0, input5, 0, input6, 0, input7, 0, input8, 0, input9, 0, input10, 0, output, 0, layout)

        Call ReportWriter.SetScrollDirections(layout, 0, 0)
        ' TextFlag is set only after the scroll directions go back to 0, in the same order as the
        ' other cases.
        grid.TextFlag = 1

      ' Case 5 opens like case 3, with ConditionText blanked and rulers(7). Its rows follow case
      ' 4's text, shifted by one empty leading pair, and its last row gains an extra piece at the
      ' front.
      Case 5 '   TextType = start IF THEN

        Call ReportWriter.ApplyTabStops(rulers(1), layout)
        layout.Ruler = rulers(1)
        layout.PageTitle.Line1a = grid.Title
        count1 = AppGlobals.MarginLeft
        count2 = AppGlobals.MarginTop
        AppGlobals.MarginLeft = 0
        AppGlobals.MarginTop = 0
        Call ReportWriter.WriteReport(layout)
        AppGlobals.MarginTop = count2
        AppGlobals.MarginLeft = count1
        Call ReportWriter.ApplyTabStops(rulers(1), layout)
        Call ReportWriter.SetScrollDirections(layout, 1, 1)

        '--- response type
        With cells(e, g, i)
          str3 = StringTable5.GetResourceId(1423799)
          grid.ConditionText = ""
          Call ReportWriter.AppendTextAndReset(str3, 0, layout)
          Call ReportWriter.ApplyTabStops(rulers(7), layout)
        End With

        '--- line 1: explanation
        Call ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(1291294), 0, "", 0, StringTable5.GetResourceId(1423828), 0, layout)

        '--- line 2
        Call ReportWriter.InvokeLateCall("", 0, "", 0, "", 0, "", 0, "", 0, StringTable5.GetResourceId(80402), 0, StringTable5.GetResourceId(142842), 0, StringTable5.GetResourceId(268006), 0, "", 0, layout)

        '--- line 3
        Call ReportWriter.InvokeLateCall(StringTable5.GetResourceId(1063537), 0, StringTable5.GetResourceId(142842), 0, StringTable5.GetResourceId(326675), 0, StringTable5.GetResourceId(1189526), 0, StringTable5.GetResourceId(320582), 0, StringTable5.GetResourceId(1291324), 0, StringTable5.GetResourceId(1056751), 0, StringTable5.GetResourceId(1056751), 0, StringTable5.GetResourceId(1423843), 0, StringTable5.GetResourceId(1104439), 0, StringTable5.GetResourceId(267660), 0, layout)
        ' This is the last bracket close. TextFlag is set just below, as in the other cases.
        Call ReportWriter.SetScrollDirections(layout, 0, 0)

        '--- line 3: unit

        grid.TextFlag = 1

    End Select

  End Sub

End Module
End Namespace
