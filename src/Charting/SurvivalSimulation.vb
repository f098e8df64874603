' Turns one row of the parameter table VArray, plus any per-period columns in Col, into the scalar
' settings in PASSSurv2 and three per-period survival inputs for BuildSurvivalTimes. Sofar holds
' group 1's event hazards, loss, noncompliance and accrual, and SofarCum holds group 2's. SofarH
' reuses group 1's event hazards with either group 1's or group 2's loss and noncompliance, chosen
' by TrtLossH0. SimWhat sets how an entered value becomes a hazard, and h2Type sets whether group
' 2's entry is its own value or a multiplier of group 1's. Block order matters because later
' copies read arrays filled earlier.
Imports System.Math
Imports PASS_2010
Imports Charting.SampleSizeTypes
Imports Charting.SimulationMethods
Namespace Charting
Partial Module SurvivalSimulation
  ''' <summary>
  ''' From how they are used below, columns 1 and 2 are group event inputs, 7 and 3 group 1 and
  ''' group 2 loss, 12 and 14 noncompliance proportions, 13 and 15 noncompliance hazard inputs, 8
  ''' the accrual pattern, and 10 and 11 accrual and total time. Per-period arrays are sized by
  ''' FirstHazard and FirstAccrual. BuildSurvivalTimes reads them up to the rounded TotalTime and
  ''' AccrualTime, so these counts must reach that far.
  ''' </summary>
  Public Sub PopulateSurv2Parms( _
      ByRef MedianSurv1 As Double, _
      ByRef SimWhat As Integer, _
      ByRef Col() As PassArrayType, _
      ByRef FirstVarCol As Integer, _
      ByRef FirstNCol As Integer, _
      ByRef CurrentRow As Integer, _
      ByRef PASSSurv2 As PASSSurv2SimType, _
      ByRef VArray(,) As Double, _
      ByRef TSim As PassTSimSeqType, _
      ByRef Sofar As RandSurvivalType, _
      ByRef SofarCum As RandSurvivalType, _
      ByRef SofarH As RandSurvivalType, _
      ByRef FirstHazard As Integer, _
      ByRef FirstAccrual As Integer, _
      ByRef fMainForm As PanelFrm)
        Dim L1 As Integer
        FirstVarCol = 0
        FirstNCol = 0
        ' The scalar rates use the same conversions as the per-period hazards below. SimWhat 58
        ' takes the value as a rate and 59 as a median, giving -Log(0.5) / median, so a median of
        ' 10 gives 0.0693. SimWhat 60 takes v as the fraction still event-free at time
        ' MedianSurv1, giving -Log(v) / MedianSurv1. Any other value takes p as the fraction with
        ' an event by then, giving -Log(1-p) / MedianSurv1.
        Select Case SimWhat
            Case 58
                'Sample Size
                '--------------------
                PASSSurv2.Mean1 = VArray(1, CurrentRow)
                PASSSurv2.Mean2 = VArray(2, CurrentRow)
                PASSSurv2.NCHazRate1 = VArray(13, CurrentRow)
                PASSSurv2.NCHazRate2 = VArray(15, CurrentRow)
            Case 59
                'Power
                '-------------------------------------
                If Col(1).ColFlag = 1 Then
                    PASSSurv2.Mean1 = VArray(1, CurrentRow)
                Else
                    PASSSurv2.Mean1 = -Log(0.5) / VArray(1, CurrentRow)
                End If
                If Col(2).ColFlag = 1 Then
                    PASSSurv2.Mean2 = VArray(2, CurrentRow)
                Else
                    ' With a nonzero h2Type, the group-2 entry is a multiplier of group 1, so
                    ' Mean2 keeps the raw value.
                    If TSim.h2Type = 0 Then
                        PASSSurv2.Mean2 = -Log(0.5) / VArray(2, CurrentRow)
                    Else
                        PASSSurv2.Mean2 = VArray(2, CurrentRow)
                    End If
                End If
                If Col(13).ColFlag = 1 Then
                    PASSSurv2.NCHazRate1 = VArray(13, CurrentRow)
                Else
                    PASSSurv2.NCHazRate1 = -Log(0.5) / VArray(13, CurrentRow)
                End If
                If Col(15).ColFlag = 1 Then
                    PASSSurv2.NCHazRate2 = VArray(15, CurrentRow)
                Else
                    PASSSurv2.NCHazRate2 = -Log(0.5) / VArray(15, CurrentRow)
                End If
            Case 60
                If Col(1).ColFlag = 1 Then
                    PASSSurv2.Mean1 = VArray(1, CurrentRow)
                Else
                    ' For example, v = 0.5 with MedianSurv1 = 12 gives -Log(0.5) / 12, about
                    ' 0.0578 per unit time.
                    PASSSurv2.Mean1 = -Log(VArray(1, CurrentRow)) / MedianSurv1
                End If
                If Col(2).ColFlag = 1 Then
                    PASSSurv2.Mean2 = VArray(2, CurrentRow)
                Else
                    If TSim.h2Type = 0 Then
                        PASSSurv2.Mean2 = -Log(VArray(2, CurrentRow)) / MedianSurv1
                    Else
                        PASSSurv2.Mean2 = VArray(2, CurrentRow)
                    End If
                End If
                If Col(13).ColFlag = 1 Then
                    PASSSurv2.NCHazRate1 = VArray(13, CurrentRow)
                Else
                    PASSSurv2.NCHazRate1 = -Log(VArray(13, CurrentRow)) / MedianSurv1
                End If
                If Col(15).ColFlag = 1 Then
                    PASSSurv2.NCHazRate2 = VArray(15, CurrentRow)
                Else
                    PASSSurv2.NCHazRate2 = -Log(VArray(15, CurrentRow)) / MedianSurv1
                End If
            Case Else
                If Col(1).ColFlag = 1 Then
                    PASSSurv2.Mean1 = VArray(1, CurrentRow)
                Else
                    ' For example, p = 0.3 with MedianSurv1 = 12 gives -Log(0.7) / 12, about
                    ' 0.0297.
                    PASSSurv2.Mean1 = -Log(1 - VArray(1, CurrentRow)) / MedianSurv1
                End If
                If Col(2).ColFlag = 1 Then
                    PASSSurv2.Mean2 = VArray(2, CurrentRow)
                Else
                    If TSim.h2Type = 0 Then
                        PASSSurv2.Mean2 = -Log(1 - VArray(2, CurrentRow)) / MedianSurv1
                    Else
                        PASSSurv2.Mean2 = VArray(2, CurrentRow)
                    End If
                End If
                If Col(13).ColFlag = 1 Then
                    PASSSurv2.NCHazRate1 = VArray(13, CurrentRow)
                Else
                    PASSSurv2.NCHazRate1 = -Log(1 - VArray(13, CurrentRow)) / MedianSurv1
                End If
                If Col(15).ColFlag = 1 Then
                    PASSSurv2.NCHazRate2 = VArray(15, CurrentRow)
                Else
                    PASSSurv2.NCHazRate2 = -Log(1 - VArray(15, CurrentRow)) / MedianSurv1
                End If
        End Select

        ' D0 is the group-2 minus group-1 value; RunSimulation sets whichComputeZ when it is
        ' negative.
        PASSSurv2.D0 = PASSSurv2.Mean2 - PASSSurv2.Mean1
        PASSSurv2.Alpha = VArray(4, CurrentRow)
        PASSSurv2.Beta = VArray(5, CurrentRow)
        PASSSurv2.NTotal = VArray(6, CurrentRow)
        PASSSurv2.Prop1 = VArray(9, CurrentRow)
        PASSSurv2.Prop2 = 1 - PASSSurv2.Prop1
        ' Fix truncates and group 2 gets the remainder; for example, NTotal 101 with Prop1 0.5
        ' gives 50 and 51.
        PASSSurv2.N1 = Fix(PASSSurv2.NTotal * PASSSurv2.Prop1)
        PASSSurv2.N2 = PASSSurv2.NTotal - PASSSurv2.N1
        ' Loss1 comes from column 7 and Loss2 from column 3, matching the group loss arrays built
        ' below.
        PASSSurv2.Loss1 = VArray(7, CurrentRow)
        PASSSurv2.Loss2 = VArray(3, CurrentRow)
        PASSSurv2.Accrued = VArray(8, CurrentRow)
        PASSSurv2.AccrualTime = VArray(10, CurrentRow)
        PASSSurv2.TotalTime = VArray(11, CurrentRow)
        PASSSurv2.NCRate1 = VArray(12, CurrentRow)
        PASSSurv2.NCRate2 = VArray(14, CurrentRow)
        ' X is the value list that SetDistributionParms reads by DType index, so it is sized to
        ' the parameter count.
        ReDim PASSSurv2.X(TSim.Sim(1).P.LenParms)
        PASSSurv2.Power = 1 - PASSSurv2.Beta
        ' This call needs Alpha, N1 and N2 already set, so it must stay after them.
        SetAlphaBoundaries(PASSSurv2, TSim)
        PASSSurv2.Old1 = AppGlobals.MinDoubleLimit 'this makes sure that the boundary routines get called
        PASSSurv2.Old2 = AppGlobals.MinDoubleLimit

        'Group 1 hazards
        ReDim Sofar.HazardColVals(FirstHazard)
        ' Per-period group-1 hazards: a column supplies one value per period, and otherwise the
        ' scalar is repeated for every period and also kept in HazardVal. In cases 60 and the
        ' default, column values are converted per unit period and not divided by MedianSurv1,
        ' because BuildSurvivalTimes treats each index as one unit-length period.
        Select Case SimWhat
            Case 58
                'Sample Size
                '--------------------
                If Col(1).ColFlag = 1 Then
                    ' IsHazardCols marks that group 1 came from a column; the group-2 and
                    ' noncompliance blocks test it to decide whether a single HazardVal exists to
                    ' scale.
                    Sofar.IsHazardCols = 1
                    For L1 = 1 To FirstHazard
                        Sofar.HazardColVals(L1) = Col(1).X(L1)
                    Next
                Else
                    Sofar.HazardVal = VArray(1, CurrentRow)
                    For L1 = 1 To FirstHazard
                        Sofar.HazardColVals(L1) = VArray(1, CurrentRow)
                    Next
                End If
            Case 59
                'Power
                '-------------------------------------
                If Col(1).ColFlag = 1 Then
                    Sofar.IsHazardCols = 1
                    For L1 = 1 To FirstHazard
                        ' Each column entry is treated as a median for its own period; for
                        ' example, 5 gives -Log(0.5) / 5, about 0.139 per period.
                        Sofar.HazardColVals(L1) = -Log(0.5) / Col(1).X(L1)
                    Next
                Else
                    Sofar.HazardVal = -Log(0.5) / VArray(1, CurrentRow)
                    For L1 = 1 To FirstHazard
                        Sofar.HazardColVals(L1) = -Log(0.5) / VArray(1, CurrentRow)
                    Next
                End If
            Case 60
                If Col(1).ColFlag = 1 Then
                    Sofar.IsHazardCols = 1
                    For L1 = 1 To FirstHazard
                        ' For example, a column entry of 0.9 gives -Log(0.9), about 0.105 per
                        ' period.
                        Sofar.HazardColVals(L1) = -Log(Col(1).X(L1))
                    Next
                Else
                    Sofar.HazardVal = -Log(VArray(1, CurrentRow)) / MedianSurv1
                    For L1 = 1 To FirstHazard
                        Sofar.HazardColVals(L1) = -Log(VArray(1, CurrentRow)) / MedianSurv1
                    Next
                End If
            Case Else
                If Col(1).ColFlag = 1 Then
                    Sofar.IsHazardCols = 1
                    For L1 = 1 To FirstHazard
                        ' For example, a column entry of 0.1 gives -Log(0.9), about 0.105 per
                        ' period.
                        Sofar.HazardColVals(L1) = -Log(1 - Col(1).X(L1))
                    Next
                Else
                    Sofar.HazardVal = -Log(1 - VArray(1, CurrentRow)) / MedianSurv1
                    For L1 = 1 To FirstHazard
                        Sofar.HazardColVals(L1) = -Log(1 - VArray(1, CurrentRow)) / MedianSurv1
                    Next
                End If
        End Select

        ' All three sets take accrual time and total time from the same columns, so their cohorts
        ' share the study calendar.
        Sofar.AccrualTime = VArray(10, CurrentRow)
        Sofar.TotalTime = VArray(11, CurrentRow)
        ReDim Sofar.AccrualPatternColVals(FirstAccrual)
        ' Col(8).ColFlag picks the entry pattern in BuildSurvivalTimes: 1 reads relative rates per
        ' period from the column, 0 or 2 gives uniform entry, 3 gives rising entry and any other
        ' value falling entry. The filler 1s are read only when the pattern is 1, which never
        ' happens with them.
        Select Case Col(8).ColFlag
            Case 0, 2
                Sofar.AccrualPattern = 2
                For L1 = 1 To FirstAccrual
                    Sofar.AccrualPatternColVals(L1) = 1
                Next
            Case 1
                Sofar.AccrualPattern = 1
                For L1 = 1 To FirstAccrual
                    Sofar.AccrualPatternColVals(L1) = Col(8).X(L1)
                Next
            Case 3
                Sofar.AccrualPattern = 3
                For L1 = 1 To FirstAccrual
                    Sofar.AccrualPatternColVals(L1) = 1
                Next
            Case Else
                Sofar.AccrualPattern = 4
                For L1 = 1 To FirstAccrual
                    Sofar.AccrualPatternColVals(L1) = 1
                Next
        End Select

        ReDim Sofar.LossColVals(FirstHazard)
        ' Loss values stay per-period probabilities because BuildSurvivalTimes converts them with
        ' -Log(1-p), so each must be below 1.
        If Col(7).ColFlag = 1 Then
            Sofar.IsLossCols = 1
            For L1 = 1 To FirstHazard
                Sofar.LossColVals(L1) = Col(7).X(L1)
            Next
        Else
            Sofar.LossVal = VArray(7, CurrentRow)
            For L1 = 1 To FirstHazard
                Sofar.LossColVals(L1) = VArray(7, CurrentRow)
            Next
        End If

        ReDim Sofar.NCColVals(FirstHazard)
        ' Noncompliance proportions are stored the same way and converted by BuildSurvivalTimes
        ' into the hazard of switching.
        If Col(12).ColFlag = 1 Then
            Sofar.IsNCCols = 1
            For L1 = 1 To FirstHazard
                Sofar.NCColVals(L1) = Col(12).X(L1)
            Next
        Else
            Sofar.NCVal = VArray(12, CurrentRow)
            For L1 = 1 To FirstHazard
                Sofar.NCColVals(L1) = VArray(12, CurrentRow)
            Next
        End If

        ' NChStart tells BuildSurvivalTimes whether the noncompliance hazards are indexed from
        ' entry (value 1) or counted from the switch time.
        Sofar.NChStart = TSim.NCh1Start

        'Group 2 hazards
        ReDim SofarCum.HazardColVals(FirstHazard)
        ' Group-2 hazards. With h2Type 0, the entry is converted exactly as for group 1. Otherwise
        ' it multiplies group 1's converted hazards period by period, so Sofar.HazardColVals must
        ' already be filled; for example, a hazard of 0.1 and a multiplier of 0.7 give 0.07.
        Select Case SimWhat
            Case 58
                'Sample Size
                '--------------------
                If Col(2).ColFlag = 1 Then
                    SofarCum.IsHazardCols = 1
                    For L1 = 1 To FirstHazard
                        If TSim.h2Type = 0 Then
                            SofarCum.HazardColVals(L1) = Col(2).X(L1)
                        Else
                            SofarCum.HazardColVals(L1) = Col(2).X(L1) * Sofar.HazardColVals(L1)
                        End If
                    Next
                Else
                    If TSim.h2Type = 0 Then
                        SofarCum.HazardVal = VArray(2, CurrentRow)
                        For L1 = 1 To FirstHazard
                            SofarCum.HazardColVals(L1) = VArray(2, CurrentRow)
                        Next
                    Else
                        ' HazardVal is scaled only when group 1 had a single value; with group-1
                        ' columns there is no single value to scale, and only the per-period array
                        ' is filled.
                        If Sofar.IsHazardCols = 0 Then
                            SofarCum.HazardVal = VArray(2, CurrentRow) * Sofar.HazardVal
                        End If

                        For L1 = 1 To FirstHazard
                            SofarCum.HazardColVals(L1) = VArray(2, CurrentRow) * Sofar.HazardColVals(L1)
                        Next
                    End If
                End If
            Case 59
                'Power
                '-------------------------------------
                If Col(2).ColFlag = 1 Then
                    SofarCum.IsHazardCols = 1
                    For L1 = 1 To FirstHazard
                        If TSim.h2Type = 0 Then
                            ' With h2Type 0, each group-2 column entry is treated as a per-period
                            ' median, like group 1's column.
                            SofarCum.HazardColVals(L1) = -Log(0.5) / Col(2).X(L1)
                        Else
                            SofarCum.HazardColVals(L1) = Col(2).X(L1) * Sofar.HazardColVals(L1)
                        End If
                    Next
                Else
                    If TSim.h2Type = 0 Then
                        SofarCum.HazardVal = -Log(0.5) / VArray(2, CurrentRow)
                        For L1 = 1 To FirstHazard
                            SofarCum.HazardColVals(L1) = -Log(0.5) / VArray(2, CurrentRow)
                        Next
                    Else
                        If Sofar.IsHazardCols = 0 Then
                            SofarCum.HazardVal = VArray(2, CurrentRow) * Sofar.HazardVal
                        End If

                        For L1 = 1 To FirstHazard
                            SofarCum.HazardColVals(L1) = VArray(2, CurrentRow) * Sofar.HazardColVals(L1)
                        Next
                    End If
                End If
            Case 60
                If Col(2).ColFlag = 1 Then
                    SofarCum.IsHazardCols = 1
                    For L1 = 1 To FirstHazard
                        If TSim.h2Type = 0 Then
                            SofarCum.HazardColVals(L1) = -Log(Col(2).X(L1))
                        Else
                            SofarCum.HazardColVals(L1) = Col(2).X(L1) * Sofar.HazardColVals(L1)
                        End If
                    Next
                Else
                    If TSim.h2Type = 0 Then
                        SofarCum.HazardVal = -Log(VArray(2, CurrentRow)) / MedianSurv1
                        For L1 = 1 To FirstHazard
                            SofarCum.HazardColVals(L1) = -Log(VArray(2, CurrentRow)) / MedianSurv1
                        Next
                    Else
                        If Sofar.IsHazardCols = 0 Then
                            SofarCum.HazardVal = VArray(2, CurrentRow) * Sofar.HazardVal
                        End If

                        For L1 = 1 To FirstHazard
                            SofarCum.HazardColVals(L1) = VArray(2, CurrentRow) * Sofar.HazardColVals(L1)
                        Next
                    End If
                End If
            Case Else
                ' In the default case, the multiplier is applied to the group-1 event fraction
                ' before the log rather than to the hazard, giving -Log(1 - p1 * m). For example,
                ' p1 = 0.2 and m = 0.5 give -Log(0.9), about 0.105.
                If Col(2).ColFlag = 1 Then
                    SofarCum.IsHazardCols = 1
                    For L1 = 1 To FirstHazard
                        If TSim.h2Type = 0 Then
                            SofarCum.HazardColVals(L1) = -Log(1 - Col(2).X(L1))
                        Else
                            If Sofar.IsHazardCols = 1 Then 'F = {1-S(T)}^HR
                                SofarCum.HazardColVals(L1) = -Log(1 - Col(1).X(L1) * Col(2).X(L1))
                            Else
                                ' With a single group-1 value and a group-2 column, the result is
                                ' divided by MedianSurv1; when both are columns it is per period.
                                SofarCum.HazardColVals(L1) = -Log(1 - VArray(1, CurrentRow) * Col(2).X(L1)) / MedianSurv1
                            End If
                        End If
                    Next
                Else
                    If TSim.h2Type = 0 Then
                        SofarCum.HazardVal = -Log(1 - VArray(2, CurrentRow)) / MedianSurv1
                        For L1 = 1 To FirstHazard
                            SofarCum.HazardColVals(L1) = -Log(1 - VArray(2, CurrentRow)) / MedianSurv1
                        Next
                    Else
                        If Sofar.IsHazardCols = 0 Then
                            SofarCum.HazardVal = -Log(1 - VArray(1, CurrentRow) * VArray(2, CurrentRow)) / MedianSurv1
                            For L1 = 1 To FirstHazard
                                SofarCum.HazardColVals(L1) = -Log(1 - VArray(1, CurrentRow) * VArray(2, CurrentRow)) / MedianSurv1
                            Next
                        Else
                            For L1 = 1 To FirstHazard
                                ' With a group-1 column and a single multiplier, each period uses
                                ' that period's group-1 fraction times the multiplier, with no
                                ' division by MedianSurv1.
                                SofarCum.HazardColVals(L1) = -Log(1 - Col(1).X(L1) * VArray(2, CurrentRow))
                            Next
                        End If
                    End If
                End If
        End Select

        ' Group 2 shares the accrual time, total time and entry pattern of group 1.
        SofarCum.AccrualTime = VArray(10, CurrentRow)
        SofarCum.TotalTime = VArray(11, CurrentRow)
        ReDim SofarCum.AccrualPatternColVals(FirstAccrual)
        Select Case Col(8).ColFlag
            Case 0, 2
                SofarCum.AccrualPattern = 2
                For L1 = 1 To FirstAccrual
                    SofarCum.AccrualPatternColVals(L1) = 1
                Next
            Case 1
                SofarCum.AccrualPattern = 1
                For L1 = 1 To FirstAccrual
                    SofarCum.AccrualPatternColVals(L1) = Col(8).X(L1)
                Next
            Case 3
                SofarCum.AccrualPattern = 3
                For L1 = 1 To FirstAccrual
                    SofarCum.AccrualPatternColVals(L1) = 1
                Next
            Case Else
                SofarCum.AccrualPattern = 4
                For L1 = 1 To FirstAccrual
                    SofarCum.AccrualPatternColVals(L1) = 1
                Next
        End Select

        ReDim SofarCum.LossColVals(FirstHazard)
        ' Group 2's loss probabilities come from column 3, as Loss2 does.
        If Col(3).ColFlag = 1 Then
            SofarCum.IsLossCols = 1
            For L1 = 1 To FirstHazard
                SofarCum.LossColVals(L1) = Col(3).X(L1)
            Next
        Else
            SofarCum.LossVal = VArray(3, CurrentRow)
            For L1 = 1 To FirstHazard
                SofarCum.LossColVals(L1) = VArray(3, CurrentRow)
            Next
        End If

        ReDim SofarCum.NCColVals(FirstHazard)
        ' Group 2's noncompliance proportions come from column 14.
        If Col(14).ColFlag = 1 Then
            SofarCum.IsNCCols = 1
            For L1 = 1 To FirstHazard
                SofarCum.NCColVals(L1) = Col(14).X(L1)
            Next
        Else
            SofarCum.NCVal = VArray(14, CurrentRow)
            For L1 = 1 To FirstHazard
                SofarCum.NCColVals(L1) = VArray(14, CurrentRow)
            Next
        End If

        ' For SofarCum's noncompliance hazards with NC2Copyh1 = 1, group-2 noncompliers take group
        ' 1's converted event hazards period by period, and only the single-value NCHazardVal is
        ' recomputed. Otherwise column 15 is converted with the same SimWhat rules as the event
        ' hazards.
        SofarCum.NChStart = TSim.NCh2Start
        ReDim SofarCum.NCHazardColVals(FirstHazard)
        Select Case SimWhat
            Case 58
                'Sample Size
                '--------------------
                If TSim.NC2Copyh1 = 1 Then
                    ' When copying, IsNCHazardCols follows whether group 1's hazards came from a
                    ' column.
                    If Col(1).ColFlag = 1 Then
                        SofarCum.IsNCHazardCols = 1
                    Else
                        SofarCum.NCHazardVal = VArray(1, CurrentRow)
                    End If

                    For L1 = 1 To FirstHazard
                        SofarCum.NCHazardColVals(L1) = Sofar.HazardColVals(L1)
                    Next
                Else
                    If Col(15).ColFlag = 1 Then
                        SofarCum.IsNCHazardCols = 1
                        For L1 = 1 To FirstHazard
                            SofarCum.NCHazardColVals(L1) = Col(15).X(L1)
                        Next
                    Else
                        SofarCum.NCHazardVal = VArray(15, CurrentRow)
                        For L1 = 1 To FirstHazard
                            SofarCum.NCHazardColVals(L1) = VArray(15, CurrentRow)
                        Next
                    End If
                End If
            Case 59
                'Power
                '-------------------------------------
                If TSim.NC2Copyh1 = 1 Then
                    If Col(1).ColFlag = 1 Then
                        SofarCum.IsNCHazardCols = 1
                    Else
                        SofarCum.NCHazardVal = -Log(0.5) / VArray(1, CurrentRow)
                    End If

                    For L1 = 1 To FirstHazard
                        SofarCum.NCHazardColVals(L1) = Sofar.HazardColVals(L1)
                    Next
                Else
                    If Col(15).ColFlag = 1 Then
                        SofarCum.IsNCHazardCols = 1
                        For L1 = 1 To FirstHazard
                            ' Column 15 entries are treated as per-period medians here, like the
                            ' event-hazard columns.
                            SofarCum.NCHazardColVals(L1) = -Log(0.5) / Col(15).X(L1)
                        Next
                    Else
                        SofarCum.NCHazardVal = -Log(0.5) / VArray(15, CurrentRow)
                        For L1 = 1 To FirstHazard
                            SofarCum.NCHazardColVals(L1) = -Log(0.5) / VArray(15, CurrentRow)
                        Next
                    End If
                End If
            Case 60
                If TSim.NC2Copyh1 = 1 Then
                    If Col(1).ColFlag = 1 Then
                        SofarCum.IsNCHazardCols = 1
                    Else
                        SofarCum.NCHazardVal = -Log(VArray(1, CurrentRow)) / MedianSurv1
                    End If

                    For L1 = 1 To FirstHazard
                        SofarCum.NCHazardColVals(L1) = Sofar.HazardColVals(L1)
                    Next
                Else
                    If Col(15).ColFlag = 1 Then
                        SofarCum.IsNCHazardCols = 1
                        For L1 = 1 To FirstHazard
                            SofarCum.NCHazardColVals(L1) = -Log(Col(15).X(L1))
                        Next
                    Else
                        SofarCum.NCHazardVal = -Log(VArray(15, CurrentRow)) / MedianSurv1
                        For L1 = 1 To FirstHazard
                            SofarCum.NCHazardColVals(L1) = -Log(VArray(15, CurrentRow)) / MedianSurv1
                        Next
                    End If
                End If
            Case Else
                If TSim.NC2Copyh1 = 1 Then
                    If Col(1).ColFlag = 1 Then
                        SofarCum.IsNCHazardCols = 1
                    Else
                        SofarCum.NCHazardVal = -Log(1 - VArray(1, CurrentRow)) / MedianSurv1
                    End If

                    For L1 = 1 To FirstHazard
                        SofarCum.NCHazardColVals(L1) = Sofar.HazardColVals(L1)
                    Next
                Else
                    If Col(15).ColFlag = 1 Then
                        SofarCum.IsNCHazardCols = 1
                        For L1 = 1 To FirstHazard
                            SofarCum.NCHazardColVals(L1) = -Log(1 - Col(15).X(L1))
                        Next
                    Else
                        SofarCum.NCHazardVal = -Log(1 - VArray(15, CurrentRow)) / MedianSurv1
                        For L1 = 1 To FirstHazard
                            SofarCum.NCHazardColVals(L1) = -Log(1 - VArray(15, CurrentRow)) / MedianSurv1
                        Next
                    End If
                End If
        End Select

        ' Group 1's noncompliance hazards. With NC1Copyh2 = 1 they copy group 2's finished event
        ' hazards, so this block must come after SofarCum.HazardColVals is built. Otherwise column
        ' 13 is converted with the usual SimWhat rules.
        ReDim Sofar.NCHazardColVals(FirstHazard)
        Select Case SimWhat
            Case 58
                'Sample Size
                '--------------------
                If TSim.NC1Copyh2 = 1 Then
                    If Col(2).ColFlag = 1 Then
                        Sofar.IsNCHazardCols = 1
                    Else
                        ' The single-value NCHazardVal mirrors how group 2's HazardVal was
                        ' derived: the raw value when h2Type is 0, or the multiplier times group
                        ' 1's HazardVal otherwise.
                        If TSim.h2Type = 0 Then
                            Sofar.NCHazardVal = VArray(2, CurrentRow)
                        Else
                            If Sofar.IsHazardCols = 0 Then
                                Sofar.NCHazardVal = VArray(2, CurrentRow) * Sofar.HazardVal
                            End If
                        End If
                    End If

                    For L1 = 1 To FirstHazard
                        Sofar.NCHazardColVals(L1) = SofarCum.HazardColVals(L1)
                    Next
                Else
                    If Col(13).ColFlag = 1 Then
                        Sofar.IsNCHazardCols = 1
                        For L1 = 1 To FirstHazard
                            Sofar.NCHazardColVals(L1) = Col(13).X(L1)
                        Next
                    Else
                        Sofar.NCHazardVal = VArray(13, CurrentRow)
                        For L1 = 1 To FirstHazard
                            Sofar.NCHazardColVals(L1) = VArray(13, CurrentRow)
                        Next
                    End If
                End If
            Case 59
                'Power
                '-------------------------------------
                If TSim.NC1Copyh2 = 1 Then
                    If Col(2).ColFlag = 1 Then
                        Sofar.IsNCHazardCols = 1
                    Else
                        If TSim.h2Type = 0 Then
                            Sofar.NCHazardVal = -Log(0.5) / VArray(2, CurrentRow)
                        Else
                            If Sofar.IsHazardCols = 0 Then
                                Sofar.NCHazardVal = VArray(2, CurrentRow) * Sofar.HazardVal
                            End If
                        End If
                    End If

                    For L1 = 1 To FirstHazard
                        Sofar.NCHazardColVals(L1) = SofarCum.HazardColVals(L1)
                    Next
                Else
                    If Col(13).ColFlag = 1 Then
                        Sofar.IsNCHazardCols = 1
                        For L1 = 1 To FirstHazard
                            ' Column 13 entries are treated as per-period medians, matching the
                            ' other column conversions in this branch.
                            Sofar.NCHazardColVals(L1) = -Log(0.5) / Col(13).X(L1)
                        Next
                    Else
                        Sofar.NCHazardVal = -Log(0.5) / VArray(13, CurrentRow)
                        For L1 = 1 To FirstHazard
                            Sofar.NCHazardColVals(L1) = -Log(0.5) / VArray(13, CurrentRow)
                        Next
                    End If
                End If
            Case 60
                If TSim.NC1Copyh2 = 1 Then
                    If Col(2).ColFlag = 1 Then
                        Sofar.IsNCHazardCols = 1
                    Else
                        If TSim.h2Type = 0 Then
                            Sofar.NCHazardVal = -Log(VArray(2, CurrentRow)) / MedianSurv1
                        Else
                            If Sofar.IsHazardCols = 0 Then
                                Sofar.NCHazardVal = VArray(2, CurrentRow) * Sofar.HazardVal
                            End If
                        End If
                    End If

                    For L1 = 1 To FirstHazard
                        Sofar.NCHazardColVals(L1) = SofarCum.HazardColVals(L1)
                    Next
                Else
                    If Col(13).ColFlag = 1 Then
                        Sofar.IsNCHazardCols = 1
                        For L1 = 1 To FirstHazard
                            Sofar.NCHazardColVals(L1) = -Log(Col(13).X(L1))
                        Next
                    Else
                        Sofar.NCHazardVal = -Log(VArray(13, CurrentRow)) / MedianSurv1
                        For L1 = 1 To FirstHazard
                            Sofar.NCHazardColVals(L1) = -Log(VArray(13, CurrentRow)) / MedianSurv1
                        Next
                    End If
                End If
            Case Else
                If TSim.NC1Copyh2 = 1 Then
                    If Col(2).ColFlag = 1 Then
                        Sofar.IsNCHazardCols = 1
                    Else
                        If TSim.h2Type = 0 Then
                            Sofar.NCHazardVal = -Log(1 - VArray(2, CurrentRow)) / MedianSurv1
                        Else
                            ' In the default case with a multiplier, NCHazardVal repeats the
                            ' -Log(1 - p1 * m) / MedianSurv1 form used for group 2.
                            If Sofar.IsHazardCols = 0 Then
                                Sofar.NCHazardVal = -Log(1 - VArray(1, CurrentRow) * VArray(2, CurrentRow)) / MedianSurv1
                            End If
                        End If
                    End If

                    For L1 = 1 To FirstHazard
                        Sofar.NCHazardColVals(L1) = SofarCum.HazardColVals(L1)
                    Next
                Else
                    If Col(13).ColFlag = 1 Then
                        Sofar.IsNCHazardCols = 1
                        For L1 = 1 To FirstHazard
                            Sofar.NCHazardColVals(L1) = -Log(1 - Col(13).X(L1))
                        Next
                    Else
                        Sofar.NCHazardVal = -Log(1 - VArray(13, CurrentRow)) / MedianSurv1
                        For L1 = 1 To FirstHazard
                            Sofar.NCHazardColVals(L1) = -Log(1 - VArray(13, CurrentRow)) / MedianSurv1
                        Next
                    End If
                End If
        End Select

        'Group 1 hazards again for the third set
        ReDim SofarH.HazardColVals(FirstHazard)
        ' SofarH's event hazards are built exactly as Sofar's; only its loss and noncompliance
        ' inputs may differ.
        Select Case SimWhat
            Case 58
                'Sample Size
                '--------------------
                If Col(1).ColFlag = 1 Then
                    SofarH.IsHazardCols = 1
                    For L1 = 1 To FirstHazard
                        SofarH.HazardColVals(L1) = Col(1).X(L1)
                    Next
                Else
                    SofarH.HazardVal = VArray(1, CurrentRow)
                    For L1 = 1 To FirstHazard
                        SofarH.HazardColVals(L1) = VArray(1, CurrentRow)
                    Next
                End If
            Case 59
                'Power
                '-------------------------------------
                If Col(1).ColFlag = 1 Then
                    SofarH.IsHazardCols = 1
                    For L1 = 1 To FirstHazard
                        SofarH.HazardColVals(L1) = -Log(0.5) / Col(1).X(L1)
                    Next
                Else
                    SofarH.HazardVal = -Log(0.5) / VArray(1, CurrentRow)
                    For L1 = 1 To FirstHazard
                        SofarH.HazardColVals(L1) = -Log(0.5) / VArray(1, CurrentRow)
                    Next
                End If
            Case 60
                If Col(1).ColFlag = 1 Then
                    SofarH.IsHazardCols = 1
                    For L1 = 1 To FirstHazard
                        SofarH.HazardColVals(L1) = -Log(Col(1).X(L1))
                    Next
                Else
                    SofarH.HazardVal = -Log(VArray(1, CurrentRow)) / MedianSurv1
                    For L1 = 1 To FirstHazard
                        SofarH.HazardColVals(L1) = -Log(VArray(1, CurrentRow)) / MedianSurv1
                    Next
                End If
            Case Else
                If Col(1).ColFlag = 1 Then
                    SofarH.IsHazardCols = 1
                    For L1 = 1 To FirstHazard
                        SofarH.HazardColVals(L1) = -Log(1 - Col(1).X(L1))
                    Next
                Else
                    SofarH.HazardVal = -Log(1 - VArray(1, CurrentRow)) / MedianSurv1
                    For L1 = 1 To FirstHazard
                        SofarH.HazardColVals(L1) = -Log(1 - VArray(1, CurrentRow)) / MedianSurv1
                    Next
                End If
        End Select

        ' The accrual setup is identical to the other two sets, so all three cohorts enter on the
        ' same pattern.
        SofarH.AccrualTime = VArray(10, CurrentRow)
        SofarH.TotalTime = VArray(11, CurrentRow)
        ReDim SofarH.AccrualPatternColVals(FirstAccrual)
        Select Case Col(8).ColFlag
            Case 0, 2
                SofarH.AccrualPattern = 2
                For L1 = 1 To FirstAccrual
                    SofarH.AccrualPatternColVals(L1) = 1
                Next
            Case 1
                SofarH.AccrualPattern = 1
                For L1 = 1 To FirstAccrual
                    SofarH.AccrualPatternColVals(L1) = Col(8).X(L1)
                Next
            Case 3
                SofarH.AccrualPattern = 3
                For L1 = 1 To FirstAccrual
                    SofarH.AccrualPatternColVals(L1) = 1
                Next
            Case Else
                SofarH.AccrualPattern = 4
                For L1 = 1 To FirstAccrual
                    SofarH.AccrualPatternColVals(L1) = 1
                Next
        End Select

        ReDim SofarH.LossColVals(FirstHazard)
        ' With TrtLossH0 = 1, SofarH takes group 2's loss from column 3; otherwise it takes group
        ' 1's from column 7.
        If TSim.TrtLossH0 = 1 Then
            If Col(3).ColFlag = 1 Then
                SofarH.IsLossCols = 1
                For L1 = 1 To FirstHazard
                    SofarH.LossColVals(L1) = Col(3).X(L1)
                Next
            Else
                SofarH.LossVal = VArray(3, CurrentRow)
                For L1 = 1 To FirstHazard
                    SofarH.LossColVals(L1) = VArray(3, CurrentRow)
                Next
            End If
        Else
            If Col(7).ColFlag = 1 Then
                SofarH.IsLossCols = 1
                For L1 = 1 To FirstHazard
                    SofarH.LossColVals(L1) = Col(7).X(L1)
                Next
            Else
                SofarH.LossVal = VArray(7, CurrentRow)
                For L1 = 1 To FirstHazard
                    SofarH.LossColVals(L1) = VArray(7, CurrentRow)
                Next
            End If
        End If

        ReDim SofarH.NCColVals(FirstHazard)
        ' Noncompliance proportions and NChStart follow the same switch, so SofarH carries a
        ' complete group-2 or group-1 noncompliance setup rather than a mix.
        If TSim.TrtLossH0 = 1 Then
            If Col(14).ColFlag = 1 Then
                SofarH.IsNCCols = 1
                For L1 = 1 To FirstHazard
                    SofarH.NCColVals(L1) = Col(14).X(L1)
                Next
            Else
                SofarH.NCVal = VArray(14, CurrentRow)
                For L1 = 1 To FirstHazard
                    SofarH.NCColVals(L1) = VArray(14, CurrentRow)
                Next
            End If
            SofarH.NChStart = TSim.NCh2Start
        Else
            If Col(12).ColFlag = 1 Then
                SofarH.IsNCCols = 1
                For L1 = 1 To FirstHazard
                    SofarH.NCColVals(L1) = Col(12).X(L1)
                Next
            Else
                SofarH.NCVal = VArray(12, CurrentRow)
                For L1 = 1 To FirstHazard
                    SofarH.NCColVals(L1) = VArray(12, CurrentRow)
                Next
            End If
            SofarH.NChStart = TSim.NCh1Start
        End If

        ' Noncompliance hazards for SofarH follow the group chosen by TrtLossH0. With 1 they
        ' follow group 2's rules, where NC2Copyh1 copies Sofar's hazards and otherwise column 15
        ' is used. Otherwise they follow group 1's rules, where NC1Copyh2 copies SofarCum's
        ' hazards and otherwise column 13 is used. Both copies read arrays filled earlier in this
        ' routine.
        ReDim SofarH.NCHazardColVals(FirstHazard)
        Select Case SimWhat
            Case 58
                'Sample Size
                '--------------------
                If TSim.TrtLossH0 = 1 Then
                    If TSim.NC2Copyh1 = 1 Then
                        If Col(1).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                        Else
                            SofarH.NCHazardVal = VArray(1, CurrentRow)
                        End If

                        For L1 = 1 To FirstHazard
                            ' The copy comes from Sofar, whose event hazards equal SofarH's own.
                            SofarH.NCHazardColVals(L1) = Sofar.HazardColVals(L1)
                        Next
                    Else
                        If Col(15).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = Col(15).X(L1)
                            Next
                        Else
                            SofarH.NCHazardVal = VArray(15, CurrentRow)
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = VArray(15, CurrentRow)
                            Next
                        End If
                    End If
                Else
                    If TSim.NC1Copyh2 = 1 Then
                        If Col(2).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                        Else
                            If TSim.h2Type = 0 Then
                                SofarH.NCHazardVal = VArray(2, CurrentRow)
                            Else
                                If Sofar.IsHazardCols = 0 Then
                                    SofarH.NCHazardVal = VArray(2, CurrentRow) * Sofar.HazardVal
                                End If
                            End If
                        End If

                        For L1 = 1 To FirstHazard
                            ' This copies group 2's event hazards, so SofarCum must be complete
                            ' before this point.
                            SofarH.NCHazardColVals(L1) = SofarCum.HazardColVals(L1)
                        Next
                    Else
                        If Col(13).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = Col(13).X(L1)
                            Next
                        Else
                            SofarH.NCHazardVal = VArray(13, CurrentRow)
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = VArray(13, CurrentRow)
                            Next
                        End If
                    End If
                End If
            ' These are the same choices as above, with single values and column entries converted
            ' from medians by -Log(0.5) / value.
            Case 59
                'Power
                '-------------------------------------
                If TSim.TrtLossH0 = 1 Then
                    If TSim.NC2Copyh1 = 1 Then
                        If Col(1).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                        Else
                            SofarH.NCHazardVal = -Log(0.5) / VArray(1, CurrentRow)
                        End If

                        For L1 = 1 To FirstHazard
                            SofarH.NCHazardColVals(L1) = Sofar.HazardColVals(L1)
                        Next
                    Else
                        If Col(15).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = -Log(0.5) / Col(15).X(L1)
                            Next
                        Else
                            SofarH.NCHazardVal = -Log(0.5) / VArray(15, CurrentRow)
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = -Log(0.5) / VArray(15, CurrentRow)
                            Next
                        End If
                    End If
                Else
                    If TSim.NC1Copyh2 = 1 Then
                        If Col(2).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                        Else
                            If TSim.h2Type = 0 Then
                                SofarH.NCHazardVal = -Log(0.5) / VArray(2, CurrentRow)
                            Else
                                If Sofar.IsHazardCols = 0 Then
                                    SofarH.NCHazardVal = VArray(2, CurrentRow) * Sofar.HazardVal
                                End If
                            End If
                        End If

                        For L1 = 1 To FirstHazard
                            SofarH.NCHazardColVals(L1) = SofarCum.HazardColVals(L1)
                        Next
                    Else
                        If Col(13).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = -Log(0.5) / Col(13).X(L1)
                            Next
                        Else
                            SofarH.NCHazardVal = -Log(0.5) / VArray(13, CurrentRow)
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = -Log(0.5) / VArray(13, CurrentRow)
                            Next
                        End If
                    End If
                End If
            ' These are the same choices, with -Log(v) conversions; single values are divided by
            ' MedianSurv1 and column entries are per period.
            Case 60
                If TSim.TrtLossH0 = 1 Then
                    If TSim.NC2Copyh1 = 1 Then
                        If Col(1).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                        Else
                            SofarH.NCHazardVal = -Log(VArray(1, CurrentRow)) / MedianSurv1
                        End If

                        For L1 = 1 To FirstHazard
                            SofarH.NCHazardColVals(L1) = Sofar.HazardColVals(L1)
                        Next
                    Else
                        If Col(15).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = -Log(Col(15).X(L1))
                            Next
                        Else
                            SofarH.NCHazardVal = -Log(VArray(15, CurrentRow)) / MedianSurv1
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = -Log(VArray(15, CurrentRow)) / MedianSurv1
                            Next
                        End If
                    End If
                Else
                    If TSim.NC1Copyh2 = 1 Then
                        If Col(2).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                        Else
                            If TSim.h2Type = 0 Then
                                SofarH.NCHazardVal = -Log(VArray(2, CurrentRow)) / MedianSurv1
                            Else
                                If Sofar.IsHazardCols = 0 Then
                                    SofarH.NCHazardVal = VArray(2, CurrentRow) * Sofar.HazardVal
                                End If
                            End If
                        End If

                        For L1 = 1 To FirstHazard
                            SofarH.NCHazardColVals(L1) = SofarCum.HazardColVals(L1)
                        Next
                    Else
                        If Col(13).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = -Log(Col(13).X(L1))
                            Next
                        Else
                            SofarH.NCHazardVal = -Log(VArray(13, CurrentRow)) / MedianSurv1
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = -Log(VArray(13, CurrentRow)) / MedianSurv1
                            Next
                        End If
                    End If
                End If
            ' These are the same choices, with -Log(1-p) conversions. When group 2 is a
            ' multiplier, the single value applies it to the group-1 fraction before the log.
            Case Else
                If TSim.TrtLossH0 = 1 Then
                    If TSim.NC2Copyh1 = 1 Then
                        If Col(1).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                        Else
                            SofarH.NCHazardVal = -Log(1 - VArray(1, CurrentRow)) / MedianSurv1
                        End If

                        For L1 = 1 To FirstHazard
                            SofarH.NCHazardColVals(L1) = Sofar.HazardColVals(L1)
                        Next
                    Else
                        If Col(15).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = -Log(1 - Col(15).X(L1))
                            Next
                        Else
                            SofarH.NCHazardVal = -Log(1 - VArray(15, CurrentRow)) / MedianSurv1
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = -Log(1 - VArray(15, CurrentRow)) / MedianSurv1
                            Next
                        End If
                    End If
                Else
                    If TSim.NC1Copyh2 = 1 Then
                        If Col(2).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                        Else
                            If TSim.h2Type = 0 Then
                                SofarH.NCHazardVal = -Log(1 - VArray(2, CurrentRow)) / MedianSurv1
                            Else
                                If Sofar.IsHazardCols = 0 Then
                                    ' This repeats group 2's default-case form, so SofarH's single
                                    ' value matches what SofarCum.HazardVal would hold.
                                    SofarH.NCHazardVal = -Log(1 - VArray(1, CurrentRow) * VArray(2, CurrentRow)) / MedianSurv1
                                End If
                            End If
                        End If

                        For L1 = 1 To FirstHazard
                            SofarH.NCHazardColVals(L1) = SofarCum.HazardColVals(L1)
                        Next
                    Else
                        If Col(13).ColFlag = 1 Then
                            SofarH.IsNCHazardCols = 1
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = -Log(1 - Col(13).X(L1))
                            Next
                        Else
                            SofarH.NCHazardVal = -Log(1 - VArray(13, CurrentRow)) / MedianSurv1
                            For L1 = 1 To FirstHazard
                                SofarH.NCHazardColVals(L1) = -Log(1 - VArray(13, CurrentRow)) / MedianSurv1
                            Next
                        End If
                    End If
                End If
        End Select
    End Sub
End Module
End Namespace
