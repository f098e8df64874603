' Declares the controls and working state of a sealed Windows Forms form in the PASS_2010
' namespace. The first block is several hundred WithEvents control references: tab buttons and
' pages, check boxes, combo and spin boxes, split buttons, labels, checked list boxes, two context
' menus, a menu strip, a timer and a background worker. The last block holds plain fields for
' Charting.Charting2 settings, control arrays, index maps and counters. None of these fields has
' an initializer, so each Integer starts at 0, the Double at 0.0, the Boolean at False, and each
' reference, array and String at Nothing until code assigns it.
Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each custom control type is written with the Global prefix because, inside a class derived
    ''' from Form, the bare name Controls resolves to the inherited Controls collection property
    ''' instead of the Controls namespace. Removing the prefix from any of these declarations would
    ''' stop the type name from resolving. Because every field here is WithEvents, assigning a
    ''' different instance to it detaches any Handles-clause handlers from the old object and
    ''' attaches them to the new one. Setting it to Nothing leaves those handlers with no event
    ''' source.
    ''' </summary>
    Friend WithEvents Panel_Buttons As Global.Controls.PanelNC
    Friend WithEvents Btn_Cancel As Global.Controls.ButtonNC
    Friend WithEvents Btn_OK As Global.Controls.ButtonNC
    ''' <summary>
    ''' TabButton_1 through TabButton_16 are each declared exactly once, but not in numeric order;
    ''' TabButton_11, _12, _13 to _15 and _16 appear further down. A search for the highest-numbered
    ''' one should cover the whole declaration list, not just this block.
    ''' </summary>
    Friend WithEvents TabButton_7 As Global.Controls.ButtonOrange
    Friend WithEvents TabButton_10 As Global.Controls.ButtonOrange
    Friend WithEvents TabButton_5 As Global.Controls.ButtonOrange
    Friend WithEvents TabButton_4 As Global.Controls.ButtonOrange
    Friend WithEvents TabButton_6 As Global.Controls.ButtonOrange
    Friend WithEvents TabButton_8 As Global.Controls.ButtonOrange
    Friend WithEvents TabButton_9 As Global.Controls.ButtonOrange
    Friend WithEvents TabButton_3 As Global.Controls.ButtonOrange
    Friend WithEvents TabButton_1 As Global.Controls.ButtonOrange
    Friend WithEvents TabButton_2 As Global.Controls.ButtonOrange
    ''' <summary>
    ''' TabPage_n and TabPanel_n are declared in matching pairs for n from 1 to 16, sixteen of each,
    ''' with _3, _5 and _12 to _16 declared later in the list. These names differ only by an
    ''' underscore from TabPage12, TabPage13, TabPage14, TabPage16, TabPage17 and TabPage18, which
    ''' are separate fields, so a rename or search must keep the underscore exact.
    ''' </summary>
    Friend WithEvents TabPage_1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_1 As Global.Controls.PanelLabelTop
    Friend WithEvents TabPage_2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_2 As Global.Controls.PanelLabelTop
    Friend WithEvents TabPage_4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_4 As Global.Controls.PanelLabelTop
    Friend WithEvents TabPage_6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_6 As Global.Controls.PanelLabelTop
    Friend WithEvents TabPage_7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_7 As Global.Controls.PanelLabelTop
    Friend WithEvents TabPage_8 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_8 As Global.Controls.PanelLabelTop
    Friend WithEvents TabPage_9 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_9 As Global.Controls.PanelLabelTop
    Friend WithEvents TabPage_10 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_10 As Global.Controls.PanelLabelTop
    Friend WithEvents TabPage_11 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_11 As Global.Controls.PanelLabelTop
    Friend WithEvents Panel_Sunflowers As Global.Controls.PanelNC
    ''' <summary>
    ''' Many Check_ fields here have a Btn_ field with the same suffix declared elsewhere, for
    ''' example Check_LinReg and Btn_LinReg, or Check_Spline and Btn_Spline. Renaming one member of
    ''' such a pair does not rename the other.
    ''' </summary>
    Friend WithEvents Check_Sunflowers As Global.Controls.CheckBoxNC
    Friend WithEvents Check_LinReg As Global.Controls.CheckBoxNC
    Friend WithEvents Check_Connect As Global.Controls.CheckBoxNC
    Friend WithEvents Check_Spline As Global.Controls.CheckBoxNC
    Friend WithEvents Check_MedSmth As Global.Controls.CheckBoxNC
    Friend WithEvents Check_LOESS As Global.Controls.CheckBoxNC
    Friend WithEvents Check_Poly As Global.Controls.CheckBoxNC
    Friend WithEvents Check_CLMean As Global.Controls.CheckBoxNC
    Friend WithEvents Check_CLInd As Global.Controls.CheckBoxNC
    Friend WithEvents Check_Resids As Global.Controls.CheckBoxNC
    ''' <summary>
    ''' ComboBoxNC4 through ComboBoxNC7 keep their numeric names as they stand. They are typed the
    ''' same as the Combo_ and DropDown_ fields, so they can be stored in the ComboBoxNC arrays
    ''' declared at the end of the class.
    ''' </summary>
    Friend WithEvents ComboBoxNC4 As Global.Controls.ComboBoxNC
    Friend WithEvents ComboBoxNC5 As Global.Controls.ComboBoxNC
    Friend WithEvents ComboBoxNC6 As Global.Controls.ComboBoxNC
    Friend WithEvents ComboBoxNC7 As Global.Controls.ComboBoxNC
    ''' <summary>
    ''' Title and legend text controls come in groups of a Check_, a Combo_, a font Btn_ and,
    ''' further down, a Shift Btn_ sharing one suffix, such as TitleTop1 or TitleBottom2. The group
    ''' for TitleLeft and TitleRight is declared far below, near the tick-mark buttons.
    ''' </summary>
    Friend WithEvents Combo_Legend As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_LegendFont As Global.Controls.ButtonNC
    Friend WithEvents Btn_TitleTop1Font As Global.Controls.ButtonNC
    Friend WithEvents Check_Legend As Global.Controls.CheckBoxNC
    Friend WithEvents Check_TitleTop1 As Global.Controls.CheckBoxNC
    Friend WithEvents Btn_TitleBottom2Font As Global.Controls.ButtonNC
    Friend WithEvents Btn_TitleTop2Font As Global.Controls.ButtonNC
    Friend WithEvents Combo_TitleBottom2 As Global.Controls.ComboBoxNC
    Friend WithEvents Check_TitleTop2 As Global.Controls.CheckBoxNC
    Friend WithEvents Combo_TitleBottom1 As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_TitleTop2 As Global.Controls.ComboBoxNC
    Friend WithEvents Check_TitleBottom2 As Global.Controls.CheckBoxNC
    Friend WithEvents Check_TitleBottom1 As Global.Controls.CheckBoxNC
    Friend WithEvents Combo_TitleTop1 As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_TitleBottom1Font As Global.Controls.ButtonNC
    ''' <summary>
    ''' SplitButton is a different control type from ButtonNC. Code that loops over buttons must
    ''' check for both types, and the SymbolButtons array at the end of the class accepts only
    ''' SplitButton.
    ''' </summary>
    Friend WithEvents Btn_InteriorFill As Global.Controls.SplitButton
    Friend WithEvents Btn_BackgroundFill As Global.Controls.SplitButton
    Friend WithEvents Check_BoxPlotHort As Global.Controls.CheckBoxNC
    Friend WithEvents Check_BoxPlotVert As Global.Controls.CheckBoxNC
    Friend WithEvents Check_MajorGridX As Global.Controls.CheckBoxNC
    Friend WithEvents Check_MinorGridX As Global.Controls.CheckBoxNC
    Friend WithEvents Check_Line1Hort As Global.Controls.CheckBoxNC
    Friend WithEvents Check_Line2Vert As Global.Controls.CheckBoxNC
    Friend WithEvents Check_MajorGridY As Global.Controls.CheckBoxNC
    Friend WithEvents Check_Line1Vert As Global.Controls.CheckBoxNC
    Friend WithEvents Check_MinorGridY As Global.Controls.CheckBoxNC
    Friend WithEvents Check_Line2Hort As Global.Controls.CheckBoxNC
    Friend WithEvents Check_DataBarsLeft As Global.Controls.CheckBoxNC
    Friend WithEvents Check_DataBarsRight As Global.Controls.CheckBoxNC
    Friend WithEvents Check_DataBarsTop As Global.Controls.CheckBoxNC
    Friend WithEvents Check_DataBarsBottom As Global.Controls.CheckBoxNC
    Friend WithEvents Check_DataTicksLeft As Global.Controls.CheckBoxNC
    Friend WithEvents Check_DataLinesLeft As Global.Controls.CheckBoxNC
    Friend WithEvents Check_DataLinesTop As Global.Controls.CheckBoxNC
    Friend WithEvents Check_DotPlotHort As Global.Controls.CheckBoxNC
    Friend WithEvents Check_DotPlotVert As Global.Controls.CheckBoxNC
    Friend WithEvents Check_HMean As Global.Controls.CheckBoxNC
    Friend WithEvents Check_VMean As Global.Controls.CheckBoxNC
    ''' <summary>
    ''' Btn_Sym1 through Btn_Sym100 are each declared exactly once, one hundred SplitButton fields
    ''' in all. They are spread over several blocks whose order is not numeric; for example, 29 to
    ''' 36 come before 21 to 28. Only the names link a number to a position, since the declarations
    ''' carry no index of their own.
    ''' </summary>
    Friend WithEvents Btn_Sym2 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym1 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym10 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym9 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym8 As Global.Controls.SplitButton
    ''' <summary>
    ''' The LabelNC fields have numeric names that skip values and appear out of order; Label36 is
    ''' followed by Label41 and Label45. They share the LabelNC type, so any of them can be placed
    ''' in the _labelsArray field.
    ''' </summary>
    Friend WithEvents Label36 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym7 As Global.Controls.SplitButton
    Friend WithEvents Label41 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym6 As Global.Controls.SplitButton
    Friend WithEvents Label45 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym5 As Global.Controls.SplitButton
    Friend WithEvents Label37 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym4 As Global.Controls.SplitButton
    Friend WithEvents Label32 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym3 As Global.Controls.SplitButton
    Friend WithEvents Label33 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym20 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym19 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym18 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym17 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym16 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym15 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym14 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym13 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym12 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym11 As Global.Controls.SplitButton
    Friend WithEvents Check_DataLinesRight As Global.Controls.CheckBoxNC
    Friend WithEvents Check_DataLinesBottom As Global.Controls.CheckBoxNC
    Friend WithEvents Btn_LeftAxisLabelFont As Global.Controls.ButtonNC
    Friend WithEvents Combo_LeftLabel As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_TopAxisLabelFont As Global.Controls.ButtonNC
    Friend WithEvents Combo_TopLabel As Global.Controls.ComboBoxNC
    Friend WithEvents Check_BottomLabel As Global.Controls.CheckBoxNC
    Friend WithEvents Check_RightLabel As Global.Controls.CheckBoxNC
    Friend WithEvents Check_LeftLabel As Global.Controls.CheckBoxNC
    Friend WithEvents Check_RightLine As Global.Controls.CheckBoxNC
    Friend WithEvents Check_LeftLine As Global.Controls.CheckBoxNC
    Friend WithEvents Btn_TopMinorTick As Global.Controls.ButtonNC
    Friend WithEvents Btn_TopMajorTick As Global.Controls.ButtonNC
    Friend WithEvents Btn_LeftMajorTick As Global.Controls.ButtonNC
    Friend WithEvents Btn_LeftMinorTick As Global.Controls.ButtonNC
    ''' <summary>
    ''' The four DropDown_…Decimals combo boxes (Left, Bottom, Right, Top) have the same type as the
    ''' text combos. Whatever they hold reaches code as combo text or a selected index, not as a
    ''' number, so numeric use needs a conversion.
    ''' </summary>
    Friend WithEvents DropDown_LeftDecimals As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_LeftRefLabFont As Global.Controls.ButtonNC
    Friend WithEvents DropDown_BottomDecimals As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_BottomRefLabFont As Global.Controls.ButtonNC
    Friend WithEvents Btn_DataTicksTop As Global.Controls.ButtonNC
    Friend WithEvents Check_DataTicksTop As Global.Controls.CheckBoxNC
    Friend WithEvents Btn_DataTicksLeft As Global.Controls.ButtonNC
    Friend WithEvents Check_DataTicksRight As Global.Controls.CheckBoxNC
    Friend WithEvents Check_DataTicksBottom As Global.Controls.CheckBoxNC
    Friend WithEvents Label19 As Global.Controls.LabelNC
    Friend WithEvents Label17 As Global.Controls.LabelNC
    Friend WithEvents Label25 As Global.Controls.LabelNC
    Friend WithEvents Label28 As Global.Controls.LabelNC
    Friend WithEvents Label29 As Global.Controls.LabelNC
    Friend WithEvents Label30 As Global.Controls.LabelNC
    Friend WithEvents Label35 As Global.Controls.LabelNC
    Friend WithEvents Label91 As Global.Controls.LabelNC
    Friend WithEvents Label92 As Global.Controls.LabelNC
    Friend WithEvents Label93 As Global.Controls.LabelNC
    Friend WithEvents Label31 As Global.Controls.LabelNC
    Friend WithEvents Label34 As Global.Controls.LabelNC
    Friend WithEvents Label38 As Global.Controls.LabelNC
    Friend WithEvents Label39 As Global.Controls.LabelNC
    Friend WithEvents Label55 As Global.Controls.LabelNC
    Friend WithEvents Label57 As Global.Controls.LabelNC
    Friend WithEvents Label58 As Global.Controls.LabelNC
    Friend WithEvents Label59 As Global.Controls.LabelNC
    Friend WithEvents Label60 As Global.Controls.LabelNC
    Friend WithEvents Label61 As Global.Controls.LabelNC
    Friend WithEvents Label62 As Global.Controls.LabelNC
    Friend WithEvents Label63 As Global.Controls.LabelNC
    ''' <summary>
    ''' This block starts one of the eight-button groups of Btn_Sym fields (29 to 36). It is
    ''' followed by a block of eight LabelNC fields, and the same pattern of eight split buttons and
    ''' then eight labels repeats several times below.
    ''' </summary>
    Friend WithEvents Btn_Sym30 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym36 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym31 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym35 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym29 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym32 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym34 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym33 As Global.Controls.SplitButton
    Friend WithEvents Label27 As Global.Controls.LabelNC
    Friend WithEvents Label40 As Global.Controls.LabelNC
    Friend WithEvents Label46 As Global.Controls.LabelNC
    Friend WithEvents Label48 As Global.Controls.LabelNC
    Friend WithEvents Label49 As Global.Controls.LabelNC
    Friend WithEvents Label52 As Global.Controls.LabelNC
    Friend WithEvents Label53 As Global.Controls.LabelNC
    Friend WithEvents Label54 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym22 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym28 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym23 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym27 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym21 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym24 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym26 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym25 As Global.Controls.SplitButton
    Friend WithEvents Label88 As Global.Controls.LabelNC
    Friend WithEvents Label89 As Global.Controls.LabelNC
    Friend WithEvents Label90 As Global.Controls.LabelNC
    Friend WithEvents Label94 As Global.Controls.LabelNC
    Friend WithEvents Label95 As Global.Controls.LabelNC
    Friend WithEvents Label96 As Global.Controls.LabelNC
    Friend WithEvents Label97 As Global.Controls.LabelNC
    Friend WithEvents Label98 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym78 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym84 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym79 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym83 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym77 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym80 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym82 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym81 As Global.Controls.SplitButton
    Friend WithEvents Label99 As Global.Controls.LabelNC
    Friend WithEvents Label100 As Global.Controls.LabelNC
    Friend WithEvents Label101 As Global.Controls.LabelNC
    Friend WithEvents Label102 As Global.Controls.LabelNC
    Friend WithEvents Label103 As Global.Controls.LabelNC
    Friend WithEvents Label105 As Global.Controls.LabelNC
    Friend WithEvents Label106 As Global.Controls.LabelNC
    Friend WithEvents Label110 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym70 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym76 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym71 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym75 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym69 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym72 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym74 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym73 As Global.Controls.SplitButton
    Friend WithEvents Label112 As Global.Controls.LabelNC
    Friend WithEvents Label114 As Global.Controls.LabelNC
    Friend WithEvents Label115 As Global.Controls.LabelNC
    Friend WithEvents Label116 As Global.Controls.LabelNC
    Friend WithEvents Label117 As Global.Controls.LabelNC
    Friend WithEvents Label119 As Global.Controls.LabelNC
    Friend WithEvents Label120 As Global.Controls.LabelNC
    Friend WithEvents Label121 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym62 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym68 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym63 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym67 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym61 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym64 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym66 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym65 As Global.Controls.SplitButton
    Friend WithEvents Label64 As Global.Controls.LabelNC
    Friend WithEvents Label65 As Global.Controls.LabelNC
    Friend WithEvents Label66 As Global.Controls.LabelNC
    Friend WithEvents Label67 As Global.Controls.LabelNC
    Friend WithEvents Label68 As Global.Controls.LabelNC
    Friend WithEvents Label69 As Global.Controls.LabelNC
    Friend WithEvents Label70 As Global.Controls.LabelNC
    Friend WithEvents Label71 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym54 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym60 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym55 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym59 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym53 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym56 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym58 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym57 As Global.Controls.SplitButton
    Friend WithEvents Label72 As Global.Controls.LabelNC
    Friend WithEvents Label73 As Global.Controls.LabelNC
    Friend WithEvents Label74 As Global.Controls.LabelNC
    Friend WithEvents Label75 As Global.Controls.LabelNC
    Friend WithEvents Label76 As Global.Controls.LabelNC
    Friend WithEvents Label77 As Global.Controls.LabelNC
    Friend WithEvents Label78 As Global.Controls.LabelNC
    Friend WithEvents Label79 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym46 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym52 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym47 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym51 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym45 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym48 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym50 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym49 As Global.Controls.SplitButton
    Friend WithEvents Label80 As Global.Controls.LabelNC
    Friend WithEvents Label81 As Global.Controls.LabelNC
    Friend WithEvents Label82 As Global.Controls.LabelNC
    Friend WithEvents Label83 As Global.Controls.LabelNC
    Friend WithEvents Label84 As Global.Controls.LabelNC
    Friend WithEvents Label85 As Global.Controls.LabelNC
    Friend WithEvents Label86 As Global.Controls.LabelNC
    Friend WithEvents Label87 As Global.Controls.LabelNC
    Friend WithEvents Btn_Sym38 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym44 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym39 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym43 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym37 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym40 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym42 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym41 As Global.Controls.SplitButton
    ''' <summary>
    ''' Btn_Sym85 through Btn_Sym100 are declared here without labels between them. This breaks the
    ''' eight-buttons, eight-labels rhythm of the blocks above.
    ''' </summary>
    Friend WithEvents Btn_Sym90 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym96 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym91 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym95 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym89 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym92 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym94 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym93 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym88 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym87 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym86 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym85 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym100 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym99 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym98 As Global.Controls.SplitButton
    Friend WithEvents Btn_Sym97 As Global.Controls.SplitButton
    ''' <summary>
    ''' TabPage_5, TabPage_3 and their panels are declared here, away from the other tab pages. The
    ''' declaration order of these fields does not give the tab order.
    ''' </summary>
    Friend WithEvents TabPage_5 As System.Windows.Forms.TabPage
    Friend WithEvents TabButton_11 As Global.Controls.ButtonOrange
    Friend WithEvents TabPanel_5 As Global.Controls.PanelLabelTop
    Friend WithEvents TabPage_3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_3 As Global.Controls.PanelLabelTop
    ''' <summary>
    ''' The axis check boxes come in groups for the four sides (Left, Right, Top, Bottom):
    ''' MajorTicks, MinorTicks and TickLabels, plus the Line and Label boxes above and below. The
    ''' Top and Bottom members of each group sit next to each other in this list.
    ''' </summary>
    Friend WithEvents Check_MajorTicksRight As Global.Controls.CheckBoxNC
    Friend WithEvents Check_MajorTicksLeft As Global.Controls.CheckBoxNC
    Friend WithEvents Check_MinorTicksRight As Global.Controls.CheckBoxNC
    Friend WithEvents Check_MinorTicksLeft As Global.Controls.CheckBoxNC
    Friend WithEvents Check_TickLabelsRight As Global.Controls.CheckBoxNC
    Friend WithEvents Check_TickLabelsLeft As Global.Controls.CheckBoxNC
    Friend WithEvents Check_BottomLine As Global.Controls.CheckBoxNC
    Friend WithEvents Check_TopLine As Global.Controls.CheckBoxNC
    Friend WithEvents Check_TickLabelsBottom As Global.Controls.CheckBoxNC
    Friend WithEvents Check_TickLabelsTop As Global.Controls.CheckBoxNC
    Friend WithEvents Check_MajorTicksBottom As Global.Controls.CheckBoxNC
    Friend WithEvents Check_MajorTicksTop As Global.Controls.CheckBoxNC
    Friend WithEvents Check_MinorTicksBottom As Global.Controls.CheckBoxNC
    Friend WithEvents Check_MinorTicksTop As Global.Controls.CheckBoxNC
    Friend WithEvents Check_TopLabel As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC19 As Global.Controls.PanelNC
    ''' <summary>
    ''' Axis lines, grid lines and the two reference lines per direction each use a SplitButton. The
    ''' Check_ boxes that pair with them by name, such as Check_Line1Hort, are declared in the
    ''' earlier block of CheckBoxNC fields.
    ''' </summary>
    Friend WithEvents Btn_LeftAxisLine As Global.Controls.SplitButton
    Friend WithEvents Btn_BottomAxisLine As Global.Controls.SplitButton
    Friend WithEvents Btn_Line2Vert As Global.Controls.SplitButton
    Friend WithEvents Btn_Line1Vert As Global.Controls.SplitButton
    Friend WithEvents Btn_GridMinorV As Global.Controls.SplitButton
    Friend WithEvents Btn_GridMajorV As Global.Controls.SplitButton
    Friend WithEvents Btn_Line2Hort As Global.Controls.SplitButton
    Friend WithEvents Btn_Line1Hort As Global.Controls.SplitButton
    Friend WithEvents Btn_GridMinorH As Global.Controls.SplitButton
    Friend WithEvents Btn_GridMajorH As Global.Controls.SplitButton
    ''' <summary>
    ''' Each fitted-curve option has two ButtonNC fields, a plain one and one ending in Est, for
    ''' LinReg, Connect, Spline, MedSmooth, LOESS, PolyFit, CLM and CLI. HMean, VMean and Residuals
    ''' have only the plain button.
    ''' </summary>
    Friend WithEvents Btn_LinRegEst As Global.Controls.ButtonNC
    Friend WithEvents Btn_LinReg As Global.Controls.ButtonNC
    Friend WithEvents Btn_HMean As Global.Controls.ButtonNC
    Friend WithEvents Btn_VMean As Global.Controls.ButtonNC
    Friend WithEvents Btn_ConnectEst As Global.Controls.ButtonNC
    Friend WithEvents Btn_Connect As Global.Controls.ButtonNC
    Friend WithEvents Btn_SplineEst As Global.Controls.ButtonNC
    Friend WithEvents Btn_Spline As Global.Controls.ButtonNC
    Friend WithEvents Btn_MedSmoothEst As Global.Controls.ButtonNC
    Friend WithEvents Btn_MedSmooth As Global.Controls.ButtonNC
    Friend WithEvents Btn_LOESSEst As Global.Controls.ButtonNC
    Friend WithEvents Btn_LOESS As Global.Controls.ButtonNC
    Friend WithEvents Btn_PolyFitEst As Global.Controls.ButtonNC
    Friend WithEvents Btn_PolyFit As Global.Controls.ButtonNC
    Friend WithEvents Btn_CLMEst As Global.Controls.ButtonNC
    Friend WithEvents Btn_CLM As Global.Controls.ButtonNC
    Friend WithEvents Btn_CLIEst As Global.Controls.ButtonNC
    Friend WithEvents Btn_CLI As Global.Controls.ButtonNC
    Friend WithEvents Btn_Residuals As Global.Controls.ButtonNC
    Friend WithEvents Btn_NewSP As Global.Controls.ButtonNC
    Friend WithEvents Btn_MakeScatPlot As Global.Controls.ButtonNC
    Friend WithEvents Btn_TopLabelShift As Global.Controls.ButtonNC
    Friend WithEvents Btn_LeftLabelShift As Global.Controls.ButtonNC
    Friend WithEvents Btn_TitleBottom2Shift As Global.Controls.ButtonNC
    Friend WithEvents Btn_TitleTop1Shift As Global.Controls.ButtonNC
    Friend WithEvents Btn_TitleBottom1Shift As Global.Controls.ButtonNC
    Friend WithEvents Btn_TitleTop2Shift As Global.Controls.ButtonNC
    Friend WithEvents Btn_LeftRefLabShift As Global.Controls.ButtonNC
    Friend WithEvents Btn_BottomRefLabShift As Global.Controls.ButtonNC
    Friend WithEvents Btn_LegendShift As Global.Controls.ButtonNC
    Friend WithEvents HeadingUnderline11 As Global.Controls.HeadingUnderline
    Friend WithEvents Btn_BottomLabelShift As Global.Controls.ButtonNC
    Friend WithEvents Combo_BottomLabel As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_BottomAxisLabelFont As Global.Controls.ButtonNC
    Friend WithEvents Btn_RightLabelShift As Global.Controls.ButtonNC
    Friend WithEvents Combo_RightLabel As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_RightAxisLabelFont As Global.Controls.ButtonNC
    Friend WithEvents Btn_RightAxisLine As Global.Controls.SplitButton
    Friend WithEvents Btn_TopAxisLine As Global.Controls.SplitButton
    Friend WithEvents Btn_RightRefLabShift As Global.Controls.ButtonNC
    Friend WithEvents DropDown_RightDecimals As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_RightRefLabFont As Global.Controls.ButtonNC
    Friend WithEvents Btn_TopRefLabShift As Global.Controls.ButtonNC
    Friend WithEvents Label158 As Global.Controls.LabelNC
    Friend WithEvents DropDown_TopDecimals As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_TopRefLabFont As Global.Controls.ButtonNC
    Friend WithEvents Btn_RightMinorTick As Global.Controls.ButtonNC
    Friend WithEvents Btn_RightMajorTick As Global.Controls.ButtonNC
    Friend WithEvents Btn_BottomMinorTick As Global.Controls.ButtonNC
    Friend WithEvents Btn_BottomMajorTick As Global.Controls.ButtonNC
    Friend WithEvents Btn_TitleRight2Shift As Global.Controls.ButtonNC
    Friend WithEvents Combo_TitleRight2 As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_TitleRight2Font As Global.Controls.ButtonNC
    Friend WithEvents Btn_TitleRight1Shift As Global.Controls.ButtonNC
    Friend WithEvents Combo_TitleRight1 As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_TitleRight1Font As Global.Controls.ButtonNC
    Friend WithEvents Check_TitleRight1 As Global.Controls.CheckBoxNC
    Friend WithEvents Check_TitleRight2 As Global.Controls.CheckBoxNC
    Friend WithEvents Btn_TitleLeft2Shift As Global.Controls.ButtonNC
    Friend WithEvents Combo_TitleLeft2 As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_TitleLeft2Font As Global.Controls.ButtonNC
    Friend WithEvents Btn_TitleLeft1Shift As Global.Controls.ButtonNC
    Friend WithEvents Combo_TitleLeft1 As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_TitleLeft1Font As Global.Controls.ButtonNC
    Friend WithEvents Check_TitleLeft1 As Global.Controls.CheckBoxNC
    Friend WithEvents Check_TitleLeft2 As Global.Controls.CheckBoxNC
    Friend WithEvents Panel12 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline14 As Global.Controls.HeadingUnderline
    Friend WithEvents Label146 As Global.Controls.LabelNC
    Friend WithEvents Label151 As Global.Controls.LabelNC
    Friend WithEvents Label160 As Global.Controls.LabelNC
    Friend WithEvents Label161 As Global.Controls.LabelNC
    ''' <summary>
    ''' Spin_BorderTop, Spin_BorderBottom, Spin_BorderRight and Spin_BorderLeft are four separate
    ''' SpinBoxNC controls with no link between them in these declarations. Keeping them consistent
    ''' is up to the code that reads and writes them.
    ''' </summary>
    Friend WithEvents Spin_BorderTop As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_BorderBottom As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_BorderRight As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_BorderLeft As Global.Controls.SpinBoxNC
    Friend WithEvents TabButton_12 As Global.Controls.ButtonOrange
    Friend WithEvents TabPage_12 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_12 As Global.Controls.PanelLabelTop
    Friend WithEvents PanelBlueBorder3 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC40 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline17 As Global.Controls.HeadingUnderline
    Friend WithEvents LabelNC29 As Global.Controls.LabelNC
    Friend WithEvents LabelNC30 As Global.Controls.LabelNC
    Friend WithEvents LabelNC31 As Global.Controls.LabelNC
    Friend WithEvents LabelNC34 As Global.Controls.LabelNC
    Friend WithEvents PanelNC10 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline12 As Global.Controls.HeadingUnderline
    Friend WithEvents LabelNC6 As Global.Controls.LabelNC
    Friend WithEvents PanelNC37 As Global.Controls.PanelNC
    Friend WithEvents PanelNC32 As Global.Controls.PanelNC
    Friend WithEvents PanelNC31 As Global.Controls.PanelNC
    Friend WithEvents PanelNC28 As Global.Controls.PanelNC
    Friend WithEvents PanelNC15 As Global.Controls.PanelNC
    Friend WithEvents PanelNC8 As Global.Controls.PanelNC
    Friend WithEvents PanelNC39 As Global.Controls.PanelNC
    Friend WithEvents PanelNC38 As Global.Controls.PanelNC
    Friend WithEvents PanelNC36 As Global.Controls.PanelNC
    Friend WithEvents PanelNC26 As Global.Controls.PanelNC
    Friend WithEvents PanelNC25 As Global.Controls.PanelNC
    Friend WithEvents PanelNC14 As Global.Controls.PanelNC
    Friend WithEvents PanelNC44 As Global.Controls.PanelNC
    Friend WithEvents PanelNC42 As Global.Controls.PanelNC
    Friend WithEvents PanelNC47 As Global.Controls.PanelNC
    Friend WithEvents PanelNC46 As Global.Controls.PanelNC
    Friend WithEvents PanelNC52 As Global.Controls.PanelNC
    Friend WithEvents PanelNC51 As Global.Controls.PanelNC
    Friend WithEvents PanelNC50 As Global.Controls.PanelNC
    Friend WithEvents PanelNC49 As Global.Controls.PanelNC
    Friend WithEvents PanelNC54 As Global.Controls.PanelNC
    Friend WithEvents PanelNC53 As Global.Controls.PanelNC
    Friend WithEvents PanelNC61 As Global.Controls.PanelNC
    Friend WithEvents PanelNC62 As Global.Controls.PanelNC
    Friend WithEvents PanelNC65 As Global.Controls.PanelNC
    Friend WithEvents PanelNC64 As Global.Controls.PanelNC
    Friend WithEvents PanelNC63 As Global.Controls.PanelNC
    Friend WithEvents TabButton_15 As Global.Controls.ButtonOrange
    Friend WithEvents TabButton_14 As Global.Controls.ButtonOrange
    Friend WithEvents TabButton_13 As Global.Controls.ButtonOrange
    Friend WithEvents TabPage_13 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_14 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_15 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_13 As Global.Controls.PanelLabelTop
    Friend WithEvents TabPanel_14 As Global.Controls.PanelLabelTop
    Friend WithEvents TabPanel_15 As Global.Controls.PanelLabelTop
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline5 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC3 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline15 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC23 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline19 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC48 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline22 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC69 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline26 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC74 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline29 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC5 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline36 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC77 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline37 As Global.Controls.HeadingUnderline
    Friend WithEvents TabButton_16 As Global.Controls.ButtonOrange
    Friend WithEvents TabPage_16 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_16 As Global.Controls.PanelLabelTop
    Friend WithEvents LabelNC10 As Global.Controls.LabelNC
    Friend WithEvents PanelNC106 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline46 As Global.Controls.HeadingUnderline
    Friend WithEvents LabelNC11 As Global.Controls.LabelNC
    Friend WithEvents LabelNC16 As Global.Controls.LabelNC
    Friend WithEvents HeadingUnderline42 As Global.Controls.HeadingUnderline
    ''' <summary>
    ''' Three transparency spin boxes are declared: interior, background and legend
    ''' (Spin_LegendTransparency, further down). Each is an independent control of the same type.
    ''' </summary>
    Friend WithEvents Spin_IntTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_BGTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents Label20 As Global.Controls.LabelNC
    Friend WithEvents HeadingUnderline44 As Global.Controls.HeadingUnderline
    Friend WithEvents Label162 As Global.Controls.LabelNC
    Friend WithEvents Label163 As Global.Controls.LabelNC
    Friend WithEvents HeadingUnderline43 As Global.Controls.HeadingUnderline
    Friend WithEvents Check_LegendFrame As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC107 As Global.Controls.PanelNC
    Friend WithEvents Btn_LegendFrame As Global.Controls.SplitButton
    Friend WithEvents Spin_LegendTransparency As Global.Controls.SpinBoxNC
    Friend WithEvents Label157 As Global.Controls.LabelNC
    Friend WithEvents Btn_LegendFill As Global.Controls.SplitButton
    Friend WithEvents Check_LegendFill As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC109 As Global.Controls.PanelNC
    ''' <summary>
    ''' ContextMenuStrip1 and ContextMenuStrip2 are framework context menus. A ContextMenuStrip
    ''' shows only when attached to a control's ContextMenuStrip property or opened explicitly with
    ''' Show.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' TMS6_1 through TMS6_11 are eleven ToolStripMenuItem fields numbered in sequence. Their
    ''' prefix is TMS, while the second set of items further down uses TSM. A search for one prefix
    ''' will not find the other.
    ''' </summary>
    Friend WithEvents TMS6_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS6_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS6_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS6_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS6_5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS6_6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS6_7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS6_8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS6_9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS6_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS6_11 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Spin_LegendShiftH and Spin_LegendShiftV are declared next to Spin_DataWidth and
    ''' Spin_DataHeight. All four are SpinBoxNC controls, so their values come from the spin box
    ''' type, not from a text parse.
    ''' </summary>
    Friend WithEvents Spin_LegendShiftH As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_LegendShiftV As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_DataWidth As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_DataHeight As Global.Controls.SpinBoxNC
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' TSM2_1 through TSM2_11 are another eleven ToolStripMenuItem fields. A ToolStripMenuItem
    ''' raises Click on the UI thread when chosen, and it can be owned by only one ToolStrip at a
    ''' time.
    ''' </summary>
    Friend WithEvents TSM2_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM2_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM2_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM2_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM2_5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM2_6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM2_7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM2_8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM2_9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM2_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM2_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Spin_LegendMarginLeft As Global.Controls.SpinBoxNC
    Friend WithEvents Label167 As Global.Controls.LabelNC
    Friend WithEvents Panel7 As Global.Controls.PanelNC
    Friend WithEvents Spin_ExNumGroups As Global.Controls.SpinBoxNC
    Friend WithEvents HeadingUnderline50 As Global.Controls.HeadingUnderline
    Friend WithEvents Label169 As Global.Controls.LabelNC
    Friend WithEvents Panel8 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline51 As Global.Controls.HeadingUnderline
    ''' <summary>
    ''' Three TabControlNC fields exist: TabControlNC1 here, TabControlNC3 further down and
    ''' TabControlNC2 near the axis-scale controls. Their numbers do not follow declaration order.
    ''' </summary>
    Friend WithEvents TabControlNC1 As Global.Controls.TabControlNC
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents PanelNC111 As Global.Controls.PanelNC
    ''' <summary>
    ''' Radio_1 through Radio_21 are declared here out of numeric order, and Radio_22 through
    ''' Radio_25 are declared far below, giving twenty-five RadioButtonNC fields in all. Grouping of
    ''' radio buttons depends on which container each one is placed in, not on its number.
    ''' </summary>
    Friend WithEvents Radio_5 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_14 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_9 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_4 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_18 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_13 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_8 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_21 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_20 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_19 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_3 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_2 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_1 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_17 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_16 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_15 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_12 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_11 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_10 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_7 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_6 As Global.Controls.RadioButtonNC
    ''' <summary>
    ''' RectangleShape comes from the Visual Basic Power Packs library. A Power Packs shape is drawn
    ''' only when it is hosted in a ShapeContainer, not when it is added straight to an ordinary
    ''' control collection.
    ''' </summary>
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents PanelNC115 As Global.Controls.PanelNC
    Friend WithEvents Spin_GLabelSymbolSizeI As Global.Controls.SpinBoxNC
    Friend WithEvents Btn_GLabelFontI As Global.Controls.ButtonNC
    Friend WithEvents PanelNC120 As Global.Controls.PanelNC
    Friend WithEvents TabControlNC3 As Global.Controls.TabControlNC
    Friend WithEvents PanelNC121 As Global.Controls.PanelNC
    ''' <summary>
    ''' TabPage12, TabPage13 and TabPage14 have no underscore, unlike TabPage_12 through TabPage_16.
    ''' They are different TabPage objects, and confusing the two spellings would address the wrong
    ''' page.
    ''' </summary>
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC122 As Global.Controls.PanelNC
    Friend WithEvents PanelNC123 As Global.Controls.PanelNC
    Friend WithEvents TabPage13 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage14 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC126 As Global.Controls.PanelNC
    Friend WithEvents PanelNC125 As Global.Controls.PanelNC
    Friend WithEvents PanelNC127 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline25 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC128 As Global.Controls.PanelNC
    ''' <summary>
    ''' TextBox_RefLineX1, Y1, X2 and Y2 are four separate text boxes declared out of order (Y2, X2,
    ''' Y1, X1). Their contents are free text, so any coordinate read from them must be converted,
    ''' and that conversion can fail on empty or non-numeric entries.
    ''' </summary>
    Friend WithEvents TextBox_RefLineY2 As Global.Controls.TextBoxNC
    Friend WithEvents LabelNC38 As Global.Controls.LabelNC
    Friend WithEvents TextBox_RefLineX2 As Global.Controls.TextBoxNC
    Friend WithEvents LabelNC43 As Global.Controls.LabelNC
    Friend WithEvents TextBox_RefLineY1 As Global.Controls.TextBoxNC
    Friend WithEvents LabelNC44 As Global.Controls.LabelNC
    Friend WithEvents TextBox_RefLineX1 As Global.Controls.TextBoxNC
    Friend WithEvents Btn_RefLine As Global.Controls.SplitButton
    Friend WithEvents Btn_AddLine As Global.Controls.ButtonNC
    Friend WithEvents LabelNC2 As Global.Controls.LabelNC
    Friend WithEvents LabelNC3 As Global.Controls.LabelNC
    Friend WithEvents LabelNC14 As Global.Controls.LabelNC
    Friend WithEvents LabelNC47 As Global.Controls.LabelNC
    Friend WithEvents LabelNC48 As Global.Controls.LabelNC
    Friend WithEvents LabelNC49 As Global.Controls.LabelNC
    Friend WithEvents LabelNC46 As Global.Controls.LabelNC
    Friend WithEvents PanelNC129 As Global.Controls.PanelNC
    Friend WithEvents Btn_AddComment As Global.Controls.ButtonNC
    Friend WithEvents PanelNC131 As Global.Controls.PanelNC
    Friend WithEvents Btn_CommentFont As Global.Controls.ButtonNC
    Friend WithEvents TextBox_Comment As Global.Controls.TextBoxNC
    ''' <summary>
    ''' The comment location is entered through two text boxes, horizontal and vertical. Angle and
    ''' shift come from spin boxes, so only the location fields need text-to-number conversion.
    ''' </summary>
    Friend WithEvents TextBox_CommentLocationH As Global.Controls.TextBoxNC
    Friend WithEvents TextBox_CommentLocationV As Global.Controls.TextBoxNC
    Friend WithEvents Spin_CommentAngle As Global.Controls.SpinBoxNC
    Friend WithEvents Label170 As Global.Controls.LabelNC
    Friend WithEvents Spin_CommentShiftV As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_CommentShiftH As Global.Controls.SpinBoxNC
    Friend WithEvents Label172 As Global.Controls.LabelNC
    Friend WithEvents Btn_AddSymbol As Global.Controls.ButtonNC
    Friend WithEvents PanelNC73 As Global.Controls.PanelNC
    Friend WithEvents LabelNC50 As Global.Controls.LabelNC
    Friend WithEvents LabelNC51 As Global.Controls.LabelNC
    Friend WithEvents TextBox_RefSymbolY As Global.Controls.TextBoxNC
    Friend WithEvents LabelNC53 As Global.Controls.LabelNC
    Friend WithEvents TextBox_RefSymbolX As Global.Controls.TextBoxNC
    Friend WithEvents LabelNC55 As Global.Controls.LabelNC
    Friend WithEvents LabelNC57 As Global.Controls.LabelNC
    Friend WithEvents LabelNC59 As Global.Controls.LabelNC
    Friend WithEvents Btn_RefSym As Global.Controls.SplitButton
    Friend WithEvents HeadingUnderline54 As Global.Controls.HeadingUnderline
    Friend WithEvents Label176 As Global.Controls.LabelNC
    Friend WithEvents Btn_Open As Global.Controls.ButtonNC
    Friend WithEvents TextBox_GLabelText As Global.Controls.TextBoxNC
    Friend WithEvents Btn_GLabelFont As Global.Controls.ButtonNC
    Friend WithEvents Btn_GLabelShiftI As Global.Controls.ButtonNC
    Friend WithEvents TabPage16 As System.Windows.Forms.TabPage
    Friend WithEvents Btn_GLabelShift As Global.Controls.ButtonNC
    ''' <summary>
    ''' The group-label (GLabel) options use both a plain and an I-suffixed version of several
    ''' controls: Spin_GLabelSymbolSize with Spin_GLabelSymbolSizeI, and Btn_GLabelFont with
    ''' Btn_GLabelFontI. The same plain/I split is used for the TLabel, VLabel and SLabel controls
    ''' below.
    ''' </summary>
    Friend WithEvents Check_GLabelCustomLabel As Global.Controls.CheckBoxNC
    Friend WithEvents Check_GLabelCustomFont As Global.Controls.CheckBoxNC
    Friend WithEvents Check_GLabelCustomLayout As Global.Controls.CheckBoxNC
    Friend WithEvents Spin_GLabelSymbolSize As Global.Controls.SpinBoxNC
    Friend WithEvents DropDown_GLabelColorSource As Global.Controls.ComboBoxNC
    Friend WithEvents DropDown_GLabelTextSource As Global.Controls.ComboBoxNC
    Friend WithEvents Check_TLabelCustomLayout As Global.Controls.CheckBoxNC
    Friend WithEvents Check_TLabelCustomFont As Global.Controls.CheckBoxNC
    Friend WithEvents DropDown_TLabelWidthSource As Global.Controls.ComboBoxNC
    Friend WithEvents DropDown_TLabelColorSource As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_TLabelShift As Global.Controls.ButtonNC
    Friend WithEvents Btn_TLabelFont As Global.Controls.ButtonNC
    Friend WithEvents Spin_TLabelWidthI As Global.Controls.SpinBoxNC
    Friend WithEvents Btn_TLabelShiftI As Global.Controls.ButtonNC
    Friend WithEvents Btn_TLabelFontI As Global.Controls.ButtonNC
    Friend WithEvents Spin_TLabelLengthI As Global.Controls.SpinBoxNC
    Friend WithEvents Check_TLabelCustomLength As Global.Controls.CheckBoxNC
    Friend WithEvents Check_TLabelCustomWidth As Global.Controls.CheckBoxNC
    Friend WithEvents Spin_TLabelLength As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_TLabelWidth As Global.Controls.SpinBoxNC
    Friend WithEvents Combo_TrendLineLabel As Global.Controls.ComboBoxNC
    Friend WithEvents Label185 As Global.Controls.LabelNC
    Friend WithEvents TabPage17 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC78 As Global.Controls.PanelNC
    Friend WithEvents TabPage18 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC82 As Global.Controls.PanelNC
    Friend WithEvents PanelNC86 As Global.Controls.PanelNC
    Friend WithEvents PanelNC85 As Global.Controls.PanelNC
    Friend WithEvents PanelNC84 As Global.Controls.PanelNC
    Friend WithEvents PanelNC90 As Global.Controls.PanelNC
    Friend WithEvents PanelNC89 As Global.Controls.PanelNC
    Friend WithEvents PanelNC88 As Global.Controls.PanelNC
    Friend WithEvents PanelNC87 As Global.Controls.PanelNC
    Friend WithEvents PanelNC91 As Global.Controls.PanelNC
    Friend WithEvents PanelNC92 As Global.Controls.PanelNC
    Friend WithEvents Panel13 As Global.Controls.PanelNC
    Friend WithEvents Label202 As Global.Controls.LabelNC
    Friend WithEvents DropDown_VLabelColorSource As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_VLabelShift As Global.Controls.ButtonNC
    Friend WithEvents Btn_VLabelFont As Global.Controls.ButtonNC
    Friend WithEvents HeadingUnderline60 As Global.Controls.HeadingUnderline
    Friend WithEvents Panel16 As Global.Controls.PanelNC
    Friend WithEvents Label208 As Global.Controls.LabelNC
    Friend WithEvents DropDown_SLabelColorSource As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_SLabelShift As Global.Controls.ButtonNC
    Friend WithEvents Btn_SLabelFont As Global.Controls.ButtonNC
    Friend WithEvents HeadingUnderline63 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC79 As Global.Controls.PanelNC
    Friend WithEvents PanelNC81 As Global.Controls.PanelNC
    Friend WithEvents PanelNC83 As Global.Controls.PanelNC
    Friend WithEvents Spin_VLabelLengthI As Global.Controls.SpinBoxNC
    Friend WithEvents PanelNC93 As Global.Controls.PanelNC
    Friend WithEvents Spin_VLabelWidthI As Global.Controls.SpinBoxNC
    Friend WithEvents PanelNC94 As Global.Controls.PanelNC
    Friend WithEvents Btn_VLabelShiftI As Global.Controls.ButtonNC
    Friend WithEvents PanelNC95 As Global.Controls.PanelNC
    Friend WithEvents Btn_VLabelFontI As Global.Controls.ButtonNC
    Friend WithEvents Label186 As Global.Controls.LabelNC
    ''' <summary>
    ''' This block uses the prefix VLab while the neighbouring controls use VLabel, for example
    ''' Check_VLabCustomLength beside Spin_VLabelLengthI. The SLab check boxes below follow the same
    ''' shorter spelling. Searches must use both forms.
    ''' </summary>
    Friend WithEvents Check_VLabCustomLength As Global.Controls.CheckBoxNC
    Friend WithEvents Check_VLabCustomWidth As Global.Controls.CheckBoxNC
    Friend WithEvents Check_VLabCustomLayout As Global.Controls.CheckBoxNC
    Friend WithEvents Check_VLabCustomFont As Global.Controls.CheckBoxNC
    Friend WithEvents HeadingUnderline58 As Global.Controls.HeadingUnderline
    Friend WithEvents Panel11 As Global.Controls.PanelNC
    Friend WithEvents PanelNC96 As Global.Controls.PanelNC
    Friend WithEvents Spin_VLabelWidth As Global.Controls.SpinBoxNC
    Friend WithEvents Label192 As Global.Controls.LabelNC
    Friend WithEvents Spin_VLabelLength As Global.Controls.SpinBoxNC
    Friend WithEvents Label193 As Global.Controls.LabelNC
    Friend WithEvents LabelNC54 As Global.Controls.LabelNC
    Friend WithEvents DropDown_VLabelWidthSource As Global.Controls.ComboBoxNC
    Friend WithEvents HeadingUnderline59 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC98 As Global.Controls.PanelNC
    Friend WithEvents PanelNC99 As Global.Controls.PanelNC
    Friend WithEvents PanelNC102 As Global.Controls.PanelNC
    Friend WithEvents Btn_SLabelShiftI As Global.Controls.ButtonNC
    Friend WithEvents PanelNC119 As Global.Controls.PanelNC
    Friend WithEvents Btn_SLabelFontI As Global.Controls.ButtonNC
    Friend WithEvents Label205 As Global.Controls.LabelNC
    Friend WithEvents Check_SLabCustomLayout As Global.Controls.CheckBoxNC
    Friend WithEvents Check_SLabCustomFont As Global.Controls.CheckBoxNC
    Friend WithEvents HeadingUnderline62 As Global.Controls.HeadingUnderline
    Friend WithEvents Panel14 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline61 As Global.Controls.HeadingUnderline
    Friend WithEvents TextBox_ValueLineLabel As Global.Controls.TextBoxNC
    Friend WithEvents TextBox_RefSymbolLabel As Global.Controls.TextBoxNC
    Friend WithEvents Check_ShowByGroups As Global.Controls.CheckBoxNC
    Friend WithEvents Radio_25 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_24 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_23 As Global.Controls.RadioButtonNC
    Friend WithEvents Radio_22 As Global.Controls.RadioButtonNC
    Friend WithEvents Check_LegendSymbolDisplay As Global.Controls.CheckBoxNC
    Friend WithEvents Spin_LegendSpacingAfter As Global.Controls.SpinBoxNC
    Friend WithEvents Label216 As Global.Controls.LabelNC
    Friend WithEvents Spin_LegendSpacingBefore As Global.Controls.SpinBoxNC
    Friend WithEvents Label217 As Global.Controls.LabelNC
    Friend WithEvents PanelNC134 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline65 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC133 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline64 As Global.Controls.HeadingUnderline
    Friend WithEvents Label218 As Global.Controls.LabelNC
    Friend WithEvents Spin_LegendMarginRight As Global.Controls.SpinBoxNC
    Friend WithEvents Label219 As Global.Controls.LabelNC
    Friend WithEvents Label220 As Global.Controls.LabelNC
    Friend WithEvents Spin_LegendMarginTop As Global.Controls.SpinBoxNC
    Friend WithEvents PanelNC136 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline67 As Global.Controls.HeadingUnderline
    Friend WithEvents Spin_LegendMarginBottom As Global.Controls.SpinBoxNC
    Friend WithEvents Label224 As Global.Controls.LabelNC
    ''' <summary>
    ''' The legend settings are spread over many spin boxes for margins (outer Spin_LegendMargin…
    ''' and inner Spin_LegMargIn…), spacing and row gaps. There are also combo boxes for column
    ''' count and ordering, and a TextBox_LegendSeparator whose text is free-form.
    ''' </summary>
    Friend WithEvents DropDown_LegendTextOrder As Global.Controls.ComboBoxNC
    Friend WithEvents Spin_LegMargInBetweenColumns As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_LegMargInBottom As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_LegMargInTop As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_LegMargInRight As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_LegMargInLeft As Global.Controls.SpinBoxNC
    Friend WithEvents DropDown_LegendVertSpacingGrp As Global.Controls.ComboBoxNC
    Friend WithEvents DropDown_LegendUseSizeGrp As Global.Controls.ComboBoxNC
    Friend WithEvents DropDown_LegendDispSymGrp As Global.Controls.ComboBoxNC
    Friend WithEvents Check_GLabelCustomSize As Global.Controls.CheckBoxNC
    Friend WithEvents Check_LegendNewColValue As Global.Controls.CheckBoxNC
    Friend WithEvents Check_LegendNewColRefSym As Global.Controls.CheckBoxNC
    Friend WithEvents Check_LegendShowGroups As Global.Controls.CheckBoxNC
    Friend WithEvents Spin_SLabelSymbolSizeI As Global.Controls.SpinBoxNC
    Friend WithEvents Check_SLabelCustomSize As Global.Controls.CheckBoxNC
    Friend WithEvents DropDown_LegendDispSymRefSym As Global.Controls.ComboBoxNC
    Friend WithEvents DropDown_LegendUseSizeRefSym As Global.Controls.ComboBoxNC
    Friend WithEvents Spin_SLabelSymbolSize As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_LegendMargSymText As Global.Controls.SpinBoxNC
    Friend WithEvents DropDown_TLabelShowSymbols As Global.Controls.ComboBoxNC
    Friend WithEvents DropDown_LegendLabelOrder As Global.Controls.ComboBoxNC
    Friend WithEvents TextBox_LegendSeparator As Global.Controls.TextBoxNC
    Friend WithEvents DropDown_NumLegendColumns As Global.Controls.ComboBoxNC
    Friend WithEvents DropDown_LegendEntryOrder As Global.Controls.ComboBoxNC
    Friend WithEvents Check_LegendNewColGroup As Global.Controls.CheckBoxNC
    Friend WithEvents Check_LegendShowTitle2 As Global.Controls.CheckBoxNC
    Friend WithEvents Btn_Legend2Shift As Global.Controls.ButtonNC
    Friend WithEvents Combo_Legend2 As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_Legend2Font As Global.Controls.ButtonNC
    Friend WithEvents Check_LegendShowTitle As Global.Controls.CheckBoxNC
    Friend WithEvents Check_LegendNewColTrend As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC141 As Global.Controls.PanelNC
    ''' <summary>
    ''' Each legend section (group, trend, value, reference symbol) gets a PanelNC, a vertical-space
    ''' spin box and a check box, declared in that repeating order of panel, spin and check.
    ''' </summary>
    Friend WithEvents Spin_GLabVSpace As Global.Controls.SpinBoxNC
    Friend WithEvents Check_LegendVSpaceGroup As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC142 As Global.Controls.PanelNC
    Friend WithEvents Spin_TLabVSpace As Global.Controls.SpinBoxNC
    Friend WithEvents Check_LegendVSpaceTrend As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC143 As Global.Controls.PanelNC
    Friend WithEvents Spin_VLabVSpace As Global.Controls.SpinBoxNC
    Friend WithEvents Check_LegendVSpaceValue As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC144 As Global.Controls.PanelNC
    Friend WithEvents Spin_RLabVSpace As Global.Controls.SpinBoxNC
    Friend WithEvents Check_LegendVSpaceRefSym As Global.Controls.CheckBoxNC
    Friend WithEvents Label225 As Global.Controls.LabelNC
    Friend WithEvents Spin_LegendMargBetweenRows As Global.Controls.SpinBoxNC
    Friend WithEvents Label174 As Global.Controls.LabelNC
    ''' <summary>
    ''' The CheckedListBox controls keep an item's checked state separately from its selection.
    ''' Their ItemCheck event fires before the checked state changes, so a handler must read the new
    ''' state from the event arguments rather than from CheckedItems.
    ''' </summary>
    Friend WithEvents ListBox_TrendLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents ListBox_LegendExtraSymbols As System.Windows.Forms.CheckedListBox
    Friend WithEvents ListBox_LegendExtraLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents ListBox_GroupLegend As System.Windows.Forms.CheckedListBox
    Friend WithEvents PanelNC97 As Global.Controls.PanelNC
    Friend WithEvents Label177 As Global.Controls.LabelNC
    ''' <summary>
    ''' ListBox_ExtraLines, ListBox_ExtraSymbols and ListBox_Comment are CheckedListBox controls.
    ''' They sit beside Btn_DeleteLine, Btn_DeleteSymbol and Btn_DeleteComment declared below.
    ''' Removing an item from a CheckedListBox also discards its checked flag.
    ''' </summary>
    Friend WithEvents ListBox_ExtraLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents ListBox_ExtraSymbols As System.Windows.Forms.CheckedListBox
    Friend WithEvents ListBox_Comment As System.Windows.Forms.CheckedListBox
    Friend WithEvents PanelNC72 As Global.Controls.PanelNC
    Friend WithEvents PanelNC103 As Global.Controls.PanelNC
    ''' <summary>
    ''' Each legend section has a title made of a TextBox, a Check, a layout Btn and a font Btn. The
    ''' same four-control group repeats for the Group, Trend, Value and RefSym sections.
    ''' </summary>
    Friend WithEvents TextBox_LegendTitleGroup As Global.Controls.TextBoxNC
    Friend WithEvents Check_LegendTitleGroup As Global.Controls.CheckBoxNC
    Friend WithEvents Btn_LegendTitleLayoutGroup As Global.Controls.ButtonNC
    Friend WithEvents Btn_LegendTitleFontGroup As Global.Controls.ButtonNC
    Friend WithEvents PanelNC114 As Global.Controls.PanelNC
    Friend WithEvents Btn_LegendTitleLayoutTrend As Global.Controls.ButtonNC
    Friend WithEvents Btn_LegendTitleFontTrend As Global.Controls.ButtonNC
    Friend WithEvents TextBox_LegendTitleTrend As Global.Controls.TextBoxNC
    Friend WithEvents Check_LegendTitleTrend As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC118 As Global.Controls.PanelNC
    Friend WithEvents Btn_LegendTitleLayoutValue As Global.Controls.ButtonNC
    Friend WithEvents Btn_LegendTitleFontValue As Global.Controls.ButtonNC
    Friend WithEvents TextBox_LegendTitleValue As Global.Controls.TextBoxNC
    Friend WithEvents Check_LegendTitleValue As Global.Controls.CheckBoxNC
    Friend WithEvents Btn_LegendTitleLayoutRefSym As Global.Controls.ButtonNC
    Friend WithEvents Btn_LegendTitleFontRefSym As Global.Controls.ButtonNC
    Friend WithEvents TextBox_LegendTitleRefSym As Global.Controls.TextBoxNC
    Friend WithEvents Check_LegendTitleRefSym As Global.Controls.CheckBoxNC
    ''' <summary>
    ''' Btn_DataTicks…, Btn_DataRefLines… and Btn_DataBars… exist for all four sides. The
    ''' reference-line buttons use RefLines while the matching check boxes above use DataLines, so
    ''' the two are not named alike.
    ''' </summary>
    Friend WithEvents Btn_DataTicksBottom As Global.Controls.ButtonNC
    Friend WithEvents Btn_DataTicksRight As Global.Controls.ButtonNC
    Friend WithEvents Btn_DataRefLinesBottom As Global.Controls.ButtonNC
    Friend WithEvents Btn_DataRefLinesRight As Global.Controls.ButtonNC
    Friend WithEvents Btn_DataRefLinesTop As Global.Controls.ButtonNC
    Friend WithEvents Btn_DataRefLinesLeft As Global.Controls.ButtonNC
    Friend WithEvents Btn_DataBarsBottom As Global.Controls.ButtonNC
    Friend WithEvents Btn_DataBarsTop As Global.Controls.ButtonNC
    Friend WithEvents Btn_DataBarsLeft As Global.Controls.ButtonNC
    Friend WithEvents Btn_DataBarsRight As Global.Controls.ButtonNC
    Friend WithEvents Btn_SymbolChangeAll As Global.Controls.ButtonNC
    Friend WithEvents Btn_BoxPlotVert As Global.Controls.ButtonNC
    Friend WithEvents Btn_BoxPlotHort As Global.Controls.ButtonNC
    Friend WithEvents Btn_DotPlotHort As Global.Controls.ButtonNC
    Friend WithEvents Btn_DotPlotVert As Global.Controls.ButtonNC
    Friend WithEvents Btn_HistoHort As Global.Controls.ButtonNC
    Friend WithEvents Check_HistoVert As Global.Controls.CheckBoxNC
    Friend WithEvents Check_HistoHort As Global.Controls.CheckBoxNC
    Friend WithEvents Btn_HistoVert As Global.Controls.ButtonNC
    Friend WithEvents PanelNC59 As Global.Controls.PanelNC
    Friend WithEvents PanelNC155 As Global.Controls.PanelNC
    Friend WithEvents Btn_DTraceHort As Global.Controls.ButtonNC
    Friend WithEvents PanelNC156 As Global.Controls.PanelNC
    Friend WithEvents Btn_DTraceVert As Global.Controls.ButtonNC
    Friend WithEvents Check_DTraceVert As Global.Controls.CheckBoxNC
    Friend WithEvents Check_DTraceHort As Global.Controls.CheckBoxNC
    Friend WithEvents Panel21 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline7 As Global.Controls.HeadingUnderline
    Friend WithEvents Btn_OrderDownVert As Global.Controls.ButtonNC
    Friend WithEvents Btn_OrderUpVert As Global.Controls.ButtonNC
    ''' <summary>
    ''' The two ListBoxNC order lists (vertical and horizontal) each have an up button and a down
    ''' button. Nothing in these declarations limits how their items can move.
    ''' </summary>
    Friend WithEvents ListBox_BorderOrderVert As Global.Controls.ListBoxNC
    Friend WithEvents LabelNC37 As Global.Controls.LabelNC
    Friend WithEvents LabelNC39 As Global.Controls.LabelNC
    Friend WithEvents Btn_OrderDownHort As Global.Controls.ButtonNC
    Friend WithEvents Btn_OrderUpHort As Global.Controls.ButtonNC
    Friend WithEvents ListBox_BorderOrderHort As Global.Controls.ListBoxNC
    Friend WithEvents Label6 As Global.Controls.LabelNC
    ''' <summary>
    ''' The sunflower settings use a SplitButton for the petal line and four spin boxes for X, Y and
    ''' Z bins and the maximum petal count. Spin_SunZBins is declared after Spin_SunMaxPetals.
    ''' </summary>
    Friend WithEvents Btn_PetalLine As Global.Controls.SplitButton
    Friend WithEvents Spin_SunXBins As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_SunYBins As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_SunMaxPetals As Global.Controls.SpinBoxNC
    Friend WithEvents Spin_SunZBins As Global.Controls.SpinBoxNC
    Friend WithEvents Check_ShowSymbols As Global.Controls.CheckBoxNC
    ''' <summary>
    ''' Timer1 is a Windows Forms timer, so its Tick event runs on the UI thread. A slow Tick
    ''' handler therefore blocks the form. Ticks are not raised while Enabled is False.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PanelNC159 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline8 As Global.Controls.HeadingUnderline
    Friend WithEvents Panel6 As Global.Controls.PanelNC
    Friend WithEvents Label7 As Global.Controls.LabelNC
    Friend WithEvents Label12 As Global.Controls.LabelNC
    Friend WithEvents Label13 As Global.Controls.LabelNC
    Friend WithEvents Label18 As Global.Controls.LabelNC
    Friend WithEvents Label21 As Global.Controls.LabelNC
    Friend WithEvents PanelNC22 As Global.Controls.PanelNC
    Friend WithEvents LabelNC4 As Global.Controls.LabelNC
    Friend WithEvents LabelNC5 As Global.Controls.LabelNC
    Friend WithEvents LabelNC7 As Global.Controls.LabelNC
    Friend WithEvents LabelNC8 As Global.Controls.LabelNC
    Friend WithEvents LabelNC12 As Global.Controls.LabelNC
    Friend WithEvents LabelNC26 As Global.Controls.LabelNC
    Friend WithEvents LabelNC42 As Global.Controls.LabelNC
    Friend WithEvents LabelNC45 As Global.Controls.LabelNC
    Friend WithEvents LabelNC56 As Global.Controls.LabelNC
    Friend WithEvents TabControlNC2 As Global.Controls.TabControlNC
    Friend WithEvents PanelNC45 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline21 As Global.Controls.HeadingUnderline
    Friend WithEvents Label22 As Global.Controls.LabelNC
    Friend WithEvents Label43 As Global.Controls.LabelNC
    Friend WithEvents Label42 As Global.Controls.LabelNC
    Friend WithEvents Label24 As Global.Controls.LabelNC
    Friend WithEvents Label23 As Global.Controls.LabelNC
    Friend WithEvents Label104 As Global.Controls.LabelNC
    ''' <summary>
    ''' Major and minor tick counts for X and Y use buttons, not spin boxes, and the minor-tick
    ''' buttons are declared apart from the major ones. The X and Y scale controls below
    ''' (DropDown_ScaleX/Y, LogBaseX/Y, LogFormatX/Y) mirror each other.
    ''' </summary>
    Friend WithEvents Btn_NumberMajorTicksX As Global.Controls.ButtonNC
    Friend WithEvents Btn_NumberMajorTicksY As Global.Controls.ButtonNC
    Friend WithEvents Label109 As Global.Controls.LabelNC
    Friend WithEvents Btn_ExtendYAxis As Global.Controls.ButtonNC
    Friend WithEvents Btn_ExtendXAxis As Global.Controls.ButtonNC
    Friend WithEvents PanelNC4 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline2 As Global.Controls.HeadingUnderline
    Friend WithEvents LabelNC13 As Global.Controls.LabelNC
    Friend WithEvents LabelNC15 As Global.Controls.LabelNC
    Friend WithEvents LabelNC1 As Global.Controls.LabelNC
    Friend WithEvents PanelNC16 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline13 As Global.Controls.HeadingUnderline
    Friend WithEvents LabelNC9 As Global.Controls.LabelNC
    Friend WithEvents Label11 As Global.Controls.LabelNC
    Friend WithEvents Btn_NumberMinorTicksX As Global.Controls.ButtonNC
    Friend WithEvents DropDown_ScaleX As Global.Controls.ComboBoxNC
    Friend WithEvents PanelNC41 As Global.Controls.PanelNC
    Friend WithEvents Label50 As Global.Controls.LabelNC
    Friend WithEvents DropDown_LogBaseX As Global.Controls.ComboBoxNC
    Friend WithEvents DropDown_LogFormatX As Global.Controls.ComboBoxNC
    Friend WithEvents Label153 As Global.Controls.LabelNC
    Friend WithEvents LabelNC18 As Global.Controls.LabelNC
    Friend WithEvents PanelNC18 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline4 As Global.Controls.HeadingUnderline
    Friend WithEvents PanelNC20 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline18 As Global.Controls.HeadingUnderline
    Friend WithEvents LabelNC17 As Global.Controls.LabelNC
    Friend WithEvents DropDown_ScaleY As Global.Controls.ComboBoxNC
    Friend WithEvents PanelNC29 As Global.Controls.PanelNC
    Friend WithEvents Label47 As Global.Controls.LabelNC
    Friend WithEvents DropDown_LogBaseY As Global.Controls.ComboBoxNC
    Friend WithEvents DropDown_LogFormatY As Global.Controls.ComboBoxNC
    Friend WithEvents Label51 As Global.Controls.LabelNC
    Friend WithEvents LabelNC19 As Global.Controls.LabelNC
    Friend WithEvents Btn_NumberMinorTicksY As Global.Controls.ButtonNC
    ''' <summary>
    ''' Two pairs of legend ordering buttons exist: LegendOrder and LegendEntryOrder. Both pairs sit
    ''' next to ListBox_LegendEntryOrder. The separate DropDown_LegendEntryOrder combo box declared
    ''' earlier is a different control.
    ''' </summary>
    Friend WithEvents Btn_LegendOrderDown As Global.Controls.ButtonNC
    Friend WithEvents Btn_LegendOrderUp As Global.Controls.ButtonNC
    Friend WithEvents Btn_LegendEntryOrderDown As Global.Controls.ButtonNC
    Friend WithEvents Btn_LegendEntryOrderUp As Global.Controls.ButtonNC
    Friend WithEvents ListBox_LegendEntryOrder As Global.Controls.ListBoxNC
    Friend WithEvents Btn_DeleteLine As Global.Controls.ButtonNC
    Friend WithEvents Btn_DeleteSymbol As Global.Controls.ButtonNC
    Friend WithEvents Btn_DeleteComment As Global.Controls.ButtonNC
    ''' <summary>
    ''' The paint-order controls give ListBox_DrawOrder four buttons: up, down, first and last. The
    ''' first and last buttons are declared after the list.
    ''' </summary>
    Friend WithEvents Btn_PaintDown As Global.Controls.ButtonNC
    Friend WithEvents Btn_PaintUp As Global.Controls.ButtonNC
    Friend WithEvents ListBox_DrawOrder As Global.Controls.ListBoxNC
    Friend WithEvents Btn_PaintLast As Global.Controls.ButtonNC
    Friend WithEvents Btn_PaintFirst As Global.Controls.ButtonNC
    ''' <summary>
    ''' The axis range, line range, crossing and grid fields are all ComboBoxNC controls. Any
    ''' numeric limit has to be parsed from combo text, and an empty or non-numeric entry reaches
    ''' code as text, not as a number.
    ''' </summary>
    Friend WithEvents Combo_XAxisMax As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_XAxisMin As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_YAxisMax As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_YAxisMin As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_XLineMax As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_XLineMin As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_YLineMax As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_YLineMin As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_YCrossesXLeft As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_YCrossesXRight As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_XCrossesYTop As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_XCrossesYBottom As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_XGrid2 As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_YGrid2 As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_YGrid1 As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_XGrid1 As Global.Controls.ComboBoxNC
    Friend WithEvents Btn_Save As Global.Controls.ButtonNC
    Friend WithEvents LabelNC23 As Global.Controls.LabelNC
    Friend WithEvents LabelNC22 As Global.Controls.LabelNC
    Friend WithEvents LabelNC24 As Global.Controls.LabelNC
    Friend WithEvents LabelNC27 As Global.Controls.LabelNC
    Friend WithEvents LabelNC25 As Global.Controls.LabelNC
    Friend WithEvents HeadingUnderline6 As Global.Controls.HeadingUnderline
    Friend WithEvents HeadingLine2 As Global.Controls.HeadingLine
    ''' <summary>
    ''' The controls with the Ex prefix (integer-only checks, point and group counts, X/Y min and
    ''' max combos, Btn_ExNewData, Check_ExActualSize, Btn_ExDetach, Btn_ExHide) form their own set.
    ''' They share names only by prefix.
    ''' </summary>
    Friend WithEvents Check_ExXIntsOnly As Global.Controls.CheckBoxNC
    Friend WithEvents Check_ExYIntsOnly As Global.Controls.CheckBoxNC
    Friend WithEvents LabelNC32 As Global.Controls.LabelNC
    Friend WithEvents Spin_ExNumPoints As Global.Controls.SpinBoxNC
    Friend WithEvents LabelNC35 As Global.Controls.LabelNC
    Friend WithEvents Combo_ExXMax As Global.Controls.ComboBoxNC
    Friend WithEvents LabelNC36 As Global.Controls.LabelNC
    Friend WithEvents Combo_ExXMin As Global.Controls.ComboBoxNC
    Friend WithEvents LabelNC52 As Global.Controls.LabelNC
    Friend WithEvents Combo_ExYMax As Global.Controls.ComboBoxNC
    Friend WithEvents LabelNC60 As Global.Controls.LabelNC
    Friend WithEvents Combo_ExYMin As Global.Controls.ComboBoxNC
    Friend WithEvents PanelNC24 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline9 As Global.Controls.HeadingUnderline
    Friend WithEvents Btn_ExNewData As Global.Controls.ButtonNC
    Friend WithEvents PanelNC67 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline10 As Global.Controls.HeadingUnderline
    Friend WithEvents Check_BackgroundFrame As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC68 As Global.Controls.PanelNC
    Friend WithEvents Btn_BackgroundFrame As Global.Controls.SplitButton
    Friend WithEvents PanelNC70 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline30 As Global.Controls.HeadingUnderline
    Friend WithEvents Check_BackgroundFill As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC80 As Global.Controls.PanelNC
    Friend WithEvents LabelNC33 As Global.Controls.LabelNC
    Friend WithEvents Check_InteriorFill As Global.Controls.CheckBoxNC
    Friend WithEvents PanelNC71 As Global.Controls.PanelNC
    ''' <summary>
    ''' SplitContainer3 is a framework SplitContainer. Its SplitterDistance is measured in pixels
    ''' from the left or top edge depending on Orientation. Setting a value outside the allowed
    ''' range throws, which matters when the two splitter-distance integers at the end of the class
    ''' are applied.
    ''' </summary>
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelBlueBorder4 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC104 As Global.Controls.PanelNC
    ''' <summary>
    ''' PicBox is a PictureBoxNC declared next to the Panel_PicBox panel. The declarations alone do
    ''' not fix which container holds which control.
    ''' </summary>
    Friend WithEvents PicBox As Global.Controls.PictureBoxNC
    Friend WithEvents Panel_PicBox As Global.Controls.PanelNC
    Friend WithEvents Check_ExActualSize As Global.Controls.CheckBoxNC
    Friend WithEvents Btn_ExDetach As Global.Controls.ButtonOrange
    Friend WithEvents PanelCurved_ExHide As Global.Controls.PanelCurvedNC
    Friend WithEvents Btn_ExHide As Global.Controls.ButtonNC
    Friend WithEvents PanelNC108 As Global.Controls.PanelNC
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelBlueBorder6 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC105 As Global.Controls.PanelNC
    ''' <summary>
    ''' Thread1 is a BackgroundWorker, not a Thread, despite its name. Its DoWork handler runs on a
    ''' thread-pool thread and must not touch form controls directly. ProgressChanged and
    ''' RunWorkerCompleted are raised on the thread that started the worker. Calling RunWorkerAsync
    ''' while it is busy throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents Thread1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Btn_Detach As Global.Controls.ButtonNC
    Friend WithEvents LabelNC61 As Global.Controls.LabelNC
    Friend WithEvents DropDown_ShowLegend As Global.Controls.ComboBoxNC
    Friend WithEvents PanelNC110 As Global.Controls.PanelNC
    ''' <summary>
    ''' RichTextBox_Notes is a framework RichTextBox. Its Text holds plain text and its Rtf property
    ''' holds the formatted content, so saving only Text drops formatting.
    ''' </summary>
    Friend WithEvents RichTextBox_Notes As System.Windows.Forms.RichTextBox
    Friend WithEvents PanelNC112 As Global.Controls.PanelNC
    ''' <summary>
    ''' MenuStrip1 and its Menu_ items are framework tool strip items. The two separators,
    ''' ToolStripMenuItem1 and _MnuFile_15, are ToolStripSeparator objects even though their names
    ''' do not say so.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Menu_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_New As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_File_Load As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MnuFile_15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_File_OK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help_Plot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help_PDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel_Help As Global.Controls.PanelNC
    Friend WithEvents Btn_PDF As Global.Controls.ButtonOrange
    ''' <summary>
    ''' Menu_File_Cancel is declared after the Help menu items, away from Menu_File_OK. Declaration
    ''' order has no effect on where an item appears in the menu.
    ''' </summary>
    Friend WithEvents Menu_File_Cancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_Help As Global.Controls.ButtonOrange

    ''' <summary>
    ''' _buttonCount, _countA and _refreshCount are plain Integer counters that start at 0. Nothing
    ''' in their declarations bounds them, and incrementing past Integer.MaxValue throws
    ''' OverflowException when integer overflow checks are on, which is the Visual Basic default.
    ''' </summary>
    Private _buttonCount As Integer
    ''' <summary>
    ''' _labelTexts and _buttonTexts are String arrays declared without a size. They are Nothing
    ''' until code assigns or ReDims them, so reading an element or Length first throws
    ''' NullReferenceException.
    ''' </summary>
    Private _labelTexts() As String
    Private _buttonTexts() As String
    Private _countA As Integer
    ''' <summary>
    ''' SelectedSymbolKind and SelectedSymbolIndex are Private Integers that start at 0. Code that
    ''' uses 0 as a real index cannot tell an unset value from a chosen first entry.
    ''' </summary>
    Private SelectedSymbolKind As Integer
    ''' <summary>
    ''' _plotIndex and the fields below up to _plotInput are Friend. Other code in the same assembly
    ''' can read and write them directly, so changing their types or meaning affects every caller in
    ''' the assembly, not just this form.
    ''' </summary>
    Friend _plotIndex As Integer
    ''' <summary>
    ''' _xAxisParams and _yAxisParams share the AxisParmsType type from Charting.Charting2, one per
    ''' axis. Edits meant for both axes must be applied to each field separately.
    ''' </summary>
    Friend _xAxisParams As Global.Charting.Charting2.AxisParmsType
    Friend _yAxisParams As Global.Charting.Charting2.AxisParmsType
    ''' <summary>
    ''' Symbol, text-line, tick-mark, fill, line-group, line-end and bar settings are each held in a
    ''' single field of a Charting.Charting2 type. Whether assigning one copies the data or shares
    ''' it depends on whether that type is a Structure or a Class.
    ''' </summary>
    Friend _symbolData As Global.Charting.Charting2.SymbolStructure
    Friend _textLineData As Global.Charting.Charting2.TextLineStructure
    Friend _tickmarkData As Global.Charting.Charting2.TickmarkStructure
    Friend _fillData As Global.Charting.Charting2.FillStructure
    Friend _lineGroupsData As Global.Charting.Charting2.LineGroupsStructure
    Friend _lineAddEnds As Global.Charting.Charting2.LineAddEndsType
    Friend _barSettings As Global.Charting.Charting2.BarType
    ''' <summary>
    ''' _valueOffsetA through _valueOffsetD are four independent Friend Integers starting at 0.
    ''' Their names as they stand give no order or relation among them.
    ''' </summary>
    Friend _valueOffsetA As Integer
    Friend _valueOffsetB As Integer
    Friend _valueOffsetC As Integer
    Friend _valueOffsetD As Integer
    ''' <summary>
    ''' _scaleFactor is a Double that starts at 0.0. Floating-point division by it before it is set
    ''' gives Infinity or NaN instead of throwing, so a missing assignment shows up as bad drawing
    ''' values, not as an exception.
    ''' </summary>
    Friend _scaleFactor As Double
    ''' <summary>
    ''' _borderWidth is a Friend Integer starting at 0. The four Border…Type fields below each hold
    ''' settings of their own Charting.Charting2 type: box plot, dot plot, DTrace and histogram.
    ''' </summary>
    Friend _borderWidth As Integer
    Friend _borderBoxPlot As Global.Charting.Charting2.BorderBoxPlotType
    Friend _borderDotPlot As Global.Charting.Charting2.BorderDotPlotType
    Friend _borderDTrace As Global.Charting.Charting2.BorderDTraceType
    Friend _borderHisto As Global.Charting.Charting2.BorderHistoType
    Friend _metaSettings As Global.Charting.Charting2.MetaType
    ''' <summary>
    ''' Cancelled is a Friend Boolean that reads False until something sets it. A caller checking it
    ''' after the form closes sees False unless code on some path has assigned True.
    ''' </summary>
    Friend Cancelled As Boolean
    ''' <summary>
    ''' _plotInput is Friend, typed ScatterPlotInType, while _plot is Private, typed
    ''' ScatterPlotType. Only the input value is reachable from outside the form.
    ''' </summary>
    Friend _plotInput As Global.Charting.Charting2.ScatterPlotInType
    Private SelectedSymbolIndex As Integer
    ''' <summary>
    ''' TopAxisMarksEnabled and LeftAxisMarksEnabled are Integers, not Booleans. Any value other
    ''' than zero is treated as True when converted to Boolean, so code should not assume they hold
    ''' only 0 or 1.
    ''' </summary>
    Private TopAxisMarksEnabled As Integer
    Private LeftAxisMarksEnabled As Integer
    ''' <summary>
    ''' HorizontalMinorTicks and VerticalMinorTicks are Integers starting at 0 with no stated range.
    ''' A negative count has to be rejected wherever the value is used.
    ''' </summary>
    Private HorizontalMinorTicks As Integer
    Private VerticalMinorTicks As Integer
    Private _plot As Global.Charting.Charting2.ScatterPlotType
    ''' <summary>
    ''' _currentFileName is Nothing until assigned. String.IsNullOrEmpty treats Nothing and an empty
    ''' string alike, while instance members such as Length throw on Nothing.
    ''' </summary>
    Private _currentFileName As String
    ''' <summary>
    ''' These control arrays store references to controls, not copies. Changing a control through an
    ''' array element changes the same object the named WithEvents field points to. Each array is
    ''' Nothing until allocated.
    ''' </summary>
    Private _comboBoxesA() As Global.Controls.ComboBoxNC
    Private _comboBoxesB() As Global.Controls.ComboBoxNC
    Private _spinBoxes() As Global.Controls.SpinBoxNC
    Private _labelsArray() As Global.Controls.LabelNC
    ''' <summary>
    ''' _buttonsArray is typed with the framework Button class rather than ButtonNC or SplitButton.
    ''' It accepts any object derived from Button, and reading an element back gives only the Button
    ''' members unless the code casts it.
    ''' </summary>
    Private _buttonsArray() As System.Windows.Forms.Button
    Private SymbolButtons() As Global.Controls.SplitButton
    Private _refreshCount As Integer
    ''' <summary>
    ''' ExtraSymbolIndexMap and SymbolIndexMap are Integer arrays that start as Nothing. Indexing
    ''' one before it is allocated throws NullReferenceException, and indexing past its upper bound
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Private ExtraSymbolIndexMap() As Integer
    Private SymbolIndexMap() As Integer
    ''' <summary>
    ''' _lastSplitterDistance and _defaultSplitterDistance start at 0. Applying either to a
    ''' SplitContainer must respect that control's panel minimum sizes, because an out-of-range
    ''' SplitterDistance throws.
    ''' </summary>
    Private _lastSplitterDistance As Integer
    Private _defaultSplitterDistance As Integer
    ''' <summary>
    ''' _currentTitle is a String that is Nothing until assigned. Concatenating it with &amp; treats
    ''' Nothing as empty, but calling a method on it directly throws NullReferenceException.
    ''' </summary>
    Private _currentTitle As String

End Class
End Namespace
