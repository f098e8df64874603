' Sorts each model term's variables into class variables (more than one level) and continuous
' ones, and multiplies out the term's level count. It then compares those per-term lists with a
' degrees-of-freedom entry's lists. All id arrays are 1-based with slot 0 unused, and their upper
' bound is read as the item count, so InitTermVariables must fill a term's VarInfo before
' IsSameTerm reads it.
Option Explicit On

Namespace Charting
Friend Module ModelTermUtils

    ''' <summary>
    ''' The id arrays are first sized for the worst case, where all NumVars variables fall in one
    ''' group, and then trimmed so UBound equals each count. Example: variables with 3, 1 and 2
    ''' levels give two class ids, one continuous id and NumLevels 6.
    ''' </summary>
    Public Sub InitTermVariables(ByRef termIndex As Integer, ByRef model As LinearModelTypes.MdlModelType)
        Dim k As Integer
        Dim varId As Integer
        Dim t As Integer = termIndex

        model.Terms(t).VarInfo.NumClassVars = 0
        model.Terms(t).VarInfo.NumContinuousVars = 0
        ' A term with no variables keeps whatever NumLevels value it already held.
        If model.Terms(t).NumVars > 0 Then model.Terms(t).VarInfo.NumLevels = 1
        ReDim model.Terms(termIndex).VarInfo.ClassVarId(model.Terms(t).NumVars)
        ReDim model.Terms(termIndex).VarInfo.ContinuousVarId(model.Terms(t).NumVars)

        For k = 1 To model.Terms(termIndex).NumVars
            varId = model.Terms(termIndex).VarId(k)
            If model.Vars(varId).NumLevels > 1 Then
                model.Terms(t).VarInfo.NumClassVars = model.Terms(t).VarInfo.NumClassVars + 1
                model.Terms(t).VarInfo.ClassVarId(model.Terms(t).VarInfo.NumClassVars) = varId
                model.Terms(t).VarInfo.NumLevels = model.Terms(t).VarInfo.NumLevels * model.Vars(varId).NumLevels
            Else
                model.Terms(t).VarInfo.NumContinuousVars = model.Terms(t).VarInfo.NumContinuousVars + 1
                model.Terms(t).VarInfo.ContinuousVarId(model.Terms(t).VarInfo.NumContinuousVars) = varId
            End If
        Next k

        ' CountMatchingVariables loops to UBound, so any untrimmed slots would be compared as ids.
        ReDim Preserve model.Terms(termIndex).VarInfo.ClassVarId(model.Terms(t).VarInfo.NumClassVars)
        ReDim Preserve model.Terms(termIndex).VarInfo.ContinuousVarId(model.Terms(t).VarInfo.NumContinuousVars)

    End Sub

    ''' <summary>
    ''' Counts the entries of ids1, starting at index 1 and skipping any equal to excludeId, that
    ''' occur anywhere in ids2. Each ids1 entry counts at most once, but duplicates in ids1 each
    ''' count. Example: ids1 {_,4,7,9} and ids2 {_,9,4} give 2.
    ''' </summary>
    Public Function CountMatchingVariables(ByRef excludeId As Integer, ByRef ids1() As Integer, _
                                           ByRef ids2() As Integer) As Integer

        Dim count1 As Integer = UBound(ids1)
        Dim count2 As Integer = UBound(ids2)
        Dim matches As Integer = 0
        Dim r As Integer
        Dim x As Integer
        Dim current As Integer

        For r = 1 To count1
            current = ids1(r)
            If current <> excludeId Then
                For x = 1 To count2
                    If ids1(r) = ids2(x) Then
                        matches = matches + 1
                        Exit For 'x
                    End If
                Next 'x
            End If
        Next 'r

        Return matches
    End Function

    ''' <summary>
    ''' Returns 1 when the selected lists (continuous for varKind 0, class otherwise) have equal
    ''' counts and every id in the entry's list appears in the term's list, and returns 0 otherwise.
    ''' Order is ignored, so {3,5} matches {5,3}, and two empty lists match.
    ''' </summary>
    Public Function IsSameTerm(ByRef varKind As Integer, ByRef termIndex As Integer, _
                               ByRef dfIndex As Integer, ByRef model As LinearModelTypes.MdlModelType) _
                                   As Integer
        'short-circuit
        Dim excludeId As Integer

        Dim nc1 As Integer
        Dim nc2 As Integer
        Dim nr As Integer
        Dim matches As Integer

        If varKind = 0 Then
            nc1 = model.DegreesOfFreedom(dfIndex).ClassVarInfo.NumContinuousVars
            nr = 0
            nc2 = model.Terms(termIndex).VarInfo.NumContinuousVars
            ' The body runs at most once, and unequal counts skip it, leaving nr at 0.
            Do Until nc1 <> nc2
                excludeId = 0
                matches = CountMatchingVariables(excludeId, model.DegreesOfFreedom(dfIndex).ClassVarInfo.ContinuousVarId, model.Terms(termIndex).VarInfo.ContinuousVarId)
                If (matches = nc1) Then
                    nr = 1
                    Exit Do
                End If
                Exit Do
            Loop
        Else
            nc1 = model.DegreesOfFreedom(dfIndex).ClassVarInfo.NumClassVars
            nr = 0
            nc2 = model.Terms(termIndex).VarInfo.NumClassVars
            Do Until nc1 <> nc2
                excludeId = 0
                matches = CountMatchingVariables(excludeId, model.DegreesOfFreedom(dfIndex).ClassVarInfo.ClassVarId, model.Terms(termIndex).VarInfo.ClassVarId)
                If matches <> nc1 Then Exit Do
                nr = 1
                Exit Do
            Loop
        End If

        Return nr
    End Function

End Module

End Namespace
