Namespace Charting
''' <summary>
''' My.Forms under the name the code uses: every member hands on to the form's default instance in My.Forms, so
''' there is one instance of each form, whichever name reaches it. Outside Namespace Charting a bare MyServices
''' binds to Microsoft.VisualBasic.MyServices, so callers there write Charting.MyServices.
''' </summary>
Friend Module MyServices

    Friend ReadOnly Forms As New FormCollection
    Friend ReadOnly DialogFactory As New DialogCollection

    Friend NotInheritable Class FormCollection
        Public ReadOnly Property ScatterPlotFrm1 As PASS_2010.ScatterPlotFrm1
            Get
                Return My.Forms.ScatterPlotFrm1
            End Get
        End Property
        Public ReadOnly Property HistogramFrm As PASS_2010.HistogramFrm
            Get
                Return My.Forms.HistogramFrm
            End Get
        End Property
        Public ReadOnly Property LineFormatFrm As PASS_2010.LineFormatFrm
            Get
                Return My.Forms.LineFormatFrm
            End Get
        End Property
        Public ReadOnly Property BorderBoxFrm As PASS_2010.BorderBoxFrm
            Get
                Return My.Forms.BorderBoxFrm
            End Get
        End Property
        Public ReadOnly Property BorderDotFrm As PASS_2010.BorderDotFrm
            Get
                Return My.Forms.BorderDotFrm
            End Get
        End Property
        Public ReadOnly Property BorderDTraceFrm As PASS_2010.BorderDTraceFrm
            Get
                Return My.Forms.BorderDTraceFrm
            End Get
        End Property
        Public ReadOnly Property BorderHistoFrm As PASS_2010.BorderHistoFrm
            Get
                Return My.Forms.BorderHistoFrm
            End Get
        End Property
        Public ReadOnly Property SymbolFrm As PASS_2010.SymbolFrm
            Get
                Return My.Forms.SymbolFrm
            End Get
        End Property
        ''' <summary>The main window, whose caption RegistrationFrm sets.</summary>
        Public ReadOnly Property MainFrm As PASS_2010.PassFrm
            Get
                Return My.Forms.PassFrm
            End Get
        End Property
        Public ReadOnly Property TheSplashScreen As PASS_2010.SplashScreenFrm
            Get
                Return My.Forms.SplashScreenFrm
            End Get
        End Property

        Public Function GetOptionsForm() As PASS_2010.OptionsFrm
            Return My.Forms.OptionsFrm
        End Function
        Public Sub SetOptionsForm(ByVal value As PASS_2010.OptionsFrm)
            My.Forms.OptionsFrm = value
        End Sub
        Public Function GetPassForm() As PASS_2010.PassFrm
            Return My.Forms.PassFrm
        End Function
        Public Sub SetPassForm(ByVal value As PASS_2010.PassFrm)
            My.Forms.PassFrm = value
        End Sub
        Public Function GetSpreadsheetForm() As PASS_2010.SpreadsheetFrm
            Return My.Forms.SpreadsheetFrm
        End Function
        Public Sub SetSpreadsheetForm(ByVal value As PASS_2010.SpreadsheetFrm)
            My.Forms.SpreadsheetFrm = value
        End Sub
        Public Function GetColorChooserForm() As PASS_2010.ColorChooserFrm
            Return My.Forms.ColorChooserFrm
        End Function
        ''' <summary>The chart's display form, which the scatter plot closes as it closes (as HistogramFrm does); its closing clears SeriesCount.</summary>
        Public Function GetScatterPlotHelpForm() As PASS_2010.MetaDisplayFrm
            Return My.Forms.MetaDisplayFrm
        End Function
        Public Function GetLineFormatForm() As PASS_2010.LineFormatFrm
            Return My.Forms.LineFormatFrm
        End Function
        Public Function GetFillColorForm() As PASS_2010.FillColorFrm
            Return My.Forms.FillColorFrm
        End Function
        Public Function GetBarsForm() As PASS_2010.BarsFrm
            Return My.Forms.BarsFrm
        End Function
    End Class

    Friend NotInheritable Class DialogCollection
        ''' <summary>The colour chooser's palette area (16): SaveSlicesFrm stores the wheel's slices (ColorConversion.Palette) in the custom colours.</summary>
        Public Function ColorDialog1() As PASS_2010.SaveSlicesFrm
            Return My.Forms.SaveSlicesFrm
        End Function
        Public Function ColorPaletteForm() As PASS_2010.SaveSlicesFrm
            Return My.Forms.SaveSlicesFrm
        End Function
        ''' <summary>The colour chooser's define area (19): SaveColorFrm stores the chosen colour in a custom slot.</summary>
        Public Function ColorDialog2() As PASS_2010.SaveColorFrm
            Return My.Forms.SaveColorFrm
        End Function
        Public Function DefineColorForm() As PASS_2010.SaveColorFrm
            Return My.Forms.SaveColorFrm
        End Function
        ''' <summary>The chi-square form's secondary window: the probability calculator.</summary>
        Public Function KeyValueForm() As PASS_2010.ProbCalcFrm
            Return My.Forms.ProbCalcFrm
        End Function
        Public Function GetSaveFillFrm() As PASS_2010.SaveFillFrm
            Return My.Forms.SaveFillFrm
        End Function
        ''' <summary>The chart's display form, which the scatter plot closes when there is no series (as HistogramFrm does).</summary>
        Public Function GetSplashForm() As PASS_2010.MetaDisplayFrm
            Return My.Forms.MetaDisplayFrm
        End Function
    End Class

End Module
End Namespace
