' Event handlers for the scatter plot form's legend and axis option controls. Each one copies the
' value picked in a control into the matching setting on _plot, but only while AutoFit is true,
' and then calls StartBackgroundWork. Radio buttons map to a pair of values, the legend's Inside
' flag and its Position number. Combo boxes pass their SelectedIndex straight into legend,
' axis-reference or log-axis settings, and two of them also enable or disable a panel. The apply
' handler resets _plot with PlotHelpers.ApplyDefaults and then calls InitializeForm.
Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form


#Region " Noncontrol Member Variables - see class for control variable listing "

#End Region

#Region " Control Events "

    ''' <summary>
    ''' Shared by many radio buttons, which are told apart by Name, so each button's name must be
    ''' unique. A sender that is not a RadioButton makes the cast throw. A sender whose Checked is
    ''' False does nothing, so only a newly checked button changes _plot and starts background work.
    ''' </summary>
    Private Sub OnLegendPositionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' While AutoFit is False, the checked button is not written to _plot and no background
        ' work starts.
        If AutoFit Then
            If CType(sender, RadioButton).Checked Then
                ' Select Case stops at the first name that matches. A checked button whose name
                ' matches no case leaves Inside and Position unchanged, but StartBackgroundWork
                ' still runs.
                Select Case CType(sender, RadioButton).Name

                    ' Inside = 0 cases use Positions 0 to 11 and 13 to 16, skipping 12. For
                    ' example, checking RadioOption9 sets Inside 0 and Position 3.
                    Case RadioOption12.Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 0
                    Case RadioOption11.Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 1
                    Case RadioOption10.Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 2
                    Case RadioOption9.Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 3
                    Case RadioOption8.Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 4
                    Case RadioOption7.Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 5
                    Case RadioOption3.Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 6
                    Case ScaleRadioX.Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 7
                    Case LogRadio.Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 8
                    Case RadioOption6.Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 9
                    Case RadioOption5.Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 10
                    Case RadioOption4.Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 11

                    ' These four buttons come from getter calls rather than fields. They carry on
                    ' the outside sequence at 13 after the jump over 12.
                    Case GetRadioButton4().Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 13
                    Case GetRadioButton3().Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 14

                    Case GetRadioButton2().Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 15
                    Case GetRadioButton1().Name
                        _plot.Legend.Inside = 0
                        _plot.Legend.Position = 16

                    ' Inside = 1 cases use Positions 0 to 5, 7, 12 and 10. Position 12 appears
                    ' only here, through RadioOption17.
                    Case LinearRadio.Name
                        _plot.Legend.Inside = 1
                        _plot.Legend.Position = 0
                    Case RadioOption20.Name
                        _plot.Legend.Inside = 1
                        _plot.Legend.Position = 1
                    Case RadioOption19.Name
                        _plot.Legend.Inside = 1
                        _plot.Legend.Position = 2
                    Case RadioOption15.Name
                        _plot.Legend.Inside = 1
                        _plot.Legend.Position = 3
                    Case RadioOption14.Name
                        _plot.Legend.Inside = 1
                        _plot.Legend.Position = 4
                    Case RadioOption13.Name
                        _plot.Legend.Inside = 1
                        _plot.Legend.Position = 5
                    Case RadioOption18.Name
                        _plot.Legend.Inside = 1
                        _plot.Legend.Position = 7
                    Case RadioOption17.Name
                        _plot.Legend.Inside = 1
                        _plot.Legend.Position = 12
                    Case RadioOption16.Name
                        _plot.Legend.Inside = 1
                        _plot.Legend.Position = 10
                End Select
                ' Called after both Inside and Position are set, so the background work sees the
                ' full pair.
                StartBackgroundWork()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by the option combo boxes. The sender is cast to ComboBox and matched by Name. Each
    ''' case writes SelectedIndex as is, so a box with no selection passes -1. StartBackgroundWork
    ''' runs after any case, including a name that matches none.
    ''' </summary>
    Private Sub OnLegendOptionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If AutoFit Then
            Select Case CType(sender, System.Windows.Forms.ComboBox).Name

                Case GetComboBox22().Name
                    _plot.Legend.VLabColorSource = GetComboBox22().SelectedIndex

                Case GetComboBox1().Name
                    _plot.Legend.VLabWidthSource = GetComboBox1().SelectedIndex
                    ' A width source of 0 disables GetPanel212(), and any other index enables it.
                    ' The panel's state always follows the value just stored.
                    If _plot.Legend.VLabWidthSource = 0 Then
                        GetPanel212().Enabled = False
                    Else
                        GetPanel212().Enabled = True
                    End If

                Case GetComboBox3().Name
                    _plot.Legend.SLabColorSource = GetComboBox3().SelectedIndex
                Case GetComboBox23().Name
                    _plot.Legend.Order = GetComboBox23().SelectedIndex
                Case Me.ComboBox.Name
                    _plot.Legend.ActiveOnlyIfMultiGroups = Me.ComboBox.SelectedIndex
                Case GetComboBox06().Name
                    Dim Ncount As Integer
                    ' The checked list's selection is shifted by one before indexing _indexesA.
                    ' Selecting the first item (index 0) reads _indexesA(1), and no selection (-1)
                    ' reads _indexesA(0). The result picks which TLab entry gets the setting.
                    Ncount = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                    _plot.Legend.TLab(Ncount).ShowSymbols = GetComboBox06().SelectedIndex

                Case GetComboBox07().Name
                    Dim Ncount As Integer
                    ' Uses the same lookup as the ShowSymbols case, so both settings go to the
                    ' TLab entry of the currently selected list item.
                    Ncount = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                    _plot.Legend.TLab(Ncount).LabelOrder = GetComboBox07().SelectedIndex
                Case GetComboBox09().Name
                    _plot.Legend.EntryDirection = GetComboBox09().SelectedIndex
                Case GetComboBox08().Name
                    _plot.Legend.NumColumns = GetComboBox08().SelectedIndex

                Case GetComboBox4().Name
                    _plot.Legend.TLabColorSource = GetComboBox4().SelectedIndex

                Case GetComboBox32().Name
                    _plot.Legend.TLabWidthSource = GetComboBox32().SelectedIndex
                    ' Works like the vertical width source above: 0 disables GetPanel75(), and any
                    ' other index enables it.
                    If _plot.Legend.TLabWidthSource = 0 Then
                        GetPanel75().Enabled = False
                    Else
                        GetPanel75().Enabled = True
                    End If
                Case GetComboBox13().Name
                    _plot.Legend.GLabColorSource = GetComboBox13().SelectedIndex
                Case GetComboBox2().Name
                    _plot.Legend.GLabTextSource = GetComboBox2().SelectedIndex
                Case GetComboBox02().Name
                    _plot.Legend.GLabUseActualSymSize = GetComboBox02().SelectedIndex
                Case GetComboBox03().Name
                    _plot.Legend.GLabDisplayAsSquares = GetComboBox03().SelectedIndex
                Case GetComboBox05().Name
                    _plot.Legend.SLabUseActualSymSize = GetComboBox05().SelectedIndex
                Case GetComboBox04().Name
                    _plot.Legend.SLabDisplayAsSquares = GetComboBox04().SelectedIndex
                Case GetComboBox01().Name
                    _plot.Legend.VertSpacingType = GetComboBox01().SelectedIndex
                ' These four boxes set DecimalsIn on a different axis reference each: NC3 sets
                ' left, the unit box sets right, NC4 sets bottom and ChartTypeBox sets top.
                Case GetComboBoxNC3().Name
                    _plot.AxisLeft.Ref.DecimalsIn = GetComboBoxNC3().SelectedIndex
                Case GetUnitComboBox().Name
                    _plot.AxisRight.Ref.DecimalsIn = GetUnitComboBox().SelectedIndex
                Case GetComboBoxNC4().Name
                    _plot.AxisBottom.Ref.DecimalsIn = GetComboBoxNC4().SelectedIndex
                Case ChartTypeBox.Name
                    _plot.AxisTop.Ref.DecimalsIn = ChartTypeBox.SelectedIndex
                ' Log base and format are set on top or left and then copied to bottom or right.
                ' After these cases, each pair of axes holds equal values.
                Case ReadComboBox58().Name
                    _plot.AxisTop.LogBaseId = ReadComboBox58().SelectedIndex
                    _plot.AxisBottom.LogBaseId = _plot.AxisTop.LogBaseId
                Case ReadComboBox60().Name
                    _plot.AxisTop.LogFormat = ReadComboBox60().SelectedIndex
                    _plot.AxisBottom.LogFormat = _plot.AxisTop.LogFormat
                ' The scale choice is handled by ApplyAxisScale, with 0 here and 1 for
                ' ReadComboBox76, rather than by a property set in this handler.
                Case ReadComboBox52().Name
                    ApplyAxisScale(0)
                Case ReadComboBox82().Name
                    _plot.AxisLeft.LogBaseId = ReadComboBox82().SelectedIndex
                    _plot.AxisRight.LogBaseId = _plot.AxisLeft.LogBaseId
                Case ReadComboBox84().Name
                    _plot.AxisLeft.LogFormat = ReadComboBox84().SelectedIndex
                    _plot.AxisRight.LogFormat = _plot.AxisLeft.LogFormat
                Case ReadComboBox76().Name
                    ApplyAxisScale(1)
            End Select
            StartBackgroundWork()
        End If
    End Sub

    ''' <summary>
    ''' Runs whatever AutoFit is, and does not call StartBackgroundWork itself. Defaults are applied
    ''' to _plot before InitializeForm runs.
    ''' </summary>
    Private Sub OnApplyClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Charting.PlotHelpers.ApplyDefaults(_plot)
        Me.InitializeForm()
    End Sub


#End Region

End Class
End Namespace
