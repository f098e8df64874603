' Declares, as form fields, the controls of a Windows Forms dialog for editing chart settings,
' along with the working values the dialog keeps between events. Every control field is Friend
' WithEvents. Handler methods written with Handles clauses therefore follow whichever control
' object the field holds, and other code in the assembly can reach each control directly. The
' controls include sixteen TabButton_ fields, sixteen TabPage_ fields, OK, Cancel, Save and Open
' buttons, and File and Help menus. The fields after the controls hold Charting.Charting2 values,
' a HistogramType value, arrays and counters. No field here has an initializer, so each one starts
' at its type's default until it is assigned.
Namespace PASS_2010
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as IContainer, which disposes the components added to it when it is disposed itself.
    ''' It starts as Nothing, so any dispose path has to check for Nothing before calling into it.
    ''' </summary>
    Private _componentContainer As System.ComponentModel.IContainer
    ''' <summary>
    ''' From here through RichTextBox_Notes every field is Friend WithEvents, which VB backs with a
    ''' property. Assigning a different control moves this class's Handles-bound handlers to the new
    ''' control, and assigning Nothing detaches them. Declaration order has no effect on layout, tab
    ''' order or z-order. Those come from the order in which controls are added to their parents and
    ''' from the controls' own properties.
    ''' </summary>
    Friend WithEvents PanelFormBack1 As Controls.PanelFormBack
    ''' <summary>
    ''' These are standard SplitContainers, each with exactly two panels. SplitterDistance is
    ''' measured in pixels from the left or top edge, depending on Orientation. Setting it below
    ''' zero or past the container's width or height throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelBlueBorder1 As Controls.PanelBlueBorder
    Friend WithEvents TabButtonsPanel As Controls.PanelNC
    ''' <summary>
    ''' Sixteen TabButton_ fields are declared out of order but cover 1 to 16 with none missing. The
    ''' same sixteen numbers appear on the TabPage_ and TabPanel_ fields below.
    ''' </summary>
    Friend WithEvents TabButton_16 As Controls.ButtonOrange
    Friend WithEvents TabButton_14 As Controls.ButtonOrange
    Friend WithEvents TabButton_15 As Controls.ButtonOrange
    Friend WithEvents TabButton_12 As Controls.ButtonOrange
    Friend WithEvents TabButton_11 As Controls.ButtonOrange
    Friend WithEvents TabButton_10 As Controls.ButtonOrange
    Friend WithEvents TabButton_9 As Controls.ButtonOrange
    Friend WithEvents TabButton_8 As Controls.ButtonOrange
    Friend WithEvents TabButton_7 As Controls.ButtonOrange
    Friend WithEvents TabButton_6 As Controls.ButtonOrange
    Friend WithEvents TabButton_5 As Controls.ButtonOrange
    Friend WithEvents TabButton_1 As Controls.ButtonOrange
    Friend WithEvents TabButton_4 As Controls.ButtonOrange
    Friend WithEvents TabButton_3 As Controls.ButtonOrange
    Friend WithEvents TabButton_13 As Controls.ButtonOrange
    Friend WithEvents TabButton_2 As Controls.ButtonOrange
    Friend WithEvents PanelBlueBorder2 As Controls.PanelBlueBorder
    ''' <summary>
    ''' A standard TabControl. Its SelectedIndex is zero-based and reads -1 when no page is
    ''' selected, so page indexes cannot be taken from the numbers in the TabPage_ field names.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage_1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_1 As Controls.PanelLabelTop
    Friend WithEvents PanelNC74 As Controls.PanelNC
    Friend WithEvents PanelNC39 As Controls.PanelNC
    ''' <summary>
    ''' There are eight title slots, two each for Top, Bottom, Left and Right. Each slot has the
    ''' same four fields: a Check_Title check box, a Combo_Title combo, a Btn_Title...Font button
    ''' and a Btn_Title...Shift button, with the slot name in the middle, as in Check_TitleLeft2 and
    ''' Btn_TitleLeft2Font.
    ''' </summary>
    Friend WithEvents Btn_TitleRight2Shift As Controls.ButtonNC
    Friend WithEvents Btn_TitleRight2Font As Controls.ButtonNC
    Friend WithEvents Combo_TitleRight2 As Controls.ComboBoxNC
    Friend WithEvents HeadingUnderline29 As Controls.HeadingUnderline
    Friend WithEvents Check_TitleRight1 As Controls.CheckBoxNC
    Friend WithEvents Check_TitleLeft1 As Controls.CheckBoxNC
    Friend WithEvents PanelNC38 As Controls.PanelNC
    Friend WithEvents Btn_TitleRight1Shift As Controls.ButtonNC
    Friend WithEvents Combo_TitleRight1 As Controls.ComboBoxNC
    Friend WithEvents Btn_TitleRight1Font As Controls.ButtonNC
    Friend WithEvents Check_TitleLeft2 As Controls.CheckBoxNC
    Friend WithEvents PanelNC32 As Controls.PanelNC
    Friend WithEvents Btn_TitleLeft1Shift As Controls.ButtonNC
    Friend WithEvents Combo_TitleLeft1 As Controls.ComboBoxNC
    Friend WithEvents Btn_TitleLeft1Font As Controls.ButtonNC
    Friend WithEvents Check_TitleRight2 As Controls.CheckBoxNC
    Friend WithEvents PanelNC37 As Controls.PanelNC
    Friend WithEvents Btn_TitleLeft2Shift As Controls.ButtonNC
    Friend WithEvents Combo_TitleLeft2 As Controls.ComboBoxNC
    Friend WithEvents Btn_TitleLeft2Font As Controls.ButtonNC
    Friend WithEvents Btn_TitleTop1Shift As Controls.ButtonNC
    Friend WithEvents Combo_TitleTop1 As Controls.ComboBoxNC
    Friend WithEvents Btn_TitleTop1Font As Controls.ButtonNC
    Friend WithEvents Check_TitleTop2 As Controls.CheckBoxNC
    Friend WithEvents Check_TitleBottom1 As Controls.CheckBoxNC
    Friend WithEvents Check_TitleBottom2 As Controls.CheckBoxNC
    Friend WithEvents Check_TitleTop1 As Controls.CheckBoxNC
    Friend WithEvents Btn_TitleBottom2Shift As Controls.ButtonNC
    Friend WithEvents Combo_TitleBottom2 As Controls.ComboBoxNC
    Friend WithEvents Btn_TitleBottom2Font As Controls.ButtonNC
    Friend WithEvents Btn_TitleTop2Shift As Controls.ButtonNC
    Friend WithEvents Combo_TitleTop2 As Controls.ComboBoxNC
    Friend WithEvents Btn_TitleTop2Font As Controls.ButtonNC
    Friend WithEvents Btn_TitleBottom1Shift As Controls.ButtonNC
    Friend WithEvents Combo_TitleBottom1 As Controls.ComboBoxNC
    Friend WithEvents Btn_TitleBottom1Font As Controls.ButtonNC
    Friend WithEvents TabPage_2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_2 As Controls.PanelLabelTop
    ''' <summary>
    ''' The X-axis controls come as two parallel sets, Top and Bottom, of fifteen fields each. Each
    ''' set has major, minor and tick-label check boxes, major and minor tick buttons,
    ''' reference-label font and shift buttons, a decimals drop-down, an axis-line check box and
    ''' split button, a crossing combo, and an axis-label check box, combo, shift button and font
    ''' button. Btn_NumberMajorTicksX, Btn_NumberMinorTicksX, Combo_XLineMin, Combo_XLineMax,
    ''' Combo_XAxisMin, Combo_XAxisMax and Btn_ExtendXAxis belong to neither side.
    ''' </summary>
    Friend WithEvents Btn_NumberMinorTicksX As Controls.ButtonNC
    Friend WithEvents Check_MinorTicksBottom As Controls.CheckBoxNC
    Friend WithEvents Btn_BottomMinorTick As Controls.ButtonNC
    Friend WithEvents Check_MinorTicksTop As Controls.CheckBoxNC
    Friend WithEvents Btn_TopMinorTick As Controls.ButtonNC
    Friend WithEvents Btn_NumberMajorTicksX As Controls.ButtonNC
    Friend WithEvents Check_TickLabelsBottom As Controls.CheckBoxNC
    Friend WithEvents Check_MajorTicksTop As Controls.CheckBoxNC
    ''' <summary>
    ''' DropDown_ fields have the same ComboBoxNC type as Combo_ fields. Any difference between the
    ''' two prefixes lies in how the controls are configured, not in their type.
    ''' </summary>
    Friend WithEvents DropDown_TopDecimals As Controls.ComboBoxNC
    Friend WithEvents Btn_TopRefLabShift As Controls.ButtonNC
    Friend WithEvents Btn_TopRefLabFont As Controls.ButtonNC
    Friend WithEvents Label158 As Controls.LabelNC
    Friend WithEvents PanelNC49 As Controls.PanelNC
    Friend WithEvents Btn_TopMajorTick As Controls.ButtonNC
    Friend WithEvents Check_MajorTicksBottom As Controls.CheckBoxNC
    Friend WithEvents PanelNC27 As Controls.PanelNC
    Friend WithEvents Label11 As Controls.LabelNC
    Friend WithEvents Btn_BottomRefLabShift As Controls.ButtonNC
    Friend WithEvents DropDown_BottomDecimals As Controls.ComboBoxNC
    Friend WithEvents Btn_BottomRefLabFont As Controls.ButtonNC
    Friend WithEvents PanelNC51 As Controls.PanelNC
    Friend WithEvents Btn_BottomMajorTick As Controls.ButtonNC
    Friend WithEvents Check_TickLabelsTop As Controls.CheckBoxNC
    Friend WithEvents PanelNC3 As Controls.PanelNC
    Friend WithEvents Combo_XLineMax As Controls.ComboBoxNC
    Friend WithEvents Combo_XLineMin As Controls.ComboBoxNC
    Friend WithEvents LabelNC9 As Controls.LabelNC
    Friend WithEvents LabelNC11 As Controls.LabelNC
    Friend WithEvents LabelNC16 As Controls.LabelNC
    Friend WithEvents HeadingUnderline15 As Controls.HeadingUnderline
    Friend WithEvents PanelNC46 As Controls.PanelNC
    Friend WithEvents Btn_TopAxisLine As Controls.SplitButton
    Friend WithEvents LabelNC6 As Controls.LabelNC
    Friend WithEvents Combo_XCrossesYTop As Controls.ComboBoxNC
    Friend WithEvents PanelNC47 As Controls.PanelNC
    Friend WithEvents Combo_XCrossesYBottom As Controls.ComboBoxNC
    Friend WithEvents LabelNC1 As Controls.LabelNC
    Friend WithEvents Btn_BottomAxisLine As Controls.SplitButton
    Friend WithEvents Check_BottomLine As Controls.CheckBoxNC
    Friend WithEvents Check_TopLine As Controls.CheckBoxNC
    Friend WithEvents PanelNC5 As Controls.PanelNC
    Friend WithEvents PanelNC9 As Controls.PanelNC
    Friend WithEvents Btn_BottomLabelShift As Controls.ButtonNC
    Friend WithEvents Combo_BottomLabel As Controls.ComboBoxNC
    Friend WithEvents Btn_BottomAxisLabelFont As Controls.ButtonNC
    Friend WithEvents HeadingUnderline36 As Controls.HeadingUnderline
    Friend WithEvents PanelNC17 As Controls.PanelNC
    Friend WithEvents Btn_TopLabelShift As Controls.ButtonNC
    Friend WithEvents Combo_TopLabel As Controls.ComboBoxNC
    Friend WithEvents Btn_TopAxisLabelFont As Controls.ButtonNC
    Friend WithEvents Check_BottomLabel As Controls.CheckBoxNC
    Friend WithEvents Check_TopLabel As Controls.CheckBoxNC
    Friend WithEvents PanelNC2 As Controls.PanelNC
    Friend WithEvents Combo_XAxisMax As Controls.ComboBoxNC
    Friend WithEvents Btn_ExtendXAxis As Controls.ButtonNC
    Friend WithEvents Combo_XAxisMin As Controls.ComboBoxNC
    Friend WithEvents TabPage_13 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_13 As Controls.PanelLabelTop
    ''' <summary>
    ''' The Y-axis controls mirror the X-axis sets, with Left and Right in place of Top and Bottom
    ''' and with Combo_YCrossesXLeft and Combo_YCrossesXRight as the crossing combos. Unlike the X
    ''' side, the axis range has only Combo_YAxisMax, with no matching minimum combo.
    ''' DropDown_HistoScale is declared among these fields.
    ''' </summary>
    Friend WithEvents Btn_RightMinorTick As Controls.ButtonNC
    Friend WithEvents Btn_NumberMinorTicksY As Controls.ButtonNC
    Friend WithEvents Check_MinorTicksRight As Controls.CheckBoxNC
    Friend WithEvents Btn_LeftMinorTick As Controls.ButtonNC
    Friend WithEvents Check_MinorTicksLeft As Controls.CheckBoxNC
    Friend WithEvents Btn_NumberMajorTicksY As Controls.ButtonNC
    Friend WithEvents Btn_LeftRefLabShift As Controls.ButtonNC
    Friend WithEvents DropDown_LeftDecimals As Controls.ComboBoxNC
    Friend WithEvents Btn_LeftRefLabFont As Controls.ButtonNC
    Friend WithEvents Check_MajorTicksRight As Controls.CheckBoxNC
    Friend WithEvents Check_TickLabelsLeft As Controls.CheckBoxNC
    Friend WithEvents Btn_RightMajorTick As Controls.ButtonNC
    Friend WithEvents Btn_RightRefLabShift As Controls.ButtonNC
    Friend WithEvents DropDown_RightDecimals As Controls.ComboBoxNC
    Friend WithEvents Btn_RightRefLabFont As Controls.ButtonNC
    Friend WithEvents Check_MajorTicksLeft As Controls.CheckBoxNC
    Friend WithEvents Check_TickLabelsRight As Controls.CheckBoxNC
    Friend WithEvents Btn_LeftMajorTick As Controls.ButtonNC
    Friend WithEvents Combo_YLineMax As Controls.ComboBoxNC
    Friend WithEvents Combo_YLineMin As Controls.ComboBoxNC
    Friend WithEvents Check_LeftLine As Controls.CheckBoxNC
    Friend WithEvents LabelNC21 As Controls.LabelNC
    Friend WithEvents Btn_LeftAxisLine As Controls.SplitButton
    Friend WithEvents Combo_YCrossesXLeft As Controls.ComboBoxNC
    Friend WithEvents Combo_YCrossesXRight As Controls.ComboBoxNC
    Friend WithEvents Btn_RightAxisLine As Controls.SplitButton
    Friend WithEvents LabelNC29 As Controls.LabelNC
    Friend WithEvents Check_RightLine As Controls.CheckBoxNC
    Friend WithEvents PanelNC77 As Controls.PanelNC
    Friend WithEvents PanelNC11 As Controls.PanelNC
    Friend WithEvents Btn_RightLabelShift As Controls.ButtonNC
    Friend WithEvents Combo_RightLabel As Controls.ComboBoxNC
    Friend WithEvents Btn_RightAxisLabelFont As Controls.ButtonNC
    Friend WithEvents HeadingUnderline37 As Controls.HeadingUnderline
    Friend WithEvents PanelNC7 As Controls.PanelNC
    Friend WithEvents Btn_LeftLabelShift As Controls.ButtonNC
    Friend WithEvents Combo_LeftLabel As Controls.ComboBoxNC
    Friend WithEvents Btn_LeftAxisLabelFont As Controls.ButtonNC
    Friend WithEvents Check_LeftLabel As Controls.CheckBoxNC
    Friend WithEvents Check_RightLabel As Controls.CheckBoxNC
    Friend WithEvents PanelNC20 As Controls.PanelNC
    Friend WithEvents DropDown_HistoScale As Controls.ComboBoxNC
    Friend WithEvents LabelNC19 As Controls.LabelNC
    Friend WithEvents HeadingUnderline18 As Controls.HeadingUnderline
    Friend WithEvents PanelNC4 As Controls.PanelNC
    Friend WithEvents Combo_YAxisMax As Controls.ComboBoxNC
    Friend WithEvents LabelNC17 As Controls.LabelNC
    Friend WithEvents Btn_ExtendYAxis As Controls.ButtonNC
    Friend WithEvents LabelNC13 As Controls.LabelNC
    Friend WithEvents LabelNC15 As Controls.LabelNC
    Friend WithEvents TabPage_3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_3 As Controls.PanelLabelTop
    Friend WithEvents PanelNC23 As Controls.PanelNC
    Friend WithEvents PanelNC65 As Controls.PanelNC
    ''' <summary>
    ''' Grid controls come in direction pairs. Check_MajorGridX/Y, Check_MinorGridX/Y,
    ''' Combo_XGrid1/2 and Combo_YGrid1/2 use X and Y. Btn_GridMajorH/V, Btn_GridMinorH/V and the
    ''' Line1 and Line2 check boxes and split buttons use H/V or Hort/Vert. Nothing in these
    ''' declarations ties an X name to an H or a V name.
    ''' </summary>
    Friend WithEvents Btn_Line2Vert As Controls.SplitButton
    Friend WithEvents Combo_YGrid2 As Controls.ComboBoxNC
    Friend WithEvents HeadingUnderline19 As Controls.HeadingUnderline
    Friend WithEvents Check_MinorGridY As Controls.CheckBoxNC
    Friend WithEvents PanelNC64 As Controls.PanelNC
    Friend WithEvents Btn_Line1Vert As Controls.SplitButton
    Friend WithEvents Combo_YGrid1 As Controls.ComboBoxNC
    Friend WithEvents Check_MajorGridY As Controls.CheckBoxNC
    Friend WithEvents Check_Line1Vert As Controls.CheckBoxNC
    Friend WithEvents PanelNC44 As Controls.PanelNC
    Friend WithEvents Btn_GridMinorV As Controls.SplitButton
    Friend WithEvents Check_Line2Vert As Controls.CheckBoxNC
    Friend WithEvents PanelNC42 As Controls.PanelNC
    Friend WithEvents Btn_GridMajorV As Controls.SplitButton
    Friend WithEvents PanelNC106 As Controls.PanelNC
    Friend WithEvents HeadingUnderline46 As Controls.HeadingUnderline
    Friend WithEvents Check_MinorGridX As Controls.CheckBoxNC
    Friend WithEvents PanelNC63 As Controls.PanelNC
    Friend WithEvents Btn_Line2Hort As Controls.SplitButton
    Friend WithEvents Combo_XGrid2 As Controls.ComboBoxNC
    Friend WithEvents PanelNC54 As Controls.PanelNC
    Friend WithEvents Btn_GridMinorH As Controls.SplitButton
    Friend WithEvents PanelNC62 As Controls.PanelNC
    Friend WithEvents Btn_Line1Hort As Controls.SplitButton
    Friend WithEvents Combo_XGrid1 As Controls.ComboBoxNC
    Friend WithEvents Check_Line1Hort As Controls.CheckBoxNC
    Friend WithEvents Check_MajorGridX As Controls.CheckBoxNC
    Friend WithEvents Check_Line2Hort As Controls.CheckBoxNC
    Friend WithEvents PanelNC53 As Controls.PanelNC
    Friend WithEvents Btn_GridMajorH As Controls.SplitButton
    Friend WithEvents TabPage_4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_4 As Controls.PanelLabelTop
    Friend WithEvents Btn_SymbolChangeAll As Controls.ButtonNC
    ''' <summary>
    ''' TabControlNC1, TabControlNC2 and TabControlNC3 use the custom TabControlNC type rather than
    ''' System.Windows.Forms.TabControl like TabControl1. The pages TabPage1, TabPage4, TabPage9,
    ''' TabPage10, TabPage11, TabPage14 and TabPage16 have no underscore, which sets them apart from
    ''' the sixteen TabPage_ fields.
    ''' </summary>
    Friend WithEvents TabControlNC3 As Controls.TabControlNC
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC121 As Controls.PanelNC
    Friend WithEvents Label7 As Controls.LabelNC
    ''' <summary>
    ''' Btn_Sym1 through Btn_Sym100 are all declared, one SplitButton per number with none skipped,
    ''' though in no numeric order. They are interleaved with LabelNC fields whose numbers do not
    ''' follow the symbol numbers.
    ''' </summary>
    Friend WithEvents Btn_Sym2 As Controls.SplitButton
    Friend WithEvents Label19 As Controls.LabelNC
    Friend WithEvents Btn_Sym4 As Controls.SplitButton
    Friend WithEvents Label32 As Controls.LabelNC
    Friend WithEvents Label45 As Controls.LabelNC
    Friend WithEvents Btn_Sym8 As Controls.SplitButton
    Friend WithEvents Label36 As Controls.LabelNC
    Friend WithEvents Label92 As Controls.LabelNC
    Friend WithEvents Label28 As Controls.LabelNC
    Friend WithEvents Btn_Sym6 As Controls.SplitButton
    Friend WithEvents Btn_Sym10 As Controls.SplitButton
    Friend WithEvents Label38 As Controls.LabelNC
    Friend WithEvents Label91 As Controls.LabelNC
    Friend WithEvents Btn_Sym14 As Controls.SplitButton
    Friend WithEvents Label29 As Controls.LabelNC
    Friend WithEvents Btn_Sym12 As Controls.SplitButton
    Friend WithEvents Btn_Sym18 As Controls.SplitButton
    Friend WithEvents Btn_Sym16 As Controls.SplitButton
    Friend WithEvents Btn_Sym19 As Controls.SplitButton
    Friend WithEvents Btn_Sym1 As Controls.SplitButton
    Friend WithEvents Label17 As Controls.LabelNC
    Friend WithEvents Btn_Sym17 As Controls.SplitButton
    Friend WithEvents Label25 As Controls.LabelNC
    Friend WithEvents Btn_Sym20 As Controls.SplitButton
    Friend WithEvents Label41 As Controls.LabelNC
    Friend WithEvents Btn_Sym3 As Controls.SplitButton
    Friend WithEvents Label30 As Controls.LabelNC
    Friend WithEvents Btn_Sym11 As Controls.SplitButton
    Friend WithEvents Btn_Sym5 As Controls.SplitButton
    Friend WithEvents Label33 As Controls.LabelNC
    Friend WithEvents Label37 As Controls.LabelNC
    Friend WithEvents Label35 As Controls.LabelNC
    Friend WithEvents Btn_Sym7 As Controls.SplitButton
    Friend WithEvents Btn_Sym9 As Controls.SplitButton
    Friend WithEvents Label93 As Controls.LabelNC
    Friend WithEvents Btn_Sym13 As Controls.SplitButton
    Friend WithEvents Btn_Sym15 As Controls.SplitButton
    Friend WithEvents Label34 As Controls.LabelNC
    Friend WithEvents Label31 As Controls.LabelNC
    Friend WithEvents Label39 As Controls.LabelNC
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC122 As Controls.PanelNC
    Friend WithEvents Label12 As Controls.LabelNC
    Friend WithEvents Label57 As Controls.LabelNC
    Friend WithEvents Label85 As Controls.LabelNC
    Friend WithEvents Label84 As Controls.LabelNC
    Friend WithEvents Label87 As Controls.LabelNC
    Friend WithEvents Label86 As Controls.LabelNC
    Friend WithEvents Label54 As Controls.LabelNC
    Friend WithEvents Label49 As Controls.LabelNC
    Friend WithEvents Label53 As Controls.LabelNC
    Friend WithEvents Btn_Sym21 As Controls.SplitButton
    Friend WithEvents Label52 As Controls.LabelNC
    Friend WithEvents Label55 As Controls.LabelNC
    Friend WithEvents Label58 As Controls.LabelNC
    Friend WithEvents Btn_Sym34 As Controls.SplitButton
    Friend WithEvents Btn_Sym22 As Controls.SplitButton
    Friend WithEvents Label59 As Controls.LabelNC
    Friend WithEvents Btn_Sym36 As Controls.SplitButton
    Friend WithEvents Label27 As Controls.LabelNC
    Friend WithEvents Btn_Sym39 As Controls.SplitButton
    Friend WithEvents Label46 As Controls.LabelNC
    Friend WithEvents Btn_Sym30 As Controls.SplitButton
    Friend WithEvents Btn_Sym38 As Controls.SplitButton
    Friend WithEvents Btn_Sym23 As Controls.SplitButton
    Friend WithEvents Btn_Sym40 As Controls.SplitButton
    Friend WithEvents Btn_Sym29 As Controls.SplitButton
    Friend WithEvents Btn_Sym37 As Controls.SplitButton
    Friend WithEvents Btn_Sym28 As Controls.SplitButton
    Friend WithEvents Btn_Sym31 As Controls.SplitButton
    Friend WithEvents Btn_Sym32 As Controls.SplitButton
    Friend WithEvents Btn_Sym33 As Controls.SplitButton
    Friend WithEvents Btn_Sym25 As Controls.SplitButton
    Friend WithEvents Btn_Sym35 As Controls.SplitButton
    Friend WithEvents Btn_Sym27 As Controls.SplitButton
    Friend WithEvents Btn_Sym26 As Controls.SplitButton
    Friend WithEvents Btn_Sym24 As Controls.SplitButton
    Friend WithEvents Btn_Sym42 As Controls.SplitButton
    Friend WithEvents Btn_Sym46 As Controls.SplitButton
    Friend WithEvents Btn_Sym41 As Controls.SplitButton
    Friend WithEvents Btn_Sym59 As Controls.SplitButton
    Friend WithEvents Btn_Sym43 As Controls.SplitButton
    Friend WithEvents Btn_Sym57 As Controls.SplitButton
    Friend WithEvents Btn_Sym50 As Controls.SplitButton
    Friend WithEvents Btn_Sym58 As Controls.SplitButton
    Friend WithEvents Btn_Sym44 As Controls.SplitButton
    Friend WithEvents Btn_Sym47 As Controls.SplitButton
    Friend WithEvents Btn_Sym55 As Controls.SplitButton
    Friend WithEvents Label66 As Controls.LabelNC
    Friend WithEvents Label69 As Controls.LabelNC
    Friend WithEvents Btn_Sym54 As Controls.SplitButton
    Friend WithEvents Btn_Sym48 As Controls.SplitButton
    Friend WithEvents Btn_Sym51 As Controls.SplitButton
    Friend WithEvents Btn_Sym52 As Controls.SplitButton
    Friend WithEvents Label70 As Controls.LabelNC
    Friend WithEvents Btn_Sym53 As Controls.SplitButton
    Friend WithEvents Label71 As Controls.LabelNC
    Friend WithEvents Btn_Sym56 As Controls.SplitButton
    Friend WithEvents Label68 As Controls.LabelNC
    Friend WithEvents Btn_Sym60 As Controls.SplitButton
    Friend WithEvents Btn_Sym49 As Controls.SplitButton
    Friend WithEvents Btn_Sym45 As Controls.SplitButton
    Friend WithEvents PanelNC126 As Controls.PanelNC
    Friend WithEvents Label18 As Controls.LabelNC
    Friend WithEvents Btn_Sym78 As Controls.SplitButton
    Friend WithEvents Label117 As Controls.LabelNC
    Friend WithEvents Label120 As Controls.LabelNC
    Friend WithEvents Btn_Sym61 As Controls.SplitButton
    Friend WithEvents Btn_Sym76 As Controls.SplitButton
    Friend WithEvents Btn_Sym64 As Controls.SplitButton
    Friend WithEvents Label121 As Controls.LabelNC
    Friend WithEvents Label119 As Controls.LabelNC
    Friend WithEvents Btn_Sym63 As Controls.SplitButton
    Friend WithEvents Btn_Sym77 As Controls.SplitButton
    Friend WithEvents Label112 As Controls.LabelNC
    Friend WithEvents Label115 As Controls.LabelNC
    Friend WithEvents Label116 As Controls.LabelNC
    Friend WithEvents Label114 As Controls.LabelNC
    Friend WithEvents Btn_Sym62 As Controls.SplitButton
    Friend WithEvents Label103 As Controls.LabelNC
    Friend WithEvents Label106 As Controls.LabelNC
    Friend WithEvents Label110 As Controls.LabelNC
    Friend WithEvents Btn_Sym79 As Controls.SplitButton
    Friend WithEvents Label105 As Controls.LabelNC
    Friend WithEvents Label99 As Controls.LabelNC
    Friend WithEvents Label101 As Controls.LabelNC
    Friend WithEvents Label102 As Controls.LabelNC
    Friend WithEvents Btn_Sym67 As Controls.SplitButton
    Friend WithEvents Label100 As Controls.LabelNC
    Friend WithEvents Label95 As Controls.LabelNC
    Friend WithEvents Btn_Sym65 As Controls.SplitButton
    Friend WithEvents Label97 As Controls.LabelNC
    Friend WithEvents Btn_Sym80 As Controls.SplitButton
    Friend WithEvents Label98 As Controls.LabelNC
    Friend WithEvents Btn_Sym74 As Controls.SplitButton
    Friend WithEvents Label96 As Controls.LabelNC
    Friend WithEvents Btn_Sym72 As Controls.SplitButton
    Friend WithEvents Btn_Sym70 As Controls.SplitButton
    Friend WithEvents Btn_Sym75 As Controls.SplitButton
    Friend WithEvents Btn_Sym69 As Controls.SplitButton
    Friend WithEvents Btn_Sym71 As Controls.SplitButton
    Friend WithEvents Btn_Sym73 As Controls.SplitButton
    Friend WithEvents Btn_Sym68 As Controls.SplitButton
    Friend WithEvents Btn_Sym66 As Controls.SplitButton
    Friend WithEvents TabPage14 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC125 As Controls.PanelNC
    Friend WithEvents Label21 As Controls.LabelNC
    Friend WithEvents Btn_Sym91 As Controls.SplitButton
    Friend WithEvents Btn_Sym92 As Controls.SplitButton
    Friend WithEvents Btn_Sym82 As Controls.SplitButton
    Friend WithEvents Btn_Sym100 As Controls.SplitButton
    Friend WithEvents Label88 As Controls.LabelNC
    Friend WithEvents Btn_Sym99 As Controls.SplitButton
    Friend WithEvents Label90 As Controls.LabelNC
    Friend WithEvents Btn_Sym94 As Controls.SplitButton
    Friend WithEvents Btn_Sym85 As Controls.SplitButton
    Friend WithEvents Btn_Sym98 As Controls.SplitButton
    Friend WithEvents Label94 As Controls.LabelNC
    Friend WithEvents Btn_Sym97 As Controls.SplitButton
    Friend WithEvents Label89 As Controls.LabelNC
    Friend WithEvents Btn_Sym95 As Controls.SplitButton
    Friend WithEvents Btn_Sym81 As Controls.SplitButton
    Friend WithEvents Btn_Sym93 As Controls.SplitButton
    Friend WithEvents Btn_Sym83 As Controls.SplitButton
    Friend WithEvents Btn_Sym96 As Controls.SplitButton
    Friend WithEvents Label133 As Controls.LabelNC
    Friend WithEvents Label135 As Controls.LabelNC
    Friend WithEvents Btn_Sym84 As Controls.SplitButton
    Friend WithEvents Label136 As Controls.LabelNC
    Friend WithEvents Label134 As Controls.LabelNC
    Friend WithEvents Btn_Sym89 As Controls.SplitButton
    Friend WithEvents Label129 As Controls.LabelNC
    Friend WithEvents Label131 As Controls.LabelNC
    Friend WithEvents Btn_Sym90 As Controls.SplitButton
    Friend WithEvents Btn_Sym86 As Controls.SplitButton
    Friend WithEvents Btn_Sym87 As Controls.SplitButton
    Friend WithEvents Btn_Sym88 As Controls.SplitButton
    Friend WithEvents Label132 As Controls.LabelNC
    Friend WithEvents Label130 As Controls.LabelNC
    Friend WithEvents Label44 As Controls.LabelNC
    Friend WithEvents Label126 As Controls.LabelNC
    Friend WithEvents Label128 As Controls.LabelNC
    Friend WithEvents Label123 As Controls.LabelNC
    Friend WithEvents Label137 As Controls.LabelNC
    Friend WithEvents Label139 As Controls.LabelNC
    Friend WithEvents Label140 As Controls.LabelNC
    Friend WithEvents Label138 As Controls.LabelNC
    Friend WithEvents PanelNC22 As Controls.PanelNC
    Friend WithEvents HeadingLine2 As Controls.HeadingLine
    Friend WithEvents Check_ShowSymbols As Controls.CheckBoxNC
    Friend WithEvents TabPage_5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_5 As Controls.PanelLabelTop
    Friend WithEvents TabControlNC1 As Controls.TabControlNC
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC1 As Controls.PanelNC
    Friend WithEvents PanelNC109 As Controls.PanelNC
    Friend WithEvents Btn_LegendFill As Controls.SplitButton
    Friend WithEvents Label157 As Controls.LabelNC
    Friend WithEvents Spin_LegendTransparency As Controls.SpinBoxNC
    Friend WithEvents HeadingUnderline43 As Controls.HeadingUnderline
    Friend WithEvents Check_LegendFill As Controls.CheckBoxNC
    Friend WithEvents PanelNC107 As Controls.PanelNC
    Friend WithEvents Btn_LegendFrame As Controls.SplitButton
    Friend WithEvents Check_LegendFrame As Controls.CheckBoxNC
    Friend WithEvents PanelNC139 As Controls.PanelNC
    Friend WithEvents Btn_LegendShift As Controls.ButtonNC
    Friend WithEvents Combo_Legend As Controls.ComboBoxNC
    Friend WithEvents Btn_LegendFont As Controls.ButtonNC
    Friend WithEvents Check_LegendShowTitle2 As Controls.CheckBoxNC
    Friend WithEvents PanelNC101 As Controls.PanelNC
    Friend WithEvents Btn_Legend2Shift As Controls.ButtonNC
    Friend WithEvents Combo_Legend2 As Controls.ComboBoxNC
    Friend WithEvents Btn_Legend2Font As Controls.ButtonNC
    Friend WithEvents Check_LegendShowTitle As Controls.CheckBoxNC
    Friend WithEvents HeadingUnderline51 As Controls.HeadingUnderline
    Friend WithEvents PanelNC159 As Controls.PanelNC
    Friend WithEvents Label162 As Controls.LabelNC
    ''' <summary>
    ''' Legend spacing fields use several name patterns: Spin_LegendShiftH and Spin_LegendShiftV,
    ''' four Spin_LegendMargin fields (Top, Right, Left, Bottom), five Spin_LegMargIn fields (Top,
    ''' Right, Bottom, Left, BetweenColumns), and Spin_LegendMargBetweenRows and
    ''' Spin_LegendMargSymText. A search on one prefix misses the others.
    ''' </summary>
    Friend WithEvents Spin_LegendShiftH As Controls.SpinBoxNC
    Friend WithEvents Check_Legend As Controls.CheckBoxNC
    Friend WithEvents Label163 As Controls.LabelNC
    Friend WithEvents HeadingUnderline8 As Controls.HeadingUnderline
    Friend WithEvents PanelNC115 As Controls.PanelNC
    ''' <summary>
    ''' Twenty-five RadioButtonNC fields are declared out of order, covering Radio_1 to Radio_25
    ''' with none missing.
    ''' </summary>
    Friend WithEvents Radio_25 As Controls.RadioButtonNC
    Friend WithEvents Radio_24 As Controls.RadioButtonNC
    Friend WithEvents Radio_23 As Controls.RadioButtonNC
    Friend WithEvents Radio_22 As Controls.RadioButtonNC
    Friend WithEvents Radio_14 As Controls.RadioButtonNC
    Friend WithEvents Radio_9 As Controls.RadioButtonNC
    Friend WithEvents Radio_4 As Controls.RadioButtonNC
    Friend WithEvents Radio_18 As Controls.RadioButtonNC
    Friend WithEvents Radio_13 As Controls.RadioButtonNC
    Friend WithEvents Radio_8 As Controls.RadioButtonNC
    Friend WithEvents Radio_21 As Controls.RadioButtonNC
    Friend WithEvents Radio_20 As Controls.RadioButtonNC
    Friend WithEvents Radio_19 As Controls.RadioButtonNC
    Friend WithEvents Radio_3 As Controls.RadioButtonNC
    Friend WithEvents Radio_2 As Controls.RadioButtonNC
    Friend WithEvents Radio_1 As Controls.RadioButtonNC
    Friend WithEvents Radio_17 As Controls.RadioButtonNC
    Friend WithEvents Radio_16 As Controls.RadioButtonNC
    Friend WithEvents Radio_15 As Controls.RadioButtonNC
    Friend WithEvents Radio_12 As Controls.RadioButtonNC
    Friend WithEvents Radio_11 As Controls.RadioButtonNC
    Friend WithEvents Radio_10 As Controls.RadioButtonNC
    Friend WithEvents Radio_7 As Controls.RadioButtonNC
    Friend WithEvents Radio_6 As Controls.RadioButtonNC
    Friend WithEvents Radio_5 As Controls.RadioButtonNC
    ''' <summary>
    ''' A PowerPacks RectangleShape is displayed through a ShapeContainer's Shapes collection, which
    ''' is why RectangleShape1 comes with a ShapeContainer field.
    ''' </summary>
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Spin_LegendShiftV As Controls.SpinBoxNC
    Friend WithEvents Label167 As Controls.LabelNC
    Friend WithEvents Label218 As Controls.LabelNC
    Friend WithEvents Spin_LegendMarginTop As Controls.SpinBoxNC
    Friend WithEvents Label231 As Controls.LabelNC
    Friend WithEvents Label220 As Controls.LabelNC
    Friend WithEvents Spin_LegendMarginRight As Controls.SpinBoxNC
    Friend WithEvents Spin_LegendMarginLeft As Controls.SpinBoxNC
    Friend WithEvents Spin_LegendMarginBottom As Controls.SpinBoxNC
    Friend WithEvents Label219 As Controls.LabelNC
    Friend WithEvents TabPage16 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC133 As Controls.PanelNC
    Friend WithEvents Btn_LegendEntryOrderDown As Controls.ButtonNC
    Friend WithEvents Btn_LegendEntryOrderUp As Controls.ButtonNC
    Friend WithEvents DropDown_LegendTextOrder As Controls.ComboBoxNC
    ''' <summary>
    ''' ListBox_LegendEntryOrder is the custom ListBoxNC type. The group, trend and value item lists
    ''' further down are standard CheckedListBox controls, so the two kinds expose different
    ''' members.
    ''' </summary>
    Friend WithEvents ListBox_LegendEntryOrder As Controls.ListBoxNC
    Friend WithEvents Spin_LegendSpacingAfter As Controls.SpinBoxNC
    Friend WithEvents DropDown_LegendVertSpacingGrp As Controls.ComboBoxNC
    Friend WithEvents Spin_LegendSpacingBefore As Controls.SpinBoxNC
    Friend WithEvents Spin_LegMargInBottom As Controls.SpinBoxNC
    Friend WithEvents Spin_LegMargInRight As Controls.SpinBoxNC
    Friend WithEvents Spin_LegMargInTop As Controls.SpinBoxNC
    Friend WithEvents Spin_LegendMargBetweenRows As Controls.SpinBoxNC
    Friend WithEvents Spin_LegendMargSymText As Controls.SpinBoxNC
    Friend WithEvents Spin_LegMargInLeft As Controls.SpinBoxNC
    Friend WithEvents Spin_LegMargInBetweenColumns As Controls.SpinBoxNC
    Friend WithEvents DropDown_NumLegendColumns As Controls.ComboBoxNC
    Friend WithEvents DropDown_LegendEntryOrder As Controls.ComboBoxNC
    Friend WithEvents Btn_LegendOrderDown As Controls.ButtonNC
    Friend WithEvents Btn_LegendOrderUp As Controls.ButtonNC
    ''' <summary>
    ''' The group, trend and value legend sections each declare the same title and spacing set. Each
    ''' has Btn_LegendTitleLayout, Btn_LegendTitleFont, TextBox_LegendTitle and Check_LegendTitle
    ''' ending in Group, Trend or Value. Each also has Spin_GLabVSpace, Spin_TLabVSpace or
    ''' Spin_VLabVSpace, with Check_LegendVSpace and Check_LegendNewCol carrying the same ending.
    ''' </summary>
    Friend WithEvents Btn_LegendTitleLayoutGroup As Controls.ButtonNC
    Friend WithEvents Btn_LegendTitleFontGroup As Controls.ButtonNC
    Friend WithEvents TextBox_LegendTitleGroup As Controls.TextBoxNC
    Friend WithEvents Check_LegendTitleGroup As Controls.CheckBoxNC
    Friend WithEvents PanelNC141 As Controls.PanelNC
    Friend WithEvents Spin_GLabVSpace As Controls.SpinBoxNC
    Friend WithEvents Check_LegendVSpaceGroup As Controls.CheckBoxNC
    Friend WithEvents Check_LegendNewColGroup As Controls.CheckBoxNC
    Friend WithEvents PanelNC137 As Controls.PanelNC
    Friend WithEvents Spin_GLabelSymbolSizeI As Controls.SpinBoxNC
    Friend WithEvents Label176 As Controls.LabelNC
    Friend WithEvents Check_GLabelCustomSize As Controls.CheckBoxNC
    Friend WithEvents PanelNC86 As Controls.PanelNC
    Friend WithEvents Btn_GLabelShiftI As Controls.ButtonNC
    Friend WithEvents PanelNC85 As Controls.PanelNC
    Friend WithEvents Btn_GLabelFontI As Controls.ButtonNC
    Friend WithEvents PanelNC84 As Controls.PanelNC
    Friend WithEvents TextBox_GLabelText As Controls.TextBoxNC
    Friend WithEvents Check_GLabelCustomLabel As Controls.CheckBoxNC
    Friend WithEvents Check_GLabelCustomLayout As Controls.CheckBoxNC
    Friend WithEvents Check_GLabelCustomFont As Controls.CheckBoxNC
    Friend WithEvents HeadingUnderline54 As Controls.HeadingUnderline
    ''' <summary>
    ''' This is a standard CheckedListBox, so an item's check state (CheckedItems, GetItemChecked)
    ''' is separate from its selection (SelectedIndex). ItemCheck fires before the new state is
    ''' applied, so a handler that calls GetItemChecked inside it still sees the old value. The same
    ''' holds for ListBox_TrendLines, ListBox_LegendExtraLines, ListBox_ExtraLines and
    ''' ListBox_Comment.
    ''' </summary>
    Friend WithEvents ListBox_GroupLegend As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label179 As Controls.LabelNC
    Friend WithEvents DropDown_LegendDispSymGrp As Controls.ComboBoxNC
    Friend WithEvents LabelNC65 As Controls.LabelNC
    Friend WithEvents Label180 As Controls.LabelNC
    Friend WithEvents Spin_GLabelSymbolSize As Controls.SpinBoxNC
    Friend WithEvents DropDown_LegendUseSizeGrp As Controls.ComboBoxNC
    Friend WithEvents LabelNC41 As Controls.LabelNC
    Friend WithEvents HeadingUnderline39 As Controls.HeadingUnderline
    Friend WithEvents PanelNC72 As Controls.PanelNC
    Friend WithEvents LabelNC28 As Controls.LabelNC
    Friend WithEvents DropDown_GLabelTextSource As Controls.ComboBoxNC
    Friend WithEvents Label173 As Controls.LabelNC
    Friend WithEvents DropDown_GLabelColorSource As Controls.ComboBoxNC
    Friend WithEvents Btn_GLabelShift As Controls.ButtonNC
    Friend WithEvents Btn_GLabelFont As Controls.ButtonNC
    Friend WithEvents Check_LegendShowGroups As Controls.CheckBoxNC
    Friend WithEvents HeadingUnderline38 As Controls.HeadingUnderline
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC75 As Controls.PanelNC
    Friend WithEvents PanelNC13 As Controls.PanelNC
    Friend WithEvents PanelNC97 As Controls.PanelNC
    Friend WithEvents PanelNC100 As Controls.PanelNC
    Friend WithEvents DropDown_TLabelShowSymbols As Controls.ComboBoxNC
    Friend WithEvents Label225 As Controls.LabelNC
    Friend WithEvents TextBox_LegendSeparator As Controls.TextBoxNC
    Friend WithEvents Label223 As Controls.LabelNC
    Friend WithEvents DropDown_LegendLabelOrder As Controls.ComboBoxNC
    Friend WithEvents Label204 As Controls.LabelNC
    Friend WithEvents Check_ShowByGroups As Controls.CheckBoxNC
    Friend WithEvents ListBox_TrendLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents PanelNC91 As Controls.PanelNC
    Friend WithEvents PanelNC114 As Controls.PanelNC
    Friend WithEvents Btn_LegendTitleLayoutTrend As Controls.ButtonNC
    Friend WithEvents Btn_LegendTitleFontTrend As Controls.ButtonNC
    Friend WithEvents TextBox_LegendTitleTrend As Controls.TextBoxNC
    Friend WithEvents Check_LegendTitleTrend As Controls.CheckBoxNC
    Friend WithEvents PanelNC142 As Controls.PanelNC
    Friend WithEvents Spin_TLabVSpace As Controls.SpinBoxNC
    Friend WithEvents Check_LegendVSpaceTrend As Controls.CheckBoxNC
    Friend WithEvents Check_LegendNewColTrend As Controls.CheckBoxNC
    Friend WithEvents PanelNC90 As Controls.PanelNC
    ''' <summary>
    ''' The trend-label set has four custom check boxes (Length, Width, Layout, Font) and four
    ''' I-suffixed controls. It also has general Spin_TLabelWidth and Spin_TLabelLength spins, shift
    ''' and font buttons, and width-source and color-source drop-downs. The check boxes here are
    ''' spelled Check_TLabelCustom, while the value-label ones are spelled Check_VLabCustom, so a
    ''' search on one prefix misses the other.
    ''' </summary>
    Friend WithEvents Spin_TLabelLengthI As Controls.SpinBoxNC
    Friend WithEvents PanelNC89 As Controls.PanelNC
    Friend WithEvents Spin_TLabelWidthI As Controls.SpinBoxNC
    Friend WithEvents PanelNC88 As Controls.PanelNC
    Friend WithEvents Btn_TLabelShiftI As Controls.ButtonNC
    Friend WithEvents PanelNC87 As Controls.PanelNC
    Friend WithEvents Btn_TLabelFontI As Controls.ButtonNC
    Friend WithEvents Combo_TrendLineLabel As Controls.ComboBoxNC
    Friend WithEvents Label185 As Controls.LabelNC
    Friend WithEvents Check_TLabelCustomLength As Controls.CheckBoxNC
    Friend WithEvents Check_TLabelCustomWidth As Controls.CheckBoxNC
    Friend WithEvents Check_TLabelCustomLayout As Controls.CheckBoxNC
    Friend WithEvents Check_TLabelCustomFont As Controls.CheckBoxNC
    Friend WithEvents HeadingUnderline52 As Controls.HeadingUnderline
    Friend WithEvents Panel9 As Controls.PanelNC
    Friend WithEvents PanelNC76 As Controls.PanelNC
    Friend WithEvents Spin_TLabelWidth As Controls.SpinBoxNC
    Friend WithEvents Label187 As Controls.LabelNC
    Friend WithEvents Spin_TLabelLength As Controls.SpinBoxNC
    Friend WithEvents Label178 As Controls.LabelNC
    Friend WithEvents LabelNC40 As Controls.LabelNC
    Friend WithEvents DropDown_TLabelWidthSource As Controls.ComboBoxNC
    Friend WithEvents HeadingUnderline56 As Controls.HeadingUnderline
    Friend WithEvents Label191 As Controls.LabelNC
    Friend WithEvents DropDown_TLabelColorSource As Controls.ComboBoxNC
    Friend WithEvents Btn_TLabelShift As Controls.ButtonNC
    Friend WithEvents Btn_TLabelFont As Controls.ButtonNC
    Friend WithEvents ListBox_LegendExtraLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents Btn_LegendTitleLayoutValue As Controls.ButtonNC
    Friend WithEvents Btn_LegendTitleFontValue As Controls.ButtonNC
    Friend WithEvents TextBox_LegendTitleValue As Controls.TextBoxNC
    Friend WithEvents Check_LegendTitleValue As Controls.CheckBoxNC
    Friend WithEvents Spin_VLabVSpace As Controls.SpinBoxNC
    Friend WithEvents Check_LegendVSpaceValue As Controls.CheckBoxNC
    Friend WithEvents Check_LegendNewColValue As Controls.CheckBoxNC
    ''' <summary>
    ''' The value-label fields match the trend-label set field for field, except that the label here
    ''' is TextBox_ValueLineLabel, a text box, where the trend side uses Combo_TrendLineLabel, a
    ''' combo.
    ''' </summary>
    Friend WithEvents TextBox_ValueLineLabel As Controls.TextBoxNC
    Friend WithEvents Spin_VLabelLengthI As Controls.SpinBoxNC
    Friend WithEvents Spin_VLabelWidthI As Controls.SpinBoxNC
    Friend WithEvents Btn_VLabelShiftI As Controls.ButtonNC
    Friend WithEvents Btn_VLabelFontI As Controls.ButtonNC
    Friend WithEvents Check_VLabCustomLength As Controls.CheckBoxNC
    Friend WithEvents Check_VLabCustomWidth As Controls.CheckBoxNC
    Friend WithEvents Check_VLabCustomLayout As Controls.CheckBoxNC
    Friend WithEvents Check_VLabCustomFont As Controls.CheckBoxNC
    Friend WithEvents Spin_VLabelWidth As Controls.SpinBoxNC
    Friend WithEvents Spin_VLabelLength As Controls.SpinBoxNC
    Friend WithEvents DropDown_VLabelWidthSource As Controls.ComboBoxNC
    Friend WithEvents DropDown_VLabelColorSource As Controls.ComboBoxNC
    Friend WithEvents Btn_VLabelShift As Controls.ButtonNC
    Friend WithEvents Btn_VLabelFont As Controls.ButtonNC
    Friend WithEvents HeadingUnderline60 As Controls.HeadingUnderline
    Friend WithEvents TabPage_6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_6 As Controls.PanelLabelTop
    Friend WithEvents Panel18 As Controls.PanelNC
    Friend WithEvents HeadingUnderline23 As Controls.HeadingUnderline
    Friend WithEvents Panel15 As Controls.PanelNC
    Friend WithEvents TabPage_7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_7 As Controls.PanelLabelTop
    Friend WithEvents TabControlNC2 As Controls.TabControlNC
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents PanelNC127 As Controls.PanelNC
    Friend WithEvents Btn_DeleteLine As Controls.ButtonNC
    Friend WithEvents ListBox_ExtraLines As System.Windows.Forms.CheckedListBox
    Friend WithEvents Btn_AddLine As Controls.ButtonNC
    Friend WithEvents HeadingUnderline25 As Controls.HeadingUnderline
    Friend WithEvents PanelNC128 As Controls.PanelNC
    ''' <summary>
    ''' The endpoints are entered into four TextBoxNC fields, TextBox_RefLineX1, Y1, X2 and Y2, not
    ''' spin boxes. Their Text is a string that has to be converted before it can be used as a
    ''' number, and blank or non-numeric text has to be handled.
    ''' </summary>
    Friend WithEvents TextBox_RefLineY2 As Controls.TextBoxNC
    Friend WithEvents LabelNC23 As Controls.LabelNC
    Friend WithEvents TextBox_RefLineY1 As Controls.TextBoxNC
    Friend WithEvents LabelNC22 As Controls.LabelNC
    Friend WithEvents Btn_RefLine As Controls.SplitButton
    Friend WithEvents LabelNC2 As Controls.LabelNC
    Friend WithEvents LabelNC3 As Controls.LabelNC
    Friend WithEvents LabelNC38 As Controls.LabelNC
    Friend WithEvents TextBox_RefLineX2 As Controls.TextBoxNC
    Friend WithEvents LabelNC43 As Controls.LabelNC
    Friend WithEvents TextBox_RefLineX1 As Controls.TextBoxNC
    Friend WithEvents LabelNC47 As Controls.LabelNC
    Friend WithEvents LabelNC14 As Controls.LabelNC
    Friend WithEvents LabelNC49 As Controls.LabelNC
    Friend WithEvents LabelNC46 As Controls.LabelNC
    Friend WithEvents LabelNC48 As Controls.LabelNC
    Friend WithEvents LabelNC44 As Controls.LabelNC
    Friend WithEvents PanelNC129 As Controls.PanelNC
    Friend WithEvents HeadingUnderline6 As Controls.HeadingUnderline
    ''' <summary>
    ''' The comment controls mix input types. TextBox_Comment and TextBox_CommentLocationH and
    ''' TextBox_CommentLocationV take text, while Spin_CommentShiftH, Spin_CommentShiftV and
    ''' Spin_CommentAngle are spin boxes.
    ''' </summary>
    Friend WithEvents Btn_DeleteComment As Controls.ButtonNC
    Friend WithEvents ListBox_Comment As System.Windows.Forms.CheckedListBox
    Friend WithEvents Btn_AddComment As Controls.ButtonNC
    Friend WithEvents PanelNC131 As Controls.PanelNC
    Friend WithEvents Spin_CommentShiftV As Controls.SpinBoxNC
    Friend WithEvents TextBox_CommentLocationV As Controls.TextBoxNC
    Friend WithEvents LabelNC27 As Controls.LabelNC
    Friend WithEvents LabelNC25 As Controls.LabelNC
    Friend WithEvents LabelNC4 As Controls.LabelNC
    Friend WithEvents LabelNC5 As Controls.LabelNC
    Friend WithEvents LabelNC7 As Controls.LabelNC
    Friend WithEvents Spin_CommentShiftH As Controls.SpinBoxNC
    Friend WithEvents Label172 As Controls.LabelNC
    Friend WithEvents TextBox_CommentLocationH As Controls.TextBoxNC
    Friend WithEvents Label170 As Controls.LabelNC
    Friend WithEvents Spin_CommentAngle As Controls.SpinBoxNC
    Friend WithEvents Btn_CommentFont As Controls.ButtonNC
    Friend WithEvents TextBox_Comment As Controls.TextBoxNC
    Friend WithEvents LabelNC26 As Controls.LabelNC
    Friend WithEvents LabelNC12 As Controls.LabelNC
    Friend WithEvents LabelNC8 As Controls.LabelNC
    Friend WithEvents LabelNC42 As Controls.LabelNC
    Friend WithEvents LabelNC45 As Controls.LabelNC
    Friend WithEvents LabelNC56 As Controls.LabelNC
    Friend WithEvents TabPage_8 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_8 As Controls.PanelLabelTop
    Friend WithEvents TabPage_9 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_9 As Controls.PanelLabelTop
    Friend WithEvents Panel21 As Controls.PanelNC
    Friend WithEvents PanelNC58 As Controls.PanelNC
    ''' <summary>
    ''' The Hort border-plot controls pair Check_DotPlotHort and Check_BoxPlotHort with
    ''' Btn_DotPlotHort and Btn_BoxPlotHort, plus ListBox_BorderOrderHort with its up and down
    ''' buttons. Friend fields of BorderDotPlotType and BorderBoxPlotType are declared further down.
    ''' </summary>
    Friend WithEvents Btn_DotPlotHort As Controls.ButtonNC
    Friend WithEvents PanelNC60 As Controls.PanelNC
    Friend WithEvents Btn_BoxPlotHort As Controls.ButtonNC
    Friend WithEvents LabelNC39 As Controls.LabelNC
    Friend WithEvents Btn_OrderDownHort As Controls.ButtonNC
    Friend WithEvents Check_DotPlotHort As Controls.CheckBoxNC
    Friend WithEvents Btn_OrderUpHort As Controls.ButtonNC
    Friend WithEvents ListBox_BorderOrderHort As Controls.ListBoxNC
    Friend WithEvents Check_BoxPlotHort As Controls.CheckBoxNC
    Friend WithEvents HeadingUnderline7 As Controls.HeadingUnderline
    Friend WithEvents TabPage_10 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_10 As Controls.PanelLabelTop
    Friend WithEvents PanelNC70 As Controls.PanelNC
    Friend WithEvents PanelNC80 As Controls.PanelNC
    Friend WithEvents LabelNC33 As Controls.LabelNC
    ''' <summary>
    ''' The interior and background fills each have a check box, a SplitButton and a transparency
    ''' SpinBoxNC. The background also has a frame check box and split button, followed by the
    ''' data-size spins and one Spin_Border field per side.
    ''' </summary>
    Friend WithEvents Btn_InteriorFill As Controls.SplitButton
    Friend WithEvents Spin_IntTransparency As Controls.SpinBoxNC
    Friend WithEvents Check_InteriorFill As Controls.CheckBoxNC
    Friend WithEvents HeadingUnderline30 As Controls.HeadingUnderline
    Friend WithEvents PanelNC71 As Controls.PanelNC
    Friend WithEvents Spin_BGTransparency As Controls.SpinBoxNC
    Friend WithEvents Btn_BackgroundFill As Controls.SplitButton
    Friend WithEvents Check_BackgroundFill As Controls.CheckBoxNC
    Friend WithEvents Check_BackgroundFrame As Controls.CheckBoxNC
    Friend WithEvents Btn_BackgroundFrame As Controls.SplitButton
    Friend WithEvents Spin_DataHeight As Controls.SpinBoxNC
    Friend WithEvents Spin_DataWidth As Controls.SpinBoxNC
    Friend WithEvents Spin_BorderRight As Controls.SpinBoxNC
    Friend WithEvents Spin_BorderLeft As Controls.SpinBoxNC
    Friend WithEvents Spin_BorderBottom As Controls.SpinBoxNC
    Friend WithEvents Spin_BorderTop As Controls.SpinBoxNC
    Friend WithEvents TabPage_11 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_11 As Controls.PanelLabelTop
    Friend WithEvents TabPage_12 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_12 As Controls.PanelLabelTop
    Friend WithEvents Btn_PaintLast As Controls.ButtonNC
    Friend WithEvents Btn_PaintFirst As Controls.ButtonNC
    Friend WithEvents Btn_PaintDown As Controls.ButtonNC
    Friend WithEvents Btn_PaintUp As Controls.ButtonNC
    Friend WithEvents ListBox_DrawOrder As Controls.ListBoxNC
    Friend WithEvents TabPage_15 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_15 As Controls.PanelLabelTop
    ''' <summary>
    ''' The Ex fields form their own set. It has range combos for X and Y, an integer-only check box
    ''' per axis, Spin_ExNumPoints and Spin_ExNumGroups for counts, and Btn_ExNewData.
    ''' </summary>
    Friend WithEvents Btn_ExNewData As Controls.ButtonNC
    Friend WithEvents Check_ExXIntsOnly As Controls.CheckBoxNC
    Friend WithEvents Check_ExYIntsOnly As Controls.CheckBoxNC
    Friend WithEvents Combo_ExYMin As Controls.ComboBoxNC
    Friend WithEvents Combo_ExYMax As Controls.ComboBoxNC
    Friend WithEvents Combo_ExXMax As Controls.ComboBoxNC
    Friend WithEvents Combo_ExXMin As Controls.ComboBoxNC
    Friend WithEvents Spin_ExNumPoints As Controls.SpinBoxNC
    Friend WithEvents Spin_ExNumGroups As Controls.SpinBoxNC
    Friend WithEvents TabPage_14 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_14 As Controls.PanelLabelTop
    Friend WithEvents TabPage_16 As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel_16 As Controls.PanelLabelTop
    ''' <summary>
    ''' Panel_PicBox is a PanelNC, not a PictureBox.
    ''' </summary>
    Friend WithEvents Panel_PicBox As Controls.PanelNC
    Friend WithEvents Check_ExActualSize As Controls.CheckBoxNC
    Friend WithEvents PanelCurved_ExHide As Controls.PanelCurvedNC
    Friend WithEvents Btn_ExDetach As Controls.ButtonOrange
    Friend WithEvents Btn_ExHide As Controls.ButtonNC
    Friend WithEvents Panel_Buttons As Controls.PanelNC
    ''' <summary>
    ''' Btn_OK and Btn_Cancel are plain ButtonNC fields. Whether Enter or Esc triggers them depends
    ''' on the form's AcceptButton and CancelButton properties, not on these names.
    ''' </summary>
    Friend WithEvents Btn_Cancel As Controls.ButtonNC
    Friend WithEvents Btn_OK As Controls.ButtonNC
    Friend WithEvents Btn_Save As Controls.ButtonNC
    Friend WithEvents Btn_Open As Controls.ButtonNC
    Friend WithEvents Btn_MakeScatPlot As Controls.ButtonNC
    Friend WithEvents Btn_NewSP As Controls.ButtonNC
    ''' <summary>
    ''' There are eleven TMS6_ items and eleven TSM2_ items, each numbered 1 to 11 with none
    ''' missing. The two prefixes differ in letter order, so a search has to use both spellings.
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
    ''' <summary>
    ''' The histogram drawing controls include DropDown_HistoType, fill and frame check boxes with
    ''' their split buttons, Check_UseGroupFill, Check_UseGroupOutline and
    ''' Spin_HistoFillTransparency.
    ''' </summary>
    Friend WithEvents DropDown_HistoType As Controls.ComboBoxNC
    Friend WithEvents LabelNC61 As Controls.LabelNC
    Friend WithEvents Check_HistoFill As Controls.CheckBoxNC
    Friend WithEvents Check_HistoFrame As Controls.CheckBoxNC
    Friend WithEvents PanelNC112 As Controls.PanelNC
    Friend WithEvents Check_UseGroupOutline As Controls.CheckBoxNC
    Friend WithEvents Btn_HistoFrame As Controls.SplitButton
    Friend WithEvents PanelNC113 As Controls.PanelNC
    Friend WithEvents Check_UseGroupFill As Controls.CheckBoxNC
    Friend WithEvents PanelNC116 As Controls.PanelNC
    Friend WithEvents Btn_HistoFill As Controls.SplitButton
    Friend WithEvents Label8 As Controls.LabelNC
    Friend WithEvents Spin_HistoFillTransparency As Controls.SpinBoxNC
    Friend WithEvents PanelNC6 As Controls.PanelNC
    Friend WithEvents PanelNC12 As Controls.PanelNC
    Friend WithEvents PanelNC18 As Controls.PanelNC
    ''' <summary>
    ''' This field is spelled with a lowercase t, unlike Btn_DTraceLine and the other DTrace fields.
    ''' VB identifiers are case-insensitive, so Btn_DTraceFill names this same field and could not
    ''' be declared as a second one.
    ''' </summary>
    Friend WithEvents Btn_DtraceFill As Controls.SplitButton
    Friend WithEvents LabelNC18 As Controls.LabelNC
    Friend WithEvents Spin_DTraceTransparency As Controls.SpinBoxNC
    Friend WithEvents Check_DTraceFill As Controls.CheckBoxNC
    Friend WithEvents PanelNC21 As Controls.PanelNC
    Friend WithEvents Btn_DTraceLine As Controls.SplitButton
    Friend WithEvents Check_DTraceLine As Controls.CheckBoxNC
    Friend WithEvents PanelNC29 As Controls.PanelNC
    Friend WithEvents PanelNC45 As Controls.PanelNC
    Friend WithEvents PanelNC55 As Controls.PanelNC
    ''' <summary>
    ''' The Normal and frequency-polygon overlays repeat the same fill set (check box, split button,
    ''' transparency spin) and line set (check box, split button). Normal and DTrace each add a
    ''' number-of-points spin, and DTrace also has Spin_DTracePcntData.
    ''' </summary>
    Friend WithEvents Btn_NormalFill As Controls.SplitButton
    Friend WithEvents LabelNC50 As Controls.LabelNC
    Friend WithEvents Spin_NormalTransparency As Controls.SpinBoxNC
    Friend WithEvents Check_NormalFill As Controls.CheckBoxNC
    Friend WithEvents PanelNC56 As Controls.PanelNC
    Friend WithEvents Btn_NormalLine As Controls.SplitButton
    Friend WithEvents Check_NormalLine As Controls.CheckBoxNC
    Friend WithEvents Btn_FreqPolyFill As Controls.SplitButton
    Friend WithEvents Spin_FreqPolyTransparency As Controls.SpinBoxNC
    Friend WithEvents Check_FreqPolyFill As Controls.CheckBoxNC
    Friend WithEvents Btn_FreqPolyLine As Controls.SplitButton
    Friend WithEvents Check_FreqPolyLine As Controls.CheckBoxNC
    Friend WithEvents Btn_MeanLine As Controls.SplitButton
    Friend WithEvents Check_MeanLine As Controls.CheckBoxNC
    Friend WithEvents Spin_NormalNumPoints As Controls.SpinBoxNC
    Friend WithEvents Spin_DTraceNumPoints As Controls.SpinBoxNC
    Friend WithEvents Spin_DTracePcntData As Controls.SpinBoxNC
    Friend WithEvents HeadingUnderline16 As Controls.HeadingUnderline
    Friend WithEvents Check_InteriorLines As Controls.CheckBoxNC
    ''' <summary>
    ''' Bin settings use three radio buttons, Radio_BinAuto, Radio_BinInterval and Radio_BinCount,
    ''' declared alongside Spin_BinCount, Combo_BinInterval and DropDown_BinIntervalType.
    ''' TextBox_BinNumMin, TextBox_BinNumMax and TextBox_BinIntMin are text boxes, so their numbers
    ''' have to be parsed, while Spin_MaxUniques is a spin box.
    ''' </summary>
    Friend WithEvents Spin_MaxUniques As Controls.SpinBoxNC
    Friend WithEvents TextBox_BinNumMin As Controls.TextBoxNC
    Friend WithEvents TextBox_BinNumMax As Controls.TextBoxNC
    Friend WithEvents DropDown_BinIntervalType As Controls.ComboBoxNC
    Friend WithEvents Spin_BinCount As Controls.SpinBoxNC
    Friend WithEvents Combo_BinInterval As Controls.ComboBoxNC
    Friend WithEvents Radio_BinAuto As Controls.RadioButtonNC
    Friend WithEvents Radio_BinInterval As Controls.RadioButtonNC
    Friend WithEvents Radio_BinCount As Controls.RadioButtonNC
    Friend WithEvents TextBox_BinIntMin As Controls.TextBoxNC
    Friend WithEvents Check_CumulativeScale As Controls.CheckBoxNC
    Friend WithEvents Btn_Detach As Controls.ButtonNC
    Friend WithEvents DropDown_ShowLegend As Controls.ComboBoxNC
    ''' <summary>
    ''' In declaration order the File menu fields run New, separator, Load, Save, separator, OK,
    ''' Cancel. ToolStripMenuItem1 and _MnuFile_15 are typed as ToolStripSeparator, so despite their
    ''' names they are separators and not menu items.
    ''' </summary>
    Friend WithEvents Menu_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_New As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_File_Load As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _MnuFile_15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Menu_File_OK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_File_Cancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help_Plot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Help_PDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel_Help As Controls.PanelNC
    Friend WithEvents Btn_PDF As Controls.ButtonOrange
    Friend WithEvents Btn_Help As Controls.ButtonOrange
    ''' <summary>
    ''' A standard RichTextBox. Text returns plain text and Rtf returns the formatted markup, so
    ''' whichever property is stored is the one that has to be restored.
    ''' </summary>
    Friend WithEvents RichTextBox_Notes As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' From here on the fields are state, with no WithEvents and no initializer. Integers start at
    ''' 0, the Double at 0.0, the Boolean at False, and strings and arrays at Nothing.
    ''' </summary>
    Private _buttonCount As Integer
    ''' <summary>
    ''' These string arrays are Nothing until assigned, so reading Length or an element before then
    ''' throws NullReferenceException. LabelCount is a separate Integer, and nothing here keeps it
    ''' equal to LabelTexts.Length.
    ''' </summary>
    Private LabelTexts As String()
    Private ButtonTexts As String()
    Private LabelCount As Integer
    Private _intField3 As Integer
    ''' <summary>
    ''' This field is Friend, so callers in the assembly can read or set it. It is 0 until assigned.
    ''' </summary>
    Friend HistogramId As Integer
    Friend _intField6 As Integer
    ''' <summary>
    ''' These are Friend fields of Charting.Charting2 types. There are two AxisParmsType values, one
    ''' per axis name, plus symbol, text-line, tickmark, fill, line-group, line-end and bar values.
    ''' Because they are Friend, any code in the assembly can read or replace them.
    ''' </summary>
    Friend _axisParmsX As Charting.Charting2.AxisParmsType
    Friend _axisParmsY As Charting.Charting2.AxisParmsType
    Friend _symbolStructure As Charting.Charting2.SymbolStructure
    Friend _textLineStructure As Charting.Charting2.TextLineStructure
    Friend _tickmarkStructure As Charting.Charting2.TickmarkStructure
    Friend _fillStructure As Charting.Charting2.FillStructure
    Friend _lineGroupsStructure As Charting.Charting2.LineGroupsStructure
    Friend _lineAddEndsType As Charting.Charting2.LineAddEndsType
    Friend _barType As Charting.Charting2.BarType
    Friend _intField7 As Integer
    Friend _intField8 As Integer
    Friend _intField9 As Integer
    Friend _intField10 As Integer
    Friend _doubleField1 As Double
    Friend _intField11 As Integer
    ''' <summary>
    ''' These two fields share their type names with the border-plot controls declared above
    ''' (Check_BoxPlotHort, Check_DotPlotHort).
    ''' </summary>
    Friend _borderBoxPlotType As Charting.Charting2.BorderBoxPlotType
    Friend _borderDotPlotType As Charting.Charting2.BorderDotPlotType
    Friend _metaType As Charting.Charting2.MetaType
    ''' <summary>
    ''' Starts False. It is Friend, so code elsewhere in the assembly can read what the form leaves
    ''' in it.
    ''' </summary>
    Friend ApplyChanges As Boolean
    ''' <summary>
    ''' Typed as Charting2.ScatterPlotInType and Friend, so it can be set or read from outside the
    ''' form.
    ''' </summary>
    Friend ChartData As Charting.Charting2.ScatterPlotInType
    Private _intField12 As Integer
    Private _intField17 As Integer
    Private _intField18 As Integer
    Private _intField19 As Integer
    Private _intField20 As Integer
    ''' <summary>
    ''' A Private HistogramLayout.HistogramType value. Unlike the Friend Charting2 fields above,
    ''' only this class can reach it.
    ''' </summary>
    Private _histogram As Charting.HistogramLayout.HistogramType
    Private _stringField1 As String
    ''' <summary>
    ''' These control arrays are typed to ComboBoxNC, SpinBoxNC, LabelNC, Button and SplitButton,
    ''' and all start as Nothing. _buttonArray uses the base System.Windows.Forms.Button type, so it
    ''' accepts any Button-derived control.
    ''' </summary>
    Private _comboArrayA As Controls.ComboBoxNC()
    Private _comboArrayB As Controls.ComboBoxNC()
    Private _spinArray As Controls.SpinBoxNC()
    Private _labelArray As Controls.LabelNC()
    Private _buttonArray As System.Windows.Forms.Button()
    Private _splitButtonArray As Controls.SplitButton()
    Private CompletedCount As Integer
    ''' <summary>
    ''' Integer arrays that stay Nothing until assigned, so indexing them before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private _intArrayB As Integer()
    Private _verticalLabelIndexes As Integer()
    ''' <summary>
    ''' Both start at 0. If either is assigned to a SplitContainer's SplitterDistance, a value past
    ''' that container's current width or height throws, so a distance saved at one window size may
    ''' not fit another.
    ''' </summary>
    Private _lastSplitterDistance As Integer
    Private _defaultSplitterDistance As Integer
End Class

End Namespace
