' Each routine here runs one step of a bracketing search over a parameter. It compares power with
' powerTrial, the power reached at the trial value parmDbl, moves the upper or lower bound to
' parmDbl, sets finish when the search should stop, and writes the iteration and bounds to the
' panel's notes box. The bounds, finish and the two-step history old1/old2 are all ByRef, so the
' caller's loop holds that state and must pass it back on every call. finish is only ever set
' here, never cleared. The variants differ in how they treat a sentinel trial power, in the stop
' code, in the note text and in whether the report is refreshed.
Imports System.Math
Imports PASS_2010

Namespace Charting
Module SearchStepNotes

    Public Sub AppendSearchStepNotes(ByRef power As Double, ByRef powerTrial As Double, _
       ByRef logicType As Integer, ByRef upper As Double, ByRef lower As Double, ByRef parmDbl As Double, _
       ByRef finish As Integer, ByRef old2 As Double, ByRef old1 As Double, ByRef iter As Integer, _
       ByRef maxIters As Double, ByRef panel As PanelFrm)

        ' A Boolean converts to Integer as -1 for True and 0 for False, so each flag is -1 or 0
        ' and at most one of them is nonzero.
        Dim upFlag As Integer = (power - powerTrial) > 0
        Dim downFlag As Integer = (power - powerTrial) < 0
        Select Case logicType
            Case 2
                ' Logic type 2 passes both flags ByRef to SwapInts. If they are exchanged, a power
                ' above powerTrial raises the lower bound instead of lowering the upper one.
                Call SpecialFunctions.SwapInts(upFlag, downFlag)
        End Select

        If upFlag <> 0 Then
            ' Bounds only tighten. With upper 100, a parmDbl of 60 gives 60, while a parmDbl of
            ' 120 leaves 100.
            If upper > parmDbl Then
                upper = parmDbl
            End If
        ElseIf downFlag <> 0 Then
            If lower < parmDbl Then
                lower = parmDbl
            End If
        Else
            ' Reached when power equals powerTrial exactly, or when a NaN makes both comparisons
            ' False, and either case ends the search.
            finish = -1
        End If
        ' old2 still holds the value from two calls ago because the shift below runs after this
        ' test. A sequence 50, 60, 50 therefore stops on the third call, which catches a search
        ' bouncing between two values.
        If old2 = parmDbl Then
            finish = -1
        End If
        ' The comparison is strict: with maxIters 50, the first step that stops is the one where
        ' iter is 51.
        If iter > maxIters Then
            finish = -1
        End If

        ' Moving this shift above the tests would compare parmDbl with the previous value rather
        ' than the one two steps back, and the search would then stop on any immediate repeat.
        old2 = old1
        old1 = parmDbl

        ' New2 labels the lower bound and New1 the upper. Unlike the Refresh variants, no report
        ' refresh follows.
        Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, "iter = " & iter & ",New2 = " & lower & ",New1 = " & upper)

    End Sub

    Public Sub AppendBoundsNotesAndRefresh(ByRef power As Double, ByRef powerTrial As Double, _
      ByRef betaTrial As Double, ByRef logicType As Integer, ByRef upper As Double, ByRef lower As Double, ByRef parmDbl As Double, _
      ByRef finish As Integer, ByRef old2 As Double, ByRef old1 As Double, ByRef iter As Integer, ByRef maxIters As Double, _
      ByRef panel As PanelFrm)

        ' A powerTrial equal to the MinDoubleLimit sentinel skips the bound update entirely and
        ' ends the search.
        If powerTrial <> AppGlobals.MinDoubleLimit Then
            ' For example, a powerTrial of 0.8 gives a betaTrial of 0.2.
            betaTrial = 1.0 - powerTrial

            Dim upFlag As Integer = (power - powerTrial) > 0
            Dim downFlag As Integer = (power - powerTrial) < 0
            Select Case logicType
                Case 2
                    Call SpecialFunctions.SwapInts(upFlag, downFlag)
            End Select

            If upFlag <> 0 Then
                If upper > parmDbl Then
                    upper = parmDbl
                End If
            ElseIf downFlag <> 0 Then
                If lower < parmDbl Then
                    lower = parmDbl
                End If
            Else
                finish = -1
            End If
            If old2 = parmDbl Then
                finish = -1
            End If
            If iter > maxIters Then
                finish = -1
            End If
            old2 = old1
            old1 = parmDbl
        Else
            ' The sentinel is copied into betaTrial, so the caller sees the failed trial there
            ' too.
            betaTrial = AppGlobals.MinDoubleLimit
            finish = -1
        End If
        Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, "iter = " & iter & ",New2 = " & lower & ",New1 = " & upper)
        ' Runs after the notes on both paths, including the sentinel one.
        Call AppHelpers.ShowErrorInReport()

    End Sub

    Public Sub AppendRangeNotesAndRefresh(ByRef power As Double, ByRef powerTrial As Double, _
      ByRef betaTrial As Double, ByRef logicType As Integer, ByRef upper As Double, ByRef lower As Double, ByRef parmDbl As Double, _
      ByRef finish As Integer, ByRef old2 As Double, ByRef old1 As Double, ByRef iter As Integer, ByRef maxIters As Double, _
      ByRef panel As PanelFrm)

        ' Same guard as AppendBoundsNotesAndRefresh, but a valid trial leaves betaTrial as the
        ' caller passed it; only the sentinel path writes it.
        If powerTrial <> AppGlobals.MinDoubleLimit Then
            Dim upFlag As Integer = (power - powerTrial) > 0
            Dim downFlag As Integer = (power - powerTrial) < 0
            Select Case logicType
                Case 2
                    Call SpecialFunctions.SwapInts(upFlag, downFlag)
            End Select

            If upFlag <> 0 Then
                If upper > parmDbl Then
                    upper = parmDbl
                End If
            ElseIf downFlag <> 0 Then
                If lower < parmDbl Then
                    lower = parmDbl
                End If
            Else
                finish = -1
            End If
            If old2 = parmDbl Then
                finish = -1
            End If
            If iter > maxIters Then
                finish = -1
            End If
            old2 = old1
            old1 = parmDbl
        Else
            betaTrial = AppGlobals.MinDoubleLimit
            finish = -1
        End If
        Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, "iter = " & iter & ",New2 = " & lower & ",New1 = " & upper)
        Call AppHelpers.ShowErrorInReport()

    End Sub

    Public Sub AppendNotesFromTextAndRefresh(ByRef power As Double, ByRef powerTrial As Double, _
      ByRef logicType As Integer, ByRef upper As Double, ByRef lower As Double, ByRef parmDbl As Double, _
      ByRef finish As Integer, ByRef old2 As Double, ByRef old1 As Double, ByRef iter As Integer, _
      ByRef maxIters As Double, ByRef panel As PanelFrm, ByRef noteText As String, ByRef stepNumber As Integer)

        Dim upFlag As Integer = (power - powerTrial) > 0
        Dim downFlag As Integer = (power - powerTrial) < 0
        Select Case logicType
            Case 2
                Call SpecialFunctions.SwapInts(upFlag, downFlag)
        End Select
        If upFlag <> 0 Then
            If upper > parmDbl Then
                upper = parmDbl
            End If
        ElseIf downFlag <> 0 Then
            If lower < parmDbl Then
                lower = parmDbl
            End If
        Else
            finish = -1
        End If
        If old2 = parmDbl Then
            finish = -1
        End If
        If iter > maxIters Then
            finish = -1
        End If

        old2 = old1
        old1 = parmDbl

        ' In this note the iter label shows stepNumber, while iter itself appears as Interval.
        noteText = "iter = " & stepNumber & ",Interval = " & iter & ",New2 = " & lower & ",New1 = " & upper
        Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, noteText)
        ' noteText is ByRef, so the caller gets it back empty after the notes are written.
        noteText = ""

        Call AppHelpers.ShowErrorInReport()

    End Sub

    ''' <summary>
    ''' Performs the same step as AppendSearchStepNotes, then refreshes the report.
    ''' </summary>
    Public Sub AppendSearchStepNotesAndRefresh(ByRef power As Double, ByRef powerTrial As Double, _
       ByRef logicType As Integer, ByRef upper As Double, ByRef lower As Double, ByRef parmDbl As Double, _
       ByRef finish As Integer, ByRef old2 As Double, ByRef old1 As Double, ByRef iter As Integer, _
       ByRef maxIters As Double, ByRef panel As PanelFrm)

        Dim upFlag As Integer = (power - powerTrial) > 0
        Dim downFlag As Integer = (power - powerTrial) < 0
        Select Case logicType
            Case 2
                Call SpecialFunctions.SwapInts(upFlag, downFlag)
        End Select

        If upFlag <> 0 Then
            If upper > parmDbl Then
                upper = parmDbl
            End If
        ElseIf downFlag <> 0 Then
            If lower < parmDbl Then
                lower = parmDbl
            End If
        Else
            finish = -1
        End If
        If old2 = parmDbl Then
            finish = -1
        End If
        If iter > maxIters Then
            finish = -1
        End If

        old2 = old1
        old1 = parmDbl

        Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, "iter = " & iter & ",New2 = " & lower & ",New1 = " & upper)
        Call AppHelpers.ShowErrorInReport()

    End Sub

    Public Sub AppendSearchStepNotesShifted(ByRef power As Double, ByRef powerTrial As Double, _
      ByRef logicType As Integer, ByRef upper As Double, ByRef lower As Double, ByRef parmDbl As Double, _
      ByRef finish As Integer, ByRef old2 As Double, ByRef old1 As Double, ByRef iter As Integer, _
      ByRef maxIters As Double, ByRef panel As PanelFrm)

        Dim upFlag As Integer = (power - powerTrial) > 0
        Dim downFlag As Integer = (power - powerTrial) < 0
        Select Case logicType
            Case 2
                Call SpecialFunctions.SwapInts(upFlag, downFlag)
        End Select

        If upFlag <> 0 Then
            If upper > parmDbl Then
                upper = parmDbl
            End If
        ElseIf downFlag <> 0 Then
            If lower < parmDbl Then
                lower = parmDbl
            End If
        Else
            finish = -1
        End If
        If old2 = parmDbl Then
            finish = -1
        End If
        ' This is assigned last, so once iter exceeds maxIters finish ends as -2 even if an
        ' earlier test set -1. That lets the caller tell an iteration cap apart from an exact
        ' match or a repeat.
        If iter > maxIters Then
            finish = -2
        End If

        old2 = old1
        old1 = parmDbl

        Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, "iter = " & iter & ",New2 = " & lower & ",New1 = " & upper)

    End Sub

    Public Sub AppendLoopNotes(ByRef power As Double, ByRef powerTrial As Double, _
      ByRef upper As Double, ByRef lower As Double, ByRef parmDbl As Double, ByRef finish As Integer, _
      ByRef old2 As Double, ByRef old1 As Double, ByRef iter As Integer, ByRef maxIters As Double, ByRef panel As PanelFrm)

        Dim downFlag, upFlag As Integer
        upFlag = (power - powerTrial) > 0
        downFlag = (power - powerTrial) < 0
        ' There is no logicType here, and the direction is reversed: power below powerTrial lowers
        ' upper, and power above it raises lower. A flag of -1 counts as True in this If.
        If downFlag Then
            If upper > parmDbl Then
                upper = parmDbl
            End If
        ElseIf upFlag Then
            If lower < parmDbl Then
                lower = parmDbl
            End If
        Else
            finish = -1
        End If
        If old2 = parmDbl Then
            finish = -1
        End If
        If iter > maxIters Then
            finish = -1
        End If

        old2 = old1
        old1 = parmDbl

        Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, "iter = " & iter & ",New2 = " & lower & ",New1 = " & upper)
    End Sub

    ''' <summary>
    ''' Runs the same step on the fields of state.
    ''' </summary>
    Public Sub UpdateLogRankNotes(ByRef state As SampleSizeTypes.PASSLogRank3Type, ByRef logRank As SampleSizeTypes.PASSLogRankType, _
      ByRef panel As PanelFrm)

        Dim upFlag As Integer = (state.Power - state.PowerTrial) > 0
        Dim downFlag As Integer = (state.Power - state.PowerTrial) < 0
        Select Case state.LogicType
            Case 2
                Call SpecialFunctions.SwapInts(upFlag, downFlag)
        End Select

        If upFlag <> 0 Then
            If state.Upper > state.ParmDbl Then
                state.Upper = state.ParmDbl
            End If
        ElseIf downFlag <> 0 Then
            If state.Lower < state.ParmDbl Then
                state.Lower = state.ParmDbl
            End If
        Else
            state.Finish = -1
        End If
        If state.Old2 = state.ParmDbl Then
            state.Finish = -1
        End If
        If state.iter > state.MaxIters Then state.Finish = -1

        state.Old2 = state.Old1

        state.Old1 = state.ParmDbl

        ' Only the iteration count is written; the bounds are not shown.
        Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, "iter = " & state.iter)

    End Sub

    Public Sub UpdateLogRankStateNotes(ByRef testType As Integer, ByRef state As ConfidenceTypes.SearchStateType, _
      ByRef panel As PanelFrm)

        ' Only testType 0 runs the step. Any other value leaves state unchanged and writes no
        ' notes.
        Select Case testType
            Case 0
                ' The flags are kept in state rather than in locals, so after the call the caller
                ' can read which direction the last step took.
                state.UpFlag = (state.Power - state.PowerTrial) > 0
                state.DownFlag = (state.Power - state.PowerTrial) < 0
                Select Case state.LogicType
                    Case 2
                        Call SpecialFunctions.SwapInts(state.UpFlag, state.DownFlag)
                End Select

                If state.UpFlag <> 0 Then
                    If state.Upper > state.ParmDbl Then
                        state.Upper = state.ParmDbl
                    End If
                ElseIf state.DownFlag <> 0 Then
                    If state.Lower < state.ParmDbl Then
                        state.Lower = state.ParmDbl
                    End If
                Else
                    state.Finish = -1
                End If
                If state.Old2 = state.ParmDbl Then
                    state.Finish = -1
                End If
                If state.Iter > state.MaxIters Then
                    state.Finish = -1
                End If

                state.Old2 = state.Old1
                state.Old1 = state.ParmDbl

                Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, "iter = " & state.Iter & ",New2 = " & state.Lower & ",New1 = " & state.Upper)

        End Select

    End Sub

End Module
End Namespace
