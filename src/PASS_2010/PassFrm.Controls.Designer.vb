Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
    Inherits System.Windows.Forms.Form

    ' Controls the code uses under names no other piece declares.
    Friend WithEvents PanelTwo As Global.Controls.PanelNC
    Friend WithEvents PanelNC6 As Global.Controls.PanelNC
    Friend WithEvents PanelNC7 As Global.Controls.PanelNC
    Friend WithEvents NavigationPanel As Global.Controls.PanelNC
    Friend WithEvents ButtonNine As Global.Controls.ButtonOrange
    Friend WithEvents Open_Results_Button As Global.Controls.ButtonOrange
    Friend WithEvents Search_Documents_Button As Global.Controls.ButtonOrange

    Public Sub New()
        InitializeControls()
    End Sub

    ' Creates the controls of the main window and puts them in place. Their texts are hidden strings, so each
    ' control shows its own name until the code sets its text. The category catalogue is built at Load by
    ' InitializeComponent (PassFrm.12).
    Private Sub InitializeControls()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.HeaderPanel = New Global.Controls.PanelNC()
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.ToolTipNC = New Global.Controls.ToolTipNC()
        Me.SuspendLayout()
        Me.MainSplitContainer.SuspendLayout()

        ' The menu bar: File, Edit, View, Procedures, Tools, Window and Help.
        Me.FileMenu = NewMenuItem("FileMenu")
        Me.EditMenu = NewMenuItem("EditMenu")
        Me.Menu_View = NewMenuItem("Menu_View")
        Me.Menu_Tools = NewMenuItem("Menu_Tools")
        Me.WindowMenu = NewMenuItem("WindowMenu")
        Me.Menu_Help = NewMenuItem("Menu_Help")
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Dock = DockStyle.Top

        Me.menuHomeOptions = NewMenuItem("menuHomeOptions")
        Me.ToolStripMenuItem1 = New ToolStripSeparator()
        Me.menuHomeExit = NewMenuItem("menuHomeExit")
        Me.FileMenu.DropDownItems.AddRange(New ToolStripItem() {Me.menuHomeOptions, Me.ToolStripMenuItem1, Me.menuHomeExit})
        AddHandler Me.menuHomeOptions.Click, AddressOf ShowOptionsDialog
        AddHandler Me.menuHomeExit.Click, AddressOf OnSessionEnded

        Me.MenuItem01 = NewMenuItem("MenuItem01")
        Me.ToolStripSeparator57 = New ToolStripSeparator()
        Me.FirstMenuItem = NewMenuItem("FirstMenuItem")
        Me.SecondMenuItem = NewMenuItem("SecondMenuItem")
        Me.ThirdMenuItem = NewMenuItem("ThirdMenuItem")
        Me.ToolStripSeparator66 = New ToolStripSeparator()
        Me.MenuItemTwo = NewMenuItem("MenuItemTwo")
        Me.MenuItemThree = NewMenuItem("MenuItemThree")
        Me.Menu_View.DropDownItems.AddRange(New ToolStripItem() {Me.MenuItem01, Me.ToolStripSeparator57, Me.FirstMenuItem, Me.SecondMenuItem, Me.ThirdMenuItem, Me.ToolStripSeparator66, Me.MenuItemTwo, Me.MenuItemThree})
        AddHandler Me.MenuItem01.Click, AddressOf OnToolbarToggleClick
        AddHandler Me.MenuItem01.CheckedChanged, AddressOf OnToolbarCheckedChanged
        AddHandler Me.FirstMenuItem.Click, AddressOf OnActiveClick
        AddHandler Me.SecondMenuItem.Click, AddressOf OnInactiveClick
        AddHandler Me.ThirdMenuItem.Click, AddressOf OnDisabledClick
        AddHandler Me.MenuItemTwo.Click, AddressOf OnExpandAllClick
        AddHandler Me.MenuItemThree.Click, AddressOf OnCollapseAllClick

        ' The Tools, Window and Help items are left to InitializeMenus and MenuCommands.InitializeMainMenu,
        ' which join them to their handlers at Load.
        Me.Menu_Tools_Simulator = NewMenuItem("Menu_Tools_Simulator")
        Me.Menu_Tools_ChiSquare = NewMenuItem("Menu_Tools_ChiSquare")
        Me.Menu_Tools_ORProp = NewMenuItem("Menu_Tools_ORProp")
        Me.Menu_Tools_Means2Sm = NewMenuItem("Menu_Tools_Means2Sm")
        Me.Menu_Tools_SDEstimator = NewMenuItem("Menu_Tools_SDEstimator")
        Me.Menu_Tools_SurvivalConversion = NewMenuItem("Menu_Tools_SurvivalConversion")
        Me.Menu_Tools_ProbCalculator = NewMenuItem("Menu_Tools_ProbCalculator")
        Me.ToolsSeparator = New ToolStripSeparator()
        Me.Menu_Tools_Macros = NewMenuItem("Menu_Tools_Macros")
        Me.Menu_Tools_Macros_Home = NewMenuItem("Menu_Tools_Macros_Home")
        Me.Menu_Tools_Macros_Play = NewMenuItem("Menu_Tools_Macros_Play")
        Me.Menu_Tools_Macros.DropDownItems.AddRange(New ToolStripItem() {Me.Menu_Tools_Macros_Home, Me.Menu_Tools_Macros_Play})
        Me.Menu_Tools.DropDownItems.AddRange(New ToolStripItem() {Me.Menu_Tools_Simulator, Me.Menu_Tools_ChiSquare, Me.Menu_Tools_ORProp, Me.Menu_Tools_Means2Sm, Me.Menu_Tools_SDEstimator, Me.Menu_Tools_SurvivalConversion, Me.Menu_Tools_ProbCalculator, Me.ToolsSeparator, Me.Menu_Tools_Macros})

        Me.Menu_Window_PASSHome = NewMenuItem("Menu_Window_PASSHome")
        Me.Menu_Window_Output = NewMenuItem("Menu_Window_Output")
        Me.Menu_Window_OutputGallery = NewMenuItem("Menu_Window_OutputGallery")
        Me.Menu_Window_OutputSpreadsheet = NewMenuItem("Menu_Window_OutputSpreadsheet")
        Me.SeparatorFive = New ToolStripSeparator()
        Me.Menu_Window_Recent = NewMenuItem("Menu_Window_Recent")
        Me.Menu_Window_Favorites = NewMenuItem("Menu_Window_Favorites")
        Me.Menu_Window_Separator2 = New ToolStripSeparator()
        Me.Menu_Window_OutputSaved1 = NewMenuItem("Menu_Window_OutputSaved1")
        Me.Menu_Window_OutputSaved2 = NewMenuItem("Menu_Window_OutputSaved2")
        Me.Menu_Window_OutputSaved3 = NewMenuItem("Menu_Window_OutputSaved3")
        Me.Menu_Window_OutputSaved4 = NewMenuItem("Menu_Window_OutputSaved4")
        Me.Menu_Window_OutputSaved5 = NewMenuItem("Menu_Window_OutputSaved5")
        Me.WindowSeparator = New ToolStripSeparator()
        Me.ToolStripSeparator51 = New ToolStripSeparator()
        Me.Menu_Window_Last1 = NewMenuItem("Menu_Window_Last1")
        Me.Menu_Window_Last2 = NewMenuItem("Menu_Window_Last2")
        Me.Menu_Window_Last3 = NewMenuItem("Menu_Window_Last3")
        Me.Menu_Window_Last4 = NewMenuItem("Menu_Window_Last4")
        Me.Menu_Window_Last5 = NewMenuItem("Menu_Window_Last5")
        Me.Menu_Window_Last6 = NewMenuItem("Menu_Window_Last6")
        Me.WindowMenu.DropDownItems.AddRange(New ToolStripItem() {Me.Menu_Window_PASSHome, Me.SeparatorFive, Me.Menu_Window_Output, Me.Menu_Window_OutputGallery, Me.Menu_Window_OutputSpreadsheet, Me.WindowSeparator, Me.Menu_Window_Recent, Me.Menu_Window_Favorites, Me.Menu_Window_Separator2, Me.Menu_Window_OutputSaved1, Me.Menu_Window_OutputSaved2, Me.Menu_Window_OutputSaved3, Me.Menu_Window_OutputSaved4, Me.Menu_Window_OutputSaved5, Me.ToolStripSeparator51, Me.Menu_Window_Last1, Me.Menu_Window_Last2, Me.Menu_Window_Last3, Me.Menu_Window_Last4, Me.Menu_Window_Last5, Me.Menu_Window_Last6})

        Me.Menu_Help_PASSHomeHelp = NewMenuItem("Menu_Help_PASSHomeHelp")
        Me.Menu_Help_ViewPDF = NewMenuItem("Menu_Help_ViewPDF")
        Me.Menu_Help_ViewPDF_PASSHome = NewMenuItem("Menu_Help_ViewPDF_PASSHome")
        Me.Menu_Help_ViewPDF_QuickStart = NewMenuItem("Menu_Help_ViewPDF_QuickStart")
        Me.Menu_Help_ViewPDF_References = NewMenuItem("Menu_Help_ViewPDF_References")
        Me.Menu_Help_MoreHelp = NewMenuItem("Menu_Help_MoreHelp")
        Me.Menu_Help_MoreHelp_QuickStart = NewMenuItem("Menu_Help_MoreHelp_QuickStart")
        Me.Menu_Help_MoreHelp_References = NewMenuItem("Menu_Help_MoreHelp_References")
        Me.ToolStripMenuItem2 = New ToolStripSeparator()
        Me.ToolStripMenuItem3 = New ToolStripSeparator()
        Me.Menu_Help_Support = NewMenuItem("Menu_Help_Support")
        Me.Menu_Help_Updates = NewMenuItem("Menu_Help_Updates")
        Me.Menu_Help_Citation = NewMenuItem("Menu_Help_Citation")
        Me.ContactUsMenuItem = NewMenuItem("Menu_Help_ContactUs")
        Me.Menu_Help_PurchaseInfo = NewMenuItem("Menu_Help_PurchaseInfo")
        Me.Menu_Help_SerialNumber = NewMenuItem("Menu_Help_SerialNumber")
        Me.Menu_Help_About = NewMenuItem("Menu_Help_About")
        Me.Menu_Help_ViewPDF.DropDownItems.AddRange(New ToolStripItem() {Me.Menu_Help_ViewPDF_PASSHome, Me.Menu_Help_ViewPDF_QuickStart, Me.Menu_Help_ViewPDF_References})
        Me.Menu_Help_MoreHelp.DropDownItems.AddRange(New ToolStripItem() {Me.Menu_Help_MoreHelp_QuickStart, Me.Menu_Help_MoreHelp_References})
        Me.Menu_Help.DropDownItems.AddRange(New ToolStripItem() {Me.Menu_Help_PASSHomeHelp, Me.Menu_Help_ViewPDF, Me.Menu_Help_MoreHelp, Me.ToolStripMenuItem2, Me.Menu_Help_Support, Me.Menu_Help_Updates, Me.Menu_Help_Citation, Me.ToolStripMenuItem3, Me.ContactUsMenuItem, Me.Menu_Help_PurchaseInfo, Me.Menu_Help_SerialNumber, Me.Menu_Help_About})

        ' The procedure menus under Procedures: MenuCommands.InitializeMainMenu joins each P_nnn_ item to
        ' NamedMenuItemClicked, which opens procedure nnn.
        Me.Menu_Procedures = NewMenuItem("Menu_Procedures")
        Me.MenuMeans = NewMenuItem("MenuMeans")
        Me.MenuProportions = NewMenuItem("MenuProportions")
        Me.Menu_Correlation = NewMenuItem("Menu_Correlation")
        Me.Menu_Regression = NewMenuItem("Menu_Regression")
        Me.Menu_Survival = NewMenuItem("Menu_Survival")
        Me.Menu_ROC = NewMenuItem("Menu_ROC")
        Me.MenuVariances = NewMenuItem("MenuVariances")
        Me.MenuDoe = NewMenuItem("MenuDoe")
        Me.Menu_QC = NewMenuItem("Menu_QC")
        Me.MenuMeansOneMean = NewMenuItem("MenuMeansOneMean")
        Me.MenuMeansTwoMeans = NewMenuItem("MenuMeansTwoMeans")
        Me.Menu_Means_ManyMeans = NewMenuItem("Menu_Means_ManyMeans")
        Me.Menu_Means_Microarray = NewMenuItem("Menu_Means_Microarray")
        Me.Menu_Means_Multivariate = NewMenuItem("Menu_Means_Multivariate")
        Me.MenuMeansSimulation = NewMenuItem("MenuMeansSimulation")
        Me.MenuMeansTwoMeansIndependent = NewMenuItem("MenuMeansTwoMeansIndependent")
        Me.Menu_Means_TwoMeans_Correlated = NewMenuItem("Menu_Means_TwoMeans_Correlated")
        Me.Menu_Means_TwoMeans_2x2CrossOver = NewMenuItem("Menu_Means_TwoMeans_2x2CrossOver")
        Me.Menu_Means_TwoMeans_CrossHigherOrder = NewMenuItem("Menu_Means_TwoMeans_CrossHigherOrder")
        Me.Menu_Proportions_OneProportion = NewMenuItem("Menu_Proportions_OneProportion")
        Me.Menu_Proportions_OnePropMultipleLooks = NewMenuItem("Menu_Proportions_OnePropMultipleLooks")
        Me.MenuProportionsTwoIndependent = NewMenuItem("MenuProportionsTwoIndependent")
        Me.Menu_Proportions_TwoCorrelated = NewMenuItem("Menu_Proportions_TwoCorrelated")
        Me.Menu_Proportions_TwoCRDesign = NewMenuItem("Menu_Proportions_TwoCRDesign")
        Me.Menu_Proportions_Multiple = NewMenuItem("Menu_Proportions_Multiple")
        Me.Menu_Variances_OneSD = NewMenuItem("Menu_Variances_OneSD")
        Me.MenuVariancesOneVariance = NewMenuItem("MenuVariancesOneVariance")
        Me.MenuVariancesTwoVariances = NewMenuItem("MenuVariancesTwoVariances")
        Me.P_109_MeansOneIneqDiffs = NewMenuItem("P_109_MeansOneIneqDiffs")
        Me.P_198_MeansOneIneqSim = NewMenuItem("P_198_MeansOneIneqSim")
        Me.P_164_MeansOneIneqExp = NewMenuItem("P_164_MeansOneIneqExp")
        Me.P_292_MeansOneIneqMicro = NewMenuItem("P_292_MeansOneIneqMicro")
        Me.P_204_MeansOneNI = NewMenuItem("P_204_MeansOneNI")
        Me.P_148_MeansOneNonZeroNullDiffs = NewMenuItem("P_148_MeansOneNonZeroNullDiffs")
        Me.P_007_MeansOneCI = NewMenuItem("P_007_MeansOneCI")
        Me.P_006_MeansOneCITol = NewMenuItem("P_006_MeansOneCITol")
        Me.P_187_MeansOnePoisson = NewMenuItem("P_187_MeansOnePoisson")
        Me.P_110_MeansTwoIndIneqDiffs = NewMenuItem("P_110_MeansTwoIndIneqDiffs")
        Me.P_202_MeansTwoIndIneqDiffsSim = NewMenuItem("P_202_MeansTwoIndIneqDiffsSim")
        Me.P_251_MeansTwoIndIneqRatios = NewMenuItem("P_251_MeansTwoIndIneqRatios")
        Me.P_165_MeansTwoIndIneqExp = NewMenuItem("P_165_MeansTwoIndIneqExp")
        Me.P_293_MeansTwoIndIneqMicro = NewMenuItem("P_293_MeansTwoIndIneqMicro")
        Me.P_291_MeansTwoIndIneqRM = NewMenuItem("P_291_MeansTwoIndIneqRM")
        Me.P_205_MeansTwoIndNIDiffs = NewMenuItem("P_205_MeansTwoIndNIDiffs")
        Me.P_250_MeansTwoIndNIRatios = NewMenuItem("P_250_MeansTwoIndNIRatios")
        Me.P_149_MeansTwoIndNonZeroNullDiffs = NewMenuItem("P_149_MeansTwoIndNonZeroNullDiffs")
        Me.P_150_MeansTwoIndNonZeroNullRatios = NewMenuItem("P_150_MeansTwoIndNonZeroNullRatios")
        Me.P_245_MeansTwoIndEquivDiffs = NewMenuItem("P_245_MeansTwoIndEquivDiffs")
        Me.P_203_MeansTwoIndEquivDiffsSim = NewMenuItem("P_203_MeansTwoIndEquivDiffsSim")
        Me.P_249_MeansTwoIndEquivRatios = NewMenuItem("P_249_MeansTwoIndEquivRatios")
        Me.P_011_MeansTwoIndCI = NewMenuItem("P_011_MeansTwoIndCI")
        Me.P_010_MeansTwoIndCITol = NewMenuItem("P_010_MeansTwoIndCITol")
        Me.P_129_MeansTwoIndCRD = NewMenuItem("P_129_MeansTwoIndCRD")
        Me.P_139_MeansTwoIndGroupSeq = NewMenuItem("P_139_MeansTwoIndGroupSeq")
        Me.P_043_MeansTwoIndGroupSeqSim = NewMenuItem("P_043_MeansTwoIndGroupSeqSim")
        Me.P_045_MeansTwoIndGroupSeqSimNorm = NewMenuItem("P_045_MeansTwoIndGroupSeqSimNorm")
        Me.P_044_MeansTwoIndGroupSeqSimNI = NewMenuItem("P_044_MeansTwoIndGroupSeqSimNI")
        Me.P_185_MeansTwoPoissonDiff = NewMenuItem("P_185_MeansTwoPoissonDiff")
        Me.P_186_MeansTwoPoissonRatio = NewMenuItem("P_186_MeansTwoPoissonRatio")
        Me.P_186_MeansTwoPoisson = NewMenuItem("P_186_MeansTwoPoisson")
        Me.P_155_MeansTwoPairedIneqDiffs = NewMenuItem("P_155_MeansTwoPairedIneqDiffs")
        Me.P_200_MeansTwoPairedIneqDiffsSim = NewMenuItem("P_200_MeansTwoPairedIneqDiffsSim")
        Me.P_292_MeansTwoPairedIneqMicro = NewMenuItem("P_292_MeansTwoPairedIneqMicro")
        Me.P_204_MeansTwoPairedNI = NewMenuItem("P_204_MeansTwoPairedNI")
        Me.P_201_MeansTwoPairedEquivSim = NewMenuItem("P_201_MeansTwoPairedEquivSim")
        Me.P_009_MeansTwoPairedCI = NewMenuItem("P_009_MeansTwoPairedCI")
        Me.P_008_MeansTwoPairedCITol = NewMenuItem("P_008_MeansTwoPairedCITol")
        Me.P_206_MeansTwo2x2CrossIneqDiffs = NewMenuItem("P_206_MeansTwo2x2CrossIneqDiffs")
        Me.P_252_MeansTwo2x2CrossIneqRatios = NewMenuItem("P_252_MeansTwo2x2CrossIneqRatios")
        Me.P_207_MeansTwo2x2CrossNIDiffs = NewMenuItem("P_207_MeansTwo2x2CrossNIDiffs")
        Me.P_248_MeansTwo2x2CrossNIRatios = NewMenuItem("P_248_MeansTwo2x2CrossNIRatios")
        Me.P_151_MeansTwo2x2CrossNonZeroNullDiffs = NewMenuItem("P_151_MeansTwo2x2CrossNonZeroNullDiffs")
        Me.P_152_MeansTwo2x2CrossNonZeroNullRatios = NewMenuItem("P_152_MeansTwo2x2CrossNonZeroNullRatios")
        Me.P_246_MeansTwo2x2CrossEquivDiffs = NewMenuItem("P_246_MeansTwo2x2CrossEquivDiffs")
        Me.P_247_MeansTwo2x2CrossEquivRatios = NewMenuItem("P_247_MeansTwo2x2CrossEquivRatios")
        Me.P_258_MeansTwoHigherCrossNiDiffs = NewMenuItem("P_258_MeansTwoHigherCrossNiDiffs")
        Me.P_259_MeansTwoHigherCrossNIRatios = NewMenuItem("P_259_MeansTwoHigherCrossNIRatios")
        Me.P_153_MeansTwoHigherCrossNonzeroNullDiffs = NewMenuItem("P_153_MeansTwoHigherCrossNonzeroNullDiffs")
        Me.P_154_MeansTwoHigherCrossNonzeroNullRatios = NewMenuItem("P_154_MeansTwoHigherCrossNonzeroNullRatios")
        Me.P_256_MeansTwoHigherCrossEquivDiffs = NewMenuItem("P_256_MeansTwoHigherCrossEquivDiffs")
        Me.P_257_MeansTwoHigherCrossEquivRatios = NewMenuItem("P_257_MeansTwoHigherCrossEquivRatios")
        Me.P_117_MeansManyOneWayANOVA = NewMenuItem("P_117_MeansManyOneWayANOVA")
        Me.P_241_MeansManyOneWayANOVASim = NewMenuItem("P_241_MeansManyOneWayANOVASim")
        Me.P_124_MeansManyFEANOVA = NewMenuItem("P_124_MeansManyFEANOVA")
        Me.P_125_MeansManyRBANOVA = NewMenuItem("P_125_MeansManyRBANOVA")
        Me.P_166_MeansManyRMANOVA = NewMenuItem("P_166_MeansManyRMANOVA")
        Me.P_157_MeansManyMCs = NewMenuItem("P_157_MeansManyMCs")
        Me.P_242_MeansManyPairwiseSim = NewMenuItem("P_242_MeansManyPairwiseSim")
        Me.P_243_MeansManyVsCntrlSim = NewMenuItem("P_243_MeansManyVsCntrlSim")
        Me.P_244_MeansManyMultContrastsSim = NewMenuItem("P_244_MeansManyMultContrastsSim")
        Me.P_288_MixedModels = NewMenuItem("P_288_MixedModels")
        Me.P_107_MeansManyANCOVA = NewMenuItem("P_107_MeansManyANCOVA")
        Me.P_185_WilliamsTest = NewMenuItem("P_185_WilliamsTest")
        Me.P_292_MicroOneSamplePaired = NewMenuItem("P_292_MicroOneSamplePaired")
        Me.P_293_MicroTwoSample = NewMenuItem("P_293_MicroTwoSample")
        Me.P_169_MultiHotelT2 = NewMenuItem("P_169_MultiHotelT2")
        Me.P_167_MultiMANOVA = NewMenuItem("P_167_MultiMANOVA")
        Me.P_199_SimDataSimulator = NewMenuItem("P_199_SimDataSimulator")
        Me.P_198_SimMeansOneIneqDiffs = NewMenuItem("P_198_SimMeansOneIneqDiffs")
        Me.P_202_SimMeansTwoIneqDiffs = NewMenuItem("P_202_SimMeansTwoIneqDiffs")
        Me.P_200_SimMeansPairedIneq = NewMenuItem("P_200_SimMeansPairedIneq")
        Me.P_203_SimMeansTwoEquivDiffs = NewMenuItem("P_203_SimMeansTwoEquivDiffs")
        Me.P_201_SimMeansPairedEquiv = NewMenuItem("P_201_SimMeansPairedEquiv")
        Me.P_241_SimOneWayANOVA = NewMenuItem("P_241_SimOneWayANOVA")
        Me.P_242_SimPairwiseMCs = NewMenuItem("P_242_SimPairwiseMCs")
        Me.P_243_SimMCsVsCntrl = NewMenuItem("P_243_SimMCsVsCntrl")
        Me.P_244_SimMultContrasts = NewMenuItem("P_244_SimMultContrasts")
        Me.P_289_SimNormality = NewMenuItem("P_289_SimNormality")
        Me.P_289_NormalitySim = NewMenuItem("P_289_NormalitySim")
        Me.P_188_PropsOneIneqProps = NewMenuItem("P_188_PropsOneIneqProps")
        Me.P_208_PropsOneIneqDiffs = NewMenuItem("P_208_PropsOneIneqDiffs")
        Me.P_209_PropsOneIneqRatios = NewMenuItem("P_209_PropsOneIneqRatios")
        Me.P_210_PropsOneIneqORs = NewMenuItem("P_210_PropsOneIneqORs")
        Me.P_036_PropsOneIneqNZNullProps = NewMenuItem("P_036_PropsOneIneqNZNullProps")
        Me.P_037_PropsOneIneqNZNullDiffs = NewMenuItem("P_037_PropsOneIneqNZNullDiffs")
        Me.P_038_PropsOneIneqNZNullRatios = NewMenuItem("P_038_PropsOneIneqNZNullRatios")
        Me.P_039_PropsOneIneqNZNullOR = NewMenuItem("P_039_PropsOneIneqNZNullOR")
        Me.P_189_PropsOneNIProps = NewMenuItem("P_189_PropsOneNIProps")
        Me.P_211_PropsOneNIDiffs = NewMenuItem("P_211_PropsOneNIDiffs")
        Me.P_212_PropsOneNIRatios = NewMenuItem("P_212_PropsOneNIRatios")
        Me.P_213_PropsOneNIORs = NewMenuItem("P_213_PropsOneNIORs")
        Me.P_190_PropsOneEquivProps = NewMenuItem("P_190_PropsOneEquivProps")
        Me.P_214_PropsOneEquivDiffs = NewMenuItem("P_214_PropsOneEquivDiffs")
        Me.P_215_PropsOneEquivRatios = NewMenuItem("P_215_PropsOneEquivRatios")
        Me.P_216_PropsOneEquivORs = NewMenuItem("P_216_PropsOneEquivORs")
        Me.P_016_PropsOneCI = NewMenuItem("P_016_PropsOneCI")
        Me.P_132_PropsOnePMS = NewMenuItem("P_132_PropsOnePMS")
        Me.P_160_PropsOneMultLooksSingle = NewMenuItem("P_160_PropsOneMultLooksSingle")
        Me.P_134_PropsOneMultLooksTwo = NewMenuItem("P_134_PropsOneMultLooksTwo")
        Me.P_162_PropsOneMultLooksThree = NewMenuItem("P_162_PropsOneMultLooksThree")
        Me.P_192_PropsTwoIneqProps = NewMenuItem("P_192_PropsTwoIneqProps")
        Me.P_217_PropsTwoIneqDiffs = NewMenuItem("P_217_PropsTwoIneqDiffs")
        Me.P_218_PropsTwoIneqRatios = NewMenuItem("P_218_PropsTwoIneqRatios")
        Me.P_219_PropsTwoIneqORs = NewMenuItem("P_219_PropsTwoIneqORs")
        Me.P_140_PropsTwoGST = NewMenuItem("P_140_PropsTwoGST")
        Me.P_253_PropsTwoIneqStrat = NewMenuItem("P_253_PropsTwoIneqStrat")
        Me.P_191_PropsTwoIneqPropsOffset = NewMenuItem("P_191_PropsTwoIneqPropsOffset")
        Me.P_220_PropsTwoIneqDiffsOffset = NewMenuItem("P_220_PropsTwoIneqDiffsOffset")
        Me.P_221_PropsTwoIneqRatiosOffset = NewMenuItem("P_221_PropsTwoIneqRatiosOffset")
        Me.P_222_PropsTwoIneqORsOffset = NewMenuItem("P_222_PropsTwoIneqORsOffset")
        Me.P_296_PropsTwoIneqPropsRM = NewMenuItem("P_296_PropsTwoIneqPropsRM")
        Me.P_295_PropsTwoIneqORsRM = NewMenuItem("P_295_PropsTwoIneqORsRM")
        Me.P_193_PropsTwoNIProps = NewMenuItem("P_193_PropsTwoNIProps")
        Me.P_223_PropsTwoNIDiffs = NewMenuItem("P_223_PropsTwoNIDiffs")
        Me.P_224_PropsTwoNIRatios = NewMenuItem("P_224_PropsTwoNIRatios")
        Me.P_225_PropsTwoNIORs = NewMenuItem("P_225_PropsTwoNIORs")
        Me.P_194_PropsTwoEquivProps = NewMenuItem("P_194_PropsTwoEquivProps")
        Me.P_226_PropsTwoEquivDiffs = NewMenuItem("P_226_PropsTwoEquivDiffs")
        Me.P_227_PropsTwoEquivRatios = NewMenuItem("P_227_PropsTwoEquivRatios")
        Me.P_228_PropsTwoEquivORs = NewMenuItem("P_228_PropsTwoEquivORs")
        Me.P_017_PropsTwoCIProps = NewMenuItem("P_017_PropsTwoCIProps")
        Me.P_022_PropsTwoCIDiffs = NewMenuItem("P_022_PropsTwoCIDiffs")
        Me.P_023_PropsTwoCIRatios = NewMenuItem("P_023_PropsTwoCIRatios")
        Me.P_024_PropsTwoCIORs = NewMenuItem("P_024_PropsTwoCIORs")
        Me.P_046_PropsTwoGSTSim = NewMenuItem("P_046_PropsTwoGSTSim")
        Me.P_047_PropsTwoGSTSimDiffs = NewMenuItem("P_047_PropsTwoGSTSimDiffs")
        Me.P_048_PropsTwoGSTSimRatios = NewMenuItem("P_048_PropsTwoGSTSimRatios")
        Me.P_049_PropsTwoGSTSimORs = NewMenuItem("P_049_PropsTwoGSTSimORs")
        Me.P_050_PropsTwoGSTNISim = NewMenuItem("P_050_PropsTwoGSTNISim")
        Me.P_051_PropsTwoGSTNISimDiffs = NewMenuItem("P_051_PropsTwoGSTNISimDiffs")
        Me.P_052_PropsTwoGSTNISimRatios = NewMenuItem("P_052_PropsTwoGSTNISimRatios")
        Me.P_053_PropsTwoGSTNISimORs = NewMenuItem("P_053_PropsTwoGSTNISimORs")
        Me.P_054_PropsTwoGSTNonZeroSim = NewMenuItem("P_054_PropsTwoGSTNonZeroSim")
        Me.P_055_PropsTwoGSTNonZeroSimDiffs = NewMenuItem("P_055_PropsTwoGSTNonZeroSimDiffs")
        Me.P_056_PropsTwoGSTNonZeroSimRatios = NewMenuItem("P_056_PropsTwoGSTNonZeroSimRatios")
        Me.P_057_PropsTwoGSTNonZeroSimORs = NewMenuItem("P_057_PropsTwoGSTNonZeroSimORs")
        Me.P_239_PropsTwoCorrIneqDiffs = NewMenuItem("P_239_PropsTwoCorrIneqDiffs")
        Me.P_240_PropsTwoCorrIneqORs = NewMenuItem("P_240_PropsTwoCorrIneqORs")
        Me.P_115_PropsTwoCorrIneqMatchedCC = NewMenuItem("P_115_PropsTwoCorrIneqMatchedCC")
        Me.P_235_PropsTwoCorrNIDiffs = NewMenuItem("P_235_PropsTwoCorrNIDiffs")
        Me.P_236_PropsTwoCorrNIRatios = NewMenuItem("P_236_PropsTwoCorrNIRatios")
        Me.P_237_PropsTwoCorrEquivDiffs = NewMenuItem("P_237_PropsTwoCorrEquivDiffs")
        Me.P_238_PropsTwoCorrEquivRatios = NewMenuItem("P_238_PropsTwoCorrEquivRatios")
        Me.P_195_PropsTwoCRDIneqProps = NewMenuItem("P_195_PropsTwoCRDIneqProps")
        Me.P_229_PropsTwoCRDIneqDiffs = NewMenuItem("P_229_PropsTwoCRDIneqDiffs")
        Me.P_230_PropsTwoCRDIneqRatios = NewMenuItem("P_230_PropsTwoCRDIneqRatios")
        Me.P_145_PropsTwoCRDNonzeroNullProps = NewMenuItem("P_145_PropsTwoCRDNonzeroNullProps")
        Me.P_146_PropsTwoCRDNonzeroNullDiffs = NewMenuItem("P_146_PropsTwoCRDNonzeroNullDiffs")
        Me.P_147_PropsTwoCRDNonzeroNullRatios = NewMenuItem("P_147_PropsTwoCRDNonzeroNullRatios")
        Me.P_196_PropsTwoCRDNIProps = NewMenuItem("P_196_PropsTwoCRDNIProps")
        Me.P_231_PropsTwoCRDNIDiffs = NewMenuItem("P_231_PropsTwoCRDNIDiffs")
        Me.P_232_PropsTwoCRDNIRatios = NewMenuItem("P_232_PropsTwoCRDNIRatios")
        Me.P_197_PropsTwoCRDEquivProps = NewMenuItem("P_197_PropsTwoCRDEquivProps")
        Me.P_233_PropsTwoCRDEquivDiffs = NewMenuItem("P_233_PropsTwoCRDEquivDiffs")
        Me.P_234_PropsTwoCRDEquivRatios = NewMenuItem("P_234_PropsTwoCRDEquivRatios")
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
        Me.P_012_VarSDOneCISD = NewMenuItem("P_012_VarSDOneCISD")
        Me.P_013_VarSDOneCIRE = NewMenuItem("P_013_VarSDOneCIRE")
        Me.P_018_VarSDOneCITol = NewMenuItem("P_018_VarSDOneCITol")
        Me.P_142_VarsOneIneq = NewMenuItem("P_142_VarsOneIneq")
        Me.P_019_VarsOneCIVar = NewMenuItem("P_019_VarsOneCIVar")
        Me.P_020_VarsOneCIRE = NewMenuItem("P_020_VarsOneCIRE")
        Me.P_021_VarsOneCITol = NewMenuItem("P_021_VarsOneCITol")
        Me.P_143_VarsTwoIneq = NewMenuItem("P_143_VarsTwoIneq")
        Me.P_014_VarsTwoCIRatioVars = NewMenuItem("P_014_VarsTwoCIRatioVars")
        Me.P_015_VarsTwoCIRatioRE = NewMenuItem("P_015_VarsTwoCIRatioRE")
        Me.P_042_DOERandLists = NewMenuItem("P_042_DOERandLists")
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
        Me.Menu_Procedures.DropDownItems.AddRange(New ToolStripItem() {Me.MenuMeans, Me.MenuProportions, Me.Menu_Correlation, Me.Menu_Regression, Me.Menu_Survival, Me.Menu_ROC, Me.MenuVariances, Me.MenuDoe, Me.Menu_QC})
        Me.MenuMeans.DropDownItems.AddRange(New ToolStripItem() {Me.MenuMeansOneMean, Me.MenuMeansTwoMeans, Me.Menu_Means_ManyMeans, Me.Menu_Means_Microarray, Me.Menu_Means_Multivariate, Me.MenuMeansSimulation})
        Me.MenuMeansTwoMeans.DropDownItems.AddRange(New ToolStripItem() {Me.MenuMeansTwoMeansIndependent, Me.Menu_Means_TwoMeans_Correlated, Me.Menu_Means_TwoMeans_2x2CrossOver, Me.Menu_Means_TwoMeans_CrossHigherOrder})
        Me.MenuProportions.DropDownItems.AddRange(New ToolStripItem() {Me.Menu_Proportions_OneProportion, Me.Menu_Proportions_OnePropMultipleLooks, Me.MenuProportionsTwoIndependent, Me.Menu_Proportions_TwoCorrelated, Me.Menu_Proportions_TwoCRDesign, Me.Menu_Proportions_Multiple})
        Me.MenuVariances.DropDownItems.AddRange(New ToolStripItem() {Me.Menu_Variances_OneSD, Me.MenuVariancesOneVariance, Me.MenuVariancesTwoVariances})
        Me.MenuMeansOneMean.DropDownItems.AddRange(New ToolStripItem() {Me.P_109_MeansOneIneqDiffs, _
            Me.P_198_MeansOneIneqSim, Me.P_164_MeansOneIneqExp, Me.P_292_MeansOneIneqMicro, Me.P_204_MeansOneNI, _
            Me.P_148_MeansOneNonZeroNullDiffs, Me.P_007_MeansOneCI, Me.P_006_MeansOneCITol, Me.P_187_MeansOnePoisson})
        Me.MenuMeansTwoMeansIndependent.DropDownItems.AddRange(New ToolStripItem() {Me.P_110_MeansTwoIndIneqDiffs, _
            Me.P_202_MeansTwoIndIneqDiffsSim, Me.P_251_MeansTwoIndIneqRatios, Me.P_165_MeansTwoIndIneqExp, _
            Me.P_293_MeansTwoIndIneqMicro, Me.P_291_MeansTwoIndIneqRM, Me.P_205_MeansTwoIndNIDiffs, _
            Me.P_250_MeansTwoIndNIRatios, Me.P_149_MeansTwoIndNonZeroNullDiffs, _
            Me.P_150_MeansTwoIndNonZeroNullRatios, Me.P_245_MeansTwoIndEquivDiffs, Me.P_203_MeansTwoIndEquivDiffsSim, _
            Me.P_249_MeansTwoIndEquivRatios, Me.P_011_MeansTwoIndCI, Me.P_010_MeansTwoIndCITol, _
            Me.P_129_MeansTwoIndCRD, Me.P_139_MeansTwoIndGroupSeq, Me.P_043_MeansTwoIndGroupSeqSim, _
            Me.P_045_MeansTwoIndGroupSeqSimNorm, Me.P_044_MeansTwoIndGroupSeqSimNI, Me.P_185_MeansTwoPoissonDiff, _
            Me.P_186_MeansTwoPoissonRatio, Me.P_186_MeansTwoPoisson})
        Me.Menu_Means_TwoMeans_Correlated.DropDownItems.AddRange(New ToolStripItem() { _
            Me.P_155_MeansTwoPairedIneqDiffs, Me.P_200_MeansTwoPairedIneqDiffsSim, Me.P_292_MeansTwoPairedIneqMicro, _
            Me.P_204_MeansTwoPairedNI, Me.P_201_MeansTwoPairedEquivSim, Me.P_009_MeansTwoPairedCI, _
            Me.P_008_MeansTwoPairedCITol})
        Me.Menu_Means_TwoMeans_2x2CrossOver.DropDownItems.AddRange(New ToolStripItem() { _
            Me.P_206_MeansTwo2x2CrossIneqDiffs, Me.P_252_MeansTwo2x2CrossIneqRatios, _
            Me.P_207_MeansTwo2x2CrossNIDiffs, Me.P_248_MeansTwo2x2CrossNIRatios, _
            Me.P_151_MeansTwo2x2CrossNonZeroNullDiffs, Me.P_152_MeansTwo2x2CrossNonZeroNullRatios, _
            Me.P_246_MeansTwo2x2CrossEquivDiffs, Me.P_247_MeansTwo2x2CrossEquivRatios})
        Me.Menu_Means_TwoMeans_CrossHigherOrder.DropDownItems.AddRange(New ToolStripItem() { _
            Me.P_258_MeansTwoHigherCrossNiDiffs, Me.P_259_MeansTwoHigherCrossNIRatios, _
            Me.P_153_MeansTwoHigherCrossNonzeroNullDiffs, Me.P_154_MeansTwoHigherCrossNonzeroNullRatios, _
            Me.P_256_MeansTwoHigherCrossEquivDiffs, Me.P_257_MeansTwoHigherCrossEquivRatios})
        Me.Menu_Means_ManyMeans.DropDownItems.AddRange(New ToolStripItem() {Me.P_117_MeansManyOneWayANOVA, _
            Me.P_241_MeansManyOneWayANOVASim, Me.P_124_MeansManyFEANOVA, Me.P_125_MeansManyRBANOVA, _
            Me.P_166_MeansManyRMANOVA, Me.P_157_MeansManyMCs, Me.P_242_MeansManyPairwiseSim, _
            Me.P_243_MeansManyVsCntrlSim, Me.P_244_MeansManyMultContrastsSim, Me.P_288_MixedModels, _
            Me.P_107_MeansManyANCOVA, Me.P_185_WilliamsTest})
        Me.Menu_Means_Microarray.DropDownItems.AddRange(New ToolStripItem() {Me.P_292_MicroOneSamplePaired, _
            Me.P_293_MicroTwoSample})
        Me.Menu_Means_Multivariate.DropDownItems.AddRange(New ToolStripItem() {Me.P_169_MultiHotelT2, _
            Me.P_167_MultiMANOVA})
        Me.MenuMeansSimulation.DropDownItems.AddRange(New ToolStripItem() {Me.P_199_SimDataSimulator, _
            Me.P_198_SimMeansOneIneqDiffs, Me.P_202_SimMeansTwoIneqDiffs, Me.P_200_SimMeansPairedIneq, _
            Me.P_203_SimMeansTwoEquivDiffs, Me.P_201_SimMeansPairedEquiv, Me.P_241_SimOneWayANOVA, _
            Me.P_242_SimPairwiseMCs, Me.P_243_SimMCsVsCntrl, Me.P_244_SimMultContrasts, Me.P_289_SimNormality, _
            Me.P_289_NormalitySim})
        Me.Menu_Proportions_OneProportion.DropDownItems.AddRange(New ToolStripItem() {Me.P_188_PropsOneIneqProps, _
            Me.P_208_PropsOneIneqDiffs, Me.P_209_PropsOneIneqRatios, Me.P_210_PropsOneIneqORs, _
            Me.P_036_PropsOneIneqNZNullProps, Me.P_037_PropsOneIneqNZNullDiffs, Me.P_038_PropsOneIneqNZNullRatios, _
            Me.P_039_PropsOneIneqNZNullOR, Me.P_189_PropsOneNIProps, Me.P_211_PropsOneNIDiffs, _
            Me.P_212_PropsOneNIRatios, Me.P_213_PropsOneNIORs, Me.P_190_PropsOneEquivProps, _
            Me.P_214_PropsOneEquivDiffs, Me.P_215_PropsOneEquivRatios, Me.P_216_PropsOneEquivORs, _
            Me.P_016_PropsOneCI, Me.P_132_PropsOnePMS})
        Me.Menu_Proportions_OnePropMultipleLooks.DropDownItems.AddRange(New ToolStripItem() { _
            Me.P_160_PropsOneMultLooksSingle, Me.P_134_PropsOneMultLooksTwo, Me.P_162_PropsOneMultLooksThree})
        Me.MenuProportionsTwoIndependent.DropDownItems.AddRange(New ToolStripItem() {Me.P_192_PropsTwoIneqProps, _
            Me.P_217_PropsTwoIneqDiffs, Me.P_218_PropsTwoIneqRatios, Me.P_219_PropsTwoIneqORs, Me.P_140_PropsTwoGST, _
            Me.P_253_PropsTwoIneqStrat, Me.P_191_PropsTwoIneqPropsOffset, Me.P_220_PropsTwoIneqDiffsOffset, _
            Me.P_221_PropsTwoIneqRatiosOffset, Me.P_222_PropsTwoIneqORsOffset, Me.P_296_PropsTwoIneqPropsRM, _
            Me.P_295_PropsTwoIneqORsRM, Me.P_193_PropsTwoNIProps, Me.P_223_PropsTwoNIDiffs, _
            Me.P_224_PropsTwoNIRatios, Me.P_225_PropsTwoNIORs, Me.P_194_PropsTwoEquivProps, _
            Me.P_226_PropsTwoEquivDiffs, Me.P_227_PropsTwoEquivRatios, Me.P_228_PropsTwoEquivORs, _
            Me.P_017_PropsTwoCIProps, Me.P_022_PropsTwoCIDiffs, Me.P_023_PropsTwoCIRatios, Me.P_024_PropsTwoCIORs, _
            Me.P_046_PropsTwoGSTSim, Me.P_047_PropsTwoGSTSimDiffs, Me.P_048_PropsTwoGSTSimRatios, _
            Me.P_049_PropsTwoGSTSimORs, Me.P_050_PropsTwoGSTNISim, Me.P_051_PropsTwoGSTNISimDiffs, _
            Me.P_052_PropsTwoGSTNISimRatios, Me.P_053_PropsTwoGSTNISimORs, Me.P_054_PropsTwoGSTNonZeroSim, _
            Me.P_055_PropsTwoGSTNonZeroSimDiffs, Me.P_056_PropsTwoGSTNonZeroSimRatios, _
            Me.P_057_PropsTwoGSTNonZeroSimORs})
        Me.Menu_Proportions_TwoCorrelated.DropDownItems.AddRange(New ToolStripItem() {Me.P_239_PropsTwoCorrIneqDiffs, _
            Me.P_240_PropsTwoCorrIneqORs, Me.P_115_PropsTwoCorrIneqMatchedCC, Me.P_235_PropsTwoCorrNIDiffs, _
            Me.P_236_PropsTwoCorrNIRatios, Me.P_237_PropsTwoCorrEquivDiffs, Me.P_238_PropsTwoCorrEquivRatios})
        Me.Menu_Proportions_TwoCRDesign.DropDownItems.AddRange(New ToolStripItem() {Me.P_195_PropsTwoCRDIneqProps, _
            Me.P_229_PropsTwoCRDIneqDiffs, Me.P_230_PropsTwoCRDIneqRatios, Me.P_145_PropsTwoCRDNonzeroNullProps, _
            Me.P_146_PropsTwoCRDNonzeroNullDiffs, Me.P_147_PropsTwoCRDNonzeroNullRatios, Me.P_196_PropsTwoCRDNIProps, _
            Me.P_231_PropsTwoCRDNIDiffs, Me.P_232_PropsTwoCRDNIRatios, Me.P_197_PropsTwoCRDEquivProps, _
            Me.P_233_PropsTwoCRDEquivDiffs, Me.P_234_PropsTwoCRDEquivRatios})
        Me.Menu_Proportions_Multiple.DropDownItems.AddRange(New ToolStripItem() {Me.P_114_PropsMultChiSquare, _
            Me.P_040_PropsMultCATTrend, Me.P_041_PropsMultKappa, Me.P_184_OrderedCategorical})
        Me.Menu_Correlation.DropDownItems.AddRange(New ToolStripItem() {Me.P_120_CorrOne, Me.P_121_CorrTwo, _
            Me.P_128_CorrIntraclass, Me.P_041_CorrKappa, Me.P_254_CorrCoefAlphaOne, Me.P_255_CorrCoefAlphaTwo, _
            Me.P_026_CorrOneCI})
        Me.Menu_Regression.DropDownItems.AddRange(New ToolStripItem() {Me.P_161_RegCox, Me.P_133_RegLinear, _
            Me.P_123_RegLogistic, Me.P_122_RegMultiple, Me.P_163_RegPoisson, Me.P_025_RegLinearCI})
        Me.Menu_Survival.DropDownItems.AddRange(New ToolStripItem() {Me.P_001_SurvLogrankLakHR, _
            Me.P_002_SurvLogrankLakMedianST, Me.P_003_SurvLogrankLakPropSurv, Me.P_004_SurvLogrankLakMortality, _
            Me.P_135_SurvLogrankFreedman, Me.P_119_SurvLogrankLachinFoulkes, Me.P_005_SurvLogrankNI, _
            Me.P_141_SurvLogrankGroupSeq, Me.P_058_SurvLogrankGroupSeqSimHR, Me.P_059_SurvLogrankGroupSeqSimMedian, _
            Me.P_060_SurvLogrankGroupSeqSimProp, Me.P_061_SurvLogrankGroupSeqSimMortality, Me.P_161_SurvCoxReg, _
            Me.P_164_SurvExpMeansOne, Me.P_165_SurvExpMeansTwo})
        Me.Menu_ROC.DropDownItems.AddRange(New ToolStripItem() {Me.P_158_ROCOne, Me.P_159_ROCTwo, Me.P_182_Sens1, _
            Me.P_183_Sens2, Me.P_181_Sens2P})
        Me.Menu_Variances_OneSD.DropDownItems.AddRange(New ToolStripItem() {Me.P_012_VarSDOneCISD, _
            Me.P_013_VarSDOneCIRE, Me.P_018_VarSDOneCITol})
        Me.MenuVariancesOneVariance.DropDownItems.AddRange(New ToolStripItem() {Me.P_142_VarsOneIneq, _
            Me.P_019_VarsOneCIVar, Me.P_020_VarsOneCIRE, Me.P_021_VarsOneCITol})
        Me.MenuVariancesTwoVariances.DropDownItems.AddRange(New ToolStripItem() {Me.P_143_VarsTwoIneq, _
            Me.P_014_VarsTwoCIRatioVars, Me.P_015_VarsTwoCIRatioRE})
        Me.MenuDoe.DropDownItems.AddRange(New ToolStripItem() {Me.P_042_DOERandLists, Me.P_034_DOEDOpt, _
            Me.P_035_DOEDesGen, Me.P_028_DOEFF, Me.P_030_DOELatSq, Me.P_031_DOERespSurf, Me.P_032_DOEScreen, _
            Me.P_033_DOETaguchi, Me.P_027_DOETwoLevel})
        Me.Menu_QC.DropDownItems.AddRange(New ToolStripItem() {Me.P_063_QCMeans, Me.P_064_QCVar})

        ' The tool bar under the menu. OnFormResize hides what comes near SaveButton, the right-most pair,
        ' or near PrintButton, the left-most; NavigationPanel is a strip along its foot. PanelNC7 stands in
        ' its place while the tool bar is hidden.
        Me.PrintButton = NewButton("PrintButton", 4, Nothing)
        Me.Button01 = New Global.Controls.ButtonNC()
        ' Ten pixels clear of PrintButton, the gap OnFormResize keeps, or it hides the toggle.
        PlaceButton(Me.Button01, "Button01", 94, Charting.ImageResources.ToggleToolbar3)
        Me.Button01.Width = 36
        AddHandler Me.Button01.Click, AddressOf OnToggleToolbarClick
        AddHandler Me.Button01.MouseEnter, AddressOf OnToolbarToolOneClick
        AddHandler Me.Button01.MouseLeave, AddressOf OnToolbarMouseLeave
        Me.OkButton = NewButton("OkButton", 132, Charting.ImageResources.Window_Output)
        Me.CloseButton = NewButton("CloseButton", 216, Charting.ImageResources.Window_Gallery)
        Me.RecentButton = New Global.Controls.DropDownButtonOrange()
        Me.FavoritesButton = New Global.Controls.DropDownButtonOrange()
        Me.CurrentButton = New Global.Controls.DropDownButtonOrange()
        PlaceButton(Me.RecentButton, "RecentButton", 300, Charting.ImageResources.Procs_Recent)
        PlaceButton(Me.FavoritesButton, "FavoritesButton", 384, Charting.ImageResources.Procs_Favorites)
        PlaceButton(Me.CurrentButton, "CurrentButton", 468, Charting.ImageResources.Window_Home)
        AddHandler Me.RecentButton.ButtonClicked, AddressOf Charting.MenuCommands.RecentListSelected
        AddHandler Me.FavoritesButton.ButtonClicked, AddressOf Charting.MenuCommands.FavoritesListSelected
        AddHandler Me.CurrentButton.ButtonClicked, AddressOf Charting.MenuCommands.CurrentsListSelected
        Me.ButtonOrange2 = NewButton("ButtonOrange2", 552, Nothing)
        Me.ButtonOrange3 = NewButton("ButtonOrange3", 636, Nothing)
        Me.Open_Results_Button = NewButton("Open_Results_Button", 720, Nothing)
        Me.Search_Documents_Button = NewButton("Search_Documents_Button", 804, Nothing)
        Me.SaveButton = NewButton("SaveButton", 882, Charting.ImageResources.HelpPDF_Small)
        Me.CancelButton = NewButton("CancelButton", 966, Charting.ImageResources.Help_Small)
        Me.SaveButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.CancelButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.NavigationPanel = New Global.Controls.PanelNC()
        Me.NavigationPanel.Name = "NavigationPanel"
        Me.NavigationPanel.Dock = DockStyle.Bottom
        Me.NavigationPanel.Height = 2
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Dock = DockStyle.Top
        Me.HeaderPanel.Size = New Size(1050, 46)
        Me.HeaderPanel.Controls.AddRange(New Control() {Me.PrintButton, Me.Button01, Me.OkButton, Me.CloseButton, Me.RecentButton, _
            Me.FavoritesButton, Me.CurrentButton, Me.ButtonOrange2, Me.ButtonOrange3, Me.Open_Results_Button, _
            Me.Search_Documents_Button, Me.SaveButton, Me.CancelButton, Me.NavigationPanel})
        Me.PanelNC7 = New Global.Controls.PanelNC()
        Me.PanelNC7.Name = "PanelNC7"
        Me.PanelNC7.Dock = DockStyle.Top
        Me.PanelNC7.Height = 6
        Me.PanelNC7.Visible = False

        ' Left of the splitter: the search box, the All/Recent/Favorites buttons, expand and collapse, the
        ' category tree, and the help and PDF buttons under it.
        Me.Panel26 = New Global.Controls.PanelNC()
        Me.ComboBox = New Global.Controls.ComboBoxNC()
        Me.SearchButton = New Global.Controls.ButtonOrange()
        Me.ComboBox.Name = "ComboBox"
        Me.ComboBox.SetBounds(4, 6, 210, 24)
        Me.ComboBox.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        PlaceButton(Me.SearchButton, "SearchButton", 220, Nothing)
        Me.SearchButton.SetBounds(220, 5, 76, 26)
        Me.SearchButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        AddHandler Me.SearchButton.Click, AddressOf HandleFormLoad
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Dock = DockStyle.Top
        Me.Panel26.Size = New Size(300, 36)
        Me.Panel26.Controls.AddRange(New Control() {Me.ComboBox, Me.SearchButton})

        Me.PanelNC2 = New Global.Controls.PanelNC()
        Me.CatAll = NewButton("CatAll", 4, Nothing)
        Me.CatRecent = NewButton("CatRecent", 78, Charting.ImageResources.Procs_Recent)
        Me.CatFavorites = NewButton("CatFavorites", 152, Charting.ImageResources.Procs_Favorites)
        Me.CustomizeFavorites = NewButton("CustomizeFavorites", 226, Charting.ImageResources.Procs_Favorites_Add)
        For Each b As Control In New Control() {Me.CatAll, Me.CatRecent, Me.CatFavorites, Me.CustomizeFavorites}
            b.Width = 70
        Next
        ' Each shows its node: All the procedures (32, as ShowAllProcs), Recent 31, Favorites 30.
        AddHandler Me.CatAll.Click, AddressOf OnSearchFavoritesClick
        AddHandler Me.CatRecent.Click, AddressOf OnSearchRecentClick
        AddHandler Me.CatFavorites.Click, AddressOf OnSearchAllClick
        AddHandler Me.CustomizeFavorites.Click, AddressOf OnRefreshClick
        Me.PanelNC2.Name = "PanelNC2"
        Me.PanelNC2.Dock = DockStyle.Top
        Me.PanelNC2.Height = 44
        Me.PanelNC2.Controls.AddRange(New Control() {Me.CatAll, Me.CatRecent, Me.CatFavorites, Me.CustomizeFavorites})

        Me.PanelTwo = New Global.Controls.PanelNC()
        Me.ButtonTwo = NewButton("ButtonTwo", 4, Charting.ImageResources.Panel_Expand_Light)
        Me.ButtonOne = NewButton("ButtonOne", 88, Charting.ImageResources.Panel_Collapse_Light)
        Me.PanelTwo.Name = "PanelTwo"
        Me.PanelTwo.Dock = DockStyle.Top
        Me.PanelTwo.Height = 44
        Me.PanelTwo.Controls.AddRange(New Control() {Me.ButtonTwo, Me.ButtonOne})

        Me.panelHelp = New Global.Controls.PanelNC()
        Me.ButtonOrange5 = NewButton("ButtonOrange5", 4, Charting.ImageResources.Help_Small)
        Me.ButtonOrange4 = NewButton("ButtonOrange4", 104, Charting.ImageResources.HelpPDF_Small)
        Me.panelHelp.Name = "panelHelp"
        Me.panelHelp.Dock = DockStyle.Bottom
        Me.panelHelp.Height = 44
        Me.panelHelp.Controls.AddRange(New Control() {Me.ButtonOrange5, Me.ButtonOrange4})

        Me.Tree = New System.Windows.Forms.TreeView()
        Me.Tree.Name = "Tree"
        Me.Tree.Dock = DockStyle.Fill
        Me.Tree.HideSelection = False
        AddHandler Me.Tree.AfterSelect, AddressOf OnTreeNodeSelected

        ' Right of the splitter: the title, the view buttons and ButtonNine (shown with the favourites list) over
        ' the procedure buttons. AddProcButton puts the buttons in ContentPanel and takes their look from the
        ' hidden base buttons.
        Me.PanelTitle = New Global.Controls.PanelCurvedNC()
        Me.Label19 = New Global.Controls.LabelNC()
        Me.PanelNC6 = New Global.Controls.PanelNC()
        Me.ButtonNine = NewButton("ButtonNine", 0, Nothing)
        Me.ButtonThree = NewButton("ButtonThree", 0, Charting.ImageResources.BlankImage())
        Me.ButtonFour = NewButton("ButtonFour", 0, Charting.ImageResources.BlankImage())
        Me.ButtonFive = NewButton("ButtonFive", 0, Charting.ImageResources.BlankImage())
        Me.ButtonNine.Visible = False
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Label19"
        Me.Label19.Dock = DockStyle.Fill
        Me.Label19.TextAlign = ContentAlignment.MiddleLeft
        For Each b As Control In New Control() {Me.ButtonNine, Me.ButtonThree, Me.ButtonFour, Me.ButtonFive}
            b.Dock = DockStyle.Right
        Next
        Me.PanelNC6.Name = "PanelNC6"
        Me.PanelNC6.Dock = DockStyle.Right
        Me.PanelNC6.Width = 320
        Me.PanelNC6.Controls.AddRange(New Control() {Me.ButtonNine, Me.ButtonThree, Me.ButtonFour, Me.ButtonFive})
        Me.PanelTitle.Name = "PanelTitle"
        Me.PanelTitle.Dock = DockStyle.Top
        Me.PanelTitle.Height = 44
        Me.PanelTitle.Controls.AddRange(New Control() {Me.Label19, Me.PanelNC6})

        Me.ContentPanel = New Global.Controls.PanelNC()
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Dock = DockStyle.Fill
        Me.ContentPanel.AutoScroll = True
        Me.ContentPanel.BackColor = Color.White
        AddHandler Me.ContentPanel.ControlAdded, AddressOf PlaceProcButton
        AddHandler Me.ContentPanel.Click, AddressOf FocusPanel

        Me.ViewMenu = NewMenuItem("ViewMenu")
        Me.ExportMenu = NewMenuItem("ExportMenu")
        Me.DoeGroup = NewMenuItem("DoeGroup")
        Me.RowContextMenu = New System.Windows.Forms.ContextMenuStrip()
        Me.RowContextMenu.Name = "RowContextMenu"
        Me.RowContextMenu.Items.AddRange(New ToolStripItem() {Me.ViewMenu, Me.ExportMenu, Me.DoeGroup})
        AddHandler Me.RowContextMenu.Closing, AddressOf OnButtonValidating
        AddHandler Me.RowContextMenu.Closed, AddressOf OnMenuDropDownClosed

        Me.ButtonOrange1 = NewButton("ButtonOrange1", 0, Nothing)
        Me.ButtonOrange1.Size = New Size(300, 28)
        Me.ButtonOrange1.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.ButtonOrange1.TextAlign = ContentAlignment.MiddleLeft
        Me.ProcButtonMediumBase = NewButton("ProcButtonMediumBase", 0, Nothing)
        Me.ProcButtonMediumBase.Size = New Size(220, 64)
        Me.ProcButtonMediumBase.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.ProcButtonMediumBase.TextAlign = ContentAlignment.MiddleLeft
        Me.SelectedButton = NewButton("SelectedButton", 0, Nothing)
        Me.SelectedButton.Size = New Size(140, 120)
        Me.SelectedButton.TextImageRelation = TextImageRelation.ImageAboveText
        Me.SelectedButton.TextAlign = ContentAlignment.BottomCenter
        For Each b As Button In New Button() {Me.ButtonOrange1, Me.ProcButtonMediumBase, Me.SelectedButton}
            b.Visible = False
            b.ImageAlign = ContentAlignment.MiddleLeft
            b.ContextMenuStrip = Me.RowContextMenu
        Next

        Me.MainSplitContainer.Name = "MainSplitContainer"
        Me.MainSplitContainer.Dock = DockStyle.Fill
        Me.MainSplitContainer.Size = New Size(1050, 692)
        Me.MainSplitContainer.SplitterDistance = 300
        ' The procedure column keeps the width the Load gives it (ScaleX(300)) whatever size the window is placed or resized to.
        Me.MainSplitContainer.FixedPanel = FixedPanel.Panel1
        Me.MainSplitContainer.Panel1.Controls.AddRange(New Control() {Me.Tree, Me.panelHelp, Me.PanelTwo, Me.PanelNC2, Me.Panel26})
        Me.MainSplitContainer.Panel2.Controls.AddRange(New Control() {Me.ContentPanel, Me.PanelTitle, Me.ButtonOrange1, Me.ProcButtonMediumBase, Me.SelectedButton})
        ' The column's strips docked at the top stand in the reverse of the order they were added; Tab takes its rows from
        ' the top down (the search box the Load focuses first, the help row at the foot last).
        Dim column() As Control = {Me.Panel26, Me.PanelNC2, Me.PanelTwo, Me.Tree, Me.panelHelp}
        For i As Integer = 0 To column.Length - 1 : column(i).TabIndex = i : Next
        ' Beside it the title row with the display-mode buttons, docked above the procedure buttons, comes before them.
        Me.PanelTitle.TabIndex = 0
        Me.ContentPanel.TabIndex = 1

        ' The drop-down lists behind the Recent, Favorites and Current buttons; the program fills them.
        Me.RecentList = New System.Windows.Forms.ContextMenuStrip()
        Me.FavoritesList = New System.Windows.Forms.ContextMenuStrip()
        Me.CurrentsList = New System.Windows.Forms.ContextMenuStrip()
        Me.RecentList.Name = "RecentList"
        Me.FavoritesList.Name = "FavoritesList"
        Me.CurrentsList.Name = "CurrentsList"


        Me.Name = "PassFrm"
        Me.Text = "PassFrm"
        Me.ClientSize = New Size(1050, 760)
        Me.MainMenu.Items.AddRange(New ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.Menu_View, Me.Menu_Procedures, Me.Menu_Tools, Me.WindowMenu, Me.Menu_Help})
        Me.MainMenuStrip = Me.MainMenu
        Me.Controls.AddRange(New Control() {Me.MainSplitContainer, Me.PanelNC7, Me.HeaderPanel, Me.MainMenu})
        Me.MainSplitContainer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Function NewButton(ByVal name As String, ByVal left As Integer, ByVal image As Image) As Global.Controls.ButtonOrange
        Dim button As New Global.Controls.ButtonOrange()
        PlaceButton(button, name, left, image)
        Return button
    End Function

    Private Sub PlaceButton(ByVal button As Button, ByVal name As String, ByVal left As Integer, ByVal image As Image)
        button.Name = name
        button.Text = name
        button.Image = image
        button.TextImageRelation = TextImageRelation.ImageBeforeText
        button.SetBounds(left, 5, 80, 34)
    End Sub

    ' AddProcButton gives the procedure buttons no position: each goes after the one before it, in rows that keep clear
    ' of the vertical scroll bar that their number may bring.
    Private Sub PlaceProcButton(ByVal sender As Object, ByVal e As ControlEventArgs)
        Dim count As Integer = ContentPanel.Controls.Count
        Dim x As Integer = 4
        Dim y As Integer = ContentPanel.AutoScrollPosition.Y + 4
        If count > 1 Then
            Dim previous As Control = ContentPanel.Controls(count - 2)
            x = previous.Right + 4
            y = previous.Top
            If x + e.Control.Width > ContentPanel.ClientSize.Width - SystemInformation.VerticalScrollBarWidth Then
                x = 4
                y = previous.Bottom + 4
            End If
        End If
        e.Control.Location = New Point(x, y)
    End Sub

End Class
End Namespace
