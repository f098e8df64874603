' Helpers for FarPoint Spread grids: keyboard remapping, width measuring, cell-range defaults,
' conditional cell coloring, value conversion and undo cleanup. The coloring path starts in
' ParseConditionRules, which turns a comma-separated rule string into a CellFormatSettings whose
' Rules are used from index 1 to Index. ResolveRuleColor then walks those rules with
' MatchesCondition to pick a back color and format text for one cell value, and ParseColor turns
' color tokens into colors for both steps. The module keeps no state of its own; results flow back
' through return values and ByRef parameters, so settings must be parsed before colors are
' resolved.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports FarPoint.Win

Namespace Charting
Module SpreadHelpers

#Region "InitializeFormDefaults"
    ''' <summary>
    ''' Rebinds grid keys by writing Keystroke-to-action entries into the spread's input maps;
    ''' keyMap and actions are ByRef, so the caller ends up holding the last maps fetched here.
    ''' </summary>
    Friend Sub ConfigureKeyMappings(ByRef spread As FarPoint.Win.Spread.FpSpread, _
                                    ByRef keyMap As InputMap, _
                                    ByRef actions As ActionMap)

        ' Binding "=" to SpreadActions.None makes the grid do nothing for that key while it has
        ' focus.
        keyMap = spread.GetInputMap(InputMapMode.WhenFocused)
        keyMap.Put(New Keystroke("="c), SpreadActions.None)

        ' Enter moves down a row and Shift+Enter moves up, each bound in two input-map modes.
        keyMap = spread.GetInputMap(InputMapMode.WhenFocused)
        keyMap.Put(New Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextRow)

        ' The WhenAncestorOfFocused entry makes the same binding apply while a child control of
        ' the grid, such as an open cell editor, has the focus.
        keyMap = spread.GetInputMap(InputMapMode.WhenAncestorOfFocused)
        keyMap.Put(New Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToNextRow)

        keyMap = spread.GetInputMap(InputMapMode.WhenFocused)
        keyMap.Put(New Keystroke(Keys.Enter, Keys.Shift), FarPoint.Win.Spread.SpreadActions.MoveToPreviousRow)

        keyMap = spread.GetInputMap(InputMapMode.WhenAncestorOfFocused)
        keyMap.Put(New Keystroke(Keys.Enter, Keys.Shift), FarPoint.Win.Spread.SpreadActions.MoveToPreviousRow)

        ' Ctrl and Shift with End jump to, or extend the selection to, the last cell or column
        ' that holds data, rather than the sheet's last row or column.
        keyMap = spread.GetInputMap(InputMapMode.WhenFocused)
        keyMap.Put(New Keystroke(Keys.End, Keys.Shift Or Keys.Control), FarPoint.Win.Spread.SpreadActions.ExtendToLastCellWithData)

        keyMap = spread.GetInputMap(InputMapMode.WhenFocused)
        keyMap.Put(New Keystroke(Keys.End, Keys.Control), FarPoint.Win.Spread.SpreadActions.MoveToLastCellWithData)

        keyMap = spread.GetInputMap(InputMapMode.WhenFocused)
        keyMap.Put(New Keystroke(Keys.End, Keys.Shift), FarPoint.Win.Spread.SpreadActions.ExtendToLastColumnWithData)

        keyMap = spread.GetInputMap(InputMapMode.WhenFocused)
        keyMap.Put(New Keystroke(Keys.End, Keys.None), FarPoint.Win.Spread.SpreadActions.MoveToLastColumnWithData)

        ' This first custom action goes into the ActionMap the caller passed in, while the next
        ' three go into spread.GetActionMap(), so the caller should pass that same map for all
        ' four names to resolve. Each key is bound to an action name, which the map resolves to
        ' the action object.
        actions.Put("ExtendSelectionDown", New PASS_2010.MyExtendSelectionDown)
        keyMap = spread.GetInputMap(InputMapMode.WhenFocused)
        keyMap.Put(New Keystroke(Keys.Down, Keys.Shift Or Keys.Control), "ExtendSelectionDown")

        actions = spread.GetActionMap()
        actions.Put("ExtendSelectionUp", New PASS_2010.MyExtendSelectionUp)
        keyMap = spread.GetInputMap(InputMapMode.WhenFocused)
        keyMap.Put(New Keystroke(Keys.Up, Keys.Shift Or Keys.Control), "ExtendSelectionUp")

        actions = spread.GetActionMap()
        actions.Put("ExtendSelectionLeft", New PASS_2010.MyExtendSelectionLeft)
        keyMap = spread.GetInputMap(InputMapMode.WhenFocused)
        keyMap.Put(New Keystroke(Keys.Left, Keys.Shift Or Keys.Control), "ExtendSelectionLeft")

        actions = spread.GetActionMap()
        actions.Put("ExtendSelectionRight", New PASS_2010.MyExtendSelectionRight)
        keyMap = spread.GetInputMap(InputMapMode.WhenFocused)
        keyMap.Put(New Keystroke(Keys.Right, Keys.Shift Or Keys.Control), "ExtendSelectionRight")

    End Sub

