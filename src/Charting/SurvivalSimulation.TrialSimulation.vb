' Runs a Monte Carlo study of a two-group survival trial with interim looks. Each replicate draws
' entry, loss, noncompliance and event times for both groups from the per-period settings that
' PopulateSurv2Parms builds, cuts the same cohort at every look time, and turns each cut into a
' weighted log-rank z. Per-look patient, event and follow-up counts are summed over replicates and
' averaged into the Trial summaries. The replicate-by-look z matrices then go to
' GroupSequentialCalc, which sets or checks boundaries and fills the cumulative alpha and power
' that are read back at the end.
Imports System.Math
Imports PASS_2010
Imports Charting.SampleSizeTypes
Imports Charting.SimulationMethods
Namespace Charting
Partial Module SurvivalSimulation
    ''' <summary>
    ''' Two independent data pairs are drawn per replicate. Sim1 against Sim2Alt fills Simz and
    ''' Trial1, and a fresh Sim1 cohort against Sim2 fills SimZoverNSamplesForEveryLookIwant and
    ''' Trial2. The first matrix feeds the alpha, futility and one-minus-alpha routines and the
    ''' second feeds the power and beta routines, so each pairing must stay with its matrix. Results
    ''' leave through Trial1, Trial2, Seq and SimulationData.H; Trial arrays must hold at least
    ''' Seq.NumLooks + 1 elements.
    ''' </summary>
    Sub RunSimulation(ByRef Sim1 As RandSurvivalType, ByRef Sim2 As RandSurvivalType, ByRef Sim2Alt As RandSurvivalType, ByRef SimulationData As PASSSurv2SimType, ByRef SimulationSeq As PassTSimSeqType, ByRef Seq As SequentialParmsType, ByRef FutZ As Double, ByRef Trial1() As SurvivalSimSummary, ByRef Trial2() As SurvivalSimSummary, ByRef Form As PanelFrm)
        'Simulate survival function
        Dim SCGM As Double
        Dim VarFlag As Double
        Dim sum As forSurvivalSimSummary 'results type
        Dim sum1 As forSurvivalSimSummary 'results type
        Dim Simz1 As Double 'trial level z
        Dim Survival1() As SurvivalType 'Populated structure
        Dim Survival1B() As SurvivalType
        Dim Survival2() As SurvivalType
        Dim Survival2B() As SurvivalType
        Dim AccrualTime As Double
        Dim futilityAccrualTime As Double
        Dim Mean1 As Double, Mean2 As Double
        Dim zK As Integer
        Dim whichComputeZ As Boolean
        Dim Prog1 As Boolean = False
        Dim n As Integer 'simulation index
        Dim Loss1 As Double, Loss2 As Double
        Dim N1 As Integer, N2 As Integer
        Dim Freq1() As Integer, Freq2() As Integer
        Dim Nsims As Integer
        Dim h(SimulationSeq.NumTests - 1) As Integer
        Dim h2(SimulationSeq.NumTests - 1) As Integer
        ReDim Freq1(SimulationSeq.NumTests - 1)
        ReDim Freq2(SimulationSeq.NumTests - 1)
        ' AlphaTrial, BetaTrial and PowerTrial are indexed by TestType, which also picks the
        ' log-rank weight, so NumTests must exceed the TestType in use.
        ReDim SimulationData.H.AlphaTrial(SimulationSeq.NumTests - 1)
        ReDim SimulationData.H.BetaTrial(SimulationSeq.NumTests - 1)
        ReDim SimulationData.H.PowerTrial(SimulationSeq.NumTests - 1)

        ' CInt rounds the stored group sizes to whole patients; these counts size every cohort
        ' drawn below.
        N1 = CInt(SimulationData.N1)
        N2 = CInt(SimulationData.N2)
        Dim pexponent As Double = SimulationSeq.pexponent
        Dim qexponent As Double = SimulationSeq.qexponent

        Mean1 = SimulationData.Mean1
        Mean2 = SimulationData.Mean2
        Loss1 = SimulationData.Loss1
        Loss2 = SimulationData.Loss2
        AccrualTime = SimulationData.AccrualTime
        Dim Simz(,) As Double
        Dim SimZoverNSamplesForEveryLookIwant(,) As Double
        Dim TotalFollow As Double = SimulationData.TotalTime
        futilityAccrualTime = TotalFollow - AccrualTime
        ' NCnt counts completed replicates for this run only, so it is cleared before the loop.
        SimulationSeq.Sim(1).NCnt = 0
        Nsims = SimulationSeq.Sim(1).NMaster

        ' Rows are looks 1 to NumLooks and columns are replicates, with row and column 0 unused. A
        ' cell that never receives a z keeps the 0 it gets from ReDim.
        ReDim Simz(Seq.NumLooks, SimulationSeq.Sim(0).N)
        ReDim SimZoverNSamplesForEveryLookIwant(Seq.NumLooks, SimulationSeq.Sim(0).N)
        ReDim Seq.TimeSubs(Seq.NumLooks)
        ' Interim look zK sits at the fraction Props(zK) of TotalFollow; for example, Props(1) =
        ' 0.5 with TotalFollow = 24 puts the first look at time 12. The final look is set to
        ' TotalTime directly after the loop rather than taken from Props.
        For zK = 1 To Seq.NumLooks - 1 'need to handle case where actual number of patients differs from plan
            Seq.TimeSubs(zK) = Seq.Props(zK) * TotalFollow
        Next
        Seq.TimeSubs(Seq.NumLooks) = SimulationData.TotalTime
        ' The summaries are running sums across replicates, so they must start at zero before the
        ' division after the replicate loop turns them into means.
        For zK = 1 To Seq.NumLooks
            Trial1(zK).N1used = 0
            Trial1(zK).N2used = 0
            Trial1(zK).Events1 = 0
            Trial1(zK).Events2 = 0
            Trial1(zK).CumTime1 = 0
            Trial1(zK).CumTime2 = 0
            Trial2(zK).N1used = 0
            Trial2(zK).N2used = 0
            Trial2(zK).Events1 = 0
            Trial2(zK).Events2 = 0
            Trial2(zK).CumTime1 = 0
            Trial2(zK).CumTime2 = 0
        Next zK

        '---------------------------------------------------
        'Set up for interim monitoring. If none, we just calculate one value
        For n = 1 To SimulationSeq.Sim(1).N

            ' Every 50th replicate writes a progress line to the notes box and calls
            ' ShowErrorInReport.
            If n Mod 50 = 0 Then
                RichTextFormatter.SetFormattedText(Form.RichTextBox_Notes, "Completed " & n & " of " & SimulationSeq.Sim(1).N & _
                    " simulations with sample sizes of " & N1 & " vs " & N2)
                AppHelpers.ShowErrorInReport()
            End If
            ' Each call redraws a full cohort, so Survival1 and Survival1B are independent draws
            ' from the same Sim1 settings and the two comparisons share no group-1 patients.
            BuildSurvivalTimes(N1, Sim1, Survival1)
            BuildSurvivalTimes(N1, Sim1, Survival1B)
            BuildSurvivalTimes(N2, Sim2Alt, Survival2)
            BuildSurvivalTimes(N2, Sim2, Survival2B)
            SimulationSeq.Sim(1).NCnt = SimulationSeq.Sim(1).NCnt + 1
            ' The same cohort is cut at each look time, so looks within one replicate are
            ' correlated as they would be in a single trial. The variable sum is overwritten by
            ' every call and then added into the running totals.
            For zK = 1 To Seq.NumLooks    'Do this for every look subset
                ComputeLogRankZ(AccrualTime, TotalFollow, N1, N2, SimulationSeq.TestType, Seq.TimeSubs(zK), _
                     VarFlag, Survival1, Survival2, SimulationSeq.AltHypo, Simz1, sum, SCGM, pexponent, qexponent)
                Trial1(zK).N1used = Trial1(zK).N1used + sum.N1used
                Trial1(zK).N2used = Trial1(zK).N2used + sum.N2used
                Trial1(zK).Events1 = Trial1(zK).Events1 + sum.Events1
                Trial1(zK).Events2 = Trial1(zK).Events2 + sum.Events2
                Trial1(zK).CumTime1 = Trial1(zK).CumTime1 + sum.CumTime1
                Trial1(zK).CumTime2 = Trial1(zK).CumTime2 + sum.CumTime2
                ' A z equal to the MinDoubleLimit marker is not stored, so that cell keeps its
                ' earlier value.
                If Simz1 <> AppGlobals.MinDoubleLimit Then Simz(zK, n) = Simz1
            Next zK
            For zK = 1 To Seq.NumLooks    'Do this for every look subset
                ComputeLogRankZ(AccrualTime, TotalFollow, N1, N2, SimulationSeq.TestType, Seq.TimeSubs(zK), _
                     VarFlag, Survival1B, Survival2B, SimulationSeq.AltHypo, Simz1, sum1, SCGM, pexponent, qexponent)
                Trial2(zK).N1used = Trial2(zK).N1used + sum1.N1used
                Trial2(zK).N2used = Trial2(zK).N2used + sum1.N2used
                Trial2(zK).Events1 = Trial2(zK).Events1 + sum1.Events1
                Trial2(zK).Events2 = Trial2(zK).Events2 + sum1.Events2
                Trial2(zK).CumTime1 = Trial2(zK).CumTime1 + sum1.CumTime1
                Trial2(zK).CumTime2 = Trial2(zK).CumTime2 + sum1.CumTime2
                If Simz1 <> AppGlobals.MinDoubleLimit Then SimZoverNSamplesForEveryLookIwant(zK, n) = Simz1
            Next zK
        Next n
        ' Dividing by the replicate count gives the average patients, events and follow-up time
        ' per look; for example, 120 group-1 events over 40 replicates gives 3.
        For zK = 1 To Seq.NumLooks    'Do this for every look subset
            Trial1(zK).N1used = Trial1(zK).N1used / SimulationSeq.Sim(1).N
            Trial1(zK).N2used = Trial1(zK).N2used / SimulationSeq.Sim(1).N
            Trial1(zK).Events1 = Trial1(zK).Events1 / SimulationSeq.Sim(1).N
            Trial1(zK).Events2 = Trial1(zK).Events2 / SimulationSeq.Sim(1).N
            Trial1(zK).CumTime1 = Trial1(zK).CumTime1 / SimulationSeq.Sim(1).N
            Trial1(zK).CumTime2 = Trial1(zK).CumTime2 / SimulationSeq.Sim(1).N
            Trial2(zK).N1used = Trial2(zK).N1used / SimulationSeq.Sim(1).N
            Trial2(zK).N2used = Trial2(zK).N2used / SimulationSeq.Sim(1).N
            Trial2(zK).Events1 = Trial2(zK).Events1 / SimulationSeq.Sim(1).N
            Trial2(zK).Events2 = Trial2(zK).Events2 / SimulationSeq.Sim(1).N
            Trial2(zK).CumTime1 = Trial2(zK).CumTime1 / SimulationSeq.Sim(1).N
            Trial2(zK).CumTime2 = Trial2(zK).CumTime2 / SimulationSeq.Sim(1).N
        Next zK
        ' D0 is Mean2 minus Mean1 as set by PopulateSurv2Parms. A negative difference sets
        ' whichComputeZ, which every GroupSequentialCalc call below receives alongside its matrix.
        If SimulationData.D0 < 0 Then
            whichComputeZ = True
        Else
            whichComputeZ = False
        End If
        ' When SolveFor is 16, no boundaries are computed; the existing ones are only tallied.
        ' With FutFlag 0 the tallies are alpha spent from Simz and power increments from the
        ' second matrix; otherwise they are beta spent from the second matrix and one minus alpha
        ' spent from Simz.
        Select Case SimulationSeq.SolveFor
            Case 16
                If Seq.FutFlag = 0 Then
                    GroupSequentialCalc.ComputeAlphaSpent(Simz, SimulationSeq, Seq, whichComputeZ, Prog1)
                    GroupSequentialCalc.ComputePowerIncrements(SimZoverNSamplesForEveryLookIwant, SimulationSeq, Seq, whichComputeZ, Prog1)
                Else
                    GroupSequentialCalc.ComputeBetaSpent(SimZoverNSamplesForEveryLookIwant, SimulationSeq, Seq, whichComputeZ, Prog1)
                    GroupSequentialCalc.ComputeOneMinusAlphaSpent(Simz, SimulationSeq, Seq, whichComputeZ, Prog1)
                End If
            Case Else
                ' Alpha is first spread over the looks, by ComputeAlphaSpending when
                ' SimpleOrCustom is 0 and by ComputeAlphaPercents otherwise, and only then are
                ' boundaries derived from the simulated z values.
                If Seq.FutFlag = 0 Then
                    If Seq.SimpleOrCustom = 0 Then
                        GroupSequentialCalc.ComputeAlphaSpending(SimulationData.Alpha, FutZ, Seq)
                    Else
                        GroupSequentialCalc.ComputeAlphaPercents(SimulationData.Alpha, FutZ, Seq)
                    End If
                    GroupSequentialCalc.ComputeFutilityBoundaries(Simz, SimulationSeq, Seq, whichComputeZ, Prog1)
                    GroupSequentialCalc.ComputeAlphaSpent(Simz, SimulationSeq, Seq, whichComputeZ, Prog1)
                    GroupSequentialCalc.ComputePowerIncrements(SimZoverNSamplesForEveryLookIwant, SimulationSeq, Seq, whichComputeZ, Prog1)
                Else
                    If Seq.SimpleOrCustom = 0 Then
                        GroupSequentialCalc.ComputeAlphaSpending(SimulationData.Alpha, FutZ, Seq)
                    Else
                        GroupSequentialCalc.ComputeAlphaPercents(SimulationData.Alpha, FutZ, Seq)
                    End If
                    ' TypeOfFutBoundary 0 sets futility boundaries from Simz first and then
                    ' searches efficacy boundaries on the second matrix, in that order. Any other
                    ' value searches both boundaries together from the two matrices. Both paths
                    ' end with the same beta and one-minus-alpha tallies.
                    If Seq.TypeOfFutBoundary = 0 Then
                        GroupSequentialCalc.ComputeFutilityBoundaries(Simz, SimulationSeq, Seq, whichComputeZ, Prog1)
                        GroupSequentialCalc.SearchEfficacyBoundaries(SimZoverNSamplesForEveryLookIwant, SimulationSeq, Seq, Form, whichComputeZ, Prog1)
                        GroupSequentialCalc.ComputeBetaSpent(SimZoverNSamplesForEveryLookIwant, SimulationSeq, Seq, whichComputeZ, Prog1)
                        GroupSequentialCalc.ComputeOneMinusAlphaSpent(Simz, SimulationSeq, Seq, whichComputeZ, Prog1)
                    Else
                        GroupSequentialCalc.SearchCombinedBoundaries(Simz, SimZoverNSamplesForEveryLookIwant, SimulationSeq, Seq, Form, whichComputeZ, Prog1)
                        GroupSequentialCalc.ComputeBetaSpent(SimZoverNSamplesForEveryLookIwant, SimulationSeq, Seq, whichComputeZ, Prog1)
                        GroupSequentialCalc.ComputeOneMinusAlphaSpent(Simz, SimulationSeq, Seq, whichComputeZ, Prog1)
                    End If
                End If
        End Select
        ' Cumulative power is read from the last look that holds a real value, scanning backward
        ' past looks marked MinDoubleLimit. For example, PowerCum of 0.3, 0.6 and the marker gives
        ' a PowerTrial of 0.6 and a BetaTrial of 0.4.
        For zK = Seq.NumLooks To 1 Step -1
            If Seq.PowerCum(zK) <> AppGlobals.MinDoubleLimit Then
                SimulationData.H.PowerTrial(SimulationSeq.TestType) = Seq.PowerCum(zK)
                Exit For
            End If
        Next zK
        ' A power still equal to the marker is passed on as the marker, so beta is never computed
        ' as one minus the marker.
        If SimulationData.H.PowerTrial(SimulationSeq.TestType) = AppGlobals.MinDoubleLimit Then
            SimulationData.H.BetaTrial(SimulationSeq.TestType) = AppGlobals.MinDoubleLimit
        Else
            SimulationData.H.BetaTrial(SimulationSeq.TestType) = 1 - SimulationData.H.PowerTrial(SimulationSeq.TestType)
        End If
        ' Alpha is taken the same way, from the last look that has a defined cumulative alpha
        ' spent.
        For zK = Seq.NumLooks To 1 Step -1
            If Seq.AlphaSpentCum(zK) <> AppGlobals.MinDoubleLimit Then
                SimulationData.H.AlphaTrial(SimulationSeq.TestType) = Seq.AlphaSpentCum(zK)
                Exit For
            End If
        Next zK
    End Sub

    ''' <summary>
    ''' Fills Sofar(1..N1) with each patient's entry time, observed time measured from entry, and
    ''' event flag. Hazard, loss and noncompliance inputs are per-period arrays in which period k
    ''' covers [k-1, k); they must reach index LastTime. Each patient gets independent loss,
    ''' noncompliance and event times by inverting a piecewise-constant cumulative hazard at a
    ''' unit-exponential draw. The earliest of loss, event and end of study then decides the
    ''' observed time and flag.
    ''' </summary>
    Sub BuildSurvivalTimes(ByRef N1 As Integer, ByRef Sim1 As RandSurvivalType, ByRef Sofar() As SurvivalType)
        Dim IntAccrualTime() As Integer 'integer time
        Dim NCounter As Integer = 0
        Dim AccrualTime As Integer = 0 'we want this as an integer
        Dim fracaccrual() As Double 'need to convert to fraction to build the random number
        Dim pctaccrual() As Double 'need to convert to fraction to build the random number
        Dim cumaccrual As Double
        Dim EventHaz() As Double
        Dim EventHazTime() As Double
        Dim EventHazCum() As Double
        Dim n As Integer
        Dim k As Integer
        Dim LossU As Double
        Dim NCU As Double
        Dim EventU As Double
        Dim cumhaz() As Double
        Dim cumhazInt() As Double
        Dim LossTime As Double
        Dim CumhazNC() As Double
        Dim CumhazNCInt() As Double
        Dim NCTime As Double
        Dim LastTime As Integer
        ' Adding 0.5 before Int rounds TotalTime to the nearest whole period; for example, 23.6
        ' gives 24 periods.
        LastTime = CInt(Int(Sim1.TotalTime + 0.5)) 'need an integer for array
        ' Element 0 is unused because patients are indexed from 1.
        ReDim Sofar(N1)
        Dim NCSwitched As Boolean
        Dim EventTime As Double
        Dim elapsedTime As Double
        Dim RandVal As Double
        Dim RandLoss As Double
        Dim RandNC As Double
        Dim RandEvent As Double
        ' With no accrual period, every patient enters at time 0.
        If Sim1.AccrualTime = 0 Then
            For n = 1 To N1
                Sofar(n).StartTime = 0
            Next
        Else
            ' IntAccrualTime(n) is the number of patients enrolled by the end of period n, taken
            ' from the cumulative share of the relative rates. For example, AccrualTime 3 with
            ' rates 1, 2, 1 and N1 = 20 gives shares 0.25 and 0.75, so counts of 5, 15 and 20. The
            ' last count is forced to N1, so rounding can never drop or add patients.
            If Sim1.AccrualPattern = 1 Then
                AccrualTime = CInt(Int(Sim1.AccrualTime + 0.5))
                cumaccrual = 0
                For n = 1 To AccrualTime
                    cumaccrual = cumaccrual + Sim1.AccrualPatternColVals(n) 'add values along the column to get the sum of the pattern values
                Next
                ReDim pctaccrual(AccrualTime)
                ReDim fracaccrual(AccrualTime)
                ReDim IntAccrualTime(AccrualTime)
                pctaccrual(0) = 0
                fracaccrual(0) = 0
                IntAccrualTime(0) = 0
                For n = 1 To AccrualTime - 1 'compute cumulative one at a time
                    pctaccrual(n) = Sim1.AccrualPatternColVals(n) / cumaccrual 'this gives the pct as a fraction
                    fracaccrual(n) = pctaccrual(n) + fracaccrual(n - 1) 'compute cum pct as fraction
                    IntAccrualTime(n) = CInt(Int(fracaccrual(n) * N1 + 0.5)) 'invert and get the nearest whole patient
                Next n
                IntAccrualTime(AccrualTime) = N1
            End If
            Select Case Sim1.AccrualPattern
                Case 1 'accrual times are given in a vector of relative accrual rates
                    ' Patients in count band n get a uniform entry time within period n, between
                    ' n-1 and n. In the example above, patients 6 to 15 enter between times 1 and
                    ' 2.
                    For k = 1 To IntAccrualTime(1)
                        RandVal = Sampler.NextUniform()
                        Sofar(k).StartTime = RandVal
                    Next
                    For n = 2 To AccrualTime
                        For k = IntAccrualTime(n - 1) + 1 To IntAccrualTime(n)
                            RandVal = Sampler.NextUniform()
                            Sofar(k).StartTime = RandVal + n - 1
                        Next k
                    Next n
                Case 2 'patients are accrued uniformly between 0 and AccrualTime
                    For n = 1 To N1
                        RandVal = Sampler.NextUniform()
                        Sofar(n).StartTime = RandVal * Sim1.AccrualTime
                    Next n
                Case 3
                    ' The square root inverts F(t) = (t/A)^2, giving an entry density that rises
                    ' linearly up to AccrualTime, so more patients enter late.
                    For n = 1 To N1
                        RandVal = Sampler.NextUniform()
                        Sofar(n).StartTime = Sqrt(RandVal * Sim1.AccrualTime * Sim1.AccrualTime)
                    Next n
                Case Else
                    ' This inverts F(t) = 1 - (1 - t/A)^2, a density that falls linearly from time
                    ' 0 to AccrualTime, so entry is concentrated early.
                    For n = 1 To N1
                        RandVal = Sampler.NextUniform()
                        Sofar(n).StartTime = Sim1.AccrualTime * (1 - Sqrt(1 - RandVal))
                    Next n
            End Select
        End If
        ' Loss inputs are per-period probabilities. -Log(1-p) turns each into the constant hazard
        ' that yields that probability over one period, and cumhazInt keeps the running total; for
        ' example, p = 0.1 gives 0.1054 per period. A probability of 1 would make the log
        ' infinite.
        ReDim cumhaz(LastTime)
        ReDim cumhazInt(LastTime)
        cumhaz(0) = 0
        cumhazInt(0) = 0
        For n = 1 To LastTime 'Cumulate the loss hazards
            cumhaz(n) = -Log(1 - Sim1.LossColVals(n))
            cumhazInt(n) = cumhazInt(n - 1) + cumhaz(n)
        Next n

        ReDim CumhazNC(LastTime)
        ReDim CumhazNCInt(LastTime)
        CumhazNC(0) = 0
        CumhazNCInt(0) = 0
        ' Noncompliance probabilities are converted the same way.
        For n = 1 To LastTime 'Cumulate the noncompliance hazards
            CumhazNC(n) = -Log(1 - Sim1.NCColVals(n))
            CumhazNCInt(n) = CumhazNCInt(n - 1) + CumhazNC(n)
        Next n

        For n = 1 To N1    'loop over all the patients
            'Loss to follow-up time
            RandLoss = Sampler.NextUniform()
            ' -Log of a uniform draw is a unit exponential. The first period whose cumulative
            ' hazard exceeds it holds the loss, and linear interpolation within that period gives
            ' the time. That period's hazard is positive because the total rose past LossU there.
            ' For example, LossU = 0.693 with 0.1054 per period crosses in period 7, giving 6 +
            ' (0.693 - 0.632) / 0.1054, about 6.58. If the total is never exceeded, LossTime stays
            ' at LastTime.
            LossU = -Log(RandLoss)
            LossTime = LastTime
            For k = 1 To LastTime
                If LossU < cumhazInt(k) Then
                    LossTime = ((LossU - cumhazInt(k - 1)) / cumhaz(k)) + k - 1
                    Exit For
                End If
            Next

            'Noncompliance time
            RandNC = Sampler.NextUniform()
            ' The noncompliance time uses the same inversion. An NCTime equal to LastTime is taken
            ' below to mean the patient never switches.
            NCU = -Log(RandNC)
            NCTime = LastTime
            For k = 1 To LastTime
                If NCU < CumhazNCInt(k) Then
                    NCTime = ((NCU - CumhazNCInt(k - 1)) / CumhazNC(k)) + k - 1
                    Exit For
                End If
            Next

            If NCTime = LastTime Then
                'no noncompliance, use the regular hazards
                ReDim EventHaz(LastTime)
                ReDim EventHazCum(LastTime)
                EventHaz(0) = 0
                EventHazCum(0) = 0
                ' HazardColVals are used directly as rates, without the -Log(1-p) step, because
                ' PopulateSurv2Parms already stores them as hazards.
                For k = 1 To LastTime
                    EventHaz(k) = Sim1.HazardColVals(k)
                    EventHazCum(k) = EventHazCum(k - 1) + EventHaz(k)
                Next
                RandEvent = Sampler.NextUniform()
                EventU = -Log(RandEvent)
                ' If the cumulative hazard never reaches EventU, EventTime stays at LastTime and
                ' the censoring step handles it like any other time.
                EventTime = LastTime
                For k = 1 To LastTime
                    If EventU < EventHazCum(k) Then
                        EventTime = ((EventU - EventHazCum(k - 1)) / EventHaz(k)) + k - 1
                        Exit For
                    End If
                Next
            Else
                'switch to the noncompliance hazards at the noncompliance time
                ReDim EventHaz(LastTime + 1)
                ReDim EventHazCum(LastTime + 1)
                ReDim EventHazTime(LastTime + 1)
                EventHaz(0) = 0
                EventHazCum(0) = 0
                EventHazTime(0) = 0
                ' The schedule gets one extra knot because the period containing NCTime is split
                ' in two. EventHazTime(i) is the end of segment i, EventHaz(i) is its rate, and
                ' EventHazCum(i) is the cumulative hazard at its end.
                NCSwitched = False
                For k = 1 To LastTime
                    If NCSwitched Then
                        ' With NChStart = 1, the noncompliance rate for calendar period k applies,
                        ' so it follows time since entry. Otherwise NCounter indexes the rates
                        ' from the switch, with knots at NCTime+1, NCTime+2 and so on, and the
                        ' final knot clipped to LastTime.
                        If Sim1.NChStart = 1 Then
                            EventHazTime(k + 1) = k
                            EventHaz(k + 1) = Sim1.NCHazardColVals(k)
                            EventHazCum(k + 1) = EventHazCum(k) + EventHaz(k + 1)
                        Else
                            NCounter = NCounter + 1
                            EventHazTime(k + 1) = NCTime + NCounter
                            EventHaz(k + 1) = Sim1.NCHazardColVals(NCounter)
                            EventHazCum(k + 1) = EventHazCum(k) + EventHaz(k + 1)
                            If k = LastTime Then
                                EventHazTime(k + 1) = LastTime
                                EventHazCum(k + 1) = EventHazCum(k) + (LastTime - EventHazTime(k)) * EventHaz(k + 1)
                            End If
                        End If
                    Else
                        EventHazTime(k) = k
                        EventHaz(k) = Sim1.HazardColVals(k)
                        EventHazCum(k) = EventHazCum(k - 1) + EventHaz(k)
                        ' This is the first period that contains NCTime. The regular segment is
                        ' cut at NCTime and its hazard increment scaled to the part used. For
                        ' example, with NCTime 2.4 and NChStart 1, the regular period-3 rate runs
                        ' from 2 to 2.4, the period-3 noncompliance rate from 2.4 to 3, and period
                        ' 4 onwards uses noncompliance rates.
                        If NCTime < k Then
                            EventHazTime(k) = NCTime
                            EventHazCum(k) = EventHazCum(k - 1) + (NCTime - (k - 1)) * EventHaz(k)
                            If Sim1.NChStart = 1 Then
                                EventHazTime(k + 1) = k
                                EventHaz(k + 1) = Sim1.NCHazardColVals(k)
                                EventHazCum(k + 1) = EventHazCum(k) + (k - NCTime) * EventHaz(k + 1)
                            Else
                                ' Here the first post-switch segment is a full unit, from NCTime
                                ' to NCTime+1, at the first noncompliance rate.
                                NCounter = 1
                                EventHazTime(k + 1) = NCTime + NCounter
                                EventHaz(k + 1) = Sim1.NCHazardColVals(NCounter)
                                EventHazCum(k + 1) = EventHazCum(k) + EventHaz(k + 1)
                                ' When the switch falls in the last period, the knot is clipped to
                                ' LastTime and the increment scaled to the remaining length.
                                If k = LastTime Then
                                    EventHazTime(k + 1) = LastTime
                                    EventHazCum(k + 1) = EventHazCum(k) + (LastTime - EventHazTime(k)) * EventHaz(k + 1)
                                End If
                            End If
                            ' Once the flag is set, every later period takes only the
                            ' noncompliance branch.
                            NCSwitched = True
                        End If
                    End If
                Next
                ' Inversion over the split schedule: each segment starts at the previous knot
                ' time, so the interpolation offset is EventHazTime(k-1) instead of k-1.
                RandEvent = Sampler.NextUniform()
                EventU = -Log(RandEvent)
                EventTime = LastTime
                For k = 1 To LastTime + 1
                    If EventU < EventHazCum(k) Then
                        EventTime = ((EventU - EventHazCum(k - 1)) / EventHaz(k)) + EventHazTime(k - 1)
                        Exit For
                    End If
                Next
            End If

            ' A patient entering at StartTime can be followed only until TotalTime. The smallest
            ' of loss, event and elapsed time is kept, and the flag is 1 only when the event comes
            ' first and within the elapsed time. A tie between loss and event counts as censored.
            elapsedTime = Sim1.TotalTime - Sofar(n).StartTime 'this is how long the patient has been on the study at the end of the study
            If LossTime <= EventTime Then
                If LossTime <= elapsedTime Then
                    Sofar(n).SurvTime = LossTime
                    Sofar(n).Event1Censor0 = 0
                Else
                    Sofar(n).SurvTime = elapsedTime
                    Sofar(n).Event1Censor0 = 0
                End If
            Else
                If EventTime <= elapsedTime Then
                    Sofar(n).SurvTime = EventTime
                    Sofar(n).Event1Censor0 = 1
                Else
                    Sofar(n).SurvTime = elapsedTime
                    Sofar(n).Event1Censor0 = 0
                End If
            End If
        Next n
    End Sub

    ''' <summary>
    ''' Builds a fixed sample in which everyone enters at time 0, every time ends in .5, and flags
    ''' are set by position. Only N1 and Sofar are read or written. N1 must be at least 43 for the
    ''' fixed entries to fit, and entries beyond 43 keep a time of 0 and a flag of 0.
    ''' </summary>
    Sub LoadSurvivalSampleOne(ByRef N1 As Integer, ByRef SurvivalTime As Double, ByVal Censor As Double, ByVal AccrualTimeAvailable As Double, ByVal LostToFollowUpRate As Double, ByVal Accrualt As AccrualType, ByRef Sofar() As SurvivalType)
        'Construct a standard sample to compare distributions
        Dim n As Integer
        Dim AccrualTime(N1) As Double
        ReDim Sofar(N1)
        For n = 1 To N1
            Sofar(n).StartTime = 0 ' all patients start at the beginning
        Next
        n = 1
        Do
            Sofar(n).Event1Censor0 = 1 'First 15 subjects have events
            n = n + 1
        Loop While n <= 15
        n = 16
        Do
            Sofar(n).Event1Censor0 = 0 'Next 28 subjects are censored
            n = n + 1
        Loop While n <= 43

        Sofar(1).SurvTime = 1.5
        Sofar(2).SurvTime = 3.5
        Sofar(3).SurvTime = 4.5
        Sofar(4).SurvTime = 4.5
        Sofar(5).SurvTime = 5.5
        Sofar(6).SurvTime = 8.5
        Sofar(7).SurvTime = 8.5
        Sofar(8).SurvTime = 9.5
        Sofar(9).SurvTime = 10.5
        Sofar(10).SurvTime = 11.5
        Sofar(11).SurvTime = 15.5
        Sofar(12).SurvTime = 16.5
        Sofar(13).SurvTime = 18.5
        Sofar(14).SurvTime = 23.5
        Sofar(15).SurvTime = 26.5
        Sofar(16).SurvTime = 2.5
        Sofar(17).SurvTime = 2.5
        Sofar(18).SurvTime = 3.5
        Sofar(19).SurvTime = 3.5
        Sofar(20).SurvTime = 3.5
        Sofar(21).SurvTime = 4.5
        Sofar(22).SurvTime = 5.5
        Sofar(23).SurvTime = 6.5
        Sofar(24).SurvTime = 6.5
        Sofar(25).SurvTime = 7.5
        Sofar(26).SurvTime = 7.5
        Sofar(27).SurvTime = 7.5
        Sofar(28).SurvTime = 7.5
        Sofar(29).SurvTime = 8.5
        Sofar(30).SurvTime = 9.5
        Sofar(31).SurvTime = 10.5
        Sofar(32).SurvTime = 11.5
        Sofar(33).SurvTime = 12.5
        Sofar(34).SurvTime = 12.5
        Sofar(35).SurvTime = 13.5
        Sofar(36).SurvTime = 14.5
        Sofar(37).SurvTime = 14.5
        Sofar(38).SurvTime = 21.5
        Sofar(39).SurvTime = 21.5
        Sofar(40).SurvTime = 22.5
        Sofar(41).SurvTime = 22.5
        Sofar(42).SurvTime = 25.5
        Sofar(43).SurvTime = 27.5

    End Sub

    ''' <summary>
    ''' Uses the same layout with 76 fixed entries, so N1 must be at least 76. The remaining
    ''' arguments are not read.
    ''' </summary>
    Sub LoadSurvivalSampleTwo(ByRef N1 As Integer, ByRef SurvivalTime As Double, ByVal Censor As Double, ByVal AccrualTimeAvailable As Double, ByVal LostToFollowUpRate As Double, ByVal Accrualt As AccrualType, ByRef Sofar() As SurvivalType)
        'Construct a standard sample to compare distributions
        Dim n As Integer
        Dim AccrualTime(N1) As Double
        ReDim Sofar(N1)
        For n = 1 To N1
            Sofar(n).StartTime = 0 ' all patients start at the beginning
        Next
        n = 1
        Do
            Sofar(n).Event1Censor0 = 1 'First 11 subjects have events
            n = n + 1
        Loop While n <= 11
        n = 12
        Do
            Sofar(n).Event1Censor0 = 0 'Next 65 subjects are censored
            n = n + 1
        Loop While n <= 76

        Sofar(1).SurvTime = 0.5
        Sofar(2).SurvTime = 0.5
        Sofar(3).SurvTime = 0.5
        Sofar(4).SurvTime = 0.5
        Sofar(5).SurvTime = 0.5
        Sofar(6).SurvTime = 0.5
        Sofar(7).SurvTime = 2.5
        Sofar(8).SurvTime = 2.5
        Sofar(9).SurvTime = 3.5
        Sofar(10).SurvTime = 6.5
        Sofar(11).SurvTime = 15.5
        Sofar(12).SurvTime = 0.5
        Sofar(13).SurvTime = 0.5
        Sofar(14).SurvTime = 0.5
        Sofar(15).SurvTime = 0.5
        Sofar(16).SurvTime = 0.5
        Sofar(17).SurvTime = 0.5
        Sofar(18).SurvTime = 0.5
        Sofar(19).SurvTime = 0.5
        Sofar(20).SurvTime = 0.5
        Sofar(21).SurvTime = 0.5
        Sofar(22).SurvTime = 1.5
        Sofar(23).SurvTime = 1.5
        Sofar(24).SurvTime = 1.5
        Sofar(25).SurvTime = 1.5
        Sofar(26).SurvTime = 2.5
        Sofar(27).SurvTime = 2.5
        Sofar(28).SurvTime = 2.5
        Sofar(29).SurvTime = 2.5
        Sofar(30).SurvTime = 2.5
        Sofar(31).SurvTime = 3.5
        Sofar(32).SurvTime = 3.5
        Sofar(33).SurvTime = 3.5
        Sofar(34).SurvTime = 3.5
        Sofar(35).SurvTime = 3.5
        Sofar(36).SurvTime = 4.5
        Sofar(37).SurvTime = 4.5
        Sofar(38).SurvTime = 4.5
        Sofar(39).SurvTime = 5.5
        Sofar(40).SurvTime = 5.5
        Sofar(41).SurvTime = 5.5
        Sofar(42).SurvTime = 5.5
        Sofar(43).SurvTime = 5.5
        Sofar(44).SurvTime = 6.5
        Sofar(45).SurvTime = 7.5
        Sofar(46).SurvTime = 7.5
        Sofar(47).SurvTime = 7.5
        Sofar(48).SurvTime = 8.5
        Sofar(49).SurvTime = 8.5
        Sofar(50).SurvTime = 8.5
        Sofar(51).SurvTime = 9.5
        Sofar(52).SurvTime = 9.5
        Sofar(53).SurvTime = 10.5
        Sofar(54).SurvTime = 10.5
        Sofar(55).SurvTime = 10.5
        Sofar(56).SurvTime = 11.5
        Sofar(57).SurvTime = 11.5
        Sofar(58).SurvTime = 12.5
        Sofar(59).SurvTime = 12.5
        Sofar(60).SurvTime = 12.5
        Sofar(61).SurvTime = 12.5
        Sofar(62).SurvTime = 14.5
        Sofar(63).SurvTime = 14.5
        Sofar(64).SurvTime = 16.5
        Sofar(65).SurvTime = 16.5
        Sofar(66).SurvTime = 18.5
        Sofar(67).SurvTime = 19.5
        Sofar(68).SurvTime = 19.5
        Sofar(69).SurvTime = 19.5
        Sofar(70).SurvTime = 20.5
        Sofar(71).SurvTime = 22.5
        Sofar(72).SurvTime = 24.5
        Sofar(73).SurvTime = 25.5
        Sofar(74).SurvTime = 26.5
        Sofar(75).SurvTime = 26.5
        Sofar(76).SurvTime = 28.5

    End Sub

    ''' <summary>
    ''' Picks the tail probability from AltHypo and stores in Xa the StudentTQuantile at that
    ''' probability with N1 + N2 - 2 degrees of freedom. AltHypo 2 uses 1 - Alpha and AltHypo 1 uses
    ''' Alpha itself. Any other value splits Alpha over two tails and stores the absolute value, so
    ''' Xa is non-negative; for example, Alpha 0.05 gives Alpha1 0.025. N1, N2 and Alpha must be set
    ''' before the call.
    ''' </summary>
    Sub SetAlphaBoundaries(ByRef SimulationData As PASSSurv2SimType, ByRef SimulationSeq As PassTSimSeqType)
        'Computes the critical value for the simulated test
        Dim df As Double = SimulationData.N1 + SimulationData.N2 - 2

        Select Case SimulationSeq.AltHypo
            Case 2
                SimulationData.Alpha1 = 1.0 - SimulationData.Alpha
            Case 1
                SimulationData.Alpha1 = SimulationData.Alpha
            Case Else
                SimulationData.Alpha1 = SimulationData.Alpha / 2.0
        End Select
        Dim Xalpha As Double 'so as not to overwrite SimulationData.Xa
        Xalpha = SpecialFunctions2.StudentTQuantile(SimulationData.Alpha1, df)
        Select Case SimulationSeq.AltHypo
            Case 1, 2
                SimulationData.Xa = Xalpha
            Case Else
                SimulationData.Xa = Abs(Xalpha)
        End Select
    End Sub

    ''' <summary>
    ''' Overwrites each distribution parameter and component weight whose DType is nonzero with
    ''' SimulationData.X(DType); a DType of 0 keeps the value already in D. Weights are normalized
    ''' only after all overwrites, so replaced weights are rescaled too. X is sized from LenParms in
    ''' PopulateSurv2Parms, so DType must not exceed that length.
    ''' </summary>
    Sub SetDistributionParms(ByRef SimulationData As PASSSurv2SimType, ByRef Col As SimDataType)
        Dim k, i, DIdx, m As Integer
        For k = 1 To Col.NComps
            For i = 1 To Col.Comp(k).NDist
                For m = 1 To Col.Comp(k).Dist(i).NParms
                    DIdx = Col.Comp(k).Dist(i).Parms(m).DType
                    If DIdx <> 0 Then
                        Col.Comp(k).Dist(i).Parms(m).D = SimulationData.X(DIdx)
                    End If
                Next m
            Next i
            DIdx = Col.Comp(k).Weight.DType
            If DIdx <> 0 Then
                Col.Comp(k).Weight.D = SimulationData.X(DIdx)
            End If
        Next k
        Sampler.NormalizeWeights(Col)
    End Sub

    ''' <summary>
    ''' Builds the data visible at calendar time TimeSub, tallies per-group counts and follow-up
    ''' into sum, and returns in Simz the weighted log-rank statistic U / sqrt(V). For positive
    ''' weights, Simz is positive when group 1 has more events than expected under equal hazards.
    ''' TestType picks the weight, and pexp and qexp are used only by TestType 10.
    ''' </summary>
    Sub ComputeLogRankZ(ByVal AccrualTime As Double, _
                        ByVal TotalFollowup As Double, _
                        ByVal N1 As Integer, _
                        ByVal N2 As Integer, _
                        ByRef TestType As Integer, _
                        ByRef TimeSub As Double, _
                        ByRef VarFlag As Double, _
                        ByRef Survival1() As SurvivalType, _
                        ByRef Survival2() As SurvivalType, _
                        ByRef AltHypo As Integer, _
                        ByRef Simz As Double, _
                        ByRef sum As forSurvivalSimSummary, _
                        ByRef SCGM As Double, _
                        ByRef pexp As Double, _
                        ByVal qexp As Double)
        'Take the subset of lifetimes observed through TimeSub and compute the weighted log-rank statistic
        Dim RiskY1 As Integer, RiskY2 As Integer
        Dim EventAtTime As Boolean
        Dim CumSum2 As Double
        Dim SumWeight As Double
        Dim Followup As Double = TotalFollowup - AccrualTime
        ' Surv3 and SortTimes are sized for every patient and trimmed once the entry filter is
        ' done; group 1 fills the first NyCnt slots and group 2 follows.
        Dim Surv3(N1 + N2) As Surv2Type
        Dim k As Integer
        Dim ncnt As Integer
        Dim ii As Integer
        Dim EventCnt As Integer
        Dim AtRisk1 As Integer
        Dim AtRisk2 As Integer
        Dim NyCnt As Integer
        Dim n2used As Integer
        Dim SurvSorted() As Surv2Type
        Dim SumIC As Double
        Dim Cum2 As Double
        Dim SortOrder() As Long
        Dim SortTimes(N1 + N2) As Double
        ncnt = 0
        sum.N1used = 0
        sum.N2used = 0
        sum.Events1 = 0
        sum.Events2 = 0
        sum.CumTime1 = 0
        sum.CumTime2 = 0
        Dim SumHatSofar As Double
        Dim SurvS() As SurvSummaryType
        Dim CumSum As Double
        For k = 1 To N1
            ' Only patients who have entered by TimeSub are counted. One whose observed end falls
            ' before TimeSub keeps its own time and flag; otherwise the time is cut to TimeSub
            ' minus entry and marked censored. For example, entry at 3 with an event 10 later and
            ' TimeSub 8 gives a censored time of 5.
            If Survival1(k).StartTime <= TimeSub Then
                ncnt = ncnt + 1
                Surv3(ncnt).Group = 1
                If Survival1(k).StartTime + Survival1(k).SurvTime < TimeSub Then 'event occurred before the calculation time (TimeSub)
                    Surv3(ncnt).Time = Survival1(k).SurvTime
                    Surv3(ncnt).Event1Censor0 = Survival1(k).Event1Censor0
                    If Survival1(k).Event1Censor0 = 1 Then
                        sum.Events1 = sum.Events1 + 1
                    End If
                Else
                    Surv3(ncnt).Time = TimeSub - Survival1(k).StartTime 'no event yet, so truncate the time at TimeSub
                    Surv3(ncnt).Event1Censor0 = 0 'Event has not occurred
                End If
                sum.CumTime1 = sum.CumTime1 + Surv3(ncnt).Time 'add time
                SortTimes(ncnt) = Surv3(ncnt).Time
            End If
        Next k
        NyCnt = ncnt
        ii = 0
        For k = 1 To N2
            ' Group 2 is filtered the same way and appended after group 1, so ii + NyCnt is its
            ' slot.
            If Survival2(k).StartTime <= TimeSub Then
                ii = ii + 1
                Surv3(ii + NyCnt).Group = 2
                If Survival2(k).StartTime + Survival2(k).SurvTime < TimeSub Then
                    Surv3(ii + NyCnt).Time = Survival2(k).SurvTime
                    Surv3(ii + NyCnt).Event1Censor0 = Survival2(k).Event1Censor0
                    If Survival2(k).Event1Censor0 = 1 Then
                        sum.Events2 = sum.Events2 + 1
                    End If
                Else
                    Surv3(ii + NyCnt).Time = TimeSub - Survival2(k).StartTime
                    Surv3(ii + NyCnt).Event1Censor0 = 0
                End If
                sum.CumTime2 = sum.CumTime2 + Surv3(ii + NyCnt).Time 'add time
                SortTimes(ii + NyCnt) = Surv3(ii + NyCnt).Time
            End If
        Next k
        n2used = ii
        ReDim Preserve Surv3(NyCnt + n2used)
        ReDim Preserve SortTimes(NyCnt + n2used)
        sum.N1used = NyCnt
        sum.N2used = n2used
        ReDim SurvSorted(NyCnt + n2used)
        ReDim SortOrder(NyCnt + n2used)
        ReDim SurvS(NyCnt + n2used)
        ' The risk-set walk below relies on SortOrder listing the subjects in increasing time.
        SortRoutines.ArgSortLateBound(NyCnt + n2used, SortTimes, SortOrder)
        AtRisk1 = NyCnt
        AtRisk2 = n2used
        EventCnt = 0
        ' At each new distinct time, the current at-risk counts are saved into RiskY1 and RiskY2
        ' before anyone leaves, so everyone with that time, events and censorings alike, counts as
        ' at risk. Times within 1e-11 are treated as tied and share that snapshot. A SurvS row
        ' opens at the first event of a time, and later tied events add to its d1 or d2.
        For k = 1 To NyCnt + n2used
            SurvSorted(k).Time = Surv3(SortOrder(k)).Time
            SurvSorted(k).Event1Censor0 = Surv3(SortOrder(k)).Event1Censor0
            SurvSorted(k).Group = Surv3(SortOrder(k)).Group
            ' The first subject starts the first time group, using the full group sizes as the
            ' risk set.
            If k = 1 Then
                RiskY1 = AtRisk1
                RiskY2 = AtRisk2
                If SurvSorted(k).Event1Censor0 = 1 Then
                    EventAtTime = True
                    EventCnt = 1
                    SurvS(EventCnt).Time = SurvSorted(k).Time
                    SurvS(EventCnt).Y1 = RiskY1
                    SurvS(EventCnt).Y2 = RiskY2
                    If SurvSorted(k).Group = 1 Then
                        AtRisk1 = AtRisk1 - 1
                        SurvS(EventCnt).d1 = 1
                    Else
                        AtRisk2 = AtRisk2 - 1
                        SurvS(EventCnt).d2 = 1
                    End If
                Else
                    If SurvSorted(k).Group = 1 Then
                        AtRisk1 = AtRisk1 - 1
                    Else
                        AtRisk2 = AtRisk2 - 1
                    End If
                End If
            ElseIf Abs(SurvSorted(k).Time - SurvSorted(k - 1).Time) < 0.00000000001 Then
                'tied with the previous time
                If EventAtTime Then
                    ' An event row already exists for this time, so a tied event increments it,
                    ' and every tied subject leaves the risk set.
                    If SurvSorted(k).Group = 1 Then
                        AtRisk1 = AtRisk1 - 1
                        If SurvSorted(k).Event1Censor0 = 1 Then
                            SurvS(EventCnt).d1 = SurvS(EventCnt).d1 + 1
                        End If
                    Else
                        AtRisk2 = AtRisk2 - 1
                        If SurvSorted(k).Event1Censor0 = 1 Then
                            SurvS(EventCnt).d2 = SurvS(EventCnt).d2 + 1
                        End If
                    End If
                Else
                    ' No event has been recorded yet at this time, so the first tied event opens a
                    ' row with the snapshot taken when the time began.
                    If SurvSorted(k).Event1Censor0 = 1 Then
                        EventAtTime = True
                        EventCnt = EventCnt + 1
                        SurvS(EventCnt).Time = SurvSorted(k).Time
                        SurvS(EventCnt).Y1 = RiskY1
                        SurvS(EventCnt).Y2 = RiskY2
                        If SurvSorted(k).Group = 1 Then
                            AtRisk1 = AtRisk1 - 1
                            SurvS(EventCnt).d1 = SurvS(EventCnt).d1 + 1
                        Else
                            AtRisk2 = AtRisk2 - 1
                            SurvS(EventCnt).d2 = SurvS(EventCnt).d2 + 1
                        End If
                    Else
                        If SurvSorted(k).Group = 1 Then
                            AtRisk1 = AtRisk1 - 1
                        Else
                            AtRisk2 = AtRisk2 - 1
                        End If
                    End If
                End If
            Else
                ' A new distinct time refreshes the snapshot and clears EventAtTime before this
                ' subject is handled.
                RiskY1 = AtRisk1
                RiskY2 = AtRisk2
                EventAtTime = False
                If SurvSorted(k).Event1Censor0 = 1 Then
                    EventAtTime = True
                    EventCnt = EventCnt + 1
                    SurvS(EventCnt).Time = SurvSorted(k).Time
                    SurvS(EventCnt).Y1 = RiskY1
                    SurvS(EventCnt).Y2 = RiskY2
                    If SurvSorted(k).Group = 1 Then
                        AtRisk1 = AtRisk1 - 1
                        SurvS(EventCnt).d1 = SurvS(EventCnt).d1 + 1
                    Else
                        AtRisk2 = AtRisk2 - 1
                        SurvS(EventCnt).d2 = SurvS(EventCnt).d2 + 1
                    End If
                Else
                    If SurvSorted(k).Group = 1 Then
                        AtRisk1 = AtRisk1 - 1
                    Else
                        AtRisk2 = AtRisk2 - 1
                    End If
                End If
            End If
        Next k
        ' SurvS keeps only event times. With no events, EventCnt is 0, the loop below is skipped
        ' and Simz becomes 0.
        ReDim Preserve SurvS(EventCnt)
        CumSum = 0
        Cum2 = 0
        SumHatSofar = 1
        SumIC = 1
        ' SumHatSofar is the product of (1 - d/(Y+1)) including the current time, used by
        ' TestTypes 3 and 4. SumIC is the Kaplan-Meier product excluding the current time, because
        ' it is updated only after the weight is taken.
        For k = 1 To EventCnt
            Dim idx As Integer = k
            SurvS(idx).Y = SurvS(idx).Y1 + SurvS(idx).Y2
            SurvS(idx).d = SurvS(idx).d1 + SurvS(idx).d2
            SumHatSofar *= 1.0 - SurvS(idx).d / (SurvS(idx).Y + 1)
            ' TestType 0 is the plain log-rank weight 1, 1 is the Gehan-Wilcoxon weight Y, and 2
            ' is the Tarone-Ware weight sqrt(Y). TestTypes 5 to 10 are functions of the
            ' Kaplan-Meier value S, with 10 being S^pexp * (1-S)^qexp.
            Select Case TestType
                Case 0
                    SurvS(idx).Weight = 1
                Case 1
                    SurvS(idx).Weight = SurvS(idx).Y
                Case 2
                    SurvS(idx).Weight = Sqrt(Abs(SurvS(idx).Y))
                Case 3
                    SurvS(idx).Weight = SumHatSofar
                Case 4
                    SurvS(idx).Weight = SumHatSofar * SurvS(idx).Y / (SurvS(idx).Y + 1.0)
                Case 5
                    SurvS(idx).Weight = SumIC
                Case 6
                    SurvS(idx).Weight = Sqrt(SumIC) * Sqrt(1 - SumIC)
                Case 7
                    SurvS(idx).Weight = SumIC * (1 - SumIC)
                Case 8
                    SurvS(idx).Weight = 1.0 - SumIC
                Case 9
                    SurvS(idx).Weight = Sqrt(SumIC) * (1 - SumIC) * (1 - SumIC)
                Case 10
                    SurvS(idx).Weight = SumIC ^ pexp * (1 - SumIC) ^ qexp
            End Select
            If SurvS(idx).Y > 0 Then
                SumIC *= 1.0 - SurvS(idx).d / SurvS(idx).Y
            End If
            ' The score term is observed minus expected group-1 events at this time, times the
            ' weight. For example, Y1 = 10, Y2 = 10, d1 = 2 and d2 = 0 give 2 - 10 * 2 / 20 = 1.
            If SurvS(idx).Y > 0 Then
                SumWeight = SurvS(idx).Weight * (SurvS(idx).d1 - (SurvS(idx).Y1 * SurvS(idx).d) / SurvS(idx).Y)
                CumSum += SumWeight
            End If
            ' This is the hypergeometric variance with the (Y-d)/(Y-1) tie correction; the example
            ' above gives 0.25 * 18/19 * 2, about 0.474, for weight 1. With Y = 1 the correction
            ' would be 0/0, so it is left out.
            If SurvS(idx).Y > 0 Then
                If SurvS(idx).Y > 1 Then
                    CumSum2 = (SurvS(idx).Weight ^ 2) * (SurvS(idx).Y1 / SurvS(idx).Y) * (1 - SurvS(idx).Y1 / SurvS(idx).Y) * _
                        ((SurvS(idx).Y - SurvS(idx).d) / (SurvS(idx).Y - 1)) * SurvS(idx).d
                Else
                    'Do NOT multiply the squared weight by d a second time
                    CumSum2 = (SurvS(idx).Weight ^ 2) * (SurvS(idx).Y1 / SurvS(idx).Y) * (1 - SurvS(idx).Y1 / SurvS(idx).Y) * SurvS(idx).d
                End If
                Cum2 += CumSum2
            End If
        Next k
        ' A zero variance, as with no events, gives z = 0 instead of a division by zero.
        If Cum2 > 0 Then
            Simz = CumSum / Sqrt(Cum2)
        Else
            Simz = 0
        End If
    End Sub

    ''' <summary>
    ''' For each of the NTrt inputs marked as a column (ColFlag 1), reads NumFirstVars +
    ''' NumExtraVars values into Col(j).X(1..) from the spreadsheet column named in VArray(j,
    ''' ExcelRow). Rows past the last filled one repeat the last non-missing value, missing cells
    ''' become 0 without changing that carried value, and X(0) gets the mean. For example, five
    ''' values wanted from a column holding 2, missing, 4 give 2, 0, 4, 4, 4 with mean 2.8. DimPass
    ''' becomes 1 once any column is read.
    ''' </summary>
    Sub ReadSimulationData(ByRef DimPass As Integer, ByRef ZeroTailCol As Integer, ByVal NumFirstVars As Integer, ByVal NumExtraVars As Integer, _
        ByVal NColumns As Integer, ByRef Col() As PassArrayType, ByRef NTrt As Integer, ByVal ExcelRow As Integer, ByRef VArray(,) As Double, ByRef fMainForm As PanelFrm)
        'Read in the values from the form and sets up the arrays
        Dim ExcelCol As SpreadDefaults.ValueType
        Dim j As Integer
        Dim k As Integer
        Dim Tval As Double
        Dim ColMax As Integer = StatTransferBridge.GetNonEmptyRowCount(fMainForm.Spreadsheet)
        Dim NVals As Integer = NumFirstVars + NumExtraVars
        Dim newx As Object
        For j = 1 To NTrt
            ReDim Col(j).X(NVals)
            If Col(j).ColFlag = 1 Then 'input is a column so get the values for every simulation pass
                DimPass = 1
                ExcelCol.VarNo = CInt(VArray(j, ExcelRow))
                ExcelCol.InternalType = 0
                Col(j).N = StatTransferBridge.FindLastNonEmptyRow(fMainForm.Spreadsheet, ExcelCol.VarNo)
                ' An empty column stops the read with error 33000 and a description naming the
                ' variable.
                If Col(j).N < 1 Then
                    Err.Description = "There is no data in the column associated with plan parameter variable " & ExcelCol.VarNo
                    Err.Raise(33000)
                End If
                Tval = 0.0
                For k = 1 To NVals
                    If k > Col(j).N Then
                        Col(j).X(k) = Tval 'carry the last value forward
                    Else
                        ExcelCol.Row = k
                        newx = StatTransferBridge.ReadVariableValue(ExcelCol, fMainForm.Spreadsheet)
                        If Not ExcelCol.IsMissing Then
                            Col(j).X(k) = CDbl(newx)
                            Tval = Col(j).X(k)
                        Else
                            Col(j).X(k) = 0.0
                        End If
                    End If
                Next k
                ' N is reset to the requested count, so later readers see a full-length array
                ' whatever the column length was.
                Col(j).N = NVals
                ' For the ZeroTailCol input, every value after the first NumFirstVars is forced to
                ' 0 before the mean is taken, so the mean includes those zeros.
                If j = ZeroTailCol AndAlso NumExtraVars > 0 Then
                    For k = NumFirstVars + 1 To NVals
                        Col(j).X(k) = 0.0
                    Next k
                End If
                'put the mean in the zero element
                Col(j).X(0) = 0.0
                For k = 1 To NVals
                    Col(j).X(0) = Col(j).X(0) + Col(j).X(k)
                Next k
                If NVals > 0 Then
                    Col(j).X(0) = Col(j).X(0) / NVals
                End If
            End If
        Next j

    End Sub
End Module
End Namespace
