Namespace Charting
' Bridges for the procedure dispatch in PanelFrm.RunProcedure: each target's Run has the dispatch's signature.

Partial Module BioMeanCalc
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module BivariateMath
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module BoundsCalculator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module Calculations
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module CategoryPowerCalc
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module CorrelatedSampler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module CorrelationMath
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module CriticalValueTables
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module DiagnosticStatistics
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module EquivalenceLimitsCalculator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module EquivalenceMath
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module ExactTestMath
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module ExactTestMath2
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module FisherMath
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module Labels
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module LogRankPowerCalculator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module LogRankStatistics
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module LogisticModule
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module LogisticPowerCalculator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module ModelEvaluator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module ModelTextParser
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module OneWayPassCalc
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module ParameterHelpers
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PassLogRegSolver
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PassMatSingleStageMath
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PassMatTwoStageMath
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PassPropertyCalculator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PassageCalculator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module Poisson1Sizing
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PoissonPowerCalculator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PopulationStateSetup
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PowerCalculator3
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PowerCalculator4
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PowerCalculator5
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PowerMath
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PowerSimulation
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PowerSimulator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PowerSolver
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module ProbabilityBounds
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module ProbabilityModule
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module PropensityModule
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module ProportionMath
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module ProportionMath2
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module RatioLimitCalculator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module ReportWriter2
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module RocMath
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module RocSolver
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module SampleSizeCalculator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module SampleSizeSearch
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module SequentialParmsHelpers
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module SeriesTrimmer
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module SimulationKernels
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module SimulationMethods
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module SingleGroupStateSetup
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module StateCopyHelpers
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module StateLoader
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module StepCalculator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepEightHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepEighteenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepElevenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepFifteenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepFiftyEightToSixtyOneHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepFiftyFourToFiftySevenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepFiftyToFiftyThreeHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepFiveHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepFortyFiveHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepFortyFourHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepFortyTwoHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepFourHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepFourteenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepNineHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepNineteenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneEightEightHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneEightNineHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneFiveFiveHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneFiveFourHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneFiveOhHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneFiveOneHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneFiveThreeHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneFiveTwoHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneFourEightHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneFourFiveToFourSevenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneFourNineHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneNineEightHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneNineFiveHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneNineFourHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneNineOhHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneNineSevenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneNineSixHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneNineThreeHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneNineTwoHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneSixEightHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneSixNineHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneSixSevenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneSixSixHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepOneTwoFiveHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepSevenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepSeventeenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepSixHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepSixteenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepSixtyFourHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepSixtyThreeHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepThirteenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepThirtyFiveHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepThirtyFourHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepThirtyHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepThirtyOneHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepThirtySixToThirtyNineHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepThirtyThreeHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepThirtyTwoHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepThreeHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwelveHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwentyEightHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwentyFiveHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwentyFourHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwentyHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwentyNineHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwentyOneHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwentySevenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwentySixHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwentyThreeHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwentyTwoHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoEightEightHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoEightNineHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFiveEightHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFiveFiveHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFiveFourHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFiveNineHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFiveOhHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFiveOneHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFiveSevenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFiveSixHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFiveThreeHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFiveTwoHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFourFiveHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFourFourHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFourOneHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFourSixHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFourThreeHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoFourTwoHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoOhFiveHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoOhFourHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoOhOneHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoOhSevenHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoOhSixHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoOhThreeHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoOhTwoHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoThreeFiveToTwoThreeEightHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Module StepTwoThreeNineToFourOhHandler
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module SummaryWriter
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module TadBoundsAltModule
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module TadBoundsModule
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module TestTypeCalculator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module TitleBuilder
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module TrendTestCalculator
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

Partial Module TwoPropCalc
    Public Sub Run(ByRef procId As Integer, ByRef records() As PassStructures.WorksheetData, ByRef frm As PASS_2010.PanelFrm)
        ' No Run stands for this procedure yet.
    End Sub
End Module

End Namespace