#End Region

    ''' <summary>
    ''' Measures the row count as text in the grid's font plus a scaled 4-unit margin, using a
    ''' throwaway Label only to obtain a Graphics; if measuring throws, the width is estimated from
    ''' the digit count instead.
    ''' </summary>
    Friend Function MeasureTextWidth(ByRef sheet As SheetView, ByRef spread As FpSpread) As Single

        Dim rowCountText As String
        Dim measureGraphics As System.Drawing.Graphics
        Dim measureLabel As Label
        Dim measuredWidth As Int32
        Dim lastError As Exception
        Dim fallbackWidth As Int32

        ' The Integer row count is converted implicitly to its decimal text, so its length equals
        ' the number of digits.
        rowCountText = sheet.RowCount

        Try

            measureLabel = New Label
            measureGraphics = measureLabel.CreateGraphics
            ' MeasureString returns a Single, and storing it in an Int32 rounds it to a whole
            ' number before it is returned as Single.
            measuredWidth = measureGraphics.MeasureString(rowCountText, spread.Font).Width + ScreenLayoutHelper.ScaleX(4)
            measureGraphics.Dispose()
            measureLabel.Dispose()
            MeasureTextWidth = measuredWidth

        Catch ex As Exception

            lastError = ex
            ' Fallback estimate: 25 units plus 7 per digit, scaled; for 1000 rows the text "1000"
            ' gives 25 + 28 = 53 before scaling.
            fallbackWidth = ScreenLayoutHelper.ScaleX(25 + (7 * Len(rowCountText)))
            MeasureTextWidth = fallbackWidth

        End Try

    End Function

    'CellRanges
    Public Sub NormalizeCellRange(ByRef sheet As SheetView, ByRef range As FarPoint.Win.Spread.Model.CellRange)
        ' A column of -1 marks whole rows, which are widened to every column; a row of -1 marks
        ' whole columns, which are widened to every row. When both are -1 the first step fixes the
        ' column, and the second then takes the new ColumnCount, so the result covers the whole
        ' sheet from (0, 0).
        If (range IsNot Nothing AndAlso Equals(range.Column, -1)) Then
            range = New CellRange(range.Row, 0, range.RowCount, sheet.ColumnCount)
        End If

        If (range IsNot Nothing AndAlso Equals(range.Row, -1)) Then
            range = New CellRange(0, range.Column, sheet.RowCount, range.ColumnCount)
        End If

        ' With no range at all, the active cell is used as a 1-by-1 range.
        If (range Is Nothing) Then
            range = New CellRange(sheet.ActiveRowIndex, sheet.ActiveColumnIndex, 1, 1)
        End If
    End Sub
    ''' <summary>
    ''' Returns the numbered selection or, when it is Nothing, the active cell; -1 rows or columns
    ''' are passed through as they are, and NormalizeCellRange expands them.
    ''' </summary>
    Public Function GetSelectionOrActiveCell(ByVal sheet As SheetView, ByVal selectionIndex As Int32) As CellRange
        Dim selection As CellRange = sheet.GetSelection(selectionIndex)
        If (selection Is Nothing) Then
            selection = New CellRange(sheet.ActiveRowIndex, sheet.ActiveColumnIndex, 1, 1)
        End If

        Return selection

    End Function

#Region "ScatterChart"
    ''' <summary>
    ''' Tests a value against a two-sided numeric rule: FirstOperator and FirstValue give the lower
    ''' test and SecondOperator and SecondValue the upper test, and both must hold. For example,
    ''' &gt;= 10 with &lt;= 20 matches 15 but not 25. Comparisons on the Object value are late-bound
    ''' and convert it at run time.
    ''' </summary>
    Public Function MatchesCondition(ByVal value As Object, _
                                     ByVal condition As SpreadDefaults.NumericCondition) As Boolean
        Dim firstMatch As Boolean = False
        Dim secondMatch As Boolean = False

        ' Only >=, <>, = and > are evaluated for the first half; any other operator, None
        ' included, leaves firstMatch False, so the value then never matches.
        Select Case condition.FirstOperator
            Case ComparisonOperator.GreaterThanOrEqualTo
                If (value >= condition.FirstValue) Then
                    firstMatch = True
                End If
            Case ComparisonOperator.NotEqualTo
                If (value <> condition.FirstValue) Then
                    firstMatch = True
                End If
            Case ComparisonOperator.EqualTo
                If (value = condition.FirstValue) Then
                    firstMatch = True
                End If
            Case ComparisonOperator.GreaterThan
                If (value > condition.FirstValue) Then
                    firstMatch = True
                End If
            Case ComparisonOperator.LessThan
        End Select

        ' Only <=, <>, = and < are evaluated for the second half; any other operator leaves
        ' secondMatch False.
        Select Case condition.SecondOperator
            Case ComparisonOperator.LessThanOrEqualTo
                If (value <= condition.SecondValue) Then
                    secondMatch = True
                End If
            Case ComparisonOperator.NotEqualTo
                If (value <> condition.SecondValue) Then
                    secondMatch = True
                End If
            Case ComparisonOperator.EqualTo
                If (value = condition.SecondValue) Then
                    secondMatch = True
                End If
            Case ComparisonOperator.LessThan
                If (value < condition.SecondValue) Then
                    secondMatch = True
                End If
            Case ComparisonOperator.GreaterThan
            Case ComparisonOperator.GreaterThanOrEqualTo
        End Select

        ' For <> and == rules the parser puts the same value in both halves, so both tests check
        ' one number.
        If (firstMatch And secondMatch) Then
            MatchesCondition = True
        Else
            MatchesCondition = False
        End If
    End Function
    ''' <summary>
    ''' Same two-sided test as the numeric overload, but with FirstDate and SecondDate as bounds, so
    ''' a date rule of &gt;= start with &lt;= end matches dates within that span.
    ''' </summary>
    Public Function MatchesCondition(ByVal value As Object, _
                                     ByVal condition As SpreadDefaults.DateCondition) As Boolean

        Dim firstMatch As Boolean = False
        Dim secondMatch As Boolean = False

        Select Case condition.FirstOperator
            Case ComparisonOperator.GreaterThanOrEqualTo
                If (value >= condition.FirstDate) Then
                    firstMatch = True
                End If
            Case ComparisonOperator.NotEqualTo
                If (value <> condition.FirstDate) Then
                    firstMatch = True
                End If
            Case ComparisonOperator.EqualTo
                If (value = condition.FirstDate) Then
                    firstMatch = True
                End If
            Case ComparisonOperator.GreaterThan
                If (value > condition.FirstDate) Then
                    firstMatch = True
                End If
            Case ComparisonOperator.LessThan
        End Select

        Select Case condition.SecondOperator
            Case ComparisonOperator.LessThanOrEqualTo
                If (value <= condition.SecondDate) Then
                    secondMatch = True
                End If
            Case ComparisonOperator.NotEqualTo
                If (value <> condition.SecondDate) Then
                    secondMatch = True
                End If
            Case ComparisonOperator.EqualTo
                If (value = condition.SecondDate) Then
                    secondMatch = True
                End If
            Case ComparisonOperator.LessThan
                If (value < condition.SecondDate) Then
                    secondMatch = True
                End If
            Case ComparisonOperator.GreaterThan
            Case ComparisonOperator.GreaterThanOrEqualTo
        End Select

        If (firstMatch And secondMatch) Then
            MatchesCondition = True
        Else
            MatchesCondition = False
        End If
    End Function
    ''' <summary>
    ''' Sets ruleFormat to "Scaled" and then lets every matching rule overwrite both the color and
    ''' the format text, so the last matching rule in index order wins. If no rule matches, the
    ''' format stays "Scaled" and the color is left as passed in.
    ''' </summary>
    Public Sub ResolveRuleColor(ByVal value As Object, _
                                ByRef ruleColor As System.Drawing.Color, _
                                ByRef ruleFormat As String, _
                                ByVal settings As SpreadDefaults.CellFormatSettings)
        ruleFormat = "Scaled"
        Dim originalColor As Color = ruleColor
        Dim ruleIndex As Int32

        With settings
            ' Rules are read from index 1, matching how ParseConditionRules fills them; element 0
            ' is not read.
            For ruleIndex = 1 To (.Index)
                If (MatchesCondition(value, .Rules(ruleIndex))) Then
                    ruleColor = .Rules(ruleIndex).BackColor
                    ruleFormat = .Rules(ruleIndex).ConditionText
                End If
            Next

            ' A matching rule with no back color sets ruleColor to the empty color, and this line
            ' puts back the color the caller passed in.
            If (ruleColor = Nothing) Then ruleColor = originalColor

        End With
    End Sub
    ''' <summary>
    ''' Same last-match-wins walk over ConditionalStyle rules; the MatchesCondition overload is
    ''' chosen by the type of the rule elements.
    ''' </summary>
    Public Sub ResolveRuleColor(ByVal value As Object, _
                                ByRef ruleColor As System.Drawing.Color, _
                                ByRef ruleFormat As String, _
                                ByVal settings As SpreadDefaults.ConditionalStyle)
        ruleFormat = "Scaled"
        Dim originalColor As Color = ruleColor
        Dim ruleIndex As Int32

        With settings
            For ruleIndex = 1 To (.Index)
                If (MatchesCondition(value, .Rules(ruleIndex))) Then
                    ruleColor = .Rules(ruleIndex).BackColor
                    ruleFormat = .Rules(ruleIndex).ConditionText
                End If
            Next

            If (ruleColor = Nothing) Then ruleColor = originalColor

        End With
    End Sub

