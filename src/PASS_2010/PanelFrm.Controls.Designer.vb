' Designer code of the procedure panel: creates the menu bar with the procedure menus, the tool bar,
' the procedure's heading, the tab column, the field area with its run buttons, the notes and the
' hidden templates whose look the run-time fields copy. The fields of each procedure are built at run
' time by Panel_Init and AddRowControls.
Namespace PASS_2010
Partial Public NotInheritable Class PanelFrm
    Inherits System.Windows.Forms.Form

    ' Controls the code reaches under these names and no other piece declares.
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SixthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTipMain As System.Windows.Forms.ToolTip
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents MainPanel As Global.Controls.PanelNC
    Friend WithEvents BottomPanel As Global.Controls.PanelNC
    Friend WithEvents MeansTwoIndGroupSeqSimNIPanelSecond As Global.Controls.PanelNC
    Friend WithEvents SidePanel As Global.Controls.PanelNC
    Friend WithEvents PanelNCThirteen As Global.Controls.PanelNC
    Friend WithEvents PanelNCOne As Global.Controls.PanelNC
    Friend WithEvents PanelNCNine As Global.Controls.PanelNC
    Friend WithEvents PanelNCEleven As Global.Controls.PanelNC
    Friend WithEvents PanelCurvedNCSix As Global.Controls.PanelCurvedNC
    Friend WithEvents PanelCurvedNCThree As Global.Controls.PanelCurvedNC
    Friend WithEvents PanelCurvedNCTwo As Global.Controls.PanelCurvedNC
    Friend WithEvents PanelCurvedNCFour As Global.Controls.PanelCurvedNC
    Friend WithEvents ContentButton As Global.Controls.ButtonNC
    Friend WithEvents ButtonNCTwo As Global.Controls.ButtonNC
    Friend WithEvents ButtonNCOne As Global.Controls.ButtonNC
    Friend WithEvents BackButton As Global.Controls.ButtonOrange
    Friend WithEvents NextButton As Global.Controls.ButtonOrange
    Friend WithEvents OrangeButtonOne As Global.Controls.ButtonOrange
    Friend WithEvents StopButton As Global.Controls.ButtonOrange
    Friend WithEvents CalculatorButton As Global.Controls.ButtonOrange
    Friend WithEvents ResetButton As Global.Controls.ButtonOrange
    Friend WithEvents CloseButton As Global.Controls.ButtonOrange
    Friend WithEvents ApplyButton As Global.Controls.ButtonOrange
    Friend WithEvents OrangeButton As Global.Controls.ButtonOrange
    Friend WithEvents SecondOrangeButton As Global.Controls.ButtonOrange
    Friend WithEvents OrangeButtonTwo As Global.Controls.ButtonOrange
    Friend WithEvents GreenButton As Global.Controls.ButtonGreen
    Friend WithEvents RedButton As Global.Controls.ButtonRed
    Friend WithEvents ThirdLabel As Global.Controls.LabelNC
    Friend WithEvents FourthLabel As Global.Controls.LabelNC
    Friend WithEvents LabelNCTwo As Global.Controls.LabelNC
    Friend WithEvents LabelNCOne As Global.Controls.LabelNC
    Friend WithEvents TextBoxNC As Global.Controls.TextBoxNC
    Friend WithEvents ComboBoxNC As Global.Controls.ComboBoxNC
    Friend WithEvents CheckBoxNC As Global.Controls.CheckBoxNC
    Friend WithEvents PictureBoxNC As Global.Controls.PictureBoxNC
    ' These two hide the form's own HelpButton and CancelButton properties, which the code does not use.
    Friend Shadows WithEvents HelpButton As Global.Controls.ButtonOrange
    Friend Shadows WithEvents CancelButton As Global.Controls.ButtonOrange

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me._components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SuspendLayout()

        ' Menus. Each procedure item opens its procedure through the number in its name.
        Me.Menu_File = NewMenuItem("Menu_File")
        Me.ExportMenuItem = NewMenuItem("ExportMenuItem")
        Me.ViewToolStripMenuItem = NewMenuItem("ViewToolStripMenuItem")
        Me.Menu_Procedures = NewMenuItem("Menu_Procedures")
        Me.Menu_Tools = NewMenuItem("Menu_Tools")
        Me.menuWindow = NewMenuItem("menuWindow")
        Me.Menu_Help = NewMenuItem("Menu_Help")
        Me.HelpMenuItem2 = NewMenuItem("HelpMenuItem2")
        Me.FileMenuItem = NewMenuItem("FileMenuItem")
        Me.SecondMenuItem = NewMenuItem("SecondMenuItem")
        Me.MenuSeparator1 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "MenuSeparator1"}
        Me.ViewMenuItem = NewMenuItem("ViewMenuItem")
        Me.MenuSeparator2 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "MenuSeparator2"}
        Me.ToolsMenuItem = NewMenuItem("ToolsMenuItem")
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripMenuItem2"}
        Me.EditMenuItem = NewMenuItem("EditMenuItem")
        Me.WindowMenuItem = NewMenuItem("WindowMenuItem")
        Me.PrintMenuItem = NewMenuItem("PrintMenuItem")
        Me.FirstMenuItem = NewMenuItem("FirstMenuItem")
        Me.FifthMenuItem = NewMenuItem("FifthMenuItem")
        Me.SixthMenuItem = NewMenuItem("SixthMenuItem")
        Me.Menu_Means = NewMenuItem("Menu_Means")
        Me.MenuProportions = NewMenuItem("MenuProportions")
        Me.MenuCorrelation = NewMenuItem("MenuCorrelation")
        Me.Menu_Regression = NewMenuItem("Menu_Regression")
        Me.Menu_Survival = NewMenuItem("Menu_Survival")
        Me.Menu_ROC = NewMenuItem("Menu_ROC")
        Me.MenuVariances = NewMenuItem("MenuVariances")
        Me.MenuDoe = NewMenuItem("MenuDoe")
        Me.menuQc = NewMenuItem("menuQc")
        Me.menuMeansSimulation = NewMenuItem("menuMeansSimulation")
        Me.Menu_Means_OneMean = NewMenuItem("Menu_Means_OneMean")
        Me.Menu_Means_TwoMeans = NewMenuItem("Menu_Means_TwoMeans")
        Me.Menu_Means_ManyMeans = NewMenuItem("Menu_Means_ManyMeans")
        Me.Menu_Means_Microarray = NewMenuItem("Menu_Means_Microarray")
        Me.Menu_Means_Multivariate = NewMenuItem("Menu_Means_Multivariate")
        Me.P_288_MixedModels = NewMenuItem("P_288_MixedModels")
        Me.P_185_WilliamsTest = NewMenuItem("P_185_WilliamsTest")
        Me.P_109_MeansOneIneqDiffs = NewMenuItem("P_109_MeansOneIneqDiffs")
        Me.P_198_MeansOneIneqSim = NewMenuItem("P_198_MeansOneIneqSim")
        Me.P_164_MeansOneIneqExp = NewMenuItem("P_164_MeansOneIneqExp")
        Me.P_292_MeansOneIneqMicro = NewMenuItem("P_292_MeansOneIneqMicro")
        Me.P_187_MeansOnePoisson = NewMenuItem("P_187_MeansOnePoisson")
        Me.P_289_NormalitySim = NewMenuItem("P_289_NormalitySim")
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator3"}
        Me.P_204_MeansOneNI = NewMenuItem("P_204_MeansOneNI")
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator4"}
        Me.P_007_MeansOneCI = NewMenuItem("P_007_MeansOneCI")
        Me.P_006_MeansOneCITol = NewMenuItem("P_006_MeansOneCITol")
        Me.ToolStripSeparator59 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator59"}
        Me.P_148_MeansOneNonZeroNullDiffs = NewMenuItem("P_148_MeansOneNonZeroNullDiffs")
        Me.Menu_Means_TwoMeans_Independent = NewMenuItem("Menu_Means_TwoMeans_Independent")
        Me.Menu_Means_TwoMeans_Correlated = NewMenuItem("Menu_Means_TwoMeans_Correlated")
        Me.Menu_Means_TwoMeans_2x2CrossOver = NewMenuItem("Menu_Means_TwoMeans_2x2CrossOver")
        Me.Menu_Means_TwoMeans_CrossHigherOrder = NewMenuItem("Menu_Means_TwoMeans_CrossHigherOrder")
        Me.P_185_MeansTwoPoissonDiff = NewMenuItem("P_185_MeansTwoPoissonDiff")
        Me.P_186_MeansTwoPoissonRatio = NewMenuItem("P_186_MeansTwoPoissonRatio")
        Me.P_186_MeansTwoPoisson = NewMenuItem("P_186_MeansTwoPoisson")
        Me.P_110_MeansTwoIndIneqDiffs = NewMenuItem("P_110_MeansTwoIndIneqDiffs")
        Me.P_202_MeansTwoIndIneqDiffsSim = NewMenuItem("P_202_MeansTwoIndIneqDiffsSim")
        Me.P_251_MeansTwoIndIneqRatios = NewMenuItem("P_251_MeansTwoIndIneqRatios")
        Me.P_165_MeansTwoIndIneqExp = NewMenuItem("P_165_MeansTwoIndIneqExp")
        Me.P_293_MeansTwoIndIneqMicro = NewMenuItem("P_293_MeansTwoIndIneqMicro")
        Me.P_291_MeansTwoIndIneqRM = NewMenuItem("P_291_MeansTwoIndIneqRM")
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator5"}
        Me.P_205_MeansTwoIndNIDiffs = NewMenuItem("P_205_MeansTwoIndNIDiffs")
        Me.P_250_MeansTwoIndNIRatios = NewMenuItem("P_250_MeansTwoIndNIRatios")
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator6"}
        Me.P_245_MeansTwoIndEquivDiffs = NewMenuItem("P_245_MeansTwoIndEquivDiffs")
        Me.P_203_MeansTwoIndEquivDiffsSim = NewMenuItem("P_203_MeansTwoIndEquivDiffsSim")
        Me.P_249_MeansTwoIndEquivRatios = NewMenuItem("P_249_MeansTwoIndEquivRatios")
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator7"}
        Me.P_011_MeansTwoIndCI = NewMenuItem("P_011_MeansTwoIndCI")
        Me.P_010_MeansTwoIndCITol = NewMenuItem("P_010_MeansTwoIndCITol")
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator8"}
        Me.P_129_MeansTwoIndCRD = NewMenuItem("P_129_MeansTwoIndCRD")
        Me.P_139_MeansTwoIndGroupSeq = NewMenuItem("P_139_MeansTwoIndGroupSeq")
        Me.P_043_MeansTwoIndGroupSeqSim = NewMenuItem("P_043_MeansTwoIndGroupSeqSim")
        Me.P_045_MeansTwoIndGroupSeqSimNorm = NewMenuItem("P_045_MeansTwoIndGroupSeqSimNorm")
        Me.P_044_MeansTwoIndGroupSeqSimNI = NewMenuItem("P_044_MeansTwoIndGroupSeqSimNI")
        Me.ToolStripSeparator60 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator60"}
        Me.P_149_MeansTwoIndNonZeroNullDiffs = NewMenuItem("P_149_MeansTwoIndNonZeroNullDiffs")
        Me.P_150_MeansTwoIndNonZeroNullRatios = NewMenuItem("P_150_MeansTwoIndNonZeroNullRatios")
        Me.P_155_MeansTwoPairedIneqDiffs = NewMenuItem("P_155_MeansTwoPairedIneqDiffs")
        Me.P_200_MeansTwoPairedIneqDiffsSim = NewMenuItem("P_200_MeansTwoPairedIneqDiffsSim")
        Me.P_292_MeansTwoPairedIneqMicro = NewMenuItem("P_292_MeansTwoPairedIneqMicro")
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator9"}
        Me.P_204_MeansTwoPairedNI = NewMenuItem("P_204_MeansTwoPairedNI")
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator10"}
        Me.P_201_MeansTwoPairedEquivSim = NewMenuItem("P_201_MeansTwoPairedEquivSim")
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator11"}
        Me.P_009_MeansTwoPairedCI = NewMenuItem("P_009_MeansTwoPairedCI")
        Me.P_008_MeansTwoPairedCITol = NewMenuItem("P_008_MeansTwoPairedCITol")
        Me.P_206_MeansTwo2x2CrossIneqDiffs = NewMenuItem("P_206_MeansTwo2x2CrossIneqDiffs")
        Me.P_252_MeansTwo2x2CrossIneqRatios = NewMenuItem("P_252_MeansTwo2x2CrossIneqRatios")
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator12"}
        Me.P_207_MeansTwo2x2CrossNIDiffs = NewMenuItem("P_207_MeansTwo2x2CrossNIDiffs")
        Me.P_248_MeansTwo2x2CrossNIRatios = NewMenuItem("P_248_MeansTwo2x2CrossNIRatios")
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator13"}
        Me.P_246_MeansTwo2x2CrossEquivDiffs = NewMenuItem("P_246_MeansTwo2x2CrossEquivDiffs")
        Me.P_247_MeansTwo2x2CrossEquivRatios = NewMenuItem("P_247_MeansTwo2x2CrossEquivRatios")
        Me.ToolStripSeparator61 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator61"}
        Me.P_151_MeansTwo2x2CrossNonZeroNullDiffs = NewMenuItem("P_151_MeansTwo2x2CrossNonZeroNullDiffs")
        Me.P_152_MeansTwo2x2CrossNonZeroNullRatios = NewMenuItem("P_152_MeansTwo2x2CrossNonZeroNullRatios")
        Me.P_258_MeansTwoHigherCrossNiDiffs = NewMenuItem("P_258_MeansTwoHigherCrossNiDiffs")
        Me.P_259_MeansTwoHigherCrossNIRatios = NewMenuItem("P_259_MeansTwoHigherCrossNIRatios")
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator14"}
        Me.P_256_MeansTwoHigherCrossEquivDiffs = NewMenuItem("P_256_MeansTwoHigherCrossEquivDiffs")
        Me.P_257_MeansTwoHigherCrossEquivRatios = NewMenuItem("P_257_MeansTwoHigherCrossEquivRatios")
        Me.ToolStripSeparator62 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator62"}
        Me.P_153_MeansTwoHigherCrossNonzeroNullDiffs = NewMenuItem("P_153_MeansTwoHigherCrossNonzeroNullDiffs")
        Me.P_154_MeansTwoHigherCrossNonzeroNullRatios = NewMenuItem("P_154_MeansTwoHigherCrossNonzeroNullRatios")
        Me.P_117_MeansManyOneWayANOVA = NewMenuItem("P_117_MeansManyOneWayANOVA")
        Me.P_241_MeansManyOneWayANOVASim = NewMenuItem("P_241_MeansManyOneWayANOVASim")
        Me.P_124_MeansManyFEANOVA = NewMenuItem("P_124_MeansManyFEANOVA")
        Me.P_125_MeansManyRBANOVA = NewMenuItem("P_125_MeansManyRBANOVA")
        Me.P_166_MeansManyRMANOVA = NewMenuItem("P_166_MeansManyRMANOVA")
        Me.P_107_MeansManyANCOVA = NewMenuItem("P_107_MeansManyANCOVA")
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator15"}
        Me.P_157_MeansManyMCs = NewMenuItem("P_157_MeansManyMCs")
        Me.P_242_MeansManyPairwiseSim = NewMenuItem("P_242_MeansManyPairwiseSim")
        Me.P_243_MeansManyVsCntrlSim = NewMenuItem("P_243_MeansManyVsCntrlSim")
        Me.P_244_MeansManyMultContrastsSim = NewMenuItem("P_244_MeansManyMultContrastsSim")
        Me.P_292_MicroOneSamplePaired = NewMenuItem("P_292_MicroOneSamplePaired")
        Me.P_293_MicroTwoSample = NewMenuItem("P_293_MicroTwoSample")
        Me.P_169_MultiHotelT2 = NewMenuItem("P_169_MultiHotelT2")
        Me.P_167_MultiMANOVA = NewMenuItem("P_167_MultiMANOVA")
        Me.Menu_Proportions_OneProportion = NewMenuItem("Menu_Proportions_OneProportion")
        Me.Menu_Proportions_OnePropMultipleLooks = NewMenuItem("Menu_Proportions_OnePropMultipleLooks")
        Me.MenuProportionsTwoIndependent = NewMenuItem("MenuProportionsTwoIndependent")
        Me.Menu_Proportions_TwoCorrelated = NewMenuItem("Menu_Proportions_TwoCorrelated")
        Me.menuProportionsTwoCrDesign = NewMenuItem("menuProportionsTwoCrDesign")
        Me.menuProportionsMultiple = NewMenuItem("menuProportionsMultiple")
        Me.P_188_PropsOneIneqProps = NewMenuItem("P_188_PropsOneIneqProps")
        Me.P_208_PropsOneIneqDiffs = NewMenuItem("P_208_PropsOneIneqDiffs")
        Me.P_209_PropsOneIneqRatios = NewMenuItem("P_209_PropsOneIneqRatios")
        Me.P_210_PropsOneIneqORs = NewMenuItem("P_210_PropsOneIneqORs")
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator22"}
        Me.P_189_PropsOneNIProps = NewMenuItem("P_189_PropsOneNIProps")
        Me.P_211_PropsOneNIDiffs = NewMenuItem("P_211_PropsOneNIDiffs")
        Me.P_212_PropsOneNIRatios = NewMenuItem("P_212_PropsOneNIRatios")
        Me.P_213_PropsOneNIORs = NewMenuItem("P_213_PropsOneNIORs")
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator23"}
        Me.P_190_PropsOneEquivProps = NewMenuItem("P_190_PropsOneEquivProps")
        Me.P_214_PropsOneEquivDiffs = NewMenuItem("P_214_PropsOneEquivDiffs")
        Me.P_215_PropsOneEquivRatios = NewMenuItem("P_215_PropsOneEquivRatios")
        Me.P_216_PropsOneEquivORs = NewMenuItem("P_216_PropsOneEquivORs")
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator24"}
        Me.P_016_PropsOneCI = NewMenuItem("P_016_PropsOneCI")
        Me.P_132_PropsOnePMS = NewMenuItem("P_132_PropsOnePMS")
        Me.ToolStripSeparator57b = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator57b"}
        Me.P_036_PropsOneIneqNZNullProps = NewMenuItem("P_036_PropsOneIneqNZNullProps")
        Me.P_037_PropsOneIneqNZNullDiffs = NewMenuItem("P_037_PropsOneIneqNZNullDiffs")
        Me.P_038_PropsOneIneqNZNullRatios = NewMenuItem("P_038_PropsOneIneqNZNullRatios")
        Me.P_039_PropsOneIneqNZNullOR = NewMenuItem("P_039_PropsOneIneqNZNullOR")
        Me.P_160_PropsOneMultLooksSingle = NewMenuItem("P_160_PropsOneMultLooksSingle")
        Me.P_134_PropsOneMultLooksTwo = NewMenuItem("P_134_PropsOneMultLooksTwo")
        Me.P_162_PropsOneMultLooksThree = NewMenuItem("P_162_PropsOneMultLooksThree")
        Me.P_192_PropsTwoIneqProps = NewMenuItem("P_192_PropsTwoIneqProps")
        Me.P_217_PropsTwoIneqDiffs = NewMenuItem("P_217_PropsTwoIneqDiffs")
        Me.P_218_PropsTwoIneqRatios = NewMenuItem("P_218_PropsTwoIneqRatios")
        Me.P_219_PropsTwoIneqORs = NewMenuItem("P_219_PropsTwoIneqORs")
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator25"}
        Me.P_140_PropsTwoGST = NewMenuItem("P_140_PropsTwoGST")
        Me.P_253_PropsTwoIneqStrat = NewMenuItem("P_253_PropsTwoIneqStrat")
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator26"}
        Me.P_191_PropsTwoIneqPropsOffset = NewMenuItem("P_191_PropsTwoIneqPropsOffset")
        Me.P_220_PropsTwoIneqDiffsOffset = NewMenuItem("P_220_PropsTwoIneqDiffsOffset")
        Me.P_221_PropsTwoIneqRatiosOffset = NewMenuItem("P_221_PropsTwoIneqRatiosOffset")
        Me.P_222_PropsTwoIneqORsOffset = NewMenuItem("P_222_PropsTwoIneqORsOffset")
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator27"}
        Me.P_296_PropsTwoIneqPropsRM = NewMenuItem("P_296_PropsTwoIneqPropsRM")
        Me.P_295_PropsTwoIneqORsRM = NewMenuItem("P_295_PropsTwoIneqORsRM")
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator28"}
        Me.P_193_PropsTwoNIProps = NewMenuItem("P_193_PropsTwoNIProps")
        Me.P_223_PropsTwoNIDiffs = NewMenuItem("P_223_PropsTwoNIDiffs")
        Me.P_224_PropsTwoNIRatios = NewMenuItem("P_224_PropsTwoNIRatios")
        Me.P_225_PropsTwoNIORs = NewMenuItem("P_225_PropsTwoNIORs")
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator29"}
        Me.P_194_PropsTwoEquivProps = NewMenuItem("P_194_PropsTwoEquivProps")
        Me.P_226_PropsTwoEquivDiffs = NewMenuItem("P_226_PropsTwoEquivDiffs")
        Me.P_227_PropsTwoEquivRatios = NewMenuItem("P_227_PropsTwoEquivRatios")
        Me.P_228_PropsTwoEquivORs = NewMenuItem("P_228_PropsTwoEquivORs")
        Me.toolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "toolStripSeparator30"}
        Me.P_017_PropsTwoCIProps = NewMenuItem("P_017_PropsTwoCIProps")
        Me.P_022_PropsTwoCIDiffs = NewMenuItem("P_022_PropsTwoCIDiffs")
        Me.P_023_PropsTwoCIRatios = NewMenuItem("P_023_PropsTwoCIRatios")
        Me.P_024_PropsTwoCIORs = NewMenuItem("P_024_PropsTwoCIORs")
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator51"}
        Me.P_046_PropsTwoGSTSim = NewMenuItem("P_046_PropsTwoGSTSim")
        Me.P_047_PropsTwoGSTSimDiffs = NewMenuItem("P_047_PropsTwoGSTSimDiffs")
        Me.P_048_PropsTwoGSTSimRatios = NewMenuItem("P_048_PropsTwoGSTSimRatios")
        Me.P_049_PropsTwoGSTSimORs = NewMenuItem("P_049_PropsTwoGSTSimORs")
        Me.ToolStripSeparator52 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator52"}
        Me.P_050_PropsTwoGSTNISim = NewMenuItem("P_050_PropsTwoGSTNISim")
        Me.P_051_PropsTwoGSTNISimDiffs = NewMenuItem("P_051_PropsTwoGSTNISimDiffs")
        Me.P_052_PropsTwoGSTNISimRatios = NewMenuItem("P_052_PropsTwoGSTNISimRatios")
        Me.P_053_PropsTwoGSTNISimORs = NewMenuItem("P_053_PropsTwoGSTNISimORs")
        Me.ToolStripSeparator53b = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator53b"}
        Me.P_054_PropsTwoGSTNonZeroSim = NewMenuItem("P_054_PropsTwoGSTNonZeroSim")
        Me.P_055_PropsTwoGSTNonZeroSimDiffs = NewMenuItem("P_055_PropsTwoGSTNonZeroSimDiffs")
        Me.P_056_PropsTwoGSTNonZeroSimRatios = NewMenuItem("P_056_PropsTwoGSTNonZeroSimRatios")
        Me.P_057_PropsTwoGSTNonZeroSimORs = NewMenuItem("P_057_PropsTwoGSTNonZeroSimORs")
        Me.P_239_PropsTwoCorrIneqDiffs = NewMenuItem("P_239_PropsTwoCorrIneqDiffs")
        Me.P_240_PropsTwoCorrIneqORs = NewMenuItem("P_240_PropsTwoCorrIneqORs")
        Me.P_115_PropsTwoCorrIneqMatchedCC = NewMenuItem("P_115_PropsTwoCorrIneqMatchedCC")
        Me.toolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "toolStripSeparator31"}
        Me.P_235_PropsTwoCorrNIDiffs = NewMenuItem("P_235_PropsTwoCorrNIDiffs")
        Me.P_236_PropsTwoCorrNIRatios = NewMenuItem("P_236_PropsTwoCorrNIRatios")
        Me.toolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "toolStripSeparator32"}
        Me.P_237_PropsTwoCorrEquivDiffs = NewMenuItem("P_237_PropsTwoCorrEquivDiffs")
        Me.P_238_PropsTwoCorrEquivRatios = NewMenuItem("P_238_PropsTwoCorrEquivRatios")
        Me.P_195_PropsTwoCRDIneqProps = NewMenuItem("P_195_PropsTwoCRDIneqProps")
        Me.P_229_PropsTwoCRDIneqDiffs = NewMenuItem("P_229_PropsTwoCRDIneqDiffs")
        Me.P_230_PropsTwoCRDIneqRatios = NewMenuItem("P_230_PropsTwoCRDIneqRatios")
        Me.toolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "toolStripSeparator33"}
        Me.P_196_PropsTwoCRDNIProps = NewMenuItem("P_196_PropsTwoCRDNIProps")
        Me.P_231_PropsTwoCRDNIDiffs = NewMenuItem("P_231_PropsTwoCRDNIDiffs")
        Me.P_232_PropsTwoCRDNIRatios = NewMenuItem("P_232_PropsTwoCRDNIRatios")
        Me.toolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "toolStripSeparator34"}
        Me.P_197_PropsTwoCRDEquivProps = NewMenuItem("P_197_PropsTwoCRDEquivProps")
        Me.P_233_PropsTwoCRDEquivDiffs = NewMenuItem("P_233_PropsTwoCRDEquivDiffs")
        Me.P_234_PropsTwoCRDEquivRatios = NewMenuItem("P_234_PropsTwoCRDEquivRatios")
        Me.ToolStripSeparator58 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator58"}
        Me.P_145_PropsTwoCRDNonzeroNullProps = NewMenuItem("P_145_PropsTwoCRDNonzeroNullProps")
        Me.P_146_PropsTwoCRDNonzeroNullDiffs = NewMenuItem("P_146_PropsTwoCRDNonzeroNullDiffs")
        Me.P_147_PropsTwoCRDNonzeroNullRatios = NewMenuItem("P_147_PropsTwoCRDNonzeroNullRatios")
        Me.P_114_PropsMultChiSquare = NewMenuItem("P_114_PropsMultChiSquare")
        Me.P_040_PropsMultCATTrend = NewMenuItem("P_040_PropsMultCATTrend")
        Me.P_041_PropsMultKappa = NewMenuItem("P_041_PropsMultKappa")
        Me.P_184_OrderedCategorical = NewMenuItem("P_184_OrderedCategorical")
        Me.P_120_CorrOne = NewMenuItem("P_120_CorrOne")
        Me.P_121_CorrTwo = NewMenuItem("P_121_CorrTwo")
        Me.P_128_CorrIntraclass = NewMenuItem("P_128_CorrIntraclass")
        Me.P_041_CorrKappa = NewMenuItem("P_041_CorrKappa")
        Me.P_254_CorrCoefAlphaOne = NewMenuItem("P_254_CorrCoefAlphaOne")
        Me.P_255_CorrCoefAlphaTwo = NewMenuItem("P_255_CorrCoefAlphaTwo")
        Me.P_026_CorrOneCI = NewMenuItem("P_026_CorrOneCI")
        Me.P_161_RegCox = NewMenuItem("P_161_RegCox")
        Me.P_133_RegLinear = NewMenuItem("P_133_RegLinear")
        Me.P_123_RegLogistic = NewMenuItem("P_123_RegLogistic")
        Me.P_122_RegMultiple = NewMenuItem("P_122_RegMultiple")
        Me.P_163_RegPoisson = NewMenuItem("P_163_RegPoisson")
        Me.P_025_RegLinearCI = NewMenuItem("P_025_RegLinearCI")
        Me.P_001_SurvLogrankLakHR = NewMenuItem("P_001_SurvLogrankLakHR")
        Me.P_002_SurvLogrankLakMedianST = NewMenuItem("P_002_SurvLogrankLakMedianST")
        Me.P_003_SurvLogrankLakPropSurv = NewMenuItem("P_003_SurvLogrankLakPropSurv")
        Me.P_004_SurvLogrankLakMortality = NewMenuItem("P_004_SurvLogrankLakMortality")
        Me.P_135_SurvLogrankFreedman = NewMenuItem("P_135_SurvLogrankFreedman")
        Me.P_119_SurvLogrankLachinFoulkes = NewMenuItem("P_119_SurvLogrankLachinFoulkes")
        Me.P_005_SurvLogrankNI = NewMenuItem("P_005_SurvLogrankNI")
        Me.P_141_SurvLogrankGroupSeq = NewMenuItem("P_141_SurvLogrankGroupSeq")
        Me.P_058_SurvLogrankGroupSeqSimHR = NewMenuItem("P_058_SurvLogrankGroupSeqSimHR")
        Me.P_059_SurvLogrankGroupSeqSimMedian = NewMenuItem("P_059_SurvLogrankGroupSeqSimMedian")
        Me.P_060_SurvLogrankGroupSeqSimProp = NewMenuItem("P_060_SurvLogrankGroupSeqSimProp")
        Me.P_061_SurvLogrankGroupSeqSimMortality = NewMenuItem("P_061_SurvLogrankGroupSeqSimMortality")
        Me.P_161_SurvCoxReg = NewMenuItem("P_161_SurvCoxReg")
        Me.P_164_SurvExpMeansOne = NewMenuItem("P_164_SurvExpMeansOne")
        Me.P_165_SurvExpMeansTwo = NewMenuItem("P_165_SurvExpMeansTwo")
        Me.P_158_ROCOne = NewMenuItem("P_158_ROCOne")
        Me.P_159_ROCTwo = NewMenuItem("P_159_ROCTwo")
        Me.P_182_Sens1 = NewMenuItem("P_182_Sens1")
        Me.P_183_Sens2 = NewMenuItem("P_183_Sens2")
        Me.P_181_Sens2P = NewMenuItem("P_181_Sens2P")
        Me.Menu_Variances_OneSD = NewMenuItem("Menu_Variances_OneSD")
        Me.MenuVariancesOneVariance = NewMenuItem("MenuVariancesOneVariance")
        Me.MenuVariancesTwoVariances = NewMenuItem("MenuVariancesTwoVariances")
        Me.P_012_VarSDOneCISD = NewMenuItem("P_012_VarSDOneCISD")
        Me.P_013_VarSDOneCIRE = NewMenuItem("P_013_VarSDOneCIRE")
        Me.P_018_VarSDOneCITol = NewMenuItem("P_018_VarSDOneCITol")
        Me.P_142_VarsOneIneq = NewMenuItem("P_142_VarsOneIneq")
        Me.P_019_VarsOneCIVar = NewMenuItem("P_019_VarsOneCIVar")
        Me.P_020_VarsOneCIRE = NewMenuItem("P_020_VarsOneCIRE")
        Me.P_021_VarsOneCITol = NewMenuItem("P_021_VarsOneCITol")
        Me.P_143_VarsTwoIneq = NewMenuItem("P_143_VarsTwoIneq")
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator45"}
        Me.P_014_VarsTwoCIRatioVars = NewMenuItem("P_014_VarsTwoCIRatioVars")
        Me.P_015_VarsTwoCIRatioRE = NewMenuItem("P_015_VarsTwoCIRatioRE")
        Me.P_042_DOERandLists = NewMenuItem("P_042_DOERandLists")
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator46"}
        Me.P_029_DOEBIBD = NewMenuItem("P_029_DOEBIBD")
        Me.P_034_DOEDOpt = NewMenuItem("P_034_DOEDOpt")
        Me.P_035_DOEDesGen = NewMenuItem("P_035_DOEDesGen")
        Me.P_028_DOEFF = NewMenuItem("P_028_DOEFF")
        Me.P_030_DOELatSq = NewMenuItem("P_030_DOELatSq")
        Me.P_031_DOERespSurf = NewMenuItem("P_031_DOERespSurf")
        Me.P_032_DOEScreen = NewMenuItem("P_032_DOEScreen")
        Me.P_033_DOETaguchi = NewMenuItem("P_033_DOETaguchi")
        Me.P_027_DOETwoLevel = NewMenuItem("P_027_DOETwoLevel")
        Me.P_063_QCMeans = NewMenuItem("P_063_QCMeans")
        Me.P_064_QCVar = NewMenuItem("P_064_QCVar")
        Me.P_199_SimDataSimulator = NewMenuItem("P_199_SimDataSimulator")
        Me.toolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "toolStripSeparator16"}
        Me.P_198_SimMeansOneIneqDiffs = NewMenuItem("P_198_SimMeansOneIneqDiffs")
        Me.toolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "toolStripSeparator17"}
        Me.P_202_SimMeansTwoIneqDiffs = NewMenuItem("P_202_SimMeansTwoIneqDiffs")
        Me.P_200_SimMeansPairedIneq = NewMenuItem("P_200_SimMeansPairedIneq")
        Me.toolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "toolStripSeparator18"}
        Me.P_203_SimMeansTwoEquivDiffs = NewMenuItem("P_203_SimMeansTwoEquivDiffs")
        Me.P_201_SimMeansPairedEquiv = NewMenuItem("P_201_SimMeansPairedEquiv")
        Me.toolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "toolStripSeparator19"}
        Me.P_241_SimOneWayANOVA = NewMenuItem("P_241_SimOneWayANOVA")
        Me.toolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "toolStripSeparator20"}
        Me.P_242_SimPairwiseMCs = NewMenuItem("P_242_SimPairwiseMCs")
        Me.P_243_SimMCsVsCntrl = NewMenuItem("P_243_SimMCsVsCntrl")
        Me.P_244_SimMultContrasts = NewMenuItem("P_244_SimMultContrasts")
        Me.P_289_SimNormality = NewMenuItem("P_289_SimNormality")
        Me.Menu_Tools_Spreadsheet = NewMenuItem("Menu_Tools_Spreadsheet")
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator() With {.Name = "SecondSeparator"}
        Me.Menu_Tools_Simulator = NewMenuItem("Menu_Tools_Simulator")
        Me.Menu_Tools_ChiSquare = NewMenuItem("Menu_Tools_ChiSquare")
        Me.Menu_Tools_Means2Sm = NewMenuItem("Menu_Tools_Means2Sm")
        Me.Menu_Tools_ORProp = NewMenuItem("Menu_Tools_ORProp")
        Me.Menu_Tools_SDEstimator = NewMenuItem("Menu_Tools_SDEstimator")
        Me.Menu_Tools_SurvivalConversion = NewMenuItem("Menu_Tools_SurvivalConversion")
        Me.Menu_Tools_ProbCalculator = NewMenuItem("Menu_Tools_ProbCalculator")
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripSeparator48"}
        Me.Menu_Tools_Macros = NewMenuItem("Menu_Tools_Macros")
        Me.Menu_Tools_Macros_Home = NewMenuItem("Menu_Tools_Macros_Home")
        Me.Menu_Tools_Macros_Play = NewMenuItem("Menu_Tools_Macros_Play")
        Me.Menu_Window_PASSHome = NewMenuItem("Menu_Window_PASSHome")
        Me.Menu_Window_Output = NewMenuItem("Menu_Window_Output")
        Me.Menu_Window_OutputGallery = NewMenuItem("Menu_Window_OutputGallery")
        Me.Menu_Window_OutputSpreadsheet = NewMenuItem("Menu_Window_OutputSpreadsheet")
        Me.Menu_Window_Separator2 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "Menu_Window_Separator2"}
        Me.Menu_Window_OutputSaved1 = NewMenuItem("Menu_Window_OutputSaved1")
        Me.Menu_Window_OutputSaved2 = NewMenuItem("Menu_Window_OutputSaved2")
        Me.Menu_Window_OutputSaved3 = NewMenuItem("Menu_Window_OutputSaved3")
        Me.Menu_Window_OutputSaved4 = NewMenuItem("Menu_Window_OutputSaved4")
        Me.Menu_Window_OutputSaved5 = NewMenuItem("Menu_Window_OutputSaved5")
        Me.Menu_Window_Favorites = NewMenuItem("Menu_Window_Favorites")
        Me.Menu_Window_Recent = NewMenuItem("Menu_Window_Recent")
        Me.Menu_Window_Separator = New System.Windows.Forms.ToolStripSeparator() With {.Name = "Menu_Window_Separator"}
        Me.Menu_Window_Last1 = NewMenuItem("Menu_Window_Last1")
        Me.Menu_Window_Last2 = NewMenuItem("Menu_Window_Last2")
        Me.Menu_Window_Last3 = NewMenuItem("Menu_Window_Last3")
        Me.Menu_Window_Last4 = NewMenuItem("Menu_Window_Last4")
        Me.Menu_Window_Last5 = NewMenuItem("Menu_Window_Last5")
        Me.Menu_Window_Last6 = NewMenuItem("Menu_Window_Last6")
        Me.Menu_Help_ThisProc = NewMenuItem("Menu_Help_ThisProc")
        Me.Menu_Help_ThisProcPDF = NewMenuItem("Menu_Help_ThisProcPDF")
        Me.Menu_Help_ProcWindow = NewMenuItem("Menu_Help_ProcWindow")
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripMenuItem1"}
        Me.Menu_Help_GuideMe = NewMenuItem("Menu_Help_GuideMe")
        Me.Menu_Help_LoadExample = NewMenuItem("Menu_Help_LoadExample")
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripMenuItem3"}
        Me.Menu_Help_ViewPDF = NewMenuItem("Menu_Help_ViewPDF")
        Me.Menu_Help_MoreHelp = NewMenuItem("Menu_Help_MoreHelp")
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripMenuItem4"}
        Me.Menu_Help_Support = NewMenuItem("Menu_Help_Support")
        Me.Menu_Help_Updates = NewMenuItem("Menu_Help_Updates")
        Me.Menu_Help_ContactUs = NewMenuItem("Menu_Help_ContactUs")
        Me.Menu_Help_Citation = NewMenuItem("Menu_Help_Citation")
        Me.Menu_Help_PurchaseInfo = NewMenuItem("Menu_Help_PurchaseInfo")
        Me.Menu_Help_SerialNumber = NewMenuItem("Menu_Help_SerialNumber")
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator() With {.Name = "ToolStripMenuItem5"}
        Me.Menu_Help_About = NewMenuItem("Menu_Help_About")
        Me.Menu_Help_GuideMe_Start = NewMenuItem("Menu_Help_GuideMe_Start")
        Me.Menu_Help_GuideMe_Forward = NewMenuItem("Menu_Help_GuideMe_Forward")
        Me.Menu_Help_GuideMe_Backward = NewMenuItem("Menu_Help_GuideMe_Backward")
        Me.Menu_Help_GuideMe_Forward.Enabled = False : Me.Menu_Help_GuideMe_Backward.Enabled = False
        Me.Menu_Help_ViewPDF_QuickStart = NewMenuItem("Menu_Help_ViewPDF_QuickStart")
        Me.Menu_Help_ViewPDF_Referencess = NewMenuItem("Menu_Help_ViewPDF_Referencess")
        Me.Menu_Help_MoreHelp_QuickStart = NewMenuItem("Menu_Help_MoreHelp_QuickStart")
        Me.Menu_Help_MoreHelp_References = NewMenuItem("Menu_Help_MoreHelp_References")
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_File, Me.ExportMenuItem, Me.ViewToolStripMenuItem, Me.Menu_Procedures, Me.Menu_Tools, Me.menuWindow, Me.Menu_Help})
        Me.Menu_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpMenuItem2, Me.FileMenuItem, Me.SecondMenuItem, Me.MenuSeparator1, Me.ViewMenuItem, Me.MenuSeparator2, Me.ToolsMenuItem, Me.ToolStripMenuItem2, Me.EditMenuItem, Me.WindowMenuItem})
        Me.ExportMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintMenuItem, Me.FirstMenuItem})
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FifthMenuItem, Me.SixthMenuItem})
        Me.Menu_Procedures.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Means, Me.MenuProportions, Me.MenuCorrelation, Me.Menu_Regression, Me.Menu_Survival, Me.Menu_ROC, Me.MenuVariances, Me.MenuDoe, Me.menuQc, Me.menuMeansSimulation})
        Me.Menu_Means.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Means_OneMean, Me.Menu_Means_TwoMeans, Me.Menu_Means_ManyMeans, Me.Menu_Means_Microarray, Me.Menu_Means_Multivariate, Me.P_288_MixedModels, Me.P_185_WilliamsTest})
        Me.Menu_Means_OneMean.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_109_MeansOneIneqDiffs, Me.P_198_MeansOneIneqSim, Me.P_164_MeansOneIneqExp, Me.P_292_MeansOneIneqMicro, Me.P_187_MeansOnePoisson, Me.P_289_NormalitySim, Me.ToolStripSeparator3, Me.P_204_MeansOneNI, Me.ToolStripSeparator4, Me.P_007_MeansOneCI, Me.P_006_MeansOneCITol, Me.ToolStripSeparator59, Me.P_148_MeansOneNonZeroNullDiffs})
        Me.Menu_Means_TwoMeans.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Means_TwoMeans_Independent, Me.Menu_Means_TwoMeans_Correlated, Me.Menu_Means_TwoMeans_2x2CrossOver, Me.Menu_Means_TwoMeans_CrossHigherOrder, Me.P_185_MeansTwoPoissonDiff, Me.P_186_MeansTwoPoissonRatio, Me.P_186_MeansTwoPoisson})
        Me.Menu_Means_TwoMeans_Independent.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_110_MeansTwoIndIneqDiffs, Me.P_202_MeansTwoIndIneqDiffsSim, Me.P_251_MeansTwoIndIneqRatios, Me.P_165_MeansTwoIndIneqExp, Me.P_293_MeansTwoIndIneqMicro, Me.P_291_MeansTwoIndIneqRM, Me.ToolStripSeparator5, Me.P_205_MeansTwoIndNIDiffs, Me.P_250_MeansTwoIndNIRatios, Me.ToolStripSeparator6, Me.P_245_MeansTwoIndEquivDiffs, Me.P_203_MeansTwoIndEquivDiffsSim, Me.P_249_MeansTwoIndEquivRatios, Me.ToolStripSeparator7, Me.P_011_MeansTwoIndCI, Me.P_010_MeansTwoIndCITol, Me.ToolStripSeparator8, Me.P_129_MeansTwoIndCRD, Me.P_139_MeansTwoIndGroupSeq, Me.P_043_MeansTwoIndGroupSeqSim, Me.P_045_MeansTwoIndGroupSeqSimNorm, Me.P_044_MeansTwoIndGroupSeqSimNI, Me.ToolStripSeparator60, Me.P_149_MeansTwoIndNonZeroNullDiffs, Me.P_150_MeansTwoIndNonZeroNullRatios})
        Me.Menu_Means_TwoMeans_Correlated.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_155_MeansTwoPairedIneqDiffs, Me.P_200_MeansTwoPairedIneqDiffsSim, Me.P_292_MeansTwoPairedIneqMicro, Me.ToolStripSeparator9, Me.P_204_MeansTwoPairedNI, Me.ToolStripSeparator10, Me.P_201_MeansTwoPairedEquivSim, Me.ToolStripSeparator11, Me.P_009_MeansTwoPairedCI, Me.P_008_MeansTwoPairedCITol})
        Me.Menu_Means_TwoMeans_2x2CrossOver.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_206_MeansTwo2x2CrossIneqDiffs, Me.P_252_MeansTwo2x2CrossIneqRatios, Me.ToolStripSeparator12, Me.P_207_MeansTwo2x2CrossNIDiffs, Me.P_248_MeansTwo2x2CrossNIRatios, Me.ToolStripSeparator13, Me.P_246_MeansTwo2x2CrossEquivDiffs, Me.P_247_MeansTwo2x2CrossEquivRatios, Me.ToolStripSeparator61, Me.P_151_MeansTwo2x2CrossNonZeroNullDiffs, Me.P_152_MeansTwo2x2CrossNonZeroNullRatios})
        Me.Menu_Means_TwoMeans_CrossHigherOrder.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_258_MeansTwoHigherCrossNiDiffs, Me.P_259_MeansTwoHigherCrossNIRatios, Me.ToolStripSeparator14, Me.P_256_MeansTwoHigherCrossEquivDiffs, Me.P_257_MeansTwoHigherCrossEquivRatios, Me.ToolStripSeparator62, Me.P_153_MeansTwoHigherCrossNonzeroNullDiffs, Me.P_154_MeansTwoHigherCrossNonzeroNullRatios})
        Me.Menu_Means_ManyMeans.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_117_MeansManyOneWayANOVA, Me.P_241_MeansManyOneWayANOVASim, Me.P_124_MeansManyFEANOVA, Me.P_125_MeansManyRBANOVA, Me.P_166_MeansManyRMANOVA, Me.P_107_MeansManyANCOVA, Me.ToolStripSeparator15, Me.P_157_MeansManyMCs, Me.P_242_MeansManyPairwiseSim, Me.P_243_MeansManyVsCntrlSim, Me.P_244_MeansManyMultContrastsSim})
        Me.Menu_Means_Microarray.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_292_MicroOneSamplePaired, Me.P_293_MicroTwoSample})
        Me.Menu_Means_Multivariate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_169_MultiHotelT2, Me.P_167_MultiMANOVA})
        Me.MenuProportions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Proportions_OneProportion, Me.Menu_Proportions_OnePropMultipleLooks, Me.MenuProportionsTwoIndependent, Me.Menu_Proportions_TwoCorrelated, Me.menuProportionsTwoCrDesign, Me.menuProportionsMultiple})
        Me.Menu_Proportions_OneProportion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_188_PropsOneIneqProps, Me.P_208_PropsOneIneqDiffs, Me.P_209_PropsOneIneqRatios, Me.P_210_PropsOneIneqORs, Me.ToolStripSeparator22, Me.P_189_PropsOneNIProps, Me.P_211_PropsOneNIDiffs, Me.P_212_PropsOneNIRatios, Me.P_213_PropsOneNIORs, Me.ToolStripSeparator23, Me.P_190_PropsOneEquivProps, Me.P_214_PropsOneEquivDiffs, Me.P_215_PropsOneEquivRatios, Me.P_216_PropsOneEquivORs, Me.ToolStripSeparator24, Me.P_016_PropsOneCI, Me.P_132_PropsOnePMS, Me.ToolStripSeparator57b, Me.P_036_PropsOneIneqNZNullProps, Me.P_037_PropsOneIneqNZNullDiffs, Me.P_038_PropsOneIneqNZNullRatios, Me.P_039_PropsOneIneqNZNullOR})
        Me.Menu_Proportions_OnePropMultipleLooks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_160_PropsOneMultLooksSingle, Me.P_134_PropsOneMultLooksTwo, Me.P_162_PropsOneMultLooksThree})
        Me.MenuProportionsTwoIndependent.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_192_PropsTwoIneqProps, Me.P_217_PropsTwoIneqDiffs, Me.P_218_PropsTwoIneqRatios, Me.P_219_PropsTwoIneqORs, Me.ToolStripSeparator25, Me.P_140_PropsTwoGST, Me.P_253_PropsTwoIneqStrat, Me.ToolStripSeparator26, Me.P_191_PropsTwoIneqPropsOffset, Me.P_220_PropsTwoIneqDiffsOffset, Me.P_221_PropsTwoIneqRatiosOffset, Me.P_222_PropsTwoIneqORsOffset, Me.ToolStripSeparator27, Me.P_296_PropsTwoIneqPropsRM, Me.P_295_PropsTwoIneqORsRM, Me.ToolStripSeparator28, Me.P_193_PropsTwoNIProps, Me.P_223_PropsTwoNIDiffs, Me.P_224_PropsTwoNIRatios, Me.P_225_PropsTwoNIORs, Me.ToolStripSeparator29, Me.P_194_PropsTwoEquivProps, Me.P_226_PropsTwoEquivDiffs, Me.P_227_PropsTwoEquivRatios, Me.P_228_PropsTwoEquivORs, Me.toolStripSeparator30, Me.P_017_PropsTwoCIProps, Me.P_022_PropsTwoCIDiffs, Me.P_023_PropsTwoCIRatios, Me.P_024_PropsTwoCIORs, Me.ToolStripSeparator51, Me.P_046_PropsTwoGSTSim, Me.P_047_PropsTwoGSTSimDiffs, Me.P_048_PropsTwoGSTSimRatios, Me.P_049_PropsTwoGSTSimORs, Me.ToolStripSeparator52, Me.P_050_PropsTwoGSTNISim, Me.P_051_PropsTwoGSTNISimDiffs, Me.P_052_PropsTwoGSTNISimRatios, Me.P_053_PropsTwoGSTNISimORs, Me.ToolStripSeparator53b, Me.P_054_PropsTwoGSTNonZeroSim, Me.P_055_PropsTwoGSTNonZeroSimDiffs, Me.P_056_PropsTwoGSTNonZeroSimRatios, Me.P_057_PropsTwoGSTNonZeroSimORs})
        Me.Menu_Proportions_TwoCorrelated.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_239_PropsTwoCorrIneqDiffs, Me.P_240_PropsTwoCorrIneqORs, Me.P_115_PropsTwoCorrIneqMatchedCC, Me.toolStripSeparator31, Me.P_235_PropsTwoCorrNIDiffs, Me.P_236_PropsTwoCorrNIRatios, Me.toolStripSeparator32, Me.P_237_PropsTwoCorrEquivDiffs, Me.P_238_PropsTwoCorrEquivRatios})
        Me.menuProportionsTwoCrDesign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_195_PropsTwoCRDIneqProps, Me.P_229_PropsTwoCRDIneqDiffs, Me.P_230_PropsTwoCRDIneqRatios, Me.toolStripSeparator33, Me.P_196_PropsTwoCRDNIProps, Me.P_231_PropsTwoCRDNIDiffs, Me.P_232_PropsTwoCRDNIRatios, Me.toolStripSeparator34, Me.P_197_PropsTwoCRDEquivProps, Me.P_233_PropsTwoCRDEquivDiffs, Me.P_234_PropsTwoCRDEquivRatios, Me.ToolStripSeparator58, Me.P_145_PropsTwoCRDNonzeroNullProps, Me.P_146_PropsTwoCRDNonzeroNullDiffs, Me.P_147_PropsTwoCRDNonzeroNullRatios})
        Me.menuProportionsMultiple.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_114_PropsMultChiSquare, Me.P_040_PropsMultCATTrend, Me.P_041_PropsMultKappa, Me.P_184_OrderedCategorical})
        Me.MenuCorrelation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_120_CorrOne, Me.P_121_CorrTwo, Me.P_128_CorrIntraclass, Me.P_041_CorrKappa, Me.P_254_CorrCoefAlphaOne, Me.P_255_CorrCoefAlphaTwo, Me.P_026_CorrOneCI})
        Me.Menu_Regression.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_161_RegCox, Me.P_133_RegLinear, Me.P_123_RegLogistic, Me.P_122_RegMultiple, Me.P_163_RegPoisson, Me.P_025_RegLinearCI})
        Me.Menu_Survival.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_001_SurvLogrankLakHR, Me.P_002_SurvLogrankLakMedianST, Me.P_003_SurvLogrankLakPropSurv, Me.P_004_SurvLogrankLakMortality, Me.P_135_SurvLogrankFreedman, Me.P_119_SurvLogrankLachinFoulkes, Me.P_005_SurvLogrankNI, Me.P_141_SurvLogrankGroupSeq, Me.P_058_SurvLogrankGroupSeqSimHR, Me.P_059_SurvLogrankGroupSeqSimMedian, Me.P_060_SurvLogrankGroupSeqSimProp, Me.P_061_SurvLogrankGroupSeqSimMortality, Me.P_161_SurvCoxReg, Me.P_164_SurvExpMeansOne, Me.P_165_SurvExpMeansTwo})
        Me.Menu_ROC.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_158_ROCOne, Me.P_159_ROCTwo, Me.P_182_Sens1, Me.P_183_Sens2, Me.P_181_Sens2P})
        Me.MenuVariances.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Variances_OneSD, Me.MenuVariancesOneVariance, Me.MenuVariancesTwoVariances})
        Me.Menu_Variances_OneSD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_012_VarSDOneCISD, Me.P_013_VarSDOneCIRE, Me.P_018_VarSDOneCITol})
        Me.MenuVariancesOneVariance.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_142_VarsOneIneq, Me.P_019_VarsOneCIVar, Me.P_020_VarsOneCIRE, Me.P_021_VarsOneCITol})
        Me.MenuVariancesTwoVariances.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_143_VarsTwoIneq, Me.ToolStripSeparator45, Me.P_014_VarsTwoCIRatioVars, Me.P_015_VarsTwoCIRatioRE})
        Me.MenuDoe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_042_DOERandLists, Me.ToolStripSeparator46, Me.P_029_DOEBIBD, Me.P_034_DOEDOpt, Me.P_035_DOEDesGen, Me.P_028_DOEFF, Me.P_030_DOELatSq, Me.P_031_DOERespSurf, Me.P_032_DOEScreen, Me.P_033_DOETaguchi, Me.P_027_DOETwoLevel})
        Me.menuQc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_063_QCMeans, Me.P_064_QCVar})
        Me.menuMeansSimulation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P_199_SimDataSimulator, Me.toolStripSeparator16, Me.P_198_SimMeansOneIneqDiffs, Me.toolStripSeparator17, Me.P_202_SimMeansTwoIneqDiffs, Me.P_200_SimMeansPairedIneq, Me.toolStripSeparator18, Me.P_203_SimMeansTwoEquivDiffs, Me.P_201_SimMeansPairedEquiv, Me.toolStripSeparator19, Me.P_241_SimOneWayANOVA, Me.toolStripSeparator20, Me.P_242_SimPairwiseMCs, Me.P_243_SimMCsVsCntrl, Me.P_244_SimMultContrasts, Me.P_289_SimNormality})
        Me.Menu_Tools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Tools_Spreadsheet, Me.SecondSeparator, Me.Menu_Tools_Simulator, Me.Menu_Tools_ChiSquare, Me.Menu_Tools_Means2Sm, Me.Menu_Tools_ORProp, Me.Menu_Tools_SDEstimator, Me.Menu_Tools_SurvivalConversion, Me.Menu_Tools_ProbCalculator, Me.ToolStripSeparator48, Me.Menu_Tools_Macros})
        Me.Menu_Tools_Macros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Tools_Macros_Home, Me.Menu_Tools_Macros_Play})
        Me.menuWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Window_PASSHome, Me.Menu_Window_Output, Me.Menu_Window_OutputGallery, Me.Menu_Window_OutputSpreadsheet, Me.Menu_Window_Separator2, Me.Menu_Window_OutputSaved1, Me.Menu_Window_OutputSaved2, Me.Menu_Window_OutputSaved3, Me.Menu_Window_OutputSaved4, Me.Menu_Window_OutputSaved5, Me.Menu_Window_Favorites, Me.Menu_Window_Recent, Me.Menu_Window_Separator, Me.Menu_Window_Last1, Me.Menu_Window_Last2, Me.Menu_Window_Last3, Me.Menu_Window_Last4, Me.Menu_Window_Last5, Me.Menu_Window_Last6})
        Me.Menu_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Help_ThisProc, Me.Menu_Help_ThisProcPDF, Me.Menu_Help_ProcWindow, Me.ToolStripMenuItem1, Me.Menu_Help_GuideMe, Me.Menu_Help_LoadExample, Me.ToolStripMenuItem3, Me.Menu_Help_ViewPDF, Me.Menu_Help_MoreHelp, Me.ToolStripMenuItem4, Me.Menu_Help_Support, Me.Menu_Help_Updates, Me.Menu_Help_ContactUs, Me.Menu_Help_Citation, Me.Menu_Help_PurchaseInfo, Me.Menu_Help_SerialNumber, Me.ToolStripMenuItem5, Me.Menu_Help_About})
        Me.Menu_Help_GuideMe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Help_GuideMe_Start, Me.Menu_Help_GuideMe_Forward, Me.Menu_Help_GuideMe_Backward})
        Me.Menu_Help_ViewPDF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Help_ViewPDF_QuickStart, Me.Menu_Help_ViewPDF_Referencess})
        Me.Menu_Help_MoreHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Help_MoreHelp_QuickStart, Me.Menu_Help_MoreHelp_References})
        AddHandler Me.FifthMenuItem.Click, AddressOf Me.OnViewToggleClick
        AddHandler Me.SixthMenuItem.Click, AddressOf Me.OnViewModeClick

        ' The menu bar, with the button that shows and hides the tool bar at its right.
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip() With {.Name = "StatusStrip1"}
        Me.PanelMenuStrip = New Global.Controls.PanelNC() With {.Name = "PanelMenuStrip", .Dock = DockStyle.Top, .Height = 26}
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Dock = DockStyle.Fill
        Me.ContentButton = New Global.Controls.ButtonNC() With {.Name = "ContentButton", .Dock = DockStyle.Right, .Width = 30, .FlatStyle = FlatStyle.Flat, .Image = Global.Charting.ImageResources.ToggleToolbar1}
        Me.ContentButton.FlatAppearance.BorderSize = 0
        AddHandler Me.ContentButton.Click, AddressOf Me.OnToggleButtonClick
        AddHandler Me.ContentButton.MouseEnter, AddressOf Me.OnToolbar3ImageClick
        AddHandler Me.ContentButton.MouseLeave, AddressOf Me.OnToolbar1ImageClick
        AddHandler Me.ContentButton.MouseDown, AddressOf Me.OnToolbar2ImageClick
        Me.PanelMenuStrip.Controls.Add(Me.MenuStrip1)
        Me.PanelMenuStrip.Controls.Add(Me.ContentButton)

        ' The tool bar: template buttons at the left, window buttons and the recent, favourite and
        ' current lists in the middle, help at the right. BottomPanel stands in its place while it
        ' is hidden.
        Me.MainPanel = New Global.Controls.PanelNC() With {.Name = "MainPanel", .Dock = DockStyle.Top, .Size = New Size(1090, 44)}
        Me.BottomPanel = New Global.Controls.PanelNC() With {.Name = "BottomPanel", .Dock = DockStyle.Top, .Height = 6, .Visible = False}
        Me.BackButton = NewToolbarButton("BackButton", 4, Global.Charting.ImageResources.File_Reset)
        Me.OrangeButtonOne = NewToolbarButton("OrangeButtonOne", 44, Nothing)
        Me.NextButton = NewToolbarButton("NextButton", 84, Nothing)
        Me.MeansTwoIndGroupSeqSimNIPanelSecond = New Global.Controls.PanelNC() With {.Name = "MeansTwoIndGroupSeqSimNIPanelSecond", .Location = New Point(132, 0), .Size = New Size(160, 44)}
        Me.RecentButton = New Global.Controls.DropDownButtonOrange() With {.Name = "RecentButton", .Location = New Point(0, 4), .Size = New Size(48, 36), .Image = Global.Charting.ImageResources.Procs_Recent}
        Me.FavoritesButton = New Global.Controls.DropDownButtonOrange() With {.Name = "FavoritesButton", .Location = New Point(52, 4), .Size = New Size(48, 36), .Image = Global.Charting.ImageResources.Procs_Favorites}
        Me.CurrentButton = New Global.Controls.DropDownButtonOrange() With {.Name = "CurrentButton", .Location = New Point(104, 4), .Size = New Size(48, 36), .Image = Global.Charting.ImageResources.Procs_Favorites_SendtoFavorites}
        AddHandler Me.RecentButton.ButtonClicked, AddressOf Global.Charting.MenuCommands.RecentListSelected
        AddHandler Me.FavoritesButton.ButtonClicked, AddressOf Global.Charting.MenuCommands.FavoritesListSelected
        AddHandler Me.CurrentButton.ButtonClicked, AddressOf Global.Charting.MenuCommands.CurrentsListSelected
        Me.MeansTwoIndGroupSeqSimNIPanelSecond.Controls.AddRange(New Control() {Me.RecentButton, Me.FavoritesButton, Me.CurrentButton})
        Me.RunButton = New Global.Controls.ButtonGreen() With {.Name = "RunButton", .Location = New Point(300, 4), .Size = New Size(36, 36), .Image = Global.Charting.ImageResources.Window_Home}
        Me.StopButton = NewToolbarButton("StopButton", 340, Global.Charting.ImageResources.Window_Output)
        Me.CalculatorButton = NewToolbarButton("CalculatorButton", 380, Global.Charting.ImageResources.Window_Gallery)
        Me.HelpButton = NewToolbarButton("HelpButton", 1004, Global.Charting.ImageResources.Help_Small)
        Me.ResetButton = NewToolbarButton("ResetButton", 1044, Global.Charting.ImageResources.HelpPDF_Small)
        Me.HelpButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.ResetButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.MainPanel.Controls.AddRange(New Control() {Me.BackButton, Me.OrangeButtonOne, Me.NextButton, Me.MeansTwoIndGroupSeqSimNIPanelSecond, Me.RunButton, Me.StopButton, Me.CalculatorButton, Me.HelpButton, Me.ResetButton})

        ' The procedure's heading: its title and number, the option number of the field under the
        ' mouse, the guide-me buttons, and the help and favourite buttons in PanelCurvedNCSix at the right.
        Me.SidePanel = New Global.Controls.PanelNC() With {.Name = "SidePanel", .Dock = DockStyle.Top, .Height = 48}
        Me.FourthLabel = New Global.Controls.LabelNC() With {.Name = "FourthLabel", .Location = New Point(6, 4), .AutoSize = True, .Font = New Font(Control.DefaultFont.FontFamily, 11, FontStyle.Bold)}
        Me.ThirdLabel = New Global.Controls.LabelNC() With {.Name = "ThirdLabel", .Location = New Point(6, 28), .AutoSize = True}
        Me.Label_OptNum = New Global.Controls.LabelNC() With {.Name = "Label_OptNum", .Location = New Point(240, 28), .AutoSize = True}
        Me.CancelButton = NewToolbarButton("CancelButton", 480, Global.Charting.ImageResources.Panel_Collapse_Light)
        Me.CloseButton = NewToolbarButton("CloseButton", 520, Global.Charting.ImageResources.GuideMe)
        Me.ApplyButton = NewToolbarButton("ApplyButton", 560, Global.Charting.ImageResources.Panel_Expand_Light)
        Me.CloseButton.Width = 120
        Me.ApplyButton.Left = 644
        ' Guide Me's back and forward are enabled while a walk runs (UpdateGuideMeButtons).
        Me.CancelButton.Enabled = False : Me.ApplyButton.Enabled = False
        ' PanelCurvedNCSix fills Panel_Help, so its own bounds start at 0 as ShowControlsInBounds
        ' compares them with its buttons' positions.
        Me.Panel_Help = New Global.Controls.PanelNC() With {.Name = "Panel_Help", .Dock = DockStyle.Right, .Width = 140}
        Me.PanelCurvedNCSix = New Global.Controls.PanelCurvedNC() With {.Name = "PanelCurvedNCSix", .Dock = DockStyle.Fill}
        Me.Panel_Help.Controls.Add(Me.PanelCurvedNCSix)
        Me.OrangeButtonTwo = NewToolbarButton("OrangeButtonTwo", 10, Global.Charting.ImageResources.Procs_Favorites_Add)
        Me.SecondOrangeButton = NewToolbarButton("SecondOrangeButton", 50, Global.Charting.ImageResources.Help_Small)
        Me.OrangeButton = NewToolbarButton("OrangeButton", 90, Global.Charting.ImageResources.HelpPDF_Small)
        Me.PanelCurvedNCSix.Controls.AddRange(New Control() {Me.OrangeButtonTwo, Me.SecondOrangeButton, Me.OrangeButton})
        Me.SidePanel.Controls.AddRange(New Control() {Me.FourthLabel, Me.ThirdLabel, Me.Label_OptNum, Me.CancelButton, Me.CloseButton, Me.ApplyButton, Me.Panel_Help})

        ' The tab column. PanelNCOne takes one curved panel per tab, laid out from the hidden
        ' template PanelCurvedNCTwo and its button ButtonNCTwo; PanelNCNine is the silver strip
        ' behind them.
        Me.Panel_TabSectionBack = New Global.Controls.PanelNC() With {.Name = "Panel_TabSectionBack", .Dock = DockStyle.Left, .Width = 180}
        Me.PanelNCThirteen = New Global.Controls.PanelNC() With {.Name = "PanelNCThirteen", .Dock = DockStyle.Top, .Height = 24}
        Me.PanelCurvedNCThree = New Global.Controls.PanelCurvedNC() With {.Name = "PanelCurvedNCThree", .Location = New Point(0, 24), .Size = New Size(178, 200), .Padding = New Padding(4), .BackColor = Color.Gainsboro, .BackColor2 = Color.Gainsboro}
        Me.PanelNCOne = New Global.Controls.PanelNC() With {.Name = "PanelNCOne", .Dock = DockStyle.Fill, .BackColor = Color.Transparent}
        Me.PanelCurvedNCTwo = New Global.Controls.PanelCurvedNC() With {.Name = "PanelCurvedNCTwo", .Location = New Point(0, 0), .Size = New Size(170, 30), .BackColor = Color.Transparent, .BackColor2 = Color.Transparent, .Visible = False}
        Me.ButtonNCTwo = New Global.Controls.ButtonNC() With {.Name = "ButtonNCTwo", .Dock = DockStyle.Fill, .FlatStyle = FlatStyle.Flat, .TextAlign = ContentAlignment.MiddleLeft, .BackColor = Color.Transparent}
        Me.ButtonNCTwo.FlatAppearance.BorderSize = 0
        Me.PanelCurvedNCTwo.Controls.Add(Me.ButtonNCTwo)
        Me.PanelNCOne.Controls.Add(Me.PanelCurvedNCTwo)
        Me.PanelCurvedNCThree.Controls.Add(Me.PanelNCOne)
        Me.PanelNCNine = New Global.Controls.PanelNC() With {.Name = "PanelNCNine", .Location = New Point(176, 25), .Size = New Size(4, 198), .BackColor = Color.Silver}
        Me.Panel_TabSectionBack.Controls.AddRange(New Control() {Me.PanelCurvedNCThree, Me.PanelNCNine, Me.PanelNCThirteen})

        ' The split area: the fields of the chosen tab on the left, the notes on the right.
        ' PanelNCEleven takes one layout panel per tab; the hidden templates above it give the
        ' fonts of the fields built at run time.
        Me.panel_SplitContainer1 = New System.Windows.Forms.SplitContainer() With {.Name = "panel_SplitContainer1", .Dock = DockStyle.Fill}
        Me.SplitContainer = Me.panel_SplitContainer1
        Me.panel_SplitContainer1.SuspendLayout()
        AddHandler Me.panel_SplitContainer1.SplitterMoved, AddressOf Me.OnSplitterMoved
        Me.PanelCurvedNCFour = New Global.Controls.PanelCurvedNC() With {.Name = "PanelCurvedNCFour", .Dock = DockStyle.Fill, .BackColor = Color.Gainsboro, .BackColor2 = Color.Gainsboro}
        Me.PanelNC3 = New Global.Controls.PanelNC() With {.Name = "PanelNC3", .Dock = DockStyle.Top, .Height = 24}
        Me.LabelNCTwo = New Global.Controls.LabelNC() With {.Name = "LabelNCTwo", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .Font = New Font(Control.DefaultFont, FontStyle.Bold)}
        Me.PanelNC3.Controls.Add(Me.LabelNCTwo)
        Me.PanelNCEleven = New Global.Controls.PanelNC() With {.Name = "PanelNCEleven", .Dock = DockStyle.Fill, .BackColor = Color.White}
        Me.LabelNCOne = New Global.Controls.LabelNC() With {.Name = "LabelNCOne", .Visible = False}
        Me.TextBoxNC = New Global.Controls.TextBoxNC() With {.Name = "TextBoxNC", .Visible = False}
        Me.ComboBoxNC = New Global.Controls.ComboBoxNC() With {.Name = "ComboBoxNC", .Visible = False}
        Me.ButtonNCOne = New Global.Controls.ButtonNC() With {.Name = "ButtonNCOne", .Visible = False}
        Me.CheckBoxNC = New Global.Controls.CheckBoxNC() With {.Name = "CheckBoxNC", .Visible = False}
        Me.PictureBoxNC = New Global.Controls.PictureBoxNC() With {.Name = "PictureBoxNC", .Visible = False}
        Me.PanelNCEleven.Controls.AddRange(New Control() {Me.LabelNCOne, Me.TextBoxNC, Me.ComboBoxNC, Me.ButtonNCOne, Me.CheckBoxNC, Me.PictureBoxNC})
        Me.Panel_RunButton = New Global.Controls.PanelNC() With {.Name = "Panel_RunButton", .Dock = DockStyle.Bottom, .Height = 44}
        Me.GreenButton = New Global.Controls.ButtonGreen() With {.Name = "GreenButton", .Location = New Point(8, 6), .Size = New Size(120, 32), .BackColor = Color.ForestGreen, .ForeColor = Color.White}
        Me.RedButton = New Global.Controls.ButtonRed() With {.Name = "RedButton", .Location = New Point(8, 6), .Size = New Size(120, 32), .BackColor = Color.Firebrick, .ForeColor = Color.White, .Visible = False}
        Me.Panel_RunButton.Controls.AddRange(New Control() {Me.GreenButton, Me.RedButton})
        Me.PanelCurvedNCFour.Controls.AddRange(New Control() {Me.PanelNCEleven, Me.PanelNC3, Me.Panel_RunButton})
        Me.panel_SplitContainer1.Panel1.Controls.Add(Me.PanelCurvedNCFour)
        Me.Panel_NotesBack = New Global.Controls.PanelCurvedNC() With {.Name = "Panel_NotesBack", .Dock = DockStyle.Fill, .Padding = New Padding(6)}
        ' Read-only and out of the tab order, as the chi-square window's notes are.
        Me.RichTextBox_Notes = New System.Windows.Forms.RichTextBox() With {.Name = "RichTextBox_Notes", .Dock = DockStyle.Fill, .ReadOnly = True, .TabStop = False, .BorderStyle = BorderStyle.None, .BackColor = Color.White}
        Me.Panel_NotesBack.Controls.Add(Me.RichTextBox_Notes)
        Me.panel_SplitContainer1.Panel2.Controls.Add(Me.Panel_NotesBack)

        ' The form. Controls docked later sit nearer the edge.
        Me.AutoScaleMode = AutoScaleMode.None
        Me.ClientSize = New Size(1090, 820)
        Me.Controls.Add(Me.panel_SplitContainer1)
        Me.Controls.Add(Me.Panel_TabSectionBack)
        Me.Controls.Add(Me.SidePanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.PanelMenuStrip)
        Me.Controls.Add(Me.StatusStrip1)
        ' Tab takes the strips docked at the top from the top down, then the tab column and the fields and notes beside it.
        Dim strips() As Control = {Me.PanelMenuStrip, Me.MainPanel, Me.BottomPanel, Me.SidePanel, Me.Panel_TabSectionBack, Me.panel_SplitContainer1}
        For i As Integer = 0 To strips.Length - 1 : strips(i).TabIndex = i : Next
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "PanelFrm"
        Me.panel_SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>A square orange button at the given left edge, showing the image, or its name while
    ''' it has none.</summary>
    Private Shared Function NewToolbarButton(ByVal name As String, ByVal left As Integer, ByVal image As System.Drawing.Image) As Global.Controls.ButtonOrange
        Dim button As New Global.Controls.ButtonOrange() With {.Name = name, .Location = New Point(left, 4), .Size = New Size(36, 36), .Image = image}
        If image Is Nothing Then button.Text = name
        Return button
    End Function

End Class
End Namespace
