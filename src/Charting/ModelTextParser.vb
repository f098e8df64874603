' Fills the model fields of a simulation record from worksheet rows, in a full form that reads the
' model name from one or two rows and a simple form that picks one of two fixed names. Both set
' I.N from row Ix, keep the typed text in MdlTitle, work on an uppercased copy, clear the five
' Force flags and pass a rewritten copy of Mdl to Sampler.ParseDistributionSpec. Failure is
' reported through IMESS and MESS, and Mdl1 is derived from Mdl2 only when IMESS is still zero
' after that parse.
Namespace Charting
Module ModelTextParser

    Sub ParseModel(ByRef Ix As Integer, ByRef Jx As Integer, ByRef Kx As Integer, ByRef ni() As PassStructures.WorksheetData, ByRef I As SimulationMethods.SimDataType, ByRef IMESS As Integer, ByRef MESS As String)
        Dim X As String
        ' N is the magnitude of the first value in row Ix, rounded by CInt to the nearest integer
        ' with ties going to even, so -2.5 gives 2 and 3.5 gives 4.
        I.N = CInt(Math.Abs(SpecialFunctions.ToDoubleSafe(ni(Ix).Values(0))))
        ' With Jx and Kx both above zero the two rows are joined by a separator string; with Jx =
        ' 3 and Kx = 0 row 3 is used alone; with neither, the routine fails.
        If Jx > 0 Then
            If Kx > 0 Then
                I.Mdl = Trim(ni(Jx).Values(0) & ResourceStrings.Translate1(80413) & ni(Kx).Values(0))
            Else
                I.Mdl = Trim(ni(Jx).Values(0))
            End If
        Else
            If Kx > 0 Then
                I.Mdl = Trim(ni(Kx).Values(0))
            Else
                IMESS = 1
                MESS = ResourceStrings.Translate1(1056019)
                Return
            End If
        End If
        'NOW SEARCH FOR SPECIAL KEY-WORDS IN MODEL NAME(SHIFT SUBS OVER)
        I.MdlTitle = I.Mdl
        ' Keywords are searched in the uppercased text, while MdlTitle keeps the case as typed.
        I.Mdl = UCase(I.Mdl)
        ' The flags are cleared first so that a record reused from an earlier call cannot keep a
        ' stale option.
        I.ForceInteger = 0
        I.ForcePositive = 0
        I.ForceExp = 0
        I.ForceLog = 0
        I.ForceSQR = 0
        ' Each keyword found anywhere in the text sets its flag and is then removed once. The
        ' checks run in this fixed order, each on the text left by the ones before it.
        If InStr(I.Mdl, ResourceStrings.Translate1(78962)) <> 0 Then
            I.ForcePositive = 1
            FormattingHelpers.RemoveFirst(I.Mdl, ResourceStrings.Translate1(78962))
        End If
        If InStr(I.Mdl, ResourceStrings.Translate1(311314)) <> 0 Then
            I.ForceInteger = 1
            FormattingHelpers.RemoveFirst(I.Mdl, ResourceStrings.Translate1(311314))
        End If
        If InStr(I.Mdl, ResourceStrings.Translate1(319986)) <> 0 Then
            I.ForceLog = 1
            FormattingHelpers.RemoveFirst(I.Mdl, ResourceStrings.Translate1(319986))
        End If
        If InStr(I.Mdl, ResourceStrings.Translate1(319940)) <> 0 Then
            I.ForceSQR = 1
            FormattingHelpers.RemoveFirst(I.Mdl, ResourceStrings.Translate1(319940))
        End If
        If InStr(I.Mdl, ResourceStrings.Translate1(101998)) <> 0 Then
            I.ForceExp = 1
            FormattingHelpers.RemoveFirst(I.Mdl, ResourceStrings.Translate1(101998))
        End If

        'SEE IF NEED LOAD BOTH  MDL AND MDL2
        I.Mdl2 = I.Mdl
        ' Mdl2 keeps the keyword-stripped text, while Mdl gets these two replacements before
        ' parsing, so the two differ only by these rewrites.
        I.Mdl = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl, ResourceStrings.Translate1(1046712), ResourceStrings.Translate1(310747))
        I.Mdl = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl, ResourceStrings.Translate1(1046717), ResourceStrings.Translate1(320579))
        ' The parser receives a copy in X rather than Mdl itself.
        X = I.Mdl
        Sampler.ParseDistributionSpec(X, I, IMESS, MESS)
        ' Mdl1 is built only after a successful parse; on failure it keeps whatever value it
        ' already held.
        If IMESS = 0 Then
            I.Mdl2 = UCase(I.Mdl2)
            ' The replacements chain, each one working on the result of the previous one, so
            ' reordering them can change Mdl1.
            I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl2, ResourceStrings.Translate1(1056060), ResourceStrings.Translate1(1056065))
            I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl1, ResourceStrings.Translate1(1056076), ResourceStrings.Translate1(1056081))
            I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl1, ResourceStrings.Translate1(1056094), ResourceStrings.Translate1(1056099))
            I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl1, ResourceStrings.Translate1(1056118), ResourceStrings.Translate1(1056123))
            I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl1, ResourceStrings.Translate1(1056138), ResourceStrings.Translate1(1056143))
            I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl1, ResourceStrings.Translate1(1056154), ResourceStrings.Translate1(1056159))
            I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl1, ResourceStrings.Translate1(1056172), ResourceStrings.Translate1(1056177))
            I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl1, ResourceStrings.Translate1(1056192), ResourceStrings.Translate1(1056197))
            I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl1, ResourceStrings.Translate1(1056214), ResourceStrings.Translate1(1056219))
            I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl1, ResourceStrings.Translate1(1056236), ResourceStrings.Translate1(1056241))
            I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl1, ResourceStrings.Translate1(1056258), ResourceStrings.Translate1(1056258))
            I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl1, ResourceStrings.Translate1(1056263), ResourceStrings.Translate1(1056268))
        End If
    End Sub

    ''' <summary>
    ''' This variant has no Kx row, and the model name is one of two fixed strings chosen by whether
    ''' Jx is zero rather than read from cells.
    ''' </summary>
    Sub ParseModelSimple(ByRef Ix As Integer, ByRef Jx As Integer, ByRef ni() As PassStructures.WorksheetData, ByRef I As SimulationMethods.SimDataType, ByRef IMESS As Integer, ByRef MESS As String)
        Dim X As String
        I.N = CInt(Math.Abs(SpecialFunctions.ToDoubleSafe(ni(Ix).Values(0))))
        If Jx = 0 Then
            I.Mdl = ResourceStrings.Translate1(1053113)
        Else
            I.Mdl = ResourceStrings.Translate1(1056293)
        End If
        I.MdlTitle = I.Mdl
        I.Mdl = UCase(I.Mdl)
        ' No keyword scan follows, so all five flags stay zero.
        I.ForceInteger = 0
        I.ForcePositive = 0
        I.ForceExp = 0
        I.ForceLog = 0
        I.ForceSQR = 0
        'SEE IF NEED LOAD BOTH  MDL AND MDL2
        I.Mdl2 = I.Mdl
        I.Mdl = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl, ResourceStrings.Translate1(1046712), ResourceStrings.Translate1(310747))
        I.Mdl = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl, ResourceStrings.Translate1(1046717), ResourceStrings.Translate1(320579))
        X = I.Mdl
        Sampler.ParseDistributionSpec(X, I, IMESS, MESS)
        ' As in ParseModel, a failed parse leaves Mdl1 untouched.
        If IMESS <> 0 Then Return
        I.Mdl2 = UCase(I.Mdl2)
        ' Only one of the replacements that ParseModel applies is used here.
        I.Mdl1 = FormattingHelpers.ReplaceWithCompareMode(0, I.Mdl2, ResourceStrings.Translate1(1056172), ResourceStrings.Translate1(1056177))
    End Sub

End Module
End Namespace