#End Region

    ''' <summary>
    ''' Accepts either "R,G,B" text or a color name and returns defaultColor when the name is not a
    ''' known color or any step throws.
    ''' </summary>
    Public Function ParseColor(ByVal colorText As String, ByVal defaultColor As System.Drawing.Color) As System.Drawing.Color

        Dim parsedColor As Color
        Dim colorParts(0) As String
        Dim blue As Int32
        Dim red As Int32
        Dim green As Int32
        Dim partCount As Int32
        Dim lastError As Exception

        Try

            parsedColor = defaultColor
            ' Comma form: parts 1 to 3 are red, green and blue, so "255,128,0" yields
            ' FromArgb(255, 128, 0); this form is returned without a known-color check.
            If (InStr(colorText, ",") <> 0) Then
                partCount = TextUtilities.SplitByAnyChar(colorText, ",", colorParts)
                red = colorParts(1)
                green = colorParts(2)
                blue = colorParts(3)
                parsedColor = System.Drawing.Color.FromArgb(red, green, blue)
                ParseColor = parsedColor
                Exit Function
            End If
            ' Name form: "Red" gives Color.Red, while an unrecognised name yields a color that is
            ' not a known color and is replaced by defaultColor.
            parsedColor = Color.FromName(colorText)
            If (Not (parsedColor.IsKnownColor)) Then
                parsedColor = defaultColor
            End If

            ParseColor = parsedColor

        Catch ex As Exception
            lastError = ex
            ' Failures in splitting, converting a part to Int32, or building the color all end
            ' here with defaultColor.
            ParseColor = defaultColor

        End Try
    End Function

    ''' <summary>
    ''' Fills a cell value with fillText repeated enough times for the target width and centers it.
    ''' </summary>
    Public Sub FillTextToWidth(ByVal fillText As String, ByVal targetWidth As Double, ByRef cellValue As Object, ByVal canvas As System.Drawing.Graphics, ByRef cellAppearance As FarPoint.Win.Spread.Appearance)

        Dim textWidth As Double
        textWidth = canvas.MeasureString(fillText, cellAppearance.Font).Width
        Dim repeatCount As Int32
        ' Repeat count is the width ratio times 1.55, rounded into an Int32; a target of 100 with
        ' text 10 wide gives 15.5, which rounds to 16 copies. Below 1 the cell is emptied.
        repeatCount = targetWidth / textWidth * 1.55
        If (repeatCount >= 1) Then
            cellValue = StrDup(repeatCount, fillText)
        Else
            cellValue = ""
        End If

        cellAppearance.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center


    End Sub
    ''' <summary>
    ''' Parses rule text such as "0.0,&gt;=5xp,Redxp" into settings.Rules(1 To Index): each token is
    ''' pulled from between a comma and "xp" and sets bounds, operators, a back color or the shared
    ''' ForeColor. Whatever text is left over becomes the rule's format string. Errors are swallowed
    ''' by the outer Catch, leaving settings filled only up to where parsing stopped.
    ''' </summary>
    Public Sub ParseConditionRules(ByVal ruleText As String, ByRef settings As SpreadDefaults.CellFormatSettings)
        Dim formatText As String
        Dim openPosition As Int32
        Dim closePosition As Int32
        Dim ruleParts(0) As String
        Dim ruleIndex As Int32
        Dim tokenIndex As Int32
        Dim tokens(0) As String
        Dim token As String
        Dim hasOperators As Boolean
        Dim tokenCount As Int32
        Dim tokenList As String
        Dim colorIndex As Int32
        Dim tokenColor As Color
        Dim formatError As Exception
        Dim parseError As Exception

        Dim noColor As New System.Drawing.Color

        Try

            hasOperators = False
            '' how many comparoitors? < > = <= or combinations?
            ruleText = Trim(ruleText)

            ' this deals with searching and in all cases not handled of a "bad value" 
            ' return a dimming flag of false
            If (Not (InStr(ruleText, ",") = 0) Or Not (InStr(ruleText, "xp") = 0)) Then
                ' Operator syntax is recognised only when the text has a comma or "xp" and also
                ' contains >, <, == or ALL in any letter case; otherwise the parts are treated as
                ' a plain list below.
                If (Not (InStr(ruleText, ">") = 0) Or Not (InStr(ruleText, "<") = 0) Or Not (InStr(ruleText, "==") = 0) Or Not (InStr(UCase(ruleText), "ALL") = 0)) Then
                    hasOperators = True
                End If
            End If


            ' Index becomes the number of comma-separated parts, and Rules is sized so that
            ' indices 1 to Index can be used; ForeColor is reset to the empty color before any ALL
            ' token can set it.
            settings.Index = TextUtilities.SplitByAnyChar(ruleText, ",", ruleParts)
            ReDim settings.Rules(settings.Index)
            settings.ForeColor = noColor

            ' A plain list of two to four parts gets operators by position: part 1 "<=", part 2
            ' ">=", part 3 "<>", part 4 "=="; so "a,b" becomes "<=a" and ">=b". Lists longer than
            ' four are cut to four.
            If ((settings.Index > 1) And (hasOperators = False)) Then
                If (settings.Index > 4) Then
                    settings.Index = 4
                    ReDim Preserve ruleParts(4)
                End If

                Select Case settings.Index
                    Case 2
                        ruleParts(1) = "<=" + ruleParts(1)
                        ruleParts(2) = ">=" + ruleParts(2)

                    Case 3
                        ruleParts(1) = "<=" + ruleParts(1)
                        ruleParts(2) = ">=" + ruleParts(2)
                        ruleParts(3) = "<>" + ruleParts(3)

                    Case 4
                        ruleParts(1) = "<=" + ruleParts(1)
                        ruleParts(2) = ">=" + ruleParts(2)
                        ruleParts(3) = "<>" + ruleParts(3)
                        ruleParts(4) = "==" + ruleParts(4)

                End Select

            End If

            ' Every rule starts as the range MinValue to MaxValue with >= and <=, which matches
            ' any number until tokens narrow it.
            For ruleIndex = 1 To (settings.Index)
                With settings.Rules(ruleIndex)
                    .FirstValue = Double.MinValue
                    .SecondValue = Double.MaxValue
                    .FirstOperator = ComparisonOperator.GreaterThanOrEqualTo
                    .SecondOperator = ComparisonOperator.LessThanOrEqualTo
                    .BackColor = noColor
                End With

                formatText = ruleParts(ruleIndex)
                openPosition = InStr(formatText, ",")
                tokenList = ""

                If (openPosition > 0) Then
                    ' Each pass takes the text between the first comma and the first "xp" as a
                    ' token and removes ",token" + "xp" from formatText; "0.0,>=5xp,Redxp" yields
                    ' ">=5", then "Red", leaving "0.0".
                    While (Not (openPosition = 0))
                        closePosition = InStr(formatText, "xp")
                        ' A comma with no "xp" gives this rule an empty range (lower MaxValue,
                        ' upper MinValue), and Exit Sub also skips every later rule.
                        If (closePosition = 0) Then
                            With settings.Rules(ruleIndex)
                                .SecondValue = Double.MinValue
                                .FirstValue = Double.MaxValue
                            End With

                            Exit Sub
                        End If
                        token = Mid(formatText, openPosition + 1, closePosition - openPosition - 1)
                        tokenList = tokenList + Trim(token) + "|"

                        formatText = Trim(Replace(formatText, "," + token + "xp", ""))
                        openPosition = InStr(formatText, ",")
                    End While

                    ' tokenList always ends with "|", and the count is reduced by one to leave out
                    ' the piece after the last separator.
                    tokenCount = TextUtilities.SplitByAnyChar(tokenList, "|", tokens) - 1

                    For tokenIndex = 1 To tokenCount
                        ' Two-character operators are tested before ">" and "<" because ">=" and
                        ' "<=" also contain those single characters; the number is whatever
                        ' follows the operator, so ">=5" sets a lower bound of 5.
                        If (InStr(tokens(tokenIndex), ">=") <> 0) Then
                            settings.Rules(ruleIndex).FirstValue = CDbl(Right(tokens(tokenIndex), (Len(tokens(tokenIndex)) - 2)))
                            settings.Rules(ruleIndex).FirstOperator = ComparisonOperator.GreaterThanOrEqualTo
                        ElseIf (InStr(tokens(tokenIndex), "<=") <> 0) Then
                            settings.Rules(ruleIndex).SecondValue = CDbl(Right(tokens(tokenIndex), (Len(tokens(tokenIndex)) - 2)))
                            settings.Rules(ruleIndex).SecondOperator = ComparisonOperator.LessThanOrEqualTo
                        ElseIf (InStr(tokens(tokenIndex), "<>") <> 0) Then
                            ' "<>" and "==" put the same number and operator in both halves, so
                            ' each half of MatchesCondition tests that one value.
                            settings.Rules(ruleIndex).SecondValue = CDbl(Right(tokens(tokenIndex), (Len(tokens(tokenIndex)) - 2)))
                            settings.Rules(ruleIndex).FirstValue = settings.Rules(ruleIndex).SecondValue
                            settings.Rules(ruleIndex).SecondOperator = ComparisonOperator.NotEqualTo
                            settings.Rules(ruleIndex).FirstOperator = ComparisonOperator.NotEqualTo
                        ElseIf (InStr(tokens(tokenIndex), "==") <> 0) Then
                            settings.Rules(ruleIndex).SecondValue = CDbl(Right(tokens(tokenIndex), (Len(tokens(tokenIndex)) - 2)))
                            settings.Rules(ruleIndex).FirstValue = settings.Rules(ruleIndex).SecondValue
                            settings.Rules(ruleIndex).SecondOperator = ComparisonOperator.EqualTo
                            settings.Rules(ruleIndex).FirstOperator = ComparisonOperator.EqualTo
                        ElseIf (InStr(tokens(tokenIndex), ">") <> 0) Then
                            settings.Rules(ruleIndex).FirstValue = CDbl(Right(tokens(tokenIndex), (Len(tokens(tokenIndex)) - 1)))
                            settings.Rules(ruleIndex).FirstOperator = ComparisonOperator.GreaterThan
                        ElseIf (InStr(tokens(tokenIndex), "<") <> 0) Then
                            settings.Rules(ruleIndex).SecondValue = CDbl(Right(tokens(tokenIndex), (Len(tokens(tokenIndex)) - 1)))
                            settings.Rules(ruleIndex).SecondOperator = ComparisonOperator.LessThan
                        Else
                            Select Case UCase(tokens(tokenIndex))
                                ' ALL gives the rule an empty range; if any token of this rule is
                                ' a color, that color becomes the settings-wide ForeColor and
                                ' FirstOperator becomes None, so MatchesCondition never picks this
                                ' rule.
                                Case "ALL"
                                    settings.Rules(ruleIndex).SecondValue = Double.MinValue
                                    settings.Rules(ruleIndex).FirstValue = Double.MaxValue

                                    For colorIndex = 1 To tokenCount
                                        tokenColor = ParseColor(tokens(colorIndex), noColor)
                                        If (tokenColor <> noColor) Then
                                            settings.ForeColor = tokenColor
                                            settings.Rules(ruleIndex).FirstOperator = ComparisonOperator.None
                                        End If
                                    Next

                                Case Else
                                    ' Any other token is read as a back color; an unknown name
                                    ' leaves the empty color, which ResolveRuleColor replaces with
                                    ' the caller's color.
                                    settings.Rules(ruleIndex).BackColor = ParseColor(tokens(tokenIndex), noColor)
                            End Select
                        End If


                    Next
                End If

                If (formatText = "") Then
                    formatText = "Scaled"
                End If

                ' When the rule's upper bound is zero or below, a bracketed format gets a leading
                ' comma and a format that starts with ";" loses that character.
                If ((settings.Rules(ruleIndex).SecondValue <= 0)) Then
                    If (((Left(formatText, 1) = "[") And (Right(formatText, 1) = "]"))) Then
                        formatText = "," + formatText
                    ElseIf ((Left(formatText, 1) = ";")) Then
                        formatText = Right(formatText, (Len(formatText) - 1))
                    End If

                End If

                ' The three formatted strings are not used; formatting MaxValue, MinValue and zero
                ' only probes the pattern, and if any call throws the pattern is prefixed with
                ' "[".
                Try
                    Dim maxText As String = Format(Double.MaxValue, formatText)
                    Dim minText As String = Format(Double.MinValue, formatText)
                    Dim zeroText As String = Format(0.0, formatText)

                Catch formatEx As Exception
                    formatError = formatEx
                    formatText = "[" + formatText
                End Try

                settings.Rules(ruleIndex).ConditionText = formatText
            Next

        Catch ex As Exception

            ' Any parse or conversion error ends parsing here without being raised, so settings
            ' keep what was filled so far.
            parseError = ex

        End Try

    End Sub

    ''' <summary>
    ''' Returns 1 if the first character of the text may appear in an identifier, else 0: ASCII
    ''' letters, underscore and the listed codes above 127 (read through Asc's ANSI code page)
    ''' always pass, and digits 48 to 57 pass only when isFirstChar is 0.
    ''' </summary>
    Public Function IsIdentifierChar(ByRef character As String, ByRef isFirstChar As Int32) As Int32
        Dim charCode As Int32
        Dim result As Int32

        charCode = Asc(character)

        Select Case charCode

            Case 48 To 57
                If (isFirstChar <> 0) Then
                    result = 0
                Else
                    result = 1
                End If

            Case 65 To 90, 95, 97 To 122, 178, 179, 181, 192 To 246, 248 To 255
                result = 1

            Case Else

                result = 0

        End Select

        IsIdentifierChar = result
    End Function


    ''' <summary>
    ''' Converts a cell value to the requested kind, mapping the AppGlobals.MinDoubleLimit number
    ''' and empty text to Nothing; kinds not listed return the value unchanged.
    ''' </summary>
    Public Function ConvertToValueKind(ByVal value As Object, ByVal kind As SpreadDefaults.ValueKind) As Object

        Try

            Select Case kind

                Case SpreadDefaults.ValueKind.Number
                    If IsNumeric(value) Then
                        value = CDbl(value)
                        ' A number equal to MinDoubleLimit is treated as no value.
                        If (value = AppGlobals.MinDoubleLimit) Then value = Nothing
                    Else
                        value = CStr(value)
                        If (value = "") Then value = Nothing
                    End If

                Case SpreadDefaults.ValueKind.Text
                    If IsNumeric(value) Then
                        If (CDbl(value) = AppGlobals.MinDoubleLimit) Then
                            value = Nothing
                        Else
                            value = CStr(value)
                        End If
                    Else
                        value = CStr(value)
                        If (value = "") Then value = Nothing
                    End If

                Case SpreadDefaults.ValueKind.[Date]
                    ' Date-like values become Date; other non-numeric values are returned
                    ' unchanged under the Date kind.
                    If IsDate(value) Then
                        value = CDate(value)
                    ElseIf IsNumeric(value) Then
                        If (CDbl(value) = AppGlobals.MinDoubleLimit) Then
                            value = Nothing
                        Else
                            Try
                                ' Numbers are read as OLE Automation dates, whose fraction is the
                                ' time of day, so x.5 is noon; values out of range throw and are
                                ' ignored, leaving the number as it was.
                                value = System.DateTime.FromOADate(CDbl(value))
                            Catch ex As Exception
                            End Try
                        End If
                    End If
            End Select

        Catch ex1 As Exception
            ' If any conversion above throws, the value falls back to its text form.
            value = CStr(value)
        End Try

        ConvertToValueKind = value

    End Function
    ''' <summary>
    ''' Reports whether a cell holds a non-empty value; indices are checked as 1-based (1 to
    ''' RowCount, 1 to ColumnCount), and outside that range the function returns True without
    ''' reading the cell.
    ''' </summary>
    Public Function HasCellValue(ByVal sheet As SheetView, ByVal row As Integer, ByVal column As Integer) As Boolean
        Dim valueType As VariantType
        Dim cellValue As Object
        If row > 0 And column > 0 And row <= sheet.RowCount And column <= sheet.ColumnCount Then
            cellValue = StatTransferBridge.GetCellValue(sheet, row, column)
            If Not cellValue Is Nothing Then
                valueType = VarType(cellValue)
                Select Case valueType
                    Case VariantType.String
                        ' An empty string counts as no value, just like Nothing.
                        If (cellValue = "") Then
                            valueType = VariantType.Empty
                        End If
                    Case Else
                End Select
            Else
                valueType = VariantType.Empty
            End If
            Select Case valueType
                Case VariantType.Empty
                    HasCellValue = False
                    Exit Function
            End Select
        End If
        HasCellValue = True
    End Function

    'par: any variable
    'post: returns empty string if the variable contains nothing, otherwise return the variable
    Public Function NullToEmptyString(ByVal value As Object) As Object
        Dim checkedValue As Object
        checkedValue = value
        ' Only Nothing is replaced; DBNull.Value is not Nothing and is returned unchanged.
        If (checkedValue Is Nothing) Then
            NullToEmptyString = ""
            Exit Function
        End If
        NullToEmptyString = value
    End Function

    ''' <summary>
    ''' Empties the grid's undo list and then its redo list, skipping either list when it is
    ''' Nothing, so earlier edits can no longer be undone or redone.
    ''' </summary>
    Friend Sub ClearUndoRedo(ByRef spread As FarPoint.Win.Spread.FpSpread)
        Dim history As ArrayList
        history = spread.UndoManager.UndoList
        If Not (history Is Nothing) Then
            spread.UndoManager.UndoList.Clear()
        End If
        history = spread.UndoManager.RedoList
        If Not (history Is Nothing) Then
            spread.UndoManager.RedoList.Clear()
        End If
    End Sub

End Module
End Namespace
