' Writes report rows and headings into the active output form's text control and, when the layout
' asks for it, records navigation targets. Most row writers join formatted cells with a separator
' and end the row with a closing string. They then hand the text to a low-level writer that copies
' bold, color, font name and size onto the selection before inserting it. AddTargetField and
' WriteFieldLine share targetNameCounter to keep target names unique, add each target to the
' document, list it in NavigationTree and append its name to PreviousTargets. Field targets are
' nested under the newest top-level node, so a header target must be added first.
Imports NCSS1
Imports NCSS1.aEnumeratoren
Imports TXTextControl
Namespace Charting
Partial Module ReportWriter

    ''' <summary>
    ''' Shared by AddTargetField and WriteFieldLine and bumped before each target is named, so two
    ''' targets made from the same title in the same clock tick still get different names.
    ''' </summary>
    Private targetNameCounter As Integer = 0


    ''' <summary>
    ''' Writes a bold black title and, when HeaderTargetMode is 1, marks it as a document target and
    ''' adds it as a top-level node of NavigationTree. Any other mode only writes the title and
    ''' leaves the tree and PreviousTargets untouched.
    ''' </summary>
    Public Sub AddTargetField(ByVal rightAlign As Boolean, ByVal lineNumber As Long, ByVal title As String, ByVal layout As PassStructures.PlotLayout)
        Dim picture As New TXTextControl.Image
        Dim stamp As DateTime
        stamp = DateTime.Now
        AppGlobals.ActiveOutputForm.textControl1.Selection.Bold = True
        AppGlobals.ActiveOutputForm.textControl1.Selection.ForeColor = Color.Black
        ' True centers the paragraph; False left-aligns it.
        If rightAlign Then
            AppGlobals.ActiveOutputForm.textControl1.Selection.ParagraphFormat.Alignment = TXTextControl.HorizontalAlignment.Center
        Else
            AppGlobals.ActiveOutputForm.textControl1.Selection.ParagraphFormat.Alignment = TXTextControl.HorizontalAlignment.Left
        End If
        ' With a zero ColumnWidth the selection is set to an empty string, so the title is not
        ' written, but the target below is still created from it.
        If AppGlobals.ColumnWidth <> 0 Then
            AppGlobals.ActiveOutputForm.textControl1.Selection.Text = title
        Else
            AppGlobals.ActiveOutputForm.textControl1.Selection.Text = ""
        End If
        ' Alignment goes back to left so that text written after the title is not centered.
        AppGlobals.ActiveOutputForm.textControl1.Selection.ParagraphFormat.Alignment = TXTextControl.HorizontalAlignment.Left

        Dim trimmed As String = title.Trim
        Dim tail As String
        tail = Right(trimmed, 7)
        Select Case layout.HeaderTargetMode

            Case 1

                ' The timestamp and a running count keep target names distinct when several sections
                ' share the same title. The trimmed title alone becomes the visible name.
                targetNameCounter += 1
                ' The timestamp is joined by implicit conversion to its default string form, which
                ' depends on the current culture.
                Dim targetName As String = StringTable5.GetResourceId(10672) + trimmed + stamp + targetNameCounter.ToString()

                Dim before As InputPosition, target As DocumentTarget = _
              New DocumentTarget(targetName)
                target.Name = trimmed
                ' The target is inserted with the caret one character back, just before the
                ' current insertion point. The caret is then put back at its old position so later
                ' writes continue after the title.
                Dim position As Integer = AppGlobals.ActiveOutputForm.textControl1.InputPosition.TextPosition
                before = New InputPosition(position - 1)
                AppGlobals.ActiveOutputForm.textControl1.InputPosition = before

                Dim added As Boolean = _
                  AppGlobals.ActiveOutputForm.textControl1.DocumentTargets.Add(target)

                Dim after As InputPosition
                after = New InputPosition(position)
                AppGlobals.ActiveOutputForm.textControl1.InputPosition = after

                ' Text shows the trimmed title, Name holds the unique target name, and Tag stores
                ' the target's start position.
                Dim tmptree As New TreeNode
                tmptree.Text = target.Name
                tmptree.Name = target.TargetName
                tmptree.Tag = target.Start
                Dim retindex As Integer = AppGlobals.ActiveOutputForm.NavigationTree.Nodes.Add(tmptree)

                ' PreviousTargets grows by one per target. ReDim Preserve to the current Length
                ' adds one slot, so 3 names at indexes 0 to 2 become 4 slots and the new name goes
                ' to index 3.
                If AppGlobals.ActiveOutputForm.PreviousTargets Is Nothing Then
                    ReDim AppGlobals.ActiveOutputForm.PreviousTargets(0)
                    AppGlobals.ActiveOutputForm.PreviousTargets(0) = target.TargetName
                Else
                    ReDim Preserve AppGlobals.ActiveOutputForm.PreviousTargets(AppGlobals.ActiveOutputForm.PreviousTargets.Length)
                    AppGlobals.ActiveOutputForm.PreviousTargets(AppGlobals.ActiveOutputForm.PreviousTargets.Length - 1) = target.TargetName
                End If

        End Select

    End Sub
    ''' <summary>
    ''' Writes each cell as its own styled run, so cells can differ in font and color. Cells are
    ''' read from index 1 to the upper bound, and index 0 is ignored. WriteStyledText advances
    ''' CursorPosition once per cell, so a row with upper bound 4 makes three loop calls plus the
    ''' last cell and adds 4.
    ''' </summary>
    Public Sub WriteRow(ByVal values As Object(), ByVal styles As PassStructures.FontStyle2(), ByVal layout As PassStructures.PlotLayout)

        Dim separator As String = StringTable5.GetResourceId(311384)

        Dim last As Integer = values.GetUpperBound(0)
        Dim cell As String
        For i As Integer = 1 To last - 1

            cell = FormatValue(values(i), styles(i)) + separator
            WriteStyledText(13, cell, styles(i), layout)

        Next
        cell = FormatValue(values(last), styles(last)) + StringTable5.GetResourceId(102634)
        WriteStyledText(13, cell, styles(last), layout)

    End Sub
    ''' <summary>
    ''' Builds the whole row as one string from cells 1 to the upper bound, each formatted by
    ''' FormatValue with widths(i). It writes the row in one run with the line font and the
    ''' LabelText color, so CursorPosition goes up by one per row.
    ''' </summary>
    Public Sub WriteRow(ByVal values As Object(), ByVal widths As Integer(), ByVal layout As PassStructures.PlotLayout)
        Dim style As New PassStructures.FontStyle2
        Dim line As String

        Dim separator As String = StringTable5.GetResourceId(311384)

        ' Bold follows layout.BoldHeaders for every cell in the row.
        style.Font.Bold = layout.BoldHeaders
        style.Font.FontName = AppGlobals.LineStructure.Font.FontName
        style.Font.Size = AppGlobals.LineStructure.Font.Size
        style.Color = Drawing.Color.FromName(AppGlobals.LabelText)
        ' With an upper bound of 1 the loop does not run and the row is only cell 1 plus the
        ' closing string; with an upper bound of 0 it is cell 0 alone.
        Dim last As Integer = values.GetUpperBound(0)
        For i As Integer = 1 To last - 1

            line &= FormatValue(values(i), widths(i)) + separator

        Next

        line &= FormatValue(values(last), widths(last)) + StringTable5.GetResourceId(102634)
        WriteStyledText(13, line, style, layout)
    End Sub
    ''' <summary>
    ''' Same as the width-based WriteRow except that the text is red instead of the LabelText color.
    ''' </summary>
    Public Sub WriteRedRow(ByVal values As Object(), ByVal widths As Integer(), ByVal layout As PassStructures.PlotLayout)
        Dim style As New PassStructures.FontStyle2
        Dim line As String

        Dim separator As String = StringTable5.GetResourceId(311384)

        style.Font.Bold = layout.BoldHeaders
        style.Font.FontName = AppGlobals.LineStructure.Font.FontName
        style.Font.Size = AppGlobals.LineStructure.Font.Size
        style.Color = Drawing.Color.Red
        Dim last As Integer = values.GetUpperBound(0)
        For i As Integer = 1 To last - 1

            line &= FormatValue(values(i), widths(i)) + separator

        Next

        line &= FormatValue(values(last), widths(last)) + StringTable5.GetResourceId(102634)
        WriteStyledText(13, line, style, layout)
    End Sub
    ''' <summary>
    ''' Builds the row like the width-based WriteRow but writes it through WriteFieldLine, which can
    ''' also make it a target nested under the latest header node.
    ''' </summary>
    Public Sub WriteSeparatedRow(ByVal values As Object(), ByVal targetText As String, ByVal widths As Integer(), ByVal layout As PassStructures.PlotLayout)
        Dim style As New PassStructures.FontStyle2
        Dim line As String

        Dim separator As String = StringTable5.GetResourceId(311384)

        style.Font.Bold = layout.BoldHeaders
        style.Font.FontName = AppGlobals.LineStructure.Font.FontName
        style.Font.Size = AppGlobals.LineStructure.Font.Size
        style.Color = Drawing.Color.FromName(AppGlobals.LabelText)
        Dim last As Integer = values.GetUpperBound(0)
        For i As Integer = 1 To last - 1

            line &= FormatValue(values(i), widths(i)) + separator

        Next

        line &= FormatValue(values(last), widths(last)) + StringTable5.GetResourceId(102634)
        ' An empty targetText makes the row text itself the target's name, which WriteFieldLine
        ' then trims.
        If targetText = "" Then
            WriteFieldLine(13, line, line, style, layout)
        Else
            WriteFieldLine(13, line, targetText, style, layout)
        End If


    End Sub
    ''' <summary>
    ''' Builds the row like the width-based WriteRow but writes it with WriteSelectionStyle, so
    ''' CursorPosition is not advanced and layout only feeds the bold setting.
    ''' </summary>
    Public Sub WriteNamedColorRow(ByVal values As Object(), ByVal widths As Integer(), ByVal layout As PassStructures.PlotLayout)
        Dim style As New PassStructures.FontStyle2
        Dim line As String


        Dim separator As String = StringTable5.GetResourceId(311384)

        style.Font.Bold = layout.BoldHeaders
        style.Font.FontName = AppGlobals.LineStructure.Font.FontName
        style.Font.Size = AppGlobals.LineStructure.Font.Size
        style.Color = Drawing.Color.FromName(AppGlobals.LabelText)
        Dim last As Integer = values.GetUpperBound(0)
        For i As Integer = 1 To last - 1

            line &= FormatValue(values(i), widths(i)) + separator

        Next

        line &= FormatValue(values(last), widths(last)) + StringTable5.GetResourceId(102634)
        WriteSelectionStyle(13, line, style)
    End Sub

    ''' <summary>
    ''' Both arrays have upper bound 1, so WriteRow skips its loop and writes one empty cell with
    ''' width 0 followed by the closing string, in the header bold setting and LabelText color.
    ''' </summary>
    Public Sub WriteEmptyRow(ByVal layout As PassStructures.PlotLayout)
        Dim values(1) As Object
        Dim widths(1) As Integer
        values(1) = ""
        widths(1) = 0
        WriteRow(values, widths, layout)
    End Sub
    ''' <summary>
    ''' Writes seven cells, each through its own WriteNewLineColor call with that column's color and
    ''' visibility, and each column's Offset is what FormatValue receives. Cells 1 to 6 end with the
    ''' separator and cell 7 with the closing string. CursorPosition is not changed here.
    ''' </summary>
    Public Sub WriteHeaderLine(ByVal text1 As String, ByVal format1 As ColumnFormat, ByVal text2 As String, ByVal format2 As ColumnFormat, ByVal text3 As String, ByVal format3 As ColumnFormat, ByVal text4 As String, ByVal format4 As ColumnFormat, ByVal text5 As String, ByVal format5 As ColumnFormat, ByVal text6 As String, ByVal format6 As ColumnFormat, ByVal text7 As String, ByVal format7 As ColumnFormat)
        Dim line As String

        Dim separator As String = StringTable5.GetResourceId(311384)

        line = FormatValue(text1, format1.Offset) + separator
        AppGlobals.ActiveOutputForm.WriteNewLineColor(13, line, format1.Color, format1.IsVisible)
        line = FormatValue(text2, format2.Offset) + separator
        AppGlobals.ActiveOutputForm.WriteNewLineColor(13, line, format2.Color, format2.IsVisible)
        line = FormatValue(text3, format3.Offset) + separator
        AppGlobals.ActiveOutputForm.WriteNewLineColor(13, line, format3.Color, format3.IsVisible)
        line = FormatValue(text4, format4.Offset) + separator
        AppGlobals.ActiveOutputForm.WriteNewLineColor(13, line, format4.Color, format4.IsVisible)
        line = FormatValue(text5, format5.Offset) + separator
        AppGlobals.ActiveOutputForm.WriteNewLineColor(13, line, format5.Color, format5.IsVisible)
        line = FormatValue(text6, format6.Offset) + separator
        AppGlobals.ActiveOutputForm.WriteNewLineColor(13, line, format6.Color, format6.IsVisible)
        line = FormatValue(text7, format7.Offset) + StringTable5.GetResourceId(102634)
        AppGlobals.ActiveOutputForm.WriteNewLineColor(13, line, format7.Color, format7.IsVisible)
    End Sub

    ''' <summary>
    ''' Applies the style to the selection, inserts the text there, then advances CursorPosition by
    ''' one; lineNumber and layout are not read.
    ''' </summary>
    Public Sub WriteStyledText(ByVal lineNumber As Long, ByVal text As String, ByVal style As PassStructures.FontStyle2, ByVal layout As PassStructures.PlotLayout)
        AppGlobals.ActiveOutputForm.textControl1.Selection.Bold = style.Font.Bold
        AppGlobals.ActiveOutputForm.textControl1.Selection.ForeColor = style.Color
        AppGlobals.ActiveOutputForm.textControl1.Selection.FontName = style.Font.FontName
        ' TX Text Control takes font size in twips, twenty per point, so a 10-point font becomes
        ' 200.
        AppGlobals.ActiveOutputForm.textControl1.Selection.FontSize = style.Font.Size * 20
        AppGlobals.ActiveOutputForm.textControl1.Selection.Text = text

        AppGlobals.ProcessData.CursorPosition = AppGlobals.ProcessData.CursorPosition + 1
    End Sub
    ''' <summary>
    ''' Same styling and insertion as WriteStyledText, but CursorPosition is left unchanged.
    ''' </summary>
    Public Sub WriteSelectionStyle(ByVal lineNumber As Long, ByVal text As String, ByVal style As PassStructures.FontStyle2)
        AppGlobals.ActiveOutputForm.textControl1.Selection.Bold = style.Font.Bold
        AppGlobals.ActiveOutputForm.textControl1.Selection.ForeColor = style.Color
        AppGlobals.ActiveOutputForm.textControl1.Selection.FontName = style.Font.FontName
        AppGlobals.ActiveOutputForm.textControl1.Selection.FontSize = style.Font.Size * 20
        AppGlobals.ActiveOutputForm.textControl1.Selection.Text = text
    End Sub
    ''' <summary>
    ''' Writes the styled text and, when FieldTargetMode is 1, adds a target named from targetText
    ''' by the same steps as AddTargetField. The difference is that its node is nested under the
    ''' last top-level node of NavigationTree.
    ''' </summary>
    Public Sub WriteFieldLine(ByVal lineNumber As Long, ByVal text As String, ByVal targetText As String, ByVal style As PassStructures.FontStyle2, ByVal layout As PassStructures.PlotLayout)
        AppGlobals.ActiveOutputForm.textControl1.Selection.Bold = style.Font.Bold
        AppGlobals.ActiveOutputForm.textControl1.Selection.ForeColor = style.Color
        AppGlobals.ActiveOutputForm.textControl1.Selection.FontName = style.Font.FontName
        AppGlobals.ActiveOutputForm.textControl1.Selection.FontSize = style.Font.Size * 20
        AppGlobals.ActiveOutputForm.textControl1.Selection.Text = text

        Dim stamp As DateTime
        stamp = DateTime.Now
        Dim trimmed As String = targetText.Trim
        Select Case layout.FieldTargetMode

            Case 1
                targetNameCounter += 1
                Dim targetName As String = StringTable5.GetResourceId(11463) + trimmed + stamp + targetNameCounter.ToString()

                Dim before As InputPosition, target As DocumentTarget = _
              New DocumentTarget(targetName)
                target.Name = trimmed
                Dim position As Integer = AppGlobals.ActiveOutputForm.textControl1.InputPosition.TextPosition
                before = New InputPosition(position - 1)
                AppGlobals.ActiveOutputForm.textControl1.InputPosition = before

                Dim added As Boolean = _
                  AppGlobals.ActiveOutputForm.textControl1.DocumentTargets.Add(target)

                Dim after As InputPosition
                after = New InputPosition(position)
                AppGlobals.ActiveOutputForm.textControl1.InputPosition = after

                Dim tmptree As New TreeNode

                tmptree.Text = target.Name
                tmptree.Name = target.TargetName
                tmptree.Tag = target.Start
                ' Nodes(Count - 1) is the newest top-level node. With no top-level nodes yet,
                ' Count - 1 is -1 and the lookup throws, so a header target must exist first.
                Dim retindex As Integer = AppGlobals.ActiveOutputForm.NavigationTree.Nodes(AppGlobals.ActiveOutputForm.NavigationTree.Nodes.Count - 1).Nodes.Add(tmptree)
                ' The parent is expanded so that the new child shows in the tree.
                If Not AppGlobals.ActiveOutputForm.NavigationTree.Nodes(AppGlobals.ActiveOutputForm.NavigationTree.Nodes.Count - 1).IsExpanded Then
                    AppGlobals.ActiveOutputForm.NavigationTree.Nodes(AppGlobals.ActiveOutputForm.NavigationTree.Nodes.Count - 1).Expand()
                End If

                If AppGlobals.ActiveOutputForm.PreviousTargets Is Nothing Then
                    ReDim AppGlobals.ActiveOutputForm.PreviousTargets(0)
                    AppGlobals.ActiveOutputForm.PreviousTargets(0) = target.TargetName
                Else
                    ReDim Preserve AppGlobals.ActiveOutputForm.PreviousTargets(AppGlobals.ActiveOutputForm.PreviousTargets.Length)
                    AppGlobals.ActiveOutputForm.PreviousTargets(AppGlobals.ActiveOutputForm.PreviousTargets.Length - 1) = target.TargetName
                End If

        End Select

        ' CursorPosition advances once whether or not a target was made.
        AppGlobals.ProcessData.CursorPosition = AppGlobals.ProcessData.CursorPosition + 1
    End Sub

End Module
End Namespace
