' Designer code of the form's controls: creates each control the form's code reaches, by field
' or through an accessor, and sets what the code does not set itself (parent, place, size, name and
' a text placeholder: the form's own texts are hidden strings that the code sets where it has them).
Namespace PASS_2010
Partial Class HistogramFrm

    Friend WithEvents TextBox15 As Controls.TextBoxNC
    Friend WithEvents TextBox32 As Controls.TextBoxNC
    Friend WithEvents TextBox23 As Controls.TextBoxNC
    Friend WithEvents TextBox4 As Controls.TextBoxNC
    Friend WithEvents CheckedList1Get As System.Windows.Forms.CheckedListBox
    Friend WithEvents TextBox3 As Controls.TextBoxNC
    Friend WithEvents TextBox22 As Controls.TextBoxNC
    Friend WithEvents TextBox14 As Controls.TextBoxNC
    Friend WithEvents CheckedList2 As System.Windows.Forms.CheckedListBox
    Friend WithEvents TextBox5 As Controls.TextBoxNC
    Friend WithEvents TextBox13 As Controls.TextBoxNC
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents TextBox25 As Controls.TextBoxNC
    Friend WithEvents CheckedListBox12 As System.Windows.Forms.CheckedListBox
    Friend WithEvents TextBox2 As Controls.TextBoxNC
    Friend WithEvents TextBox1 As Controls.TextBoxNC
    Friend WithEvents CheckedListBox13 As System.Windows.Forms.CheckedListBox
    Friend WithEvents SpinBox13 As Controls.SpinBoxNC
    Friend WithEvents SpinBox2Get As Controls.SpinBoxNC
    Friend WithEvents SpinBox16 As Controls.SpinBoxNC
    Friend WithEvents SpinBox8 As Controls.SpinBoxNC
    Friend WithEvents SpinBox44 As Controls.SpinBoxNC
    Friend WithEvents SpinBox52 As Controls.SpinBoxNC
    Friend WithEvents SpinBox34 As Controls.SpinBoxNC
    Friend WithEvents SpinBox9 As Controls.SpinBoxNC
    Friend WithEvents SpinBox6 As Controls.SpinBoxNC
    Friend WithEvents SpinBox7 As Controls.SpinBoxNC
    Friend WithEvents SpinBox04 As Controls.SpinBoxNC
    Friend WithEvents SpinBox03 As Controls.SpinBoxNC
    Friend WithEvents SpinBox02 As Controls.SpinBoxNC
    Friend WithEvents SpinBox05 As Controls.SpinBoxNC
    Friend WithEvents SpinBox15 As Controls.SpinBoxNC
    Friend WithEvents SpinBox22 As Controls.SpinBoxNC
    Friend WithEvents SpinBox01 As Controls.SpinBoxNC
    Friend WithEvents SpinBoxNC86 As Controls.SpinBoxNC
    Friend WithEvents SpinBox14 As Controls.SpinBoxNC
    Friend WithEvents SpinBox1Get As Controls.SpinBoxNC
    Friend WithEvents SpinBox42 As Controls.SpinBoxNC
    Friend WithEvents SpinBox33 As Controls.SpinBoxNC
    Friend WithEvents SpinBox5 As Controls.SpinBoxNC
    Friend WithEvents SpinBox27 As Controls.SpinBoxNC
    Friend WithEvents SpinBox4 As Controls.SpinBoxNC
    Friend WithEvents SpinBox32 As Controls.SpinBoxNC
    Friend WithEvents SpinBox55 As Controls.SpinBoxNC
    Friend WithEvents SpinBox24 As Controls.SpinBoxNC
    Friend WithEvents SpinBox63 As Controls.SpinBoxNC
    Friend WithEvents SpinBox54 As Controls.SpinBoxNC
    Friend WithEvents SpinBox43 As Controls.SpinBoxNC
    Friend WithEvents SpinBox36 As Controls.SpinBoxNC
    Friend WithEvents SpinBox3Get As Controls.SpinBoxNC
    Friend WithEvents SpinBox45 As Controls.SpinBoxNC
    Friend WithEvents SpinBox53 As Controls.SpinBoxNC
    Friend WithEvents SpinBox62 As Controls.SpinBoxNC
    Friend WithEvents SpinBox12 As Controls.SpinBoxNC
    Friend WithEvents SpinBox23 As Controls.SpinBoxNC
    Friend WithEvents SpinBoxNC46 As Controls.SpinBoxNC
    Friend WithEvents SpinBox28 As Controls.SpinBoxNC
    Friend WithEvents SpinBox26 As Controls.SpinBoxNC
    Friend WithEvents SplitContainer42 As System.Windows.Forms.SplitContainer
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents RadioButton16 As Controls.RadioButtonNC
    Friend WithEvents RadioButton15 As Controls.RadioButtonNC
    Friend WithEvents RadioButton14 As Controls.RadioButtonNC
    Friend WithEvents RadioButton07Get As Controls.RadioButtonNC
    Friend WithEvents RadioButton25 As Controls.RadioButtonNC
    Friend WithEvents RadioButton24 As Controls.RadioButtonNC
    Friend WithEvents RadioButton23 As Controls.RadioButtonNC
    Friend WithEvents RadioButton10Get As Controls.RadioButtonNC
    Friend WithEvents RadioButton06 As Controls.RadioButtonNC
    Friend WithEvents RadioButton22 As Controls.RadioButtonNC
    Friend WithEvents RadioButton21 As Controls.RadioButtonNC
    Friend WithEvents RadioButton20 As Controls.RadioButtonNC
    Friend WithEvents RadioButton09 As Controls.RadioButtonNC
    Friend WithEvents RadioButton05 As Controls.RadioButtonNC
    Friend WithEvents RadioButton19 As Controls.RadioButtonNC
    Friend WithEvents RadioButton18 As Controls.RadioButtonNC
    Friend WithEvents RadioButton17 As Controls.RadioButtonNC
    Friend WithEvents RadioButton08 As Controls.RadioButtonNC
    Friend WithEvents RadioButton13 As Controls.RadioButtonNC
    Friend WithEvents RadioButton12 As Controls.RadioButtonNC
    Friend WithEvents RadioButton11 As Controls.RadioButtonNC
    Friend WithEvents RadioButton04 As Controls.RadioButtonNC
    Friend WithEvents RadioButton03 As Controls.RadioButtonNC
    Friend WithEvents RadioButton02 As Controls.RadioButtonNC
    Friend WithEvents RadioButton01 As Controls.RadioButtonNC
    Friend WithEvents Panel48 As Controls.PanelNC
    Friend WithEvents SplitButton19 As Controls.SplitButton
    Friend WithEvents SplitButton1Get As Controls.SplitButton
    Friend WithEvents Panel6Get As Controls.PanelNC
    Friend WithEvents ComboBox36 As Controls.ComboBoxNC
    Friend WithEvents ComboBox33 As Controls.ComboBoxNC
    Friend WithEvents Panel22Get As Controls.PanelNC
    Friend WithEvents Panel11Get As Controls.PanelNC
    Friend WithEvents CheckBox15 As Controls.CheckBoxNC
    Friend WithEvents CheckBox83 As Controls.CheckBoxNC
    Friend WithEvents CheckBox73 As Controls.CheckBoxNC
    Friend WithEvents CheckBox63 As Controls.CheckBoxNC
    Friend WithEvents CheckBox52 As Controls.CheckBoxNC
    Friend WithEvents ComboBox16 As Controls.ComboBoxNC
    Friend WithEvents ComboBox25 As Controls.ComboBoxNC
    Friend WithEvents CheckBox44 As Controls.CheckBoxNC
    Friend WithEvents CheckBox32 As Controls.CheckBoxNC
    Friend WithEvents Panel33 As Controls.PanelNC
    Friend WithEvents CheckBox72 As Controls.CheckBoxNC
    Friend WithEvents CheckBox45 As Controls.CheckBoxNC
    Friend WithEvents CheckBox35 As Controls.CheckBoxNC
    Friend WithEvents CheckBox26 As Controls.CheckBoxNC
    Friend WithEvents Button33 As Controls.ButtonNC
    Friend WithEvents Button23 As Controls.ButtonNC
    Friend WithEvents Button55 As Controls.ButtonNC
    Friend WithEvents Button43 As Controls.ButtonNC
    Friend WithEvents CheckBox53 As Controls.CheckBoxNC
    Friend WithEvents RadioButton1 As Controls.RadioButtonNC
    Friend WithEvents RadioButton3 As Controls.RadioButtonNC
    Friend WithEvents RadioButton2 As Controls.RadioButtonNC
    Friend WithEvents CheckBoxNC28 As Controls.CheckBoxNC
    Friend WithEvents CheckBox46 As Controls.CheckBoxNC
    Friend WithEvents Panel26 As Controls.PanelNC
    Friend WithEvents ComboBox24 As Controls.ComboBoxNC
    Friend WithEvents CheckBox16 As Controls.CheckBoxNC
    Friend WithEvents Panel410 As Controls.PanelNC
    Friend WithEvents ComboBox4Get As Controls.ComboBoxNC
    Friend WithEvents CheckBox22 As Controls.CheckBoxNC
    Friend WithEvents ComboBox52 As Controls.ComboBoxNC
    Friend WithEvents CheckBox33 As Controls.CheckBoxNC
    Friend WithEvents Panel35 As Controls.PanelNC
    Friend WithEvents NcCheckBox2 As Controls.CheckBoxNC
    Friend WithEvents NcPanel5 As Controls.PanelNC
    Friend WithEvents NcComboBox3 As Controls.ComboBoxNC
    Friend WithEvents NcCheckBox3 As Controls.CheckBoxNC
    Friend WithEvents NcPanel6 As Controls.PanelNC
    Friend WithEvents ComboBox12 As Controls.ComboBoxNC
    Friend WithEvents NcCheckBox1 As Controls.CheckBoxNC
    Friend WithEvents NcPanel4 As Controls.PanelNC
    Friend WithEvents NcComboBox2 As Controls.ComboBoxNC
    Friend WithEvents NcCheckBox4 As Controls.CheckBoxNC
    Friend WithEvents NcPanel3 As Controls.PanelNC
    Friend WithEvents NcComboBox1 As Controls.ComboBoxNC
    Friend WithEvents Button4Get As Controls.ButtonNC
    Friend WithEvents Button8Get As Controls.ButtonNC
    Friend WithEvents Button10 As Controls.ButtonNC
    Friend WithEvents Button6Get As Controls.ButtonNC
    Friend WithEvents Button32 As Controls.ButtonNC
    Friend WithEvents Button73 As Controls.ButtonNC
    Friend WithEvents Button9Get As Controls.ButtonNC
    Friend WithEvents Button54 As Controls.ButtonNC
    Friend WithEvents NcButton6 As Controls.ButtonNC
    Friend WithEvents Button24 As Controls.ButtonNC
    Friend WithEvents NcButton4 As Controls.ButtonNC
    Friend WithEvents NcButton2 As Controls.ButtonNC
    Friend WithEvents NcButton5 As Controls.ButtonNC
    Friend WithEvents Button110 As Controls.ButtonNC
    Friend WithEvents NcButton3 As Controls.ButtonNC
    Friend WithEvents NcButton1 As Controls.ButtonNC
    Friend WithEvents ButtonFive As Controls.ButtonNC
    Friend WithEvents ButtonEight As Controls.ButtonNC
    Friend WithEvents Button152 As Controls.ButtonNC
    Friend WithEvents ComboBox14 As Controls.ComboBoxNC
    Friend WithEvents ComboBox23 As Controls.ComboBoxNC
    Friend WithEvents ComboFour As Controls.ComboBoxNC
    Friend WithEvents ComboThree As Controls.ComboBoxNC
    Friend WithEvents ComboBox27 As Controls.ComboBoxNC
    Friend WithEvents ComboBox13 As Controls.ComboBoxNC
    Friend WithEvents CheckBoxSeven As Controls.CheckBoxNC
    Friend WithEvents PanelTen As Controls.PanelNC
    Friend WithEvents CheckBoxFour As Controls.CheckBoxNC
    Friend WithEvents PanelFive As Controls.PanelNC
    Friend WithEvents CheckBoxSix As Controls.CheckBoxNC
    Friend WithEvents PanelSeven As Controls.PanelNC
    Friend WithEvents Panel104 As Controls.PanelNC
    Friend WithEvents CheckBox7 As Controls.CheckBoxNC
    Friend WithEvents ButtonSix As Controls.ButtonNC
    Friend WithEvents ButtonNine As Controls.ButtonNC
    Friend WithEvents Button162 As Controls.ButtonNC
    Friend WithEvents ComboOne As Controls.ComboBoxNC
    Friend WithEvents ComboTwo As Controls.ComboBoxNC
    Friend WithEvents ComboBox6Get As Controls.ComboBoxNC
    Friend WithEvents CheckBoxFive As Controls.CheckBoxNC
    Friend WithEvents PanelEight As Controls.PanelNC
    Friend WithEvents CheckBoxThree As Controls.CheckBoxNC
    Friend WithEvents PanelSix As Controls.PanelNC
    Friend WithEvents CheckBoxTwo As Controls.CheckBoxNC
    Friend WithEvents PanelThree As Controls.PanelNC
    Friend WithEvents CheckBoxOne As Controls.CheckBoxNC
    Friend WithEvents PanelTwo As Controls.PanelNC
    Friend WithEvents CheckBox82 As Controls.CheckBoxNC
    Friend WithEvents CheckBox64 As Controls.CheckBoxNC
    Friend WithEvents CheckBox55 As Controls.CheckBoxNC
    Friend WithEvents ButtonTen As Controls.ButtonNC
    Friend WithEvents ButtonThree As Controls.ButtonNC
    Friend WithEvents ButtonSeven As Controls.ButtonNC
    Friend WithEvents ButtonOne As Controls.ButtonNC
    Friend WithEvents Button13 As Controls.ButtonNC
    Friend WithEvents Button122 As Controls.ButtonNC
    Friend WithEvents Button142Get As Controls.ButtonNC
    Friend WithEvents ButtonFourGet As Controls.ButtonNC
    Friend WithEvents Button11Get As Controls.ButtonNC
    Friend WithEvents ButtonTwoGet As Controls.ButtonNC
    Friend WithEvents Button22 As Controls.ButtonNC
    Friend WithEvents Button17 As Controls.ButtonNC
    Friend WithEvents Button02 As Controls.ButtonNC
    Friend WithEvents Button01 As Controls.ButtonNC
    Friend WithEvents Button44 As Controls.ButtonNC
    Friend WithEvents Button34 As Controls.ButtonNC
    Friend WithEvents Button25 As Controls.ButtonNC
    Friend WithEvents Button19 As Controls.ButtonNC
    Friend WithEvents CheckBox27 As Controls.CheckBoxNC
    Friend WithEvents CheckBox13 As Controls.CheckBoxNC
    Friend WithEvents Panel17 As Controls.PanelNC
    Friend WithEvents Panel49 As Controls.PanelNC
    Friend WithEvents CheckBox23 As Controls.CheckBoxNC
    Friend WithEvents Panel16 As Controls.PanelNC
    Friend WithEvents CheckBox14 As Controls.CheckBoxNC
    Friend WithEvents SplitButton13Get As Controls.SplitButton
    Friend WithEvents Panel75 As Controls.PanelNC
    Friend WithEvents ButtonNC62 As Controls.ButtonNC
    Friend WithEvents ButtonNC72 As Controls.ButtonNC
    Friend WithEvents CheckBoxNC78 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNC68 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNC88 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNC56 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNC50 As Controls.CheckBoxNC
    Friend WithEvents CheckBox8 As Controls.CheckBoxNC
    Friend WithEvents Panel55 As Controls.PanelNC
    Friend WithEvents Panel83 As Controls.PanelNC
    Friend WithEvents Panel47 As Controls.PanelNC
    Friend WithEvents Panel54 As Controls.PanelNC
    Friend WithEvents Panel39 As Controls.PanelNC
    Friend WithEvents ComboBoxNC64 As Controls.ComboBoxNC
    Friend WithEvents ComboBoxNC74 As Controls.ComboBoxNC
    Friend WithEvents SplitButton42Get As Controls.SplitButton
    Friend WithEvents SplitButton54 As Controls.SplitButton
    Friend WithEvents ButtonNC66 As Controls.ButtonNC
    Friend WithEvents ButtonNC76 As Controls.ButtonNC
    Friend WithEvents Button53 As Controls.ButtonNC
    Friend WithEvents Button36 As Controls.ButtonNC
    Friend WithEvents Button46 As Controls.ButtonNC
    Friend WithEvents Button2Get As Controls.ButtonNC
    Friend WithEvents Button26 As Controls.ButtonNC
    Friend WithEvents Button45 As Controls.ButtonNC
    Friend WithEvents Button14 As Controls.ButtonNC
    Friend WithEvents Button35 As Controls.ButtonNC
    Friend WithEvents Button18 As Controls.ButtonNC
    Friend WithEvents Button62 As Controls.ButtonNC
    Friend WithEvents Button7Get As Controls.ButtonNC
    Friend WithEvents Button52 As Controls.ButtonNC
    Friend WithEvents ComboBox18 As Controls.ComboBoxNC
    Friend WithEvents ComboBox162 As Controls.ComboBoxNC
    Friend WithEvents CheckBox37 As Controls.CheckBoxNC
    Friend WithEvents Button5Get As Controls.ButtonNC
    Friend WithEvents Button15 As Controls.ButtonNC
    Friend WithEvents Button37 As Controls.ButtonNC
    Friend WithEvents Button27 As Controls.ButtonNC
    Friend WithEvents Button1Get As Controls.ButtonNC
    Friend WithEvents Button42 As Controls.ButtonNC
    Friend WithEvents Button3Get As Controls.ButtonNC
    Friend WithEvents ComboBox15 As Controls.ComboBoxNC
    Friend WithEvents ComboBox22 As Controls.ComboBoxNC
    Friend WithEvents ComboBox26 As Controls.ComboBoxNC
    Friend WithEvents ComboBox32 As Controls.ComboBoxNC
    Friend WithEvents ComboBox1Get As Controls.ComboBoxNC
    Friend WithEvents ComboBox3Get As Controls.ComboBoxNC
    Friend WithEvents ComboBox5Get As Controls.ComboBoxNC
    Friend WithEvents ComboBox43 As Controls.ComboBoxNC
    Friend WithEvents ComboBox42 As Controls.ComboBoxNC
    Friend WithEvents ComboBox35 As Controls.ComboBoxNC
    Friend WithEvents ComboBox2Get As Controls.ComboBoxNC
    Friend WithEvents ComboBoxGet As Controls.ComboBoxNC
    Friend WithEvents ComboBox34 As Controls.ComboBoxNC
    Friend WithEvents Panel102 As Controls.PanelNC
    Friend WithEvents Panel112 As Controls.PanelNC
    Friend WithEvents Panel14 As Controls.PanelNC
    Friend WithEvents Panel84 As Controls.PanelNC
    Friend WithEvents Panel77 As Controls.PanelNC
    Friend WithEvents Panel66 As Controls.PanelNC
    Friend WithEvents Panel53 As Controls.PanelNC
    Friend WithEvents Panel82 As Controls.PanelNC
    Friend WithEvents Panel73 As Controls.PanelNC
    Friend WithEvents Panel67 As Controls.PanelNC
    Friend WithEvents CheckBox17 As Controls.CheckBoxNC
    Friend WithEvents CheckBox42 As Controls.CheckBoxNC
    Friend WithEvents CheckBox25 As Controls.CheckBoxNC
    Friend WithEvents Panel43 As Controls.PanelNC
    Friend WithEvents CheckBox34 As Controls.CheckBoxNC
    Friend WithEvents Panel59 As Controls.PanelNC
    Friend WithEvents CheckBox54 As Controls.CheckBoxNC
    Friend WithEvents Panel38 As Controls.PanelNC
    Friend WithEvents SplitButton15 As Controls.SplitButton
    Friend WithEvents SplitButton24 As Controls.SplitButton
    Friend WithEvents Button68 As Controls.ButtonNC
    Friend WithEvents NcPanel1 As Controls.PanelNC
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents Panel56 As Controls.PanelNC
    Friend WithEvents Panel72Get As Controls.PanelNC
    Friend WithEvents Label52Get As Controls.LabelNC
    Friend WithEvents ListBox1 As Controls.ListBoxNC
    Friend WithEvents ListBox12 As Controls.ListBoxNC
    Friend WithEvents BlueBorderPanel2 As Controls.PanelBlueBorder
    Friend WithEvents FifthButton As Controls.ButtonNC
    Friend WithEvents PanelCurved62 As Controls.PanelNC
    Friend WithEvents Panel60 As Controls.PanelNC
    Friend WithEvents ButtonOrange66 As Controls.ButtonOrange
    Friend WithEvents TabControlNC34 As System.Windows.Forms.TabControl
    Friend WithEvents OrangeButton13 As Controls.ButtonOrange
    Friend WithEvents Heading32 As Controls.HeadingUnderline
    Friend WithEvents Panel65 As Controls.PanelNC
    Friend WithEvents CheckBox47 As Controls.CheckBoxNC
    Friend WithEvents Panel2Get As Controls.PanelNC
    Friend WithEvents Label15 As Controls.LabelNC
    Friend WithEvents Label72Get As Controls.LabelNC
    Friend WithEvents Label63Get As Controls.LabelNC
    Friend WithEvents TabPage13Get As System.Windows.Forms.TabPage
    Friend WithEvents OrangeButton3 As Controls.ButtonOrange
    Friend WithEvents Panel78 As Controls.PanelNC
    Friend WithEvents Panel21Get As Controls.PanelNC
    Friend WithEvents ChartPanel As Controls.PanelNC
    Friend WithEvents PanelSlot01 As Controls.PanelNC
    Friend WithEvents SideSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents RectangleShapeGet As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ButtonNC67 As Controls.ButtonNC
    Friend WithEvents ButtonNC77 As Controls.ButtonNC
    Friend WithEvents Button16 As Controls.ButtonNC
    Friend WithEvents LineMoreSplitBtn As Controls.SplitButton
    Friend WithEvents LineMoreTypeCombo As System.Windows.Forms.CheckedListBox
    Friend WithEvents DrawLineFrameBtn As Controls.SplitButton
    Friend WithEvents DTraceLineBtn As Controls.SplitButton
    Friend WithEvents FreqPolyBtn As Controls.SplitButton
    Friend WithEvents NormalBtn As Controls.SplitButton
    Friend WithEvents MeanLineHortBtn As Controls.SplitButton
    Friend WithEvents AxisLeftBtn As Controls.SplitButton
    Friend WithEvents AxisRightBtn As Controls.SplitButton
    Friend WithEvents AxisTopBtn As Controls.SplitButton
    Friend WithEvents AxisBottomBtn As Controls.SplitButton
    Friend WithEvents AxisLeftMinorBtn As Controls.SplitButton
    Friend WithEvents AxisRightMinorBtn As Controls.SplitButton
    Friend WithEvents Line1VertBtn As Controls.SplitButton
    Friend WithEvents Line2VertBtn As Controls.SplitButton
    Friend WithEvents AxisMajorMagBottomBtn As Controls.SplitButton
    Friend WithEvents AxisMinorMagBottomBtn As Controls.SplitButton
    Friend WithEvents Line1HortBtn As Controls.SplitButton
    Friend WithEvents Line2HortBtn As Controls.SplitButton
    Friend WithEvents BorderFrmBtn As Controls.SplitButton
    Friend WithEvents LegendFrmBtn As Controls.SplitButton
    Friend WithEvents LineSeriesBtn As Controls.SplitButton
    Friend WithEvents cboLine As System.Windows.Forms.CheckedListBox
    Friend WithEvents SplitButton111 As Controls.SplitButton
    Friend WithEvents SplitButton13 As Controls.SplitButton
    Friend WithEvents CheckBox562 As Controls.CheckBoxNC
    Friend WithEvents PictureBox52 As Controls.PictureBoxNC
    Friend WithEvents Button142 As Controls.ButtonNC
    Friend WithEvents ButtonFour As Controls.ButtonNC
    Friend WithEvents Button11 As Controls.ButtonNC
    Friend WithEvents ButtonTwo As Controls.ButtonNC
    Friend WithEvents CheckedList1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Panel32 As Controls.PanelNC
    Friend WithEvents ComboBox7A As Controls.ComboBoxNC
    Friend WithEvents ComboBox6A As Controls.ComboBoxNC
    Friend WithEvents Button5A As Controls.ButtonNC
    Friend WithEvents Button2A As Controls.ButtonNC
    Friend WithEvents ComboBox8A As Controls.ComboBoxNC
    Friend WithEvents ComboBox3A As Controls.ComboBoxNC
    Friend WithEvents ComboBox2A As Controls.ComboBoxNC
    Friend WithEvents ComboBox5A As Controls.ComboBoxNC
    Friend WithEvents ComboBox4A As Controls.ComboBoxNC
    Friend WithEvents Button3A As Controls.ButtonNC
    Friend WithEvents ComboBox1A As Controls.ComboBoxNC
    Friend WithEvents Button1A As Controls.ButtonNC
    Friend WithEvents Button4A As Controls.ButtonNC
    Friend WithEvents fraFillColor As Controls.PanelNC
    Friend WithEvents CumulativeCheck As Controls.CheckBoxNC
    Friend WithEvents FillColorSourceCheck As Controls.CheckBoxNC
    Friend WithEvents FillColorSource_Panel As Controls.PanelNC
    Friend WithEvents LineColorSourceCheck As Controls.CheckBoxNC
    Friend WithEvents HistoActiveCheck As Controls.CheckBoxNC
    Friend WithEvents HistoActive_Fill_Panel As Controls.PanelNC
    Friend WithEvents HistoActiveLineCheck As Controls.CheckBoxNC
    Friend WithEvents HistoActive_Line_Panel As Controls.PanelNC
    Friend WithEvents InteriorLinesCheck As Controls.CheckBoxNC
    Friend WithEvents DensityActiveLineCheck As Controls.CheckBoxNC
    Friend WithEvents DensityActive_Line_Panel As Controls.PanelNC
    Friend WithEvents DensityActiveFillCheck As Controls.CheckBoxNC
    Friend WithEvents DensityActive_Fill_Panel As Controls.PanelNC
    Friend WithEvents FreqPolyActiveLineCheck As Controls.CheckBoxNC
    Friend WithEvents FreqPolyActive_Line_Panel As Controls.PanelNC
    Friend WithEvents FreqPolyActiveFillCheck As Controls.CheckBoxNC
    Friend WithEvents FreqPolyActive_Fill_Panel As Controls.PanelNC
    Friend WithEvents NormalActiveLineCheck As Controls.CheckBoxNC
    Friend WithEvents NormalActive_Line_Panel As Controls.PanelNC
    Friend WithEvents NormalActiveFillCheck As Controls.CheckBoxNC
    Friend WithEvents NormalActive_Fill_Panel As Controls.PanelNC
    Friend WithEvents LineH_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents LineH_Active_Panel As Controls.PanelNC
    Friend WithEvents ShowBackgroundFrameCheck As Controls.CheckBoxNC
    Friend WithEvents ShowBackgroundFrame_Panel As Controls.PanelNC
    Friend WithEvents ShowBackgroundFillCheck As Controls.CheckBoxNC
    Friend WithEvents ShowBackgroundFill_Panel As Controls.PanelNC
    Friend WithEvents ShowInteriorFillCheck As Controls.CheckBoxNC
    Friend WithEvents ShowInteriorFill_Panel As Controls.PanelNC
    Friend WithEvents AxisLeft_Label_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisLeft_Label_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisRight_Label_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisRight_Label_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisTop_Label_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisTop_Label_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisBottom_Label_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisBottom_Label_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisLeft_Line_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisLeft_Line_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisRight_Line_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisRight_Line_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisTop_Line_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisTop_Line_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisBottom_Line_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisBottom_Line_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisLeft_Ref_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisLeft_Ref_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisRight_Ref_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisRight_Ref_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisTop_Ref_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisTop_Ref_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisBottom_Ref_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisBottom_Ref_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisLeft_TickMajor_ShowCheck As Controls.CheckBoxNC
    Friend WithEvents AxisLeft_TickMajor_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisRight_TickMajor_ShowCheck As Controls.CheckBoxNC
    Friend WithEvents AxisRight_TickMajor_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisTop_TickMajor_ShowCheck As Controls.CheckBoxNC
    Friend WithEvents AxisTop_TickMajor_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisBottom_TickMajor_ShowCheck As Controls.CheckBoxNC
    Friend WithEvents AxisBottom_TickMajor_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisLeft_TickMinor_ShowCheck As Controls.CheckBoxNC
    Friend WithEvents AxisLeft_TickMinor_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisRight_TickMinor_ShowCheck As Controls.CheckBoxNC
    Friend WithEvents AxisRight_TickMinor_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisTop_TickMinor_ShowCheck As Controls.CheckBoxNC
    Friend WithEvents AxisTop_TickMinor_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisBottom_TickMinor_ShowCheck As Controls.CheckBoxNC
    Friend WithEvents AxisBottom_TickMinor_Active_Panel As Controls.PanelNC
    Friend WithEvents BorderBox_Hort_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents BorderBox_Hort_Active_Panel As Controls.PanelNC
    Friend WithEvents BorderDot_Hort_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents BorderDot_Hort_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisBottom_Grid_Major_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisBottom_Grid_Major_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisBottom_Grid_Minor_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisBottom_Grid_Minor_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisLeft_Grid_Major_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisLeft_Grid_Major_Active_Panel As Controls.PanelNC
    Friend WithEvents AxisLeft_Grid_Minor_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents AxisLeft_Grid_Minor_Active_Panel As Controls.PanelNC
    Friend WithEvents Line1VertCheck As Controls.CheckBoxNC
    Friend WithEvents Line1Vert_Panel As Controls.PanelNC
    Friend WithEvents Line2VertCheck As Controls.CheckBoxNC
    Friend WithEvents Line2Vert_Panel As Controls.PanelNC
    Friend WithEvents Line1HortCheck As Controls.CheckBoxNC
    Friend WithEvents Line1Hort_Panel As Controls.PanelNC
    Friend WithEvents Line2HortCheck As Controls.CheckBoxNC
    Friend WithEvents Line2Hort_Panel As Controls.PanelNC
    Friend WithEvents LegendIncludeCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Label_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Label_Active_Panel As Controls.PanelNC
    Friend WithEvents Legend_Label_2_ActiveCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Label_2_Active_Panel As Controls.PanelNC
    Friend WithEvents Legend_ShowFrameCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_ShowFrame_Panel As Controls.PanelNC
    Friend WithEvents Legend_ShowFillCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_ShowFill_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_T_LabelsNewColumnCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_T_Selected_ComboBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents Legend_Labels_V_LabelsNewColumnCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_V_Selected_ComboBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents Legend_Labels_T_LabelsShowVertSpaceCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_T_LabelsShowVertSpace_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_V_LabelsShowVertSpaceCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_V_LabelsShowVertSpace_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_T_LabelsCustomTitleCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_T_LabelsCustomTitle_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_V_LabelsCustomTitleCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_V_LabelsCustomTitle_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_T_LabelsShowGroupsCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_T_LabelsShowGroups_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_V_LabelsShowGroups_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_T_LabelsCustomFontCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_T_LabelsCustomFont_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_T_LabelsShowByGroupsCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_T_LabelsShowByGroups_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_T_LabelsCustomCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_T_LabelsCustom_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_T_LabelsCustomWidthCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_T_LabelsCustomWidth_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_T_LabelsCustomLengthCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_T_LabelsCustomLength_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_V_LabelsCustomFontCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_V_LabelsCustomFont_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_V_LabelsCustomCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_V_LabelsCustom_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_V_LabelsCustomWidthCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_V_LabelsCustomWidth_Panel As Controls.PanelNC
    Friend WithEvents Legend_Labels_V_LabelsCustomLengthCheck As Controls.CheckBoxNC
    Friend WithEvents Legend_Labels_V_LabelsCustomLength_Panel As Controls.PanelNC
    Friend WithEvents TitleTop1Check As Controls.CheckBoxNC
    Friend WithEvents TitleTop1_Panel As Controls.PanelNC
    Friend WithEvents TitleTop2Check As Controls.CheckBoxNC
    Friend WithEvents TitleTop2_Panel As Controls.PanelNC
    Friend WithEvents TitleBottom1Check As Controls.CheckBoxNC
    Friend WithEvents TitleBottom1_Panel As Controls.PanelNC
    Friend WithEvents TitleBottom2Check As Controls.CheckBoxNC
    Friend WithEvents TitleBottom2_Panel As Controls.PanelNC
    Friend WithEvents TitleLeft1Check As Controls.CheckBoxNC
    Friend WithEvents TitleLeft1_Panel As Controls.PanelNC
    Friend WithEvents TitleLeft2Check As Controls.CheckBoxNC
    Friend WithEvents TitleLeft2_Panel As Controls.PanelNC
    Friend WithEvents TitleRight1Check As Controls.CheckBoxNC
    Friend WithEvents TitleRight1_Panel As Controls.PanelNC
    Friend WithEvents TitleRight2Check As Controls.CheckBoxNC
    Friend WithEvents TitleRight2_Panel As Controls.PanelNC
    Friend WithEvents ShowSymbolsCheck As Controls.CheckBoxNC
    Friend WithEvents XIntsCheck As Controls.CheckBoxNC
    Friend WithEvents Worker As System.ComponentModel.BackgroundWorker
    Friend WithEvents CheckBox6A As Controls.CheckBoxNC
    Friend WithEvents Panel9A As Controls.PanelNC
    Friend WithEvents CheckBox5A As Controls.CheckBoxNC
    Friend WithEvents Panel8A As Controls.PanelNC
    Friend WithEvents CheckBox4A As Controls.CheckBoxNC
    Friend WithEvents CheckBox3A As Controls.CheckBoxNC
    Friend WithEvents CheckBox2A As Controls.CheckBoxNC
    Friend WithEvents Panel2A As Controls.PanelNC
    Friend WithEvents Panel1A As Controls.PanelNC
    Friend WithEvents CheckBox1A As Controls.CheckBoxNC
    Friend WithEvents Panel3A As Controls.PanelNC
    Friend WithEvents Panel52 As Controls.PanelNC
    Friend WithEvents Line0SplitBtn As Controls.SplitButton
    Friend WithEvents Line1SplitBtn As Controls.SplitButton
    Friend WithEvents SplitButton4 As Controls.SplitButton
    Friend WithEvents Line2SplitBtn As Controls.SplitButton
    Friend WithEvents Line3SplitBtn As Controls.SplitButton
    Friend WithEvents Line4SplitBtn As Controls.SplitButton
    Friend WithEvents BackgrdSplitBtn As Controls.SplitButton
    Friend WithEvents LeftAxisLineSplitBtn As Controls.SplitButton
    Friend WithEvents RightAxisLineSplitBtn As Controls.SplitButton
    Friend WithEvents TopAxisLineSplitBtn As Controls.SplitButton
    Friend WithEvents SplitButton1A As Controls.SplitButton
    Friend WithEvents BottomAxisLineSplitBtn As Controls.SplitButton
    Friend WithEvents SplitButton2A As Controls.SplitButton
    Friend WithEvents LegendLineSplitBtn As Controls.SplitButton
    Friend WithEvents LeftAxisGridMajorLineSplitBtn As Controls.SplitButton
    Friend WithEvents LeftAxisGridMinorLineSplitBtn As Controls.SplitButton
    Friend WithEvents BottomAxisGridMajorLineSplitBtn As Controls.SplitButton
    Friend WithEvents BottomAxisGridMinorLineSplitBtn As Controls.SplitButton
    Friend WithEvents DivisionLine1VertSplitBtn As Controls.SplitButton
    Friend WithEvents DivisionLine2VertSplitBtn As Controls.SplitButton
    Friend WithEvents DivisionLine1HortSplitBtn As Controls.SplitButton
    Friend WithEvents DivisionLine2HortSplitBtn As Controls.SplitButton

    Private Function GetBlueBorderPanel2() As Controls.PanelBlueBorder
        Return BlueBorderPanel2
    End Function
    Private Function GetButton01() As Controls.ButtonNC
        Return Button01
    End Function
    Private Function GetButton02() As Controls.ButtonNC
        Return Button02
    End Function
    Private Function GetButton1() As Controls.ButtonNC
        Return Button1Get
    End Function
    Private Function GetButton10() As Controls.ButtonNC
        Return Button10
    End Function
    Private Function GetButton11() As Controls.ButtonNC
        Return Button11Get
    End Function
    Private Function GetButton110() As Controls.ButtonNC
        Return Button110
    End Function
    Private Function GetButton122() As Controls.ButtonNC
        Return Button122
    End Function
    Private Function GetButton13() As Controls.ButtonNC
        Return Button13
    End Function
    Private Function GetButton14() As Controls.ButtonNC
        Return Button14
    End Function
    Private Function GetButton142() As Controls.ButtonNC
        Return Button142Get
    End Function
    Private Function GetButton15() As Controls.ButtonNC
        Return Button15
    End Function
    Private Function GetButton152() As Controls.ButtonNC
        Return Button152
    End Function
    Private Function GetButton16() As Controls.ButtonNC
        Return Button16
    End Function
    Private Function GetButton162() As Controls.ButtonNC
        Return Button162
    End Function
    Private Function GetButton17() As Controls.ButtonNC
        Return Button17
    End Function
    Private Function GetButton18() As Controls.ButtonNC
        Return Button18
    End Function
    Private Function GetButton19() As Controls.ButtonNC
        Return Button19
    End Function
    Private Function GetButton2() As Controls.ButtonNC
        Return Button2Get
    End Function
    Private Function GetButton22() As Controls.ButtonNC
        Return Button22
    End Function
    Private Function GetButton23() As Controls.ButtonNC
        Return Button23
    End Function
    Private Function GetButton24() As Controls.ButtonNC
        Return Button24
    End Function
    Private Function GetButton25() As Controls.ButtonNC
        Return Button25
    End Function
    Private Function GetButton26() As Controls.ButtonNC
        Return Button26
    End Function
    Private Function GetButton27() As Controls.ButtonNC
        Return Button27
    End Function
    Private Function GetButton3() As Controls.ButtonNC
        Return Button3Get
    End Function
    Private Function GetButton32() As Controls.ButtonNC
        Return Button32
    End Function
    Private Function GetButton33() As Controls.ButtonNC
        Return Button33
    End Function
    Private Function GetButton34() As Controls.ButtonNC
        Return Button34
    End Function
    Private Function GetButton35() As Controls.ButtonNC
        Return Button35
    End Function
    Private Function GetButton36() As Controls.ButtonNC
        Return Button36
    End Function
    Private Function GetButton37() As Controls.ButtonNC
        Return Button37
    End Function
    Private Function GetButton4() As Controls.ButtonNC
        Return Button4Get
    End Function
    Private Function GetButton42() As Controls.ButtonNC
        Return Button42
    End Function
    Private Function GetButton43() As Controls.ButtonNC
        Return Button43
    End Function
    Private Function GetButton44() As Controls.ButtonNC
        Return Button44
    End Function
    Private Function GetButton45() As Controls.ButtonNC
        Return Button45
    End Function
    Private Function GetButton46() As Controls.ButtonNC
        Return Button46
    End Function
    Private Function GetButton5() As Controls.ButtonNC
        Return Button5Get
    End Function
    Private Function GetButton52() As Controls.ButtonNC
        Return Button52
    End Function
    Private Function GetButton53() As Controls.ButtonNC
        Return Button53
    End Function
    Private Function GetButton54() As Controls.ButtonNC
        Return Button54
    End Function
    Private Function GetButton55() As Controls.ButtonNC
        Return Button55
    End Function
    Private Function GetButton6() As Controls.ButtonNC
        Return Button6Get
    End Function
    Private Function GetButton62() As Controls.ButtonNC
        Return Button62
    End Function
    Private Function GetButton68() As Controls.ButtonNC
        Return Button68
    End Function
    Private Function GetButton7() As Controls.ButtonNC
        Return Button7Get
    End Function
    Private Function GetButton73() As Controls.ButtonNC
        Return Button73
    End Function
    Private Function GetButton8() As Controls.ButtonNC
        Return Button8Get
    End Function
    Private Function GetButton9() As Controls.ButtonNC
        Return Button9Get
    End Function
    Private Function GetButtonEight() As Controls.ButtonNC
        Return ButtonEight
    End Function
    Private Function GetButtonFive() As Controls.ButtonNC
        Return ButtonFive
    End Function
    Private Function GetButtonFour() As Controls.ButtonNC
        Return ButtonFourGet
    End Function
    Private Function GetButtonNC62() As Controls.ButtonNC
        Return ButtonNC62
    End Function
    Private Function GetButtonNC66() As Controls.ButtonNC
        Return ButtonNC66
    End Function
    Private Function GetButtonNC72() As Controls.ButtonNC
        Return ButtonNC72
    End Function
    Private Function GetButtonNC76() As Controls.ButtonNC
        Return ButtonNC76
    End Function
    Private Function GetButtonNine() As Controls.ButtonNC
        Return ButtonNine
    End Function
    Private Function GetButtonOne() As Controls.ButtonNC
        Return ButtonOne
    End Function
    Private Function GetButtonOrange66() As Controls.ButtonOrange
        Return ButtonOrange66
    End Function
    Private Function GetButtonSeven() As Controls.ButtonNC
        Return ButtonSeven
    End Function
    Private Function GetButtonSix() As Controls.ButtonNC
        Return ButtonSix
    End Function
    Private Function GetButtonTen() As Controls.ButtonNC
        Return ButtonTen
    End Function
    Private Function GetButtonThree() As Controls.ButtonNC
        Return ButtonThree
    End Function
    Private Function GetButtonTwo() As Controls.ButtonNC
        Return ButtonTwoGet
    End Function
    Private Function GetChartPanel() As Controls.PanelNC
        Return ChartPanel
    End Function
    Private Function GetCheckBox1() As Controls.CheckBoxNC
        Return Legend_Labels_V_LabelsCustomTitleCheck
    End Function
    Private Function GetCheckBox13() As Controls.CheckBoxNC
        Return FreqPolyActiveFillCheck
    End Function
    Private Function GetCheckBox14() As Controls.CheckBoxNC
        Return ShowBackgroundFillCheck
    End Function
    Private Function GetCheckBox15() As Controls.CheckBoxNC
        Return Legend_Labels_T_LabelsShowByGroupsCheck
    End Function
    Private Function GetCheckBox16() As Controls.CheckBoxNC
        Return TitleTop2Check
    End Function
    Private Function GetCheckBox17() As Controls.CheckBoxNC
        Return Line2VertCheck
    End Function
    Private Function GetCheckBox2() As Controls.CheckBoxNC
        Return Legend_Labels_T_LabelsCustomTitleCheck
    End Function
    Private Function GetCheckBox22() As Controls.CheckBoxNC
        Return TitleBottom1Check
    End Function
    Private Function GetCheckBox23() As Controls.CheckBoxNC
        Return ShowBackgroundFrameCheck
    End Function
    Private Function GetCheckBox25() As Controls.CheckBoxNC
        Return AxisBottom_Grid_Minor_ActiveCheck
    End Function
    Private Function GetCheckBox26() As Controls.CheckBoxNC
        Return Legend_Labels_V_LabelsShowVertSpaceCheck
    End Function
    Private Function GetCheckBox27() As Controls.CheckBoxNC
        Return FreqPolyActiveLineCheck
    End Function
    Private Function GetCheckBox3() As Controls.CheckBoxNC
        Return LineH_ActiveCheck
    End Function
    Private Function GetCheckBox32() As Controls.CheckBoxNC
        Return Legend_Labels_T_LabelsShowVertSpaceCheck
    End Function
    Private Function GetCheckBox33() As Controls.CheckBoxNC
        Return TitleBottom2Check
    End Function
    Private Function GetCheckBox34() As Controls.CheckBoxNC
        Return Line1HortCheck
    End Function
    Private Function GetCheckBox35() As Controls.CheckBoxNC
        Return Legend_Labels_V_LabelsNewColumnCheck
    End Function
    Private Function GetCheckBox37() As Controls.CheckBoxNC
        Return XIntsCheck
    End Function
    Private Function GetCheckBox4() As Controls.CheckBoxNC
        Return InteriorLinesCheck
    End Function
    Private Function GetCheckBox42() As Controls.CheckBoxNC
        Return AxisBottom_Grid_Major_ActiveCheck
    End Function
    Private Function GetCheckBox44() As Controls.CheckBoxNC
        Return Legend_Labels_T_LabelsNewColumnCheck
    End Function
    Private Function GetCheckBox45() As Controls.CheckBoxNC
        Return Legend_Labels_V_LabelsCustomLengthCheck
    End Function
    Private Function GetCheckBox46() As Controls.CheckBoxNC
        Return TitleTop1Check
    End Function
    Private Function GetCheckBox47() As Controls.CheckBoxNC
        Return CheckBox47
    End Function
    Private Function GetCheckBox5() As Controls.CheckBoxNC
        Return Legend_Labels_V_LabelsCustomWidthCheck
    End Function
    Private Function GetCheckBox52() As Controls.CheckBoxNC
        Return Legend_Labels_T_LabelsCustomLengthCheck
    End Function
    Private Function GetCheckBox53() As Controls.CheckBoxNC
        Return CumulativeCheck
    End Function
    Private Function GetCheckBox54() As Controls.CheckBoxNC
        Return Line2HortCheck
    End Function
    Private Function GetCheckBox55() As Controls.CheckBoxNC
        Return AxisBottom_TickMinor_ShowCheck
    End Function
    Private Function GetCheckBox562() As Controls.CheckBoxNC
        Return CheckBox562
    End Function
    Private Function GetCheckBox6() As Controls.CheckBoxNC
        Return Legend_Labels_V_LabelsCustomCheck
    End Function
    Private Function GetCheckBox63() As Controls.CheckBoxNC
        Return Legend_Labels_T_LabelsCustomWidthCheck
    End Function
    Private Function GetCheckBox64() As Controls.CheckBoxNC
        Return AxisTop_TickMinor_ShowCheck
    End Function
    Private Function GetCheckBox7() As Controls.CheckBoxNC
        Return AxisBottom_Ref_ActiveCheck
    End Function
    Private Function GetCheckBox72() As Controls.CheckBoxNC
        Return Legend_Labels_V_LabelsCustomFontCheck
    End Function
    Private Function GetCheckBox73() As Controls.CheckBoxNC
        Return Legend_Labels_T_LabelsCustomCheck
    End Function
    Private Function GetCheckBox8() As Controls.CheckBoxNC
        Return Legend_Labels_T_LabelsShowGroupsCheck
    End Function
    Private Function GetCheckBox82() As Controls.CheckBoxNC
        Return AxisTop_TickMajor_ShowCheck
    End Function
    Private Function GetCheckBox83() As Controls.CheckBoxNC
        Return Legend_Labels_T_LabelsCustomFontCheck
    End Function
    Private Function GetCheckBoxFive() As Controls.CheckBoxNC
        Return AxisLeft_TickMajor_ShowCheck
    End Function
    Private Function GetCheckBoxFour() As Controls.CheckBoxNC
        Return AxisLeft_Ref_ActiveCheck
    End Function
    Private Function GetCheckBoxNC28() As Controls.CheckBoxNC
        Return ShowSymbolsCheck
    End Function
    Private Function GetCheckBoxNC50() As Controls.CheckBoxNC
        Return Legend_ShowFillCheck
    End Function
    Private Function GetCheckBoxNC56() As Controls.CheckBoxNC
        Return Legend_ShowFrameCheck
    End Function
    Private Function GetCheckBoxNC68() As Controls.CheckBoxNC
        Return Legend_Label_2_ActiveCheck
    End Function
    Private Function GetCheckBoxNC78() As Controls.CheckBoxNC
        Return Legend_Label_ActiveCheck
    End Function
    Private Function GetCheckBoxNC88() As Controls.CheckBoxNC
        Return LegendIncludeCheck
    End Function
    Private Function GetCheckBoxOne() As Controls.CheckBoxNC
        Return AxisRight_TickMinor_ShowCheck
    End Function
    Private Function GetCheckBoxSeven() As Controls.CheckBoxNC
        Return AxisLeft_Line_ActiveCheck
    End Function
    Private Function GetCheckBoxSix() As Controls.CheckBoxNC
        Return AxisRight_Ref_ActiveCheck
    End Function
    Private Function GetCheckBoxThree() As Controls.CheckBoxNC
        Return AxisRight_TickMajor_ShowCheck
    End Function
    Private Function GetCheckBoxTwo() As Controls.CheckBoxNC
        Return AxisLeft_TickMinor_ShowCheck
    End Function
    Private Function GetCheckedList1() As System.Windows.Forms.CheckedListBox
        Return CheckedList1Get
    End Function
    Private Function GetCheckedList2() As System.Windows.Forms.CheckedListBox
        Return CheckedList2
    End Function
    Private Function GetCheckedListBox1() As System.Windows.Forms.CheckedListBox
        Return CheckedListBox1
    End Function
    Private Function GetCheckedListBox12() As System.Windows.Forms.CheckedListBox
        Return CheckedListBox12
    End Function
    Private Function GetCheckedListBox13() As System.Windows.Forms.CheckedListBox
        Return CheckedListBox13
    End Function
    Private Function GetComboBox() As Controls.ComboBoxNC
        Return ComboBoxGet
    End Function
    Private Function GetComboBox1() As Controls.ComboBoxNC
        Return ComboBox1Get
    End Function
    Private Function GetComboBox12() As Controls.ComboBoxNC
        Return ComboBox12
    End Function
    Private Function GetComboBox13() As Controls.ComboBoxNC
        Return ComboBox13
    End Function
    Private Function GetComboBox14() As Controls.ComboBoxNC
        Return ComboBox14
    End Function
    Private Function GetComboBox15() As Controls.ComboBoxNC
        Return ComboBox15
    End Function
    Private Function GetComboBox16() As Controls.ComboBoxNC
        Return ComboBox16
    End Function
    Private Function GetComboBox162() As Controls.ComboBoxNC
        Return ComboBox162
    End Function
    Private Function GetComboBox18() As Controls.ComboBoxNC
        Return ComboBox18
    End Function
    Private Function GetComboBox2() As Controls.ComboBoxNC
        Return ComboBox2Get
    End Function
    Private Function GetComboBox22() As Controls.ComboBoxNC
        Return ComboBox22
    End Function
    Private Function GetComboBox23() As Controls.ComboBoxNC
        Return ComboBox23
    End Function
    Private Function GetComboBox24() As Controls.ComboBoxNC
        Return ComboBox24
    End Function
    Private Function GetComboBox25() As Controls.ComboBoxNC
        Return ComboBox25
    End Function
    Private Function GetComboBox26() As Controls.ComboBoxNC
        Return ComboBox26
    End Function
    Private Function GetComboBox27() As Controls.ComboBoxNC
        Return ComboBox27
    End Function
    Private Function GetComboBox3() As Controls.ComboBoxNC
        Return ComboBox3Get
    End Function
    Private Function GetComboBox32() As Controls.ComboBoxNC
        Return ComboBox32
    End Function
    Private Function GetComboBox33() As Controls.ComboBoxNC
        Return ComboBox33
    End Function
    Private Function GetComboBox34() As Controls.ComboBoxNC
        Return ComboBox34
    End Function
    Private Function GetComboBox35() As Controls.ComboBoxNC
        Return ComboBox35
    End Function
    Private Function GetComboBox36() As Controls.ComboBoxNC
        Return ComboBox36
    End Function
    Private Function GetComboBox4() As Controls.ComboBoxNC
        Return ComboBox4Get
    End Function
    Private Function GetComboBox42() As Controls.ComboBoxNC
        Return ComboBox42
    End Function
    Private Function GetComboBox43() As Controls.ComboBoxNC
        Return ComboBox43
    End Function
    Private Function GetComboBox5() As Controls.ComboBoxNC
        Return ComboBox5Get
    End Function
    Private Function GetComboBox52() As Controls.ComboBoxNC
        Return ComboBox52
    End Function
    Private Function GetComboBox6() As Controls.ComboBoxNC
        Return ComboBox6Get
    End Function
    Private Function GetComboBoxNC64() As Controls.ComboBoxNC
        Return ComboBoxNC64
    End Function
    Private Function GetComboBoxNC74() As Controls.ComboBoxNC
        Return ComboBoxNC74
    End Function
    Private Function GetComboFour() As Controls.ComboBoxNC
        Return ComboFour
    End Function
    Private Function GetComboOne() As Controls.ComboBoxNC
        Return ComboOne
    End Function
    Private Function GetComboThree() As Controls.ComboBoxNC
        Return ComboThree
    End Function
    Private Function GetComboTwo() As Controls.ComboBoxNC
        Return ComboTwo
    End Function
    Private Function GetFifthButton() As Controls.ButtonNC
        Return FifthButton
    End Function
    Private Function GetHeading32() As Controls.HeadingUnderline
        Return Heading32
    End Function
    Private Function GetLabel15() As Controls.LabelNC
        Return Label15
    End Function
    Private Function GetLabel52() As Controls.LabelNC
        Return Label52Get
    End Function
    Private Function GetLabel63() As Controls.LabelNC
        Return Label63Get
    End Function
    Private Function GetLabel72() As Controls.LabelNC
        Return Label72Get
    End Function
    Private Function GetListBox1() As Controls.ListBoxNC
        Return ListBox1
    End Function
    Private Function GetListBox12() As Controls.ListBoxNC
        Return ListBox12
    End Function
    Private Function GetMainSplitter() As System.Windows.Forms.SplitContainer
        Return MainSplitter
    End Function
    Private Function GetMainTabControl() As System.Windows.Forms.TabControl
        Return MainTabControl
    End Function
    Private Function GetNcButton1() As Controls.ButtonNC
        Return NcButton1
    End Function
    Private Function GetNcButton2() As Controls.ButtonNC
        Return NcButton2
    End Function
    Private Function GetNcButton3() As Controls.ButtonNC
        Return NcButton3
    End Function
    Private Function GetNcButton4() As Controls.ButtonNC
        Return NcButton4
    End Function
    Private Function GetNcButton5() As Controls.ButtonNC
        Return NcButton5
    End Function
    Private Function GetNcButton6() As Controls.ButtonNC
        Return NcButton6
    End Function
    Private Function GetNcCheckBox1() As Controls.CheckBoxNC
        Return TitleRight1Check
    End Function
    Private Function GetNcCheckBox2() As Controls.CheckBoxNC
        Return TitleLeft1Check
    End Function
    Private Function GetNcCheckBox3() As Controls.CheckBoxNC
        Return TitleLeft2Check
    End Function
    Private Function GetNcCheckBox4() As Controls.CheckBoxNC
        Return TitleRight2Check
    End Function
    Private Function GetNcComboBox1() As Controls.ComboBoxNC
        Return NcComboBox1
    End Function
    Private Function GetNcComboBox2() As Controls.ComboBoxNC
        Return NcComboBox2
    End Function
    Private Function GetNcComboBox3() As Controls.ComboBoxNC
        Return NcComboBox3
    End Function
    Private Function GetNcPanel1() As Controls.PanelNC
        Return NcPanel1
    End Function
    Private Function GetNcPanel3() As Controls.PanelNC
        Return TitleRight2_Panel
    End Function
    Private Function GetNcPanel4() As Controls.PanelNC
        Return TitleRight1_Panel
    End Function
    Private Function GetNcPanel5() As Controls.PanelNC
        Return TitleLeft1_Panel
    End Function
    Private Function GetNcPanel6() As Controls.PanelNC
        Return TitleLeft2_Panel
    End Function
    Private Function GetOrangeButton13() As Controls.ButtonOrange
        Return OrangeButton13
    End Function
    Private Function GetOrangeButton3() As Controls.ButtonOrange
        Return OrangeButton3
    End Function
    Private Function GetOrangeButton5() As Controls.ButtonOrange
        Return TabButton_5
    End Function
    Private Function GetPanel102() As Controls.PanelNC
        Return Panel102
    End Function
    Private Function GetPanel104() As Controls.PanelNC
        Return AxisTop_Ref_Active_Panel
    End Function
    Private Function GetPanel11() As Controls.PanelNC
        Return Panel11Get
    End Function
    Private Function GetPanel112() As Controls.PanelNC
        Return Panel112
    End Function
    Private Function GetPanel12() As Controls.PanelNC
        Return AxisLeft_Grid_Major_Active_Panel
    End Function
    Private Function GetPanel14() As Controls.PanelNC
        Return Legend_Labels_T_LabelsShowByGroups_Panel
    End Function
    Private Function GetPanel16() As Controls.PanelNC
        Return ShowBackgroundFrame_Panel
    End Function
    Private Function GetPanel17() As Controls.PanelNC
        Return FreqPolyActive_Fill_Panel
    End Function
    Private Function GetPanel2() As Controls.PanelNC
        Return Panel2Get
    End Function
    Private Function GetPanel21() As Controls.PanelNC
        Return Panel21Get
    End Function
    Private Function GetPanel22() As Controls.PanelNC
        Return Panel22Get
    End Function
    Private Function GetPanel26() As Controls.PanelNC
        Return TitleTop1_Panel
    End Function
    Private Function GetPanel3() As Controls.PanelNC
        Return FreqPolyActive_Line_Panel
    End Function
    Private Function GetPanel33() As Controls.PanelNC
        Return Panel33
    End Function
    Private Function GetPanel35() As Controls.PanelNC
        Return TitleBottom2_Panel
    End Function
    Private Function GetPanel38() As Controls.PanelNC
        Return Line2Hort_Panel
    End Function
    Private Function GetPanel39() As Controls.PanelNC
        Return Legend_Labels_T_LabelsCustomTitle_Panel
    End Function
    Private Function GetPanel410() As Controls.PanelNC
        Return TitleTop2_Panel
    End Function
    Private Function GetPanel42() As Controls.PanelNC
        Return Legend_Labels_V_LabelsCustomTitle_Panel
    End Function
    Private Function GetPanel43() As Controls.PanelNC
        Return AxisBottom_Grid_Minor_Active_Panel
    End Function
    Private Function GetPanel47() As Controls.PanelNC
        Return Legend_Labels_T_LabelsShowVertSpace_Panel
    End Function
    Private Function GetPanel48() As Controls.PanelNC
        Return Panel48
    End Function
    Private Function GetPanel49() As Controls.PanelNC
        Return LineH_Active_Panel
    End Function
    Private Function GetPanel5() As Controls.PanelNC
        Return TitleBottom1_Panel
    End Function
    Private Function GetPanel53() As Controls.PanelNC
        Return Legend_Labels_T_LabelsCustomLength_Panel
    End Function
    Private Function GetPanel54() As Controls.PanelNC
        Return Legend_Labels_V_LabelsShowVertSpace_Panel
    End Function
    Private Function GetPanel55() As Controls.PanelNC
        Return Legend_Labels_T_LabelsShowGroups_Panel
    End Function
    Private Function GetPanel56() As Controls.PanelNC
        Return Panel56
    End Function
    Private Function GetPanel59() As Controls.PanelNC
        Return Line1Hort_Panel
    End Function
    Private Function GetPanel6() As Controls.PanelNC
        Return Panel6Get
    End Function
    Private Function GetPanel60() As Controls.PanelNC
        Return Panel60
    End Function
    Private Function GetPanel62() As Controls.PanelNC
        Return AxisBottom_Grid_Major_Active_Panel
    End Function
    Private Function GetPanel65() As Controls.PanelNC
        Return Panel65
    End Function
    Private Function GetPanel66() As Controls.PanelNC
        Return Legend_Labels_T_LabelsCustomWidth_Panel
    End Function
    Private Function GetPanel67() As Controls.PanelNC
        Return Legend_Labels_V_LabelsCustomLength_Panel
    End Function
    Private Function GetPanel7() As Controls.PanelNC
        Return AxisBottom_TickMinor_Active_Panel
    End Function
    Private Function GetPanel72() As Controls.PanelNC
        Return Panel72Get
    End Function
    Private Function GetPanel73() As Controls.PanelNC
        Return Legend_Labels_V_LabelsCustomWidth_Panel
    End Function
    Private Function GetPanel75() As Controls.PanelNC
        Return Panel75
    End Function
    Private Function GetPanel77() As Controls.PanelNC
        Return Legend_Labels_T_LabelsCustom_Panel
    End Function
    Private Function GetPanel78() As Controls.PanelNC
        Return Panel78
    End Function
    Private Function GetPanel8() As Controls.PanelNC
        Return AxisTop_TickMinor_Active_Panel
    End Function
    Private Function GetPanel82() As Controls.PanelNC
        Return Legend_Labels_V_LabelsCustom_Panel
    End Function
    Private Function GetPanel83() As Controls.PanelNC
        Return Legend_Labels_V_LabelsShowGroups_Panel
    End Function
    Private Function GetPanel84() As Controls.PanelNC
        Return Legend_Labels_T_LabelsCustomFont_Panel
    End Function
    Private Function GetPanel92() As Controls.PanelNC
        Return Legend_Labels_V_LabelsCustomFont_Panel
    End Function
    Private Function GetPanelCurved62() As Controls.PanelNC
        Return PanelCurved62
    End Function
    Private Function GetPanelEight() As Controls.PanelNC
        Return AxisLeft_TickMajor_Active_Panel
    End Function
    Private Function GetPanelFive() As Controls.PanelNC
        Return AxisLeft_Ref_Active_Panel
    End Function
    Private Function GetPanelNC40() As Controls.PanelNC
        Return Legend_ShowFill_Panel
    End Function
    Private Function GetPanelNC52() As Controls.PanelNC
        Return Legend_ShowFrame_Panel
    End Function
    Private Function GetPanelNC60() As Controls.PanelNC
        Return Legend_Label_Active_Panel
    End Function
    Private Function GetPanelNC70() As Controls.PanelNC
        Return Legend_Label_2_Active_Panel
    End Function
    Private Function GetPanelSeven() As Controls.PanelNC
        Return AxisRight_Ref_Active_Panel
    End Function
    Private Function GetPanelSix() As Controls.PanelNC
        Return AxisRight_TickMajor_Active_Panel
    End Function
    Private Function GetPanelSlot01() As Controls.PanelNC
        Return PanelSlot01
    End Function
    Private Function GetPanelTen() As Controls.PanelNC
        Return AxisLeft_Line_Active_Panel
    End Function
    Private Function GetPanelThree() As Controls.PanelNC
        Return AxisLeft_TickMinor_Active_Panel
    End Function
    Private Function GetPanelTwo() As Controls.PanelNC
        Return AxisRight_TickMinor_Active_Panel
    End Function
    Private Function GetPictureBox52() As Controls.PictureBoxNC
        Return PictureBox52
    End Function
    Private Function GetRadioButton01() As Controls.RadioButtonNC
        Return RadioButton01
    End Function
    Private Function GetRadioButton02() As Controls.RadioButtonNC
        Return RadioButton02
    End Function
    Private Function GetRadioButton03() As Controls.RadioButtonNC
        Return RadioButton03
    End Function
    Private Function GetRadioButton04() As Controls.RadioButtonNC
        Return RadioButton04
    End Function
    Private Function GetRadioButton05() As Controls.RadioButtonNC
        Return RadioButton05
    End Function
    Private Function GetRadioButton06() As Controls.RadioButtonNC
        Return RadioButton06
    End Function
    Private Function GetRadioButton07() As Controls.RadioButtonNC
        Return RadioButton07Get
    End Function
    Private Function GetRadioButton08() As Controls.RadioButtonNC
        Return RadioButton08
    End Function
    Private Function GetRadioButton09() As Controls.RadioButtonNC
        Return RadioButton09
    End Function
    Private Function GetRadioButton1() As Controls.RadioButtonNC
        Return RadioButton1
    End Function
    Private Function GetRadioButton10() As Controls.RadioButtonNC
        Return RadioButton10Get
    End Function
    Private Function GetRadioButton11() As Controls.RadioButtonNC
        Return RadioButton11
    End Function
    Private Function GetRadioButton12() As Controls.RadioButtonNC
        Return RadioButton12
    End Function
    Private Function GetRadioButton13() As Controls.RadioButtonNC
        Return RadioButton13
    End Function
    Private Function GetRadioButton14() As Controls.RadioButtonNC
        Return RadioButton14
    End Function
    Private Function GetRadioButton15() As Controls.RadioButtonNC
        Return RadioButton15
    End Function
    Private Function GetRadioButton16() As Controls.RadioButtonNC
        Return RadioButton16
    End Function
    Private Function GetRadioButton17() As Controls.RadioButtonNC
        Return RadioButton17
    End Function
    Private Function GetRadioButton18() As Controls.RadioButtonNC
        Return RadioButton18
    End Function
    Private Function GetRadioButton19() As Controls.RadioButtonNC
        Return RadioButton19
    End Function
    Private Function GetRadioButton2() As Controls.RadioButtonNC
        Return RadioButton2
    End Function
    Private Function GetRadioButton20() As Controls.RadioButtonNC
        Return RadioButton20
    End Function
    Private Function GetRadioButton21() As Controls.RadioButtonNC
        Return RadioButton21
    End Function
    Private Function GetRadioButton22() As Controls.RadioButtonNC
        Return RadioButton22
    End Function
    Private Function GetRadioButton23() As Controls.RadioButtonNC
        Return RadioButton23
    End Function
    Private Function GetRadioButton24() As Controls.RadioButtonNC
        Return RadioButton24
    End Function
    Private Function GetRadioButton25() As Controls.RadioButtonNC
        Return RadioButton25
    End Function
    Private Function GetRadioButton3() As Controls.RadioButtonNC
        Return RadioButton3
    End Function
    Private Function GetRectangleShape() As Microsoft.VisualBasic.PowerPacks.RectangleShape
        Return RectangleShapeGet
    End Function
    Private Function GetSideSplitter() As System.Windows.Forms.SplitContainer
        Return SideSplitter
    End Function
    Private Function GetSpinBox01() As Controls.SpinBoxNC
        Return SpinBox01
    End Function
    Private Function GetSpinBox02() As Controls.SpinBoxNC
        Return SpinBox02
    End Function
    Private Function GetSpinBox03() As Controls.SpinBoxNC
        Return SpinBox03
    End Function
    Private Function GetSpinBox04() As Controls.SpinBoxNC
        Return SpinBox04
    End Function
    Private Function GetSpinBox05() As Controls.SpinBoxNC
        Return SpinBox05
    End Function
    Private Function GetSpinBox1() As Controls.SpinBoxNC
        Return SpinBox1Get
    End Function
    Private Function GetSpinBox12() As Controls.SpinBoxNC
        Return SpinBox12
    End Function
    Private Function GetSpinBox13() As Controls.SpinBoxNC
        Return SpinBox13
    End Function
    Private Function GetSpinBox14() As Controls.SpinBoxNC
        Return SpinBox14
    End Function
    Private Function GetSpinBox15() As Controls.SpinBoxNC
        Return SpinBox15
    End Function
    Private Function GetSpinBox16() As Controls.SpinBoxNC
        Return SpinBox16
    End Function
    Private Function GetSpinBox2() As Controls.SpinBoxNC
        Return SpinBox2Get
    End Function
    Private Function GetSpinBox22() As Controls.SpinBoxNC
        Return SpinBox22
    End Function
    Private Function GetSpinBox23() As Controls.SpinBoxNC
        Return SpinBox23
    End Function
    Private Function GetSpinBox24() As Controls.SpinBoxNC
        Return SpinBox24
    End Function
    Private Function GetSpinBox26() As Controls.SpinBoxNC
        Return SpinBox26
    End Function
    Private Function GetSpinBox27() As Controls.SpinBoxNC
        Return SpinBox27
    End Function
    Private Function GetSpinBox28() As Controls.SpinBoxNC
        Return SpinBox28
    End Function
    Private Function GetSpinBox3() As Controls.SpinBoxNC
        Return SpinBox3Get
    End Function
    Private Function GetSpinBox32() As Controls.SpinBoxNC
        Return SpinBox32
    End Function
    Private Function GetSpinBox33() As Controls.SpinBoxNC
        Return SpinBox33
    End Function
    Private Function GetSpinBox34() As Controls.SpinBoxNC
        Return SpinBox34
    End Function
    Private Function GetSpinBox36() As Controls.SpinBoxNC
        Return SpinBox36
    End Function
    Private Function GetSpinBox4() As Controls.SpinBoxNC
        Return SpinBox4
    End Function
    Private Function GetSpinBox42() As Controls.SpinBoxNC
        Return SpinBox42
    End Function
    Private Function GetSpinBox43() As Controls.SpinBoxNC
        Return SpinBox43
    End Function
    Private Function GetSpinBox44() As Controls.SpinBoxNC
        Return SpinBox44
    End Function
    Private Function GetSpinBox45() As Controls.SpinBoxNC
        Return SpinBox45
    End Function
    Private Function GetSpinBox5() As Controls.SpinBoxNC
        Return SpinBox5
    End Function
    Private Function GetSpinBox52() As Controls.SpinBoxNC
        Return SpinBox52
    End Function
    Private Function GetSpinBox53() As Controls.SpinBoxNC
        Return SpinBox53
    End Function
    Private Function GetSpinBox54() As Controls.SpinBoxNC
        Return SpinBox54
    End Function
    Private Function GetSpinBox55() As Controls.SpinBoxNC
        Return SpinBox55
    End Function
    Private Function GetSpinBox6() As Controls.SpinBoxNC
        Return SpinBox6
    End Function
    Private Function GetSpinBox62() As Controls.SpinBoxNC
        Return SpinBox62
    End Function
    Private Function GetSpinBox63() As Controls.SpinBoxNC
        Return SpinBox63
    End Function
    Private Function GetSpinBox7() As Controls.SpinBoxNC
        Return SpinBox7
    End Function
    Private Function GetSpinBox8() As Controls.SpinBoxNC
        Return SpinBox8
    End Function
    Private Function GetSpinBox9() As Controls.SpinBoxNC
        Return SpinBox9
    End Function
    Private Function GetSpinBoxNC46() As Controls.SpinBoxNC
        Return SpinBoxNC46
    End Function
    Private Function GetSpinBoxNC86() As Controls.SpinBoxNC
        Return SpinBoxNC86
    End Function
    Private Function GetSplitButton1() As Controls.SplitButton
        Return SplitButton1Get
    End Function
    Private Function GetSplitButton13() As Controls.SplitButton
        Return SplitButton13Get
    End Function
    Private Function GetSplitButton15() As Controls.SplitButton
        Return AxisRightMinorBtn
    End Function
    Private Function GetSplitButton19() As Controls.SplitButton
        Return LineSeriesBtn
    End Function
    Private Function GetSplitButton2() As Controls.SplitButton
        Return AxisLeftMinorBtn
    End Function
    Private Function GetSplitButton22() As Controls.SplitButton
        Return BorderFrmBtn
    End Function
    Private Function GetSplitButton24() As Controls.SplitButton
        Return FreqPolyBtn
    End Function
    Private Function GetSplitButton3() As Controls.SplitButton
        Return Line2HortBtn
    End Function
    Private Function GetSplitButton32() As Controls.SplitButton
        Return MeanLineHortBtn
    End Function
    Private Function GetSplitButton4() As Controls.SplitButton
        Return AxisMinorMagBottomBtn
    End Function
    Private Function GetSplitButton42() As Controls.SplitButton
        Return SplitButton42Get
    End Function
    Private Function GetSplitButton5() As Controls.SplitButton
        Return Line1HortBtn
    End Function
    Private Function GetSplitButton54() As Controls.SplitButton
        Return LegendFrmBtn
    End Function
    Private Function GetSplitButton6() As Controls.SplitButton
        Return AxisMajorMagBottomBtn
    End Function
    Private Function GetSplitContainer42() As System.Windows.Forms.SplitContainer
        Return SplitContainer42
    End Function
    Private Function GetTabControlNC34() As System.Windows.Forms.TabControl
        Return TabControlNC34
    End Function
    Private Function GetTabPage13() As System.Windows.Forms.TabPage
        Return TabPage13Get
    End Function
    Private Function GetTextBox1() As Controls.TextBoxNC
        Return TextBox1
    End Function
    Private Function GetTextBox13() As Controls.TextBoxNC
        Return TextBox13
    End Function
    Private Function GetTextBox14() As Controls.TextBoxNC
        Return TextBox14
    End Function
    Private Function GetTextBox15() As Controls.TextBoxNC
        Return TextBox15
    End Function
    Private Function GetTextBox2() As Controls.TextBoxNC
        Return TextBox2
    End Function
    Private Function GetTextBox22() As Controls.TextBoxNC
        Return TextBox22
    End Function
    Private Function GetTextBox23() As Controls.TextBoxNC
        Return TextBox23
    End Function
    Private Function GetTextBox25() As Controls.TextBoxNC
        Return TextBox25
    End Function
    Private Function GetTextBox3() As Controls.TextBoxNC
        Return TextBox3
    End Function
    Private Function GetTextBox32() As Controls.TextBoxNC
        Return TextBox32
    End Function
    Private Function GetTextBox4() As Controls.TextBoxNC
        Return TextBox4
    End Function
    Private Function GetTextBox5() As Controls.TextBoxNC
        Return TextBox5
    End Function
    Private Function GetWorker() As System.ComponentModel.BackgroundWorker
        Return Worker
    End Function
    Private Sub SetButton10(ByVal value As Controls.ButtonNC)
        Button10 = value
    End Sub
    Private Sub SetButton122(ByVal value As Controls.ButtonNC)
        Button122 = value
    End Sub
    Private Sub SetButton13(ByVal value As Controls.ButtonNC)
        Button13 = value
    End Sub
    Private Sub SetButton16(ByVal value As Controls.ButtonNC)
        Button16 = value
    End Sub
    Private Sub SetButton18(ByVal value As Controls.ButtonNC)
        Button18 = value
    End Sub
    Private Sub SetButton27(ByVal value As Controls.ButtonNC)
        Button27 = value
    End Sub
    Private Sub SetButton24(ByVal value As Controls.ButtonNC)
        Button24 = value
    End Sub
    Private Sub SetButton26(ByVal value As Controls.ButtonNC)
        Button26 = value
    End Sub
    Private Sub SetButton4(ByVal value As Controls.ButtonNC)
        Button4Get = value
    End Sub
    Private Sub SetButton42(ByVal value As Controls.ButtonNC)
        Button42 = value
    End Sub
    Private Sub SetButton45(ByVal value As Controls.ButtonNC)
        Button45 = value
    End Sub
    Private Sub SetButton6(ByVal value As Controls.ButtonNC)
        Button6Get = value
    End Sub
    Private Sub SetButton62(ByVal value As Controls.ButtonNC)
        Button62 = value
    End Sub
    Private Sub SetButton8(ByVal value As Controls.ButtonNC)
        Button8Get = value
    End Sub
    Private Sub SetButtonNC67(ByVal value As Controls.ButtonNC)
        ButtonNC67 = value
    End Sub
    Private Sub SetButtonNC77(ByVal value As Controls.ButtonNC)
        ButtonNC77 = value
    End Sub
    Private Sub SetButtonNine(ByVal value As Controls.ButtonNC)
        ButtonNine = value
    End Sub
    Private Sub SetButtonOne(ByVal value As Controls.ButtonNC)
        ButtonOne = value
    End Sub
    Private Sub SetButtonSeven(ByVal value As Controls.ButtonNC)
        ButtonSeven = value
    End Sub
    Private Sub SetButtonSix(ByVal value As Controls.ButtonNC)
        ButtonSix = value
    End Sub
    Private Sub SetButtonTen(ByVal value As Controls.ButtonNC)
        ButtonTen = value
    End Sub
    Private Sub SetButtonThree(ByVal value As Controls.ButtonNC)
        ButtonThree = value
    End Sub
    Private Sub SetComboBox36(ByVal value As Controls.ComboBoxNC)
        ComboBox36 = value
    End Sub
    Private Sub SetListBox1(ByVal value As Controls.ListBoxNC)
        ListBox1 = value
    End Sub
    Private Sub SetListBox12(ByVal value As Controls.ListBoxNC)
        ListBox12 = value
    End Sub
    Private Sub SetMainSplitter(ByVal value As System.Windows.Forms.SplitContainer)
        MainSplitter = value
    End Sub
    Private Sub SetNcButton2(ByVal value As Controls.ButtonNC)
        NcButton2 = value
    End Sub
    Private Sub SetNcButton4(ByVal value As Controls.ButtonNC)
        NcButton4 = value
    End Sub
    Private Sub SetNcButton6(ByVal value As Controls.ButtonNC)
        NcButton6 = value
    End Sub
    Private Sub SetSplitButton19(ByVal value As Controls.SplitButton)
        LineSeriesBtn = value
    End Sub
    Private Sub SetWorker(ByVal value As System.ComponentModel.BackgroundWorker)
        Worker = value
    End Sub
    Private Function get_Button1() As Global.Controls.ButtonNC
        Return Button1
    End Function
    Private Function get_Button2() As Global.Controls.ButtonNC
        Return Button2
    End Function
    Private Function get_Button3() As Global.Controls.ButtonNC
        Return Button3
    End Function
    Private Function get_Button4() As Global.Controls.ButtonNC
        Return Button4
    End Function
    Private Function get_Button5() As Global.Controls.ButtonNC
        Return Button5
    End Function
    Private Function get_ButtonSlot1() As ButtonNC
        Return ButtonSlot1
    End Function
    Private Function get_ButtonSlot2() As ButtonNC
        Return ButtonSlot2
    End Function
    Private Function get_ButtonSlot3() As ButtonNC
        Return ButtonSlot3
    End Function
    Private Function get_ButtonSlot4() As ButtonNC
        Return ButtonSlot4
    End Function
    Private Function get_ButtonSlot5() As ButtonNC
        Return ButtonSlot5
    End Function
    Private Function get_ComboBox1() As Global.Controls.ComboBoxNC
        Return ComboBox1
    End Function
    Private Function get_ComboBox2() As Global.Controls.ComboBoxNC
        Return ComboBox2
    End Function
    Private Function get_ComboBox3() As Global.Controls.ComboBoxNC
        Return ComboBox3
    End Function
    Private Function get_ComboBox4() As Global.Controls.ComboBoxNC
        Return ComboBox4
    End Function
    Private Function get_ComboBox6() As Global.Controls.ComboBoxNC
        Return ComboBox6
    End Function
    Private Function get_ComboBox7() As Global.Controls.ComboBoxNC
        Return ComboBox7
    End Function
    Private Function get_ComboBox8() As Global.Controls.ComboBoxNC
        Return ComboBox8
    End Function
    Private Function get_ListBoxSlot1() As ListBoxNC
        Return ListBoxSlot1
    End Function
    Private Function get_SpinBoxSlot1() As SpinBoxNC
        Return SpinBoxSlot1
    End Function
    Private Function get_SpinBoxSlot2() As SpinBoxNC
        Return SpinBoxSlot2
    End Function
    Private Function get_TextBoxSlot1() As TextBoxNC
        Return TextBoxSlot1
    End Function
    Private Function get_TextBoxSlot2() As TextBoxNC
        Return TextBoxSlot2
    End Function
    Private Sub set_Button2(ByVal value As Global.Controls.ButtonNC)
        Button2 = value
    End Sub
    Private Sub set_Button4(ByVal value As Global.Controls.ButtonNC)
        Button4 = value
    End Sub
    Private Sub set_ButtonSlot1(ByVal value As ButtonNC)
        ButtonSlot1 = value
    End Sub
    Private Sub set_ListBoxSlot1(ByVal value As ListBoxNC)
        ListBoxSlot1 = value
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TextBox15 = New Controls.TextBoxNC()
        Me.TextBox32 = New Controls.TextBoxNC()
        Me.TextBox23 = New Controls.TextBoxNC()
        Me.TextBox4 = New Controls.TextBoxNC()
        Me.CheckedList1Get = New System.Windows.Forms.CheckedListBox()
        Me.TextBox3 = New Controls.TextBoxNC()
        Me.TextBox22 = New Controls.TextBoxNC()
        Me.TextBox14 = New Controls.TextBoxNC()
        Me.TextBoxSlot2 = New TextBoxNC()
        Me.CheckedList2 = New System.Windows.Forms.CheckedListBox()
        Me.TextBox5 = New Controls.TextBoxNC()
        Me.TextBoxSlot1 = New TextBoxNC()
        Me.TextBox13 = New Controls.TextBoxNC()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.TextBox25 = New Controls.TextBoxNC()
        Me.CheckedListBox12 = New System.Windows.Forms.CheckedListBox()
        Me.TextBox2 = New Controls.TextBoxNC()
        Me.TextBox1 = New Controls.TextBoxNC()
        Me.CheckedListBox13 = New System.Windows.Forms.CheckedListBox()
        Me.SpinBox13 = New Controls.SpinBoxNC()
        Me.SpinBox2Get = New Controls.SpinBoxNC()
        Me.SpinBox16 = New Controls.SpinBoxNC()
        Me.SpinBox8 = New Controls.SpinBoxNC()
        Me.SpinBox44 = New Controls.SpinBoxNC()
        Me.SpinBox52 = New Controls.SpinBoxNC()
        Me.SpinBox34 = New Controls.SpinBoxNC()
        Me.SpinBox9 = New Controls.SpinBoxNC()
        Me.SpinBox6 = New Controls.SpinBoxNC()
        Me.SpinBox7 = New Controls.SpinBoxNC()
        Me.SpinBox04 = New Controls.SpinBoxNC()
        Me.SpinBox03 = New Controls.SpinBoxNC()
        Me.SpinBox02 = New Controls.SpinBoxNC()
        Me.SpinBox05 = New Controls.SpinBoxNC()
        Me.SpinBox15 = New Controls.SpinBoxNC()
        Me.SpinBox22 = New Controls.SpinBoxNC()
        Me.SpinBox01 = New Controls.SpinBoxNC()
        Me.SpinBoxNC86 = New Controls.SpinBoxNC()
        Me.SpinBox14 = New Controls.SpinBoxNC()
        Me.SpinBox1Get = New Controls.SpinBoxNC()
        Me.SpinBox42 = New Controls.SpinBoxNC()
        Me.SpinBox33 = New Controls.SpinBoxNC()
        Me.SpinBox5 = New Controls.SpinBoxNC()
        Me.SpinBox27 = New Controls.SpinBoxNC()
        Me.SpinBox4 = New Controls.SpinBoxNC()
        Me.SpinBox32 = New Controls.SpinBoxNC()
        Me.SpinBox55 = New Controls.SpinBoxNC()
        Me.SpinBox24 = New Controls.SpinBoxNC()
        Me.SpinBox63 = New Controls.SpinBoxNC()
        Me.SpinBox54 = New Controls.SpinBoxNC()
        Me.SpinBox43 = New Controls.SpinBoxNC()
        Me.SpinBox36 = New Controls.SpinBoxNC()
        Me.SpinBox3Get = New Controls.SpinBoxNC()
        Me.SpinBox45 = New Controls.SpinBoxNC()
        Me.SpinBox53 = New Controls.SpinBoxNC()
        Me.SpinBox62 = New Controls.SpinBoxNC()
        Me.SpinBox12 = New Controls.SpinBoxNC()
        Me.SpinBox23 = New Controls.SpinBoxNC()
        Me.SpinBoxNC46 = New Controls.SpinBoxNC()
        Me.SpinBox28 = New Controls.SpinBoxNC()
        Me.SpinBox26 = New Controls.SpinBoxNC()
        Me.SplitContainer42 = New System.Windows.Forms.SplitContainer()
        Me.MainSplitter = New System.Windows.Forms.SplitContainer()
        Me.RadioButton16 = New Controls.RadioButtonNC()
        Me.RadioButton15 = New Controls.RadioButtonNC()
        Me.RadioButton14 = New Controls.RadioButtonNC()
        Me.RadioButton07Get = New Controls.RadioButtonNC()
        Me.RadioButton25 = New Controls.RadioButtonNC()
        Me.RadioButton24 = New Controls.RadioButtonNC()
        Me.RadioButton23 = New Controls.RadioButtonNC()
        Me.RadioButton10Get = New Controls.RadioButtonNC()
        Me.RadioButton06 = New Controls.RadioButtonNC()
        Me.RadioButton22 = New Controls.RadioButtonNC()
        Me.RadioButton21 = New Controls.RadioButtonNC()
        Me.RadioButton20 = New Controls.RadioButtonNC()
        Me.RadioButton09 = New Controls.RadioButtonNC()
        Me.RadioButton05 = New Controls.RadioButtonNC()
        Me.RadioButton19 = New Controls.RadioButtonNC()
        Me.RadioButton18 = New Controls.RadioButtonNC()
        Me.RadioButton17 = New Controls.RadioButtonNC()
        Me.RadioButton08 = New Controls.RadioButtonNC()
        Me.RadioButton13 = New Controls.RadioButtonNC()
        Me.RadioButton12 = New Controls.RadioButtonNC()
        Me.RadioButton11 = New Controls.RadioButtonNC()
        Me.RadioButton04 = New Controls.RadioButtonNC()
        Me.RadioButton03 = New Controls.RadioButtonNC()
        Me.RadioButton02 = New Controls.RadioButtonNC()
        Me.RadioButton01 = New Controls.RadioButtonNC()
        Me.Panel48 = New Controls.PanelNC()
        Me.SplitButton19 = New Controls.SplitButton()
        Me.SplitButton1Get = New Controls.SplitButton()
        Me.Panel6Get = New Controls.PanelNC()
        Me.SpinBoxSlot2 = New SpinBoxNC()
        Me.SpinBoxSlot1 = New SpinBoxNC()
        Me.ComboBox36 = New Controls.ComboBoxNC()
        Me.ComboBox33 = New Controls.ComboBoxNC()
        Me.Panel22Get = New Controls.PanelNC()
        Me.Panel11Get = New Controls.PanelNC()
        Me.CheckBox15 = New Controls.CheckBoxNC()
        Me.CheckBox83 = New Controls.CheckBoxNC()
        Me.CheckBox73 = New Controls.CheckBoxNC()
        Me.CheckBox63 = New Controls.CheckBoxNC()
        Me.CheckBox52 = New Controls.CheckBoxNC()
        Me.ComboBox16 = New Controls.ComboBoxNC()
        Me.ComboBox25 = New Controls.ComboBoxNC()
        Me.CheckBox44 = New Controls.CheckBoxNC()
        Me.CheckBox32 = New Controls.CheckBoxNC()
        Me.Panel33 = New Controls.PanelNC()
        Me.CheckBox72 = New Controls.CheckBoxNC()
        Me.CheckBox45 = New Controls.CheckBoxNC()
        Me.CheckBox35 = New Controls.CheckBoxNC()
        Me.CheckBox26 = New Controls.CheckBoxNC()
        Me.Button33 = New Controls.ButtonNC()
        Me.Button23 = New Controls.ButtonNC()
        Me.Button55 = New Controls.ButtonNC()
        Me.Button43 = New Controls.ButtonNC()
        Me.CheckBox53 = New Controls.CheckBoxNC()
        Me.RadioButton1 = New Controls.RadioButtonNC()
        Me.RadioButton3 = New Controls.RadioButtonNC()
        Me.RadioButton2 = New Controls.RadioButtonNC()
        Me.CheckBoxNC28 = New Controls.CheckBoxNC()
        Me.CheckBox46 = New Controls.CheckBoxNC()
        Me.Panel26 = New Controls.PanelNC()
        Me.ComboBox24 = New Controls.ComboBoxNC()
        Me.CheckBox16 = New Controls.CheckBoxNC()
        Me.Panel410 = New Controls.PanelNC()
        Me.ComboBox4 = New Global.Controls.ComboBoxNC()
        Me.ComboBox4Get = New Controls.ComboBoxNC()
        Me.CheckBox22 = New Controls.CheckBoxNC()
        Me.ComboBox52 = New Controls.ComboBoxNC()
        Me.CheckBox33 = New Controls.CheckBoxNC()
        Me.Panel35 = New Controls.PanelNC()
        Me.NcCheckBox2 = New Controls.CheckBoxNC()
        Me.NcPanel5 = New Controls.PanelNC()
        Me.NcComboBox3 = New Controls.ComboBoxNC()
        Me.NcCheckBox3 = New Controls.CheckBoxNC()
        Me.NcPanel6 = New Controls.PanelNC()
        Me.ComboBox12 = New Controls.ComboBoxNC()
        Me.NcCheckBox1 = New Controls.CheckBoxNC()
        Me.NcPanel4 = New Controls.PanelNC()
        Me.NcComboBox2 = New Controls.ComboBoxNC()
        Me.NcCheckBox4 = New Controls.CheckBoxNC()
        Me.NcPanel3 = New Controls.PanelNC()
        Me.NcComboBox1 = New Controls.ComboBoxNC()
        Me.Button4 = New Global.Controls.ButtonNC()
        Me.Button4Get = New Controls.ButtonNC()
        Me.Button8Get = New Controls.ButtonNC()
        Me.Button10 = New Controls.ButtonNC()
        Me.Button6Get = New Controls.ButtonNC()
        Me.Button32 = New Controls.ButtonNC()
        Me.Button73 = New Controls.ButtonNC()
        Me.Button9Get = New Controls.ButtonNC()
        Me.Button54 = New Controls.ButtonNC()
        Me.NcButton6 = New Controls.ButtonNC()
        Me.Button24 = New Controls.ButtonNC()
        Me.NcButton4 = New Controls.ButtonNC()
        Me.NcButton2 = New Controls.ButtonNC()
        Me.NcButton5 = New Controls.ButtonNC()
        Me.Button110 = New Controls.ButtonNC()
        Me.NcButton3 = New Controls.ButtonNC()
        Me.NcButton1 = New Controls.ButtonNC()
        Me.ButtonFive = New Controls.ButtonNC()
        Me.ButtonEight = New Controls.ButtonNC()
        Me.Button152 = New Controls.ButtonNC()
        Me.ComboBox14 = New Controls.ComboBoxNC()
        Me.ComboBox23 = New Controls.ComboBoxNC()
        Me.ComboFour = New Controls.ComboBoxNC()
        Me.ComboThree = New Controls.ComboBoxNC()
        Me.ComboBox27 = New Controls.ComboBoxNC()
        Me.ComboBox13 = New Controls.ComboBoxNC()
        Me.CheckBoxSeven = New Controls.CheckBoxNC()
        Me.PanelTen = New Controls.PanelNC()
        Me.CheckBoxFour = New Controls.CheckBoxNC()
        Me.PanelFive = New Controls.PanelNC()
        Me.CheckBoxSix = New Controls.CheckBoxNC()
        Me.PanelSeven = New Controls.PanelNC()
        Me.Panel104 = New Controls.PanelNC()
        Me.CheckBox7 = New Controls.CheckBoxNC()
        Me.ButtonSix = New Controls.ButtonNC()
        Me.ButtonNine = New Controls.ButtonNC()
        Me.Button162 = New Controls.ButtonNC()
        Me.ComboOne = New Controls.ComboBoxNC()
        Me.ComboTwo = New Controls.ComboBoxNC()
        Me.ComboBox6 = New Global.Controls.ComboBoxNC()
        Me.ComboBox6Get = New Controls.ComboBoxNC()
        Me.CheckBoxFive = New Controls.CheckBoxNC()
        Me.PanelEight = New Controls.PanelNC()
        Me.CheckBoxThree = New Controls.CheckBoxNC()
        Me.PanelSix = New Controls.PanelNC()
        Me.CheckBoxTwo = New Controls.CheckBoxNC()
        Me.PanelThree = New Controls.PanelNC()
        Me.CheckBoxOne = New Controls.CheckBoxNC()
        Me.PanelTwo = New Controls.PanelNC()
        Me.CheckBox82 = New Controls.CheckBoxNC()
        Me.CheckBox64 = New Controls.CheckBoxNC()
        Me.CheckBox55 = New Controls.CheckBoxNC()
        Me.ButtonTen = New Controls.ButtonNC()
        Me.ButtonThree = New Controls.ButtonNC()
        Me.ButtonSeven = New Controls.ButtonNC()
        Me.ButtonOne = New Controls.ButtonNC()
        Me.Button13 = New Controls.ButtonNC()
        Me.Button122 = New Controls.ButtonNC()
        Me.Button142Get = New Controls.ButtonNC()
        Me.ButtonFourGet = New Controls.ButtonNC()
        Me.Button11Get = New Controls.ButtonNC()
        Me.ButtonTwoGet = New Controls.ButtonNC()
        Me.Button22 = New Controls.ButtonNC()
        Me.Button17 = New Controls.ButtonNC()
        Me.Button02 = New Controls.ButtonNC()
        Me.Button01 = New Controls.ButtonNC()
        Me.Button44 = New Controls.ButtonNC()
        Me.Button34 = New Controls.ButtonNC()
        Me.Button25 = New Controls.ButtonNC()
        Me.Button19 = New Controls.ButtonNC()
        Me.CheckBox27 = New Controls.CheckBoxNC()
        Me.CheckBox13 = New Controls.CheckBoxNC()
        Me.Panel17 = New Controls.PanelNC()
        Me.Panel49 = New Controls.PanelNC()
        Me.CheckBox23 = New Controls.CheckBoxNC()
        Me.Panel16 = New Controls.PanelNC()
        Me.CheckBox14 = New Controls.CheckBoxNC()
        Me.SplitButton13Get = New Controls.SplitButton()
        Me.Panel75 = New Controls.PanelNC()
        Me.ButtonNC62 = New Controls.ButtonNC()
        Me.ButtonNC72 = New Controls.ButtonNC()
        Me.CheckBoxNC78 = New Controls.CheckBoxNC()
        Me.CheckBoxNC68 = New Controls.CheckBoxNC()
        Me.CheckBoxNC88 = New Controls.CheckBoxNC()
        Me.CheckBoxNC56 = New Controls.CheckBoxNC()
        Me.CheckBoxNC50 = New Controls.CheckBoxNC()
        Me.CheckBox8 = New Controls.CheckBoxNC()
        Me.Panel55 = New Controls.PanelNC()
        Me.Panel83 = New Controls.PanelNC()
        Me.Panel47 = New Controls.PanelNC()
        Me.Panel54 = New Controls.PanelNC()
        Me.Panel39 = New Controls.PanelNC()
        Me.ComboBoxNC64 = New Controls.ComboBoxNC()
        Me.ComboBoxNC74 = New Controls.ComboBoxNC()
        Me.SplitButton42Get = New Controls.SplitButton()
        Me.SplitButton54 = New Controls.SplitButton()
        Me.ButtonNC66 = New Controls.ButtonNC()
        Me.ButtonNC76 = New Controls.ButtonNC()
        Me.Button53 = New Controls.ButtonNC()
        Me.Button36 = New Controls.ButtonNC()
        Me.Button46 = New Controls.ButtonNC()
        Me.Button2 = New Global.Controls.ButtonNC()
        Me.Button2Get = New Controls.ButtonNC()
        Me.Button26 = New Controls.ButtonNC()
        Me.Button45 = New Controls.ButtonNC()
        Me.Button14 = New Controls.ButtonNC()
        Me.Button35 = New Controls.ButtonNC()
        Me.Button18 = New Controls.ButtonNC()
        Me.Button62 = New Controls.ButtonNC()
        Me.Button7Get = New Controls.ButtonNC()
        Me.Button52 = New Controls.ButtonNC()
        Me.ComboBox18 = New Controls.ComboBoxNC()
        Me.ComboBox162 = New Controls.ComboBoxNC()
        Me.CheckBox37 = New Controls.CheckBoxNC()
        Me.Button5 = New Global.Controls.ButtonNC()
        Me.Button5Get = New Controls.ButtonNC()
        Me.Button15 = New Controls.ButtonNC()
        Me.Button37 = New Controls.ButtonNC()
        Me.Button27 = New Controls.ButtonNC()
        Me.Button1 = New Global.Controls.ButtonNC()
        Me.Button1Get = New Controls.ButtonNC()
        Me.Button42 = New Controls.ButtonNC()
        Me.Button3 = New Global.Controls.ButtonNC()
        Me.Button3Get = New Controls.ButtonNC()
        Me.ComboBox15 = New Controls.ComboBoxNC()
        Me.ComboBox22 = New Controls.ComboBoxNC()
        Me.ComboBox26 = New Controls.ComboBoxNC()
        Me.ComboBox32 = New Controls.ComboBoxNC()
        Me.ComboBox1 = New Global.Controls.ComboBoxNC()
        Me.ComboBox1Get = New Controls.ComboBoxNC()
        Me.ComboBox3 = New Global.Controls.ComboBoxNC()
        Me.ComboBox3Get = New Controls.ComboBoxNC()
        Me.ComboBox5Get = New Controls.ComboBoxNC()
        Me.ComboBox43 = New Controls.ComboBoxNC()
        Me.ComboBox42 = New Controls.ComboBoxNC()
        Me.ComboBox35 = New Controls.ComboBoxNC()
        Me.ComboBox2 = New Global.Controls.ComboBoxNC()
        Me.ComboBox2Get = New Controls.ComboBoxNC()
        Me.ComboBoxGet = New Controls.ComboBoxNC()
        Me.ComboBox34 = New Controls.ComboBoxNC()
        Me.Panel102 = New Controls.PanelNC()
        Me.Panel112 = New Controls.PanelNC()
        Me.Panel14 = New Controls.PanelNC()
        Me.Panel84 = New Controls.PanelNC()
        Me.Panel77 = New Controls.PanelNC()
        Me.Panel66 = New Controls.PanelNC()
        Me.Panel53 = New Controls.PanelNC()
        Me.Panel82 = New Controls.PanelNC()
        Me.Panel73 = New Controls.PanelNC()
        Me.Panel67 = New Controls.PanelNC()
        Me.CheckBox17 = New Controls.CheckBoxNC()
        Me.CheckBox42 = New Controls.CheckBoxNC()
        Me.CheckBox25 = New Controls.CheckBoxNC()
        Me.Panel43 = New Controls.PanelNC()
        Me.CheckBox34 = New Controls.CheckBoxNC()
        Me.Panel59 = New Controls.PanelNC()
        Me.CheckBox54 = New Controls.CheckBoxNC()
        Me.Panel38 = New Controls.PanelNC()
        Me.SplitButton15 = New Controls.SplitButton()
        Me.SplitButton24 = New Controls.SplitButton()
        Me.Button68 = New Controls.ButtonNC()
        Me.NcPanel1 = New Controls.PanelNC()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.Panel56 = New Controls.PanelNC()
        Me.Panel72Get = New Controls.PanelNC()
        Me.Label52Get = New Controls.LabelNC()
        Me.ListBox1 = New Controls.ListBoxNC()
        Me.ListBox12 = New Controls.ListBoxNC()
        Me.ListBoxSlot1 = New ListBoxNC()
        Me.BlueBorderPanel2 = New Controls.PanelBlueBorder()
        Me.FifthButton = New Controls.ButtonNC()
        Me.PanelCurved62 = New Controls.PanelNC()
        Me.Panel60 = New Controls.PanelNC()
        Me.ButtonOrange66 = New Controls.ButtonOrange()
        Me.TabControlNC34 = New System.Windows.Forms.TabControl()
        Me.OrangeButton13 = New Controls.ButtonOrange()
        Me.Heading32 = New Controls.HeadingUnderline()
        Me.Panel65 = New Controls.PanelNC()
        Me.CheckBox47 = New Controls.CheckBoxNC()
        Me.Panel2Get = New Controls.PanelNC()
        Me.Label15 = New Controls.LabelNC()
        Me.Label72Get = New Controls.LabelNC()
        Me.Label63Get = New Controls.LabelNC()
        Me.TabPage13Get = New System.Windows.Forms.TabPage()
        Me.OrangeButton3 = New Controls.ButtonOrange()
        Me.Panel78 = New Controls.PanelNC()
        Me.Panel21Get = New Controls.PanelNC()
        Me.ChartPanel = New Controls.PanelNC()
        Me.PanelSlot01 = New Controls.PanelNC()
        Me.SideSplitter = New System.Windows.Forms.SplitContainer()
        Me.RectangleShapeGet = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ButtonNC67 = New Controls.ButtonNC()
        Me.ButtonNC77 = New Controls.ButtonNC()
        Me.Button16 = New Controls.ButtonNC()
        Me.ButtonSlot3 = New ButtonNC()
        Me.ButtonSlot2 = New ButtonNC()
        Me.ButtonSlot1 = New ButtonNC()
        Me.ButtonSlot5 = New ButtonNC()
        Me.ButtonSlot4 = New ButtonNC()
        Me.ComboBox8 = New Global.Controls.ComboBoxNC()
        Me.ComboBox7 = New Global.Controls.ComboBoxNC()
        Me.DrawLineFrameBtn = New Controls.SplitButton()
        Me.DTraceLineBtn = New Controls.SplitButton()
        Me.FreqPolyBtn = New Controls.SplitButton()
        Me.NormalBtn = New Controls.SplitButton()
        Me.MeanLineHortBtn = New Controls.SplitButton()
        Me.AxisLeftBtn = New Controls.SplitButton()
        Me.AxisRightBtn = New Controls.SplitButton()
        Me.AxisTopBtn = New Controls.SplitButton()
        Me.AxisBottomBtn = New Controls.SplitButton()
        Me.AxisLeftMinorBtn = New Controls.SplitButton()
        Me.AxisRightMinorBtn = New Controls.SplitButton()
        Me.Line1VertBtn = New Controls.SplitButton()
        Me.Line2VertBtn = New Controls.SplitButton()
        Me.AxisMajorMagBottomBtn = New Controls.SplitButton()
        Me.AxisMinorMagBottomBtn = New Controls.SplitButton()
        Me.Line1HortBtn = New Controls.SplitButton()
        Me.Line2HortBtn = New Controls.SplitButton()
        Me.BorderFrmBtn = New Controls.SplitButton()
        Me.LegendFrmBtn = New Controls.SplitButton()
        Me.LineSeriesBtn = New Controls.SplitButton()
        Me.LineMoreSplitBtn = Me.LineSeriesBtn
        Me.LineMoreTypeCombo = Me.CheckedList1Get
        Me.cboLine = Me.CheckedList1Get
        Me.SplitButton111 = Me.SplitButton1Get
        Me.SplitButton13 = Me.SplitButton13Get
        Me.CheckBox562 = New Controls.CheckBoxNC()
        Me.PictureBox52 = New Controls.PictureBoxNC()
        Me.Button142 = Me.Button142Get
        Me.ButtonFour = Me.ButtonFourGet
        Me.Button11 = Me.Button11Get
        Me.ButtonTwo = Me.ButtonTwoGet
        Me.CheckedList1 = Me.CheckedList1Get
        Me.ComboBox7A = New Controls.ComboBoxNC()
        Me.ComboBox6A = New Controls.ComboBoxNC()
        Me.Button5A = New Controls.ButtonNC()
        Me.Button2A = New Controls.ButtonNC()
        Me.ComboBox8A = New Controls.ComboBoxNC()
        Me.ComboBox3A = New Controls.ComboBoxNC()
        Me.ComboBox2A = New Controls.ComboBoxNC()
        Me.ComboBox5A = New Controls.ComboBoxNC()
        Me.ComboBox4A = New Controls.ComboBoxNC()
        Me.Button3A = New Controls.ButtonNC()
        Me.ComboBox1A = New Controls.ComboBoxNC()
        Me.Button1A = New Controls.ButtonNC()
        Me.Button4A = New Controls.ButtonNC()
        Me.fraFillColor = New Controls.PanelNC()
        Me.CumulativeCheck = New Controls.CheckBoxNC()
        Me.FillColorSourceCheck = New Controls.CheckBoxNC()
        Me.FillColorSource_Panel = New Controls.PanelNC()
        Me.LineColorSourceCheck = New Controls.CheckBoxNC()
        Me.HistoActiveCheck = New Controls.CheckBoxNC()
        Me.HistoActive_Fill_Panel = New Controls.PanelNC()
        Me.HistoActiveLineCheck = New Controls.CheckBoxNC()
        Me.HistoActive_Line_Panel = New Controls.PanelNC()
        Me.InteriorLinesCheck = New Controls.CheckBoxNC()
        Me.DensityActiveLineCheck = New Controls.CheckBoxNC()
        Me.DensityActive_Line_Panel = New Controls.PanelNC()
        Me.DensityActiveFillCheck = New Controls.CheckBoxNC()
        Me.DensityActive_Fill_Panel = New Controls.PanelNC()
        Me.FreqPolyActiveLineCheck = New Controls.CheckBoxNC()
        Me.FreqPolyActive_Line_Panel = New Controls.PanelNC()
        Me.FreqPolyActiveFillCheck = New Controls.CheckBoxNC()
        Me.FreqPolyActive_Fill_Panel = New Controls.PanelNC()
        Me.NormalActiveLineCheck = New Controls.CheckBoxNC()
        Me.NormalActive_Line_Panel = New Controls.PanelNC()
        Me.NormalActiveFillCheck = New Controls.CheckBoxNC()
        Me.NormalActive_Fill_Panel = New Controls.PanelNC()
        Me.LineH_ActiveCheck = New Controls.CheckBoxNC()
        Me.LineH_Active_Panel = New Controls.PanelNC()
        Me.ShowBackgroundFrameCheck = New Controls.CheckBoxNC()
        Me.ShowBackgroundFrame_Panel = New Controls.PanelNC()
        Me.ShowBackgroundFillCheck = New Controls.CheckBoxNC()
        Me.ShowBackgroundFill_Panel = New Controls.PanelNC()
        Me.ShowInteriorFillCheck = New Controls.CheckBoxNC()
        Me.ShowInteriorFill_Panel = New Controls.PanelNC()
        Me.AxisLeft_Label_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisLeft_Label_Active_Panel = New Controls.PanelNC()
        Me.AxisRight_Label_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisRight_Label_Active_Panel = New Controls.PanelNC()
        Me.AxisTop_Label_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisTop_Label_Active_Panel = New Controls.PanelNC()
        Me.AxisBottom_Label_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisBottom_Label_Active_Panel = New Controls.PanelNC()
        Me.AxisLeft_Line_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisLeft_Line_Active_Panel = New Controls.PanelNC()
        Me.AxisRight_Line_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisRight_Line_Active_Panel = New Controls.PanelNC()
        Me.AxisTop_Line_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisTop_Line_Active_Panel = New Controls.PanelNC()
        Me.AxisBottom_Line_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisBottom_Line_Active_Panel = New Controls.PanelNC()
        Me.AxisLeft_Ref_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisLeft_Ref_Active_Panel = New Controls.PanelNC()
        Me.AxisRight_Ref_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisRight_Ref_Active_Panel = New Controls.PanelNC()
        Me.AxisTop_Ref_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisTop_Ref_Active_Panel = New Controls.PanelNC()
        Me.AxisBottom_Ref_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisBottom_Ref_Active_Panel = New Controls.PanelNC()
        Me.AxisLeft_TickMajor_ShowCheck = New Controls.CheckBoxNC()
        Me.AxisLeft_TickMajor_Active_Panel = New Controls.PanelNC()
        Me.AxisRight_TickMajor_ShowCheck = New Controls.CheckBoxNC()
        Me.AxisRight_TickMajor_Active_Panel = New Controls.PanelNC()
        Me.AxisTop_TickMajor_ShowCheck = New Controls.CheckBoxNC()
        Me.AxisTop_TickMajor_Active_Panel = New Controls.PanelNC()
        Me.AxisBottom_TickMajor_ShowCheck = New Controls.CheckBoxNC()
        Me.AxisBottom_TickMajor_Active_Panel = New Controls.PanelNC()
        Me.AxisLeft_TickMinor_ShowCheck = New Controls.CheckBoxNC()
        Me.AxisLeft_TickMinor_Active_Panel = New Controls.PanelNC()
        Me.AxisRight_TickMinor_ShowCheck = New Controls.CheckBoxNC()
        Me.AxisRight_TickMinor_Active_Panel = New Controls.PanelNC()
        Me.AxisTop_TickMinor_ShowCheck = New Controls.CheckBoxNC()
        Me.AxisTop_TickMinor_Active_Panel = New Controls.PanelNC()
        Me.AxisBottom_TickMinor_ShowCheck = New Controls.CheckBoxNC()
        Me.AxisBottom_TickMinor_Active_Panel = New Controls.PanelNC()
        Me.BorderBox_Hort_ActiveCheck = New Controls.CheckBoxNC()
        Me.BorderBox_Hort_Active_Panel = New Controls.PanelNC()
        Me.BorderDot_Hort_ActiveCheck = New Controls.CheckBoxNC()
        Me.BorderDot_Hort_Active_Panel = New Controls.PanelNC()
        Me.AxisBottom_Grid_Major_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisBottom_Grid_Major_Active_Panel = New Controls.PanelNC()
        Me.AxisBottom_Grid_Minor_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisBottom_Grid_Minor_Active_Panel = New Controls.PanelNC()
        Me.AxisLeft_Grid_Major_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisLeft_Grid_Major_Active_Panel = New Controls.PanelNC()
        Me.AxisLeft_Grid_Minor_ActiveCheck = New Controls.CheckBoxNC()
        Me.AxisLeft_Grid_Minor_Active_Panel = New Controls.PanelNC()
        Me.Line1VertCheck = New Controls.CheckBoxNC()
        Me.Line1Vert_Panel = New Controls.PanelNC()
        Me.Line2VertCheck = New Controls.CheckBoxNC()
        Me.Line2Vert_Panel = New Controls.PanelNC()
        Me.Line1HortCheck = New Controls.CheckBoxNC()
        Me.Line1Hort_Panel = New Controls.PanelNC()
        Me.Line2HortCheck = New Controls.CheckBoxNC()
        Me.Line2Hort_Panel = New Controls.PanelNC()
        Me.LegendIncludeCheck = New Controls.CheckBoxNC()
        Me.Legend_Label_ActiveCheck = New Controls.CheckBoxNC()
        Me.Legend_Label_Active_Panel = New Controls.PanelNC()
        Me.Legend_Label_2_ActiveCheck = New Controls.CheckBoxNC()
        Me.Legend_Label_2_Active_Panel = New Controls.PanelNC()
        Me.Legend_ShowFrameCheck = New Controls.CheckBoxNC()
        Me.Legend_ShowFrame_Panel = New Controls.PanelNC()
        Me.Legend_ShowFillCheck = New Controls.CheckBoxNC()
        Me.Legend_ShowFill_Panel = New Controls.PanelNC()
        Me.Legend_Labels_T_LabelsNewColumnCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_T_Selected_ComboBox = Me.CheckedListBox1
        Me.Legend_Labels_V_LabelsNewColumnCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_V_Selected_ComboBox = Me.CheckedListBox12
        Me.Legend_Labels_T_LabelsShowVertSpaceCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_T_LabelsShowVertSpace_Panel = New Controls.PanelNC()
        Me.Legend_Labels_V_LabelsShowVertSpaceCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_V_LabelsShowVertSpace_Panel = New Controls.PanelNC()
        Me.Legend_Labels_T_LabelsCustomTitleCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_T_LabelsCustomTitle_Panel = New Controls.PanelNC()
        Me.Legend_Labels_V_LabelsCustomTitleCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_V_LabelsCustomTitle_Panel = New Controls.PanelNC()
        Me.Legend_Labels_T_LabelsShowGroupsCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_T_LabelsShowGroups_Panel = New Controls.PanelNC()
        Me.Legend_Labels_V_LabelsShowGroups_Panel = New Controls.PanelNC()
        Me.Legend_Labels_T_LabelsCustomFontCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_T_LabelsCustomFont_Panel = New Controls.PanelNC()
        Me.Legend_Labels_T_LabelsShowByGroupsCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_T_LabelsShowByGroups_Panel = New Controls.PanelNC()
        Me.Legend_Labels_T_LabelsCustomCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_T_LabelsCustom_Panel = New Controls.PanelNC()
        Me.Legend_Labels_T_LabelsCustomWidthCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_T_LabelsCustomWidth_Panel = New Controls.PanelNC()
        Me.Legend_Labels_T_LabelsCustomLengthCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_T_LabelsCustomLength_Panel = New Controls.PanelNC()
        Me.Legend_Labels_V_LabelsCustomFontCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_V_LabelsCustomFont_Panel = New Controls.PanelNC()
        Me.Legend_Labels_V_LabelsCustomCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_V_LabelsCustom_Panel = New Controls.PanelNC()
        Me.Legend_Labels_V_LabelsCustomWidthCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_V_LabelsCustomWidth_Panel = New Controls.PanelNC()
        Me.Legend_Labels_V_LabelsCustomLengthCheck = New Controls.CheckBoxNC()
        Me.Legend_Labels_V_LabelsCustomLength_Panel = New Controls.PanelNC()
        Me.TitleTop1Check = New Controls.CheckBoxNC()
        Me.TitleTop1_Panel = New Controls.PanelNC()
        Me.TitleTop2Check = New Controls.CheckBoxNC()
        Me.TitleTop2_Panel = New Controls.PanelNC()
        Me.TitleBottom1Check = New Controls.CheckBoxNC()
        Me.TitleBottom1_Panel = New Controls.PanelNC()
        Me.TitleBottom2Check = New Controls.CheckBoxNC()
        Me.TitleBottom2_Panel = New Controls.PanelNC()
        Me.TitleLeft1Check = New Controls.CheckBoxNC()
        Me.TitleLeft1_Panel = New Controls.PanelNC()
        Me.TitleLeft2Check = New Controls.CheckBoxNC()
        Me.TitleLeft2_Panel = New Controls.PanelNC()
        Me.TitleRight1Check = New Controls.CheckBoxNC()
        Me.TitleRight1_Panel = New Controls.PanelNC()
        Me.TitleRight2Check = New Controls.CheckBoxNC()
        Me.TitleRight2_Panel = New Controls.PanelNC()
        Me.ShowSymbolsCheck = New Controls.CheckBoxNC()
        Me.XIntsCheck = New Controls.CheckBoxNC()
        Me.Worker = New System.ComponentModel.BackgroundWorker()
        Me.SelectionComboBox = New Controls.ComboBoxNC()
        Me.CaptionLabel1 = New Controls.LabelNC()
        Me.OptionCheckBox4 = Me.FillColorSourceCheck
        Me.Panel32 = Me.FillColorSource_Panel
        Me.SplitButton2 = New Controls.SplitButton()
        Me.SpinBox1 = New Controls.SpinBoxNC()
        Me.Panel42 = New Controls.PanelNC()
        Me.SplitButton32 = New Controls.SplitButton()
        Me.SpinBox2 = New Controls.SpinBoxNC()
        Me.SplitButton5 = New Controls.SplitButton()
        Me.SpinBox3 = New Controls.SpinBoxNC()
        Me.ButtonPdf = New Controls.ButtonOrange()
        Me.ButtonHelp = New Controls.ButtonOrange()
        Me.panel50 = New Global.Controls.PanelNC()
        Me._btnOrange1 = New Global.Controls.ButtonOrange()
        Me.ComboBox5 = New Global.Controls.ComboBoxNC()
        Me.panel11 = New Global.Controls.PanelNC()
        Me.panel1 = New Controls.PanelNC()
        Me.panel7 = New PanelNC()
        Me.TabButton_16 = New Controls.ButtonOrange()
        Me.TabButton_14 = New Controls.ButtonOrange()
        Me.TabButton_15 = New Controls.ButtonOrange()
        Me.TabButton_12 = New Controls.ButtonOrange()
        Me.TabButton_11 = New Controls.ButtonOrange()
        Me.TabButton_10 = New Controls.ButtonOrange()
        Me.TabButton_9 = New Controls.ButtonOrange()
        Me.TabButton_8 = New Controls.ButtonOrange()
        Me.TabButton_7 = New Controls.ButtonOrange()
        Me.TabButton_6 = New Controls.ButtonOrange()
        Me.TabButton_5 = New Controls.ButtonOrange()
        Me.TabButton_1 = New Controls.ButtonOrange()
        Me.TabButton_4 = New Controls.ButtonOrange()
        Me.TabButton_3 = New Controls.ButtonOrange()
        Me.TabButton_13 = New Controls.ButtonOrange()
        Me.TabButton_2 = New Controls.ButtonOrange()
        Me.TabPage_1 = New System.Windows.Forms.TabPage()
        Me.TabPanel_1 = New Controls.PanelLabelTop()
        Me.TabPage_2 = New System.Windows.Forms.TabPage()
        Me.TabPanel_2 = New Controls.PanelLabelTop()
        Me.TabPage_13 = New System.Windows.Forms.TabPage()
        Me.TabPanel_13 = New Controls.PanelLabelTop()
        Me.TabPage_3 = New System.Windows.Forms.TabPage()
        Me.TabPanel_3 = New Controls.PanelLabelTop()
        Me.TabPage_4 = New System.Windows.Forms.TabPage()
        Me.TabPanel_4 = New Controls.PanelLabelTop()
        Me.TabPage_5 = New System.Windows.Forms.TabPage()
        Me.TabPanel_5 = New Controls.PanelLabelTop()
        Me.TabPage_6 = New System.Windows.Forms.TabPage()
        Me.TabPanel_6 = New Controls.PanelLabelTop()
        Me.TabPage_7 = New System.Windows.Forms.TabPage()
        Me.TabPanel_7 = New Controls.PanelLabelTop()
        Me.TabPage_8 = New System.Windows.Forms.TabPage()
        Me.TabPanel_8 = New Controls.PanelLabelTop()
        Me.TabPage_9 = New System.Windows.Forms.TabPage()
        Me.TabPanel_9 = New Controls.PanelLabelTop()
        Me.TabPage_10 = New System.Windows.Forms.TabPage()
        Me.TabPanel_10 = New Controls.PanelLabelTop()
        Me.TabPage_11 = New System.Windows.Forms.TabPage()
        Me.TabPanel_11 = New Controls.PanelLabelTop()
        Me.TabPage_12 = New System.Windows.Forms.TabPage()
        Me.TabPanel_12 = New Controls.PanelLabelTop()
        Me.TabPage_15 = New System.Windows.Forms.TabPage()
        Me.TabPanel_15 = New Controls.PanelLabelTop()
        Me.TabPage_14 = New System.Windows.Forms.TabPage()
        Me.TabPanel_14 = New Controls.PanelLabelTop()
        Me.TabPage_16 = New System.Windows.Forms.TabPage()
        Me.TabPanel_16 = New Controls.PanelLabelTop()
        Me.Panel_Buttons = New Controls.PanelNC()
        Me.Btn_Cancel = New Controls.ButtonNC()
        Me.Btn_OK = New Controls.ButtonNC()
        Me.SplitButtonSlot1 = New SplitButton()
        Me.SpinBoxSlot3 = New SpinBoxNC()
        Me.SpinBoxSlot4 = New SpinBoxNC()
        Me.Button6 = New Controls.ButtonNC()
        Me.Button7 = New Controls.ButtonNC()
        Me.Button8 = New Controls.ButtonNC()
        Me.Button9 = New Controls.ButtonNC()
        Me.ComboBox9 = New Controls.ComboBoxNC()
        Me.OptionCheckBox3 = Me.LineColorSourceCheck
        Me.OptionCheckBox1 = Me.HistoActiveCheck
        Me.Panel2 = Me.HistoActive_Fill_Panel
        Me.OptionCheckBox2 = Me.HistoActiveLineCheck
        Me.Panel1 = Me.HistoActive_Line_Panel
        Me.CheckBox2 = Me.AxisLeft_Label_ActiveCheck
        Me.Panel4 = Me.AxisLeft_Label_Active_Panel
        Me.CheckBox3 = Me.AxisRight_Label_ActiveCheck
        Me.Panel3 = Me.AxisRight_Label_Active_Panel
        Me.CheckBox6A = Me.AxisTop_Label_ActiveCheck
        Me.Panel9A = Me.AxisTop_Label_Active_Panel
        Me.CheckBox5A = Me.AxisBottom_Label_ActiveCheck
        Me.Panel8A = Me.AxisBottom_Label_Active_Panel
        Me.CheckBox1 = Me.AxisRight_Line_ActiveCheck
        Me.Panel12 = Me.AxisRight_Line_Active_Panel
        Me.CheckBox4A = Me.AxisTop_Line_ActiveCheck
        Me.Panel5 = Me.AxisTop_Line_Active_Panel
        Me.CheckBox3A = Me.AxisBottom_Line_ActiveCheck
        Me.Panel6 = Me.AxisBottom_Line_Active_Panel
        Me.CheckBox2A = Me.AxisTop_Ref_ActiveCheck
        Me.Panel2A = Me.AxisBottom_Ref_Active_Panel
        Me.Panel1A = Me.AxisTop_TickMajor_Active_Panel
        Me.CheckBox1A = Me.AxisBottom_TickMajor_ShowCheck
        Me.Panel3A = Me.AxisBottom_TickMajor_Active_Panel
        Me.CheckBoxSlot2 = Me.BorderBox_Hort_ActiveCheck
        Me.PanelSlot3 = Me.BorderBox_Hort_Active_Panel
        Me.CheckBoxSlot1 = Me.BorderDot_Hort_ActiveCheck
        Me.PanelSlot2 = Me.BorderDot_Hort_Active_Panel
        Me.OptionCheckBox6 = Me.DensityActiveLineCheck
        Me.Panel7 = Me.DensityActive_Line_Panel
        Me.OptionCheckBox5 = Me.DensityActiveFillCheck
        Me.Panel52 = Me.DensityActive_Fill_Panel
        Me.OptionCheckBox8 = Me.NormalActiveLineCheck
        Me.Panel11 = Me.NormalActive_Line_Panel
        Me.OptionCheckBox7 = Me.NormalActiveFillCheck
        Me.Panel9 = Me.NormalActive_Fill_Panel
        Me.PanelSlot7 = Me.ShowBackgroundFill_Panel
        Me.CheckBoxSlot3 = Me.ShowInteriorFillCheck
        Me.PanelSlot5 = Me.ShowInteriorFill_Panel
        Me.CheckBox5 = Me.AxisLeft_Grid_Major_ActiveCheck
        Me.CheckBox4 = Me.AxisLeft_Grid_Minor_ActiveCheck
        Me.Panel10 = Me.AxisLeft_Grid_Minor_Active_Panel
        Me.CheckBox6 = Me.Line1VertCheck
        Me.Panel92 = Me.Line1Vert_Panel
        Me.Panel8 = Me.Line2Vert_Panel
        Me.Line0SplitBtn = Me.DrawLineFrameBtn
        Me.SplitButton1 = Me.DrawLineFrameBtn
        Me.Line1SplitBtn = Me.DTraceLineBtn
        Me.SplitButton4 = Me.DTraceLineBtn
        Me.Line2SplitBtn = Me.FreqPolyBtn
        Me.Line3SplitBtn = Me.NormalBtn
        Me.SplitButton6 = Me.NormalBtn
        Me.Line4SplitBtn = Me.MeanLineHortBtn
        Me.BackgrdSplitBtn = Me.BorderFrmBtn
        Me.LeftAxisLineSplitBtn = Me.AxisLeftBtn
        Me.SplitButton12 = Me.AxisLeftBtn
        Me.RightAxisLineSplitBtn = Me.AxisRightBtn
        Me.SplitButton22 = Me.AxisRightBtn
        Me.TopAxisLineSplitBtn = Me.AxisTopBtn
        Me.SplitButton1A = Me.AxisTopBtn
        Me.BottomAxisLineSplitBtn = Me.AxisBottomBtn
        Me.SplitButton2A = Me.AxisBottomBtn
        Me.LegendLineSplitBtn = Me.LegendFrmBtn
        Me.LeftAxisGridMajorLineSplitBtn = Me.AxisLeftMinorBtn
        Me.LeftAxisGridMinorLineSplitBtn = Me.AxisRightMinorBtn
        Me.BottomAxisGridMajorLineSplitBtn = Me.AxisMajorMagBottomBtn
        Me.BottomAxisGridMinorLineSplitBtn = Me.AxisMinorMagBottomBtn
        Me.DivisionLine1VertSplitBtn = Me.Line1VertBtn
        Me.SplitButton42 = Me.Line1VertBtn
        Me.DivisionLine2VertSplitBtn = Me.Line2VertBtn
        Me.SplitButton3 = Me.Line2VertBtn
        Me.DivisionLine1HortSplitBtn = Me.Line1HortBtn
        Me.DivisionLine2HortSplitBtn = Me.Line2HortBtn
        Me.SuspendLayout()
        Me.MainSplitter.Name = "MainSplitter"
        Me.MainSplitter.Dock = DockStyle.Fill
        Me.MainSplitter.Size = New System.Drawing.Size(1000, 700)
        Me.MainSplitter.SplitterDistance = 700
        Me.Controls.Add(Me.MainSplitter)
        AddHandler Me.MainSplitter.SplitterMoved, AddressOf OnSplitterMoved
        Me.BlueBorderPanel2.Name = "BlueBorderPanel2"
        Me.BlueBorderPanel2.Dock = DockStyle.Fill
        Me.MainSplitter.Panel1.Controls.Add(Me.BlueBorderPanel2)
        Me.NcPanel1.Name = "NcPanel1"
        Me.NcPanel1.Dock = DockStyle.Left
        Me.NcPanel1.Width = 150
        Me.MainSplitter.Panel1.Controls.Add(Me.NcPanel1)
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.Visible = False
        Me.Controls.Add(Me.MainTabControl)
        Me.TabPage_1.Name = "TabPage_1"
        Me.MainTabControl.TabPages.Add(Me.TabPage_1)
        Me.TabPanel_1.Name = "TabPanel_1"
        Me.TabPanel_1.Dock = DockStyle.Fill
        Me.TabPanel_1.AutoScroll = True
        Me.TabPage_1.Controls.Add(Me.TabPanel_1)
        Me.TabPage_2.Name = "TabPage_2"
        Me.MainTabControl.TabPages.Add(Me.TabPage_2)
        Me.TabPanel_2.Name = "TabPanel_2"
        Me.TabPanel_2.Dock = DockStyle.Fill
        Me.TabPanel_2.AutoScroll = True
        Me.TabPage_2.Controls.Add(Me.TabPanel_2)
        Me.TabPage_3.Name = "TabPage_3"
        Me.MainTabControl.TabPages.Add(Me.TabPage_3)
        Me.TabPanel_3.Name = "TabPanel_3"
        Me.TabPanel_3.Dock = DockStyle.Fill
        Me.TabPanel_3.AutoScroll = True
        Me.TabPage_3.Controls.Add(Me.TabPanel_3)
        Me.TabPage_4.Name = "TabPage_4"
        Me.MainTabControl.TabPages.Add(Me.TabPage_4)
        Me.TabPanel_4.Name = "TabPanel_4"
        Me.TabPanel_4.Dock = DockStyle.Fill
        Me.TabPanel_4.AutoScroll = True
        Me.TabPage_4.Controls.Add(Me.TabPanel_4)
        Me.TabPage_5.Name = "TabPage_5"
        Me.MainTabControl.TabPages.Add(Me.TabPage_5)
        Me.TabPanel_5.Name = "TabPanel_5"
        Me.TabPanel_5.Dock = DockStyle.Fill
        Me.TabPanel_5.AutoScroll = True
        Me.TabPage_5.Controls.Add(Me.TabPanel_5)
        Me.TabPage_6.Name = "TabPage_6"
        Me.MainTabControl.TabPages.Add(Me.TabPage_6)
        Me.TabPanel_6.Name = "TabPanel_6"
        Me.TabPanel_6.Dock = DockStyle.Fill
        Me.TabPanel_6.AutoScroll = True
        Me.TabPage_6.Controls.Add(Me.TabPanel_6)
        Me.TabPage_7.Name = "TabPage_7"
        Me.MainTabControl.TabPages.Add(Me.TabPage_7)
        Me.TabPanel_7.Name = "TabPanel_7"
        Me.TabPanel_7.Dock = DockStyle.Fill
        Me.TabPanel_7.AutoScroll = True
        Me.TabPage_7.Controls.Add(Me.TabPanel_7)
        Me.TabPage_8.Name = "TabPage_8"
        Me.MainTabControl.TabPages.Add(Me.TabPage_8)
        Me.TabPanel_8.Name = "TabPanel_8"
        Me.TabPanel_8.Dock = DockStyle.Fill
        Me.TabPanel_8.AutoScroll = True
        Me.TabPage_8.Controls.Add(Me.TabPanel_8)
        Me.TabPage_9.Name = "TabPage_9"
        Me.MainTabControl.TabPages.Add(Me.TabPage_9)
        Me.TabPanel_9.Name = "TabPanel_9"
        Me.TabPanel_9.Dock = DockStyle.Fill
        Me.TabPanel_9.AutoScroll = True
        Me.TabPage_9.Controls.Add(Me.TabPanel_9)
        Me.TabPage_10.Name = "TabPage_10"
        Me.MainTabControl.TabPages.Add(Me.TabPage_10)
        Me.TabPanel_10.Name = "TabPanel_10"
        Me.TabPanel_10.Dock = DockStyle.Fill
        Me.TabPanel_10.AutoScroll = True
        Me.TabPage_10.Controls.Add(Me.TabPanel_10)
        Me.TabPage_11.Name = "TabPage_11"
        Me.MainTabControl.TabPages.Add(Me.TabPage_11)
        Me.TabPanel_11.Name = "TabPanel_11"
        Me.TabPanel_11.Dock = DockStyle.Fill
        Me.TabPanel_11.AutoScroll = True
        Me.TabPage_11.Controls.Add(Me.TabPanel_11)
        Me.TabPage_12.Name = "TabPage_12"
        Me.MainTabControl.TabPages.Add(Me.TabPage_12)
        Me.TabPanel_12.Name = "TabPanel_12"
        Me.TabPanel_12.Dock = DockStyle.Fill
        Me.TabPanel_12.AutoScroll = True
        Me.TabPage_12.Controls.Add(Me.TabPanel_12)
        Me.TabPage_13.Name = "TabPage_13"
        Me.MainTabControl.TabPages.Add(Me.TabPage_13)
        Me.TabPanel_13.Name = "TabPanel_13"
        Me.TabPanel_13.Dock = DockStyle.Fill
        Me.TabPanel_13.AutoScroll = True
        Me.TabPage_13.Controls.Add(Me.TabPanel_13)
        Me.TabPage_14.Name = "TabPage_14"
        Me.MainTabControl.TabPages.Add(Me.TabPage_14)
        Me.TabPanel_14.Name = "TabPanel_14"
        Me.TabPanel_14.Dock = DockStyle.Fill
        Me.TabPanel_14.AutoScroll = True
        Me.TabPage_14.Controls.Add(Me.TabPanel_14)
        Me.TabPage_15.Name = "TabPage_15"
        Me.MainTabControl.TabPages.Add(Me.TabPage_15)
        Me.TabPanel_15.Name = "TabPanel_15"
        Me.TabPanel_15.Dock = DockStyle.Fill
        Me.TabPanel_15.AutoScroll = True
        Me.TabPage_15.Controls.Add(Me.TabPanel_15)
        Me.TabPage_16.Name = "TabPage_16"
        Me.MainTabControl.TabPages.Add(Me.TabPage_16)
        Me.TabPanel_16.Name = "TabPanel_16"
        Me.TabPanel_16.Dock = DockStyle.Fill
        Me.TabPanel_16.AutoScroll = True
        Me.TabPage_16.Controls.Add(Me.TabPanel_16)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Dock = DockStyle.Fill
        Me.Panel50.AutoScroll = True
        Me.MainSplitter.Panel2.Controls.Add(Me.Panel50)
        Me.PictureBox52.Name = "PictureBox52"
        Me.Panel50.Controls.Add(Me.PictureBox52)
        Me.Worker.WorkerSupportsCancellation = True
        AddHandler Me.Worker.DoWork, AddressOf OnBackgroundDoWork
        AddHandler Me.Worker.RunWorkerCompleted, AddressOf OnBackgroundWorkCompleted
        Me.TabButton_16.Name = "TabButton_16"
        Me.TabButton_16.Text = "TabButton_16"
        Me.TabButton_16.Dock = DockStyle.Top
        Me.TabButton_16.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_16)
        Me.TabButton_15.Name = "TabButton_15"
        Me.TabButton_15.Text = "TabButton_15"
        Me.TabButton_15.Dock = DockStyle.Top
        Me.TabButton_15.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_15)
        Me.TabButton_14.Name = "TabButton_14"
        Me.TabButton_14.Text = "TabButton_14"
        Me.TabButton_14.Dock = DockStyle.Top
        Me.TabButton_14.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_14)
        Me.TabButton_13.Name = "TabButton_13"
        Me.TabButton_13.Text = "TabButton_13"
        Me.TabButton_13.Dock = DockStyle.Top
        Me.TabButton_13.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_13)
        Me.TabButton_12.Name = "TabButton_12"
        Me.TabButton_12.Text = "TabButton_12"
        Me.TabButton_12.Dock = DockStyle.Top
        Me.TabButton_12.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_12)
        Me.TabButton_11.Name = "TabButton_11"
        Me.TabButton_11.Text = "TabButton_11"
        Me.TabButton_11.Dock = DockStyle.Top
        Me.TabButton_11.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_11)
        Me.TabButton_10.Name = "TabButton_10"
        Me.TabButton_10.Text = "TabButton_10"
        Me.TabButton_10.Dock = DockStyle.Top
        Me.TabButton_10.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_10)
        Me.TabButton_9.Name = "TabButton_9"
        Me.TabButton_9.Text = "TabButton_9"
        Me.TabButton_9.Dock = DockStyle.Top
        Me.TabButton_9.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_9)
        Me.TabButton_8.Name = "TabButton_8"
        Me.TabButton_8.Text = "TabButton_8"
        Me.TabButton_8.Dock = DockStyle.Top
        Me.TabButton_8.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_8)
        Me.TabButton_7.Name = "TabButton_7"
        Me.TabButton_7.Text = "TabButton_7"
        Me.TabButton_7.Dock = DockStyle.Top
        Me.TabButton_7.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_7)
        Me.TabButton_6.Name = "TabButton_6"
        Me.TabButton_6.Text = "TabButton_6"
        Me.TabButton_6.Dock = DockStyle.Top
        Me.TabButton_6.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_6)
        Me.TabButton_5.Name = "TabButton_5"
        Me.TabButton_5.Text = "TabButton_5"
        Me.TabButton_5.Dock = DockStyle.Top
        Me.TabButton_5.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_5)
        Me.TabButton_4.Name = "TabButton_4"
        Me.TabButton_4.Text = "TabButton_4"
        Me.TabButton_4.Dock = DockStyle.Top
        Me.TabButton_4.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_4)
        Me.TabButton_3.Name = "TabButton_3"
        Me.TabButton_3.Text = "TabButton_3"
        Me.TabButton_3.Dock = DockStyle.Top
        Me.TabButton_3.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_3)
        Me.TabButton_2.Name = "TabButton_2"
        Me.TabButton_2.Text = "TabButton_2"
        Me.TabButton_2.Dock = DockStyle.Top
        Me.TabButton_2.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_2)
        Me.TabButton_1.Name = "TabButton_1"
        Me.TabButton_1.Text = "TabButton_1"
        Me.TabButton_1.Dock = DockStyle.Top
        Me.TabButton_1.Height = 28
        Me.NcPanel1.Controls.Add(Me.TabButton_1)
        ' Only the selected side button is a tab stop (the selection handler moves it), so Tab leaves the column and Up and Down move the selection.
        For Each sideButton As Control In Me.NcPanel1.Controls : sideButton.TabStop = False : Next
        Me.Panel_Buttons.Name = "Panel_Buttons"
        Me.Panel_Buttons.Dock = DockStyle.Bottom
        Me.Panel_Buttons.Size = New System.Drawing.Size(1000, 36)
        Me.Controls.Add(Me.Panel_Buttons)
        Me.Btn_OK.Name = "Btn_OK"
        Me.Btn_OK.Text = "Btn_OK"
        Me.Btn_OK.Location = New System.Drawing.Point(780, 5)
        Me.Btn_OK.Size = New System.Drawing.Size(100, 26)
        AddHandler Me.Btn_OK.Click, AddressOf OnAcceptClick
        Me.Panel_Buttons.Controls.Add(Me.Btn_OK)
        Me.Btn_Cancel.Name = "Btn_Cancel"
        Me.Btn_Cancel.Text = "Btn_Cancel"
        Me.Btn_Cancel.Location = New System.Drawing.Point(886, 5)
        Me.Btn_Cancel.Size = New System.Drawing.Size(100, 26)
        AddHandler Me.Btn_Cancel.Click, AddressOf OnCancelClick
        Me.Panel_Buttons.Controls.Add(Me.Btn_Cancel)
        ' The help panel, declared with the PDF and Help buttons it holds as in the chi-square window, stands left of OK
        ' as the scatter editor's pair does; Tab takes PDF, then Help.
        Me.PanelHelp = New Controls.PanelNC()
        PlaceControl(Me.PanelHelp, "PanelHelp", Me.Panel_Buttons, 722, 4, 52, 28)
        ' The code places the window narrower than this layout (957 by default, 618 at least): the buttons keep to its right edge.
        For Each button As Control In Me.Panel_Buttons.Controls : button.Anchor = AnchorStyles.Top Or AnchorStyles.Right : Next
        ' The settings file's open and save buttons stand at the strip's left.
        Me.Btn_Open = New Controls.ButtonNC()
        Me.Btn_Save = New Controls.ButtonNC()
        PlaceControl(Me.Btn_Open, "Btn_Open", Me.Panel_Buttons, 6, 5, 100, 26)
        PlaceControl(Me.Btn_Save, "Btn_Save", Me.Panel_Buttons, 112, 5, 100, 26)
        AddHandler Me.Btn_Open.Click, AddressOf OnOpenFileClicked
        AddHandler Me.Btn_Save.Click, AddressOf SaveHistogramToFile
        PlaceControl(Me.SelectionComboBox, "SelectionComboBox", Me.TabPanel_1, 6, 24, 170, 24)
        PlaceControl(Me.OptionCheckBox4, "OptionCheckBox4", Me.TabPanel_1, 182, 24, 170, 22)
        PlaceControl(Me.Panel32, "Panel32", Me.TabPanel_1, 358, 24, 170, 24)
        PlaceControl(Me.CaptionLabel1, "CaptionLabel1", Me.TabPanel_1, 6, 54, 170, 20)
        PlaceControl(Me.CumulativeCheck, "CumulativeCheck", Me.TabPanel_2, 6, 24, 170, 22)
        PlaceControl(Me.RadioButton1, "RadioButton1", Me.TabPanel_2, 182, 24, 170, 22)
        PlaceControl(Me.RadioButton3, "RadioButton3", Me.TabPanel_2, 358, 24, 170, 22)
        PlaceControl(Me.RadioButton2, "RadioButton2", Me.TabPanel_2, 6, 52, 170, 22)
        PlaceControl(Me.Panel56, "Panel56", Me.TabPanel_2, 182, 52, 346, 56)
        PlaceControl(Me.Panel72Get, "Panel72Get", Me.TabPanel_2, 6, 84, 170, 86)
        PlaceControl(Me.SpinBox62, "SpinBox62", Me.Panel56, 0, 0, 80, 24)
        PlaceControl(Me.Label52Get, "Label52Get", Me.TabPanel_2, 6, 236, 170, 20)
        PlaceControl(Me.SplitButton2, "SplitButton2", Me.HistoActive_Fill_Panel, 0, 0, 100, 26)
        PlaceControl(Me.TextBox32, "TextBox32", Me.Panel72Get, 0, 0, 170, 24)
        PlaceControl(Me.ComboBox14, "ComboBox14", Me.Panel72Get, 0, 30, 170, 24)
        PlaceControl(Me.ComboBox23, "ComboBox23", Me.Panel72Get, 0, 60, 170, 24)
        PlaceControl(Me.TextBox15, "TextBox15", Me.Panel56, 0, 32, 170, 24)
        PlaceControl(Me.TextBox23, "TextBox23", Me.Panel56, 176, 32, 170, 24)
        PlaceControl(Me.SpinBox1, "SpinBox1", Me.HistoActive_Fill_Panel, 0, 32, 80, 24)
        PlaceControl(Me.InteriorLinesCheck, "InteriorLinesCheck", Me.TabPanel_2, 268, 176, 170, 22)
        PlaceControl(Me.ShowSymbolsCheck, "ShowSymbolsCheck", Me.TabPanel_2, 6, 206, 170, 22)
        PlaceControl(Me.SpinBox53, "SpinBox53", Me.TabPanel_2, 178, 236, 80, 24)
        PlaceControl(Me.TitleTop1Check, "TitleTop1Check", Me.TabPanel_3, 6, 24, 170, 22)
        PlaceControl(Me.TitleTop1_Panel, "TitleTop1_Panel", Me.TabPanel_3, 6, 52, 548, 56)
        PlaceControl(Me.ComboBox24, "ComboBox24", Me.TitleTop1_Panel, 6, 24, 170, 24)
        PlaceControl(Me.TitleTop2Check, "TitleTop2Check", Me.TabPanel_3, 6, 114, 170, 22)
        PlaceControl(Me.TitleTop2_Panel, "TitleTop2_Panel", Me.TabPanel_3, 6, 142, 548, 56)
        PlaceControl(Me.ComboBox4Get, "ComboBox4Get", Me.TitleTop2_Panel, 6, 24, 170, 24)
        PlaceControl(Me.TitleBottom1Check, "TitleBottom1Check", Me.TabPanel_3, 6, 204, 170, 22)
        PlaceControl(Me.TitleBottom1_Panel, "TitleBottom1_Panel", Me.TabPanel_3, 6, 232, 548, 56)
        PlaceControl(Me.ComboBox52, "ComboBox52", Me.TitleBottom1_Panel, 6, 24, 170, 24)
        PlaceControl(Me.TitleBottom2Check, "TitleBottom2Check", Me.TabPanel_3, 6, 294, 170, 22)
        PlaceControl(Me.TitleBottom2_Panel, "TitleBottom2_Panel", Me.TabPanel_3, 6, 322, 548, 56)
        PlaceControl(Me.ComboBox33, "ComboBox33", Me.TitleBottom2_Panel, 6, 24, 170, 24)
        PlaceControl(Me.TitleLeft1Check, "TitleLeft1Check", Me.TabPanel_3, 6, 384, 170, 22)
        PlaceControl(Me.TitleLeft1_Panel, "TitleLeft1_Panel", Me.TabPanel_3, 6, 412, 548, 56)
        PlaceControl(Me.NcComboBox3, "NcComboBox3", Me.TitleLeft1_Panel, 6, 24, 170, 24)
        PlaceControl(Me.TitleLeft2Check, "TitleLeft2Check", Me.TabPanel_3, 6, 474, 170, 22)
        PlaceControl(Me.TitleLeft2_Panel, "TitleLeft2_Panel", Me.TabPanel_3, 6, 502, 548, 56)
        PlaceControl(Me.ComboBox12, "ComboBox12", Me.TitleLeft2_Panel, 6, 24, 170, 24)
        PlaceControl(Me.TitleRight1Check, "TitleRight1Check", Me.TabPanel_3, 6, 564, 170, 22)
        PlaceControl(Me.TitleRight1_Panel, "TitleRight1_Panel", Me.TabPanel_3, 6, 592, 548, 56)
        PlaceControl(Me.NcComboBox2, "NcComboBox2", Me.TitleRight1_Panel, 6, 24, 170, 24)
        PlaceControl(Me.TitleRight2Check, "TitleRight2Check", Me.TabPanel_3, 6, 654, 170, 22)
        PlaceControl(Me.TitleRight2_Panel, "TitleRight2_Panel", Me.TabPanel_3, 6, 682, 548, 56)
        PlaceControl(Me.NcComboBox1, "NcComboBox1", Me.TitleRight2_Panel, 6, 24, 170, 24)
        PlaceControl(Me.Button4Get, "Button4Get", Me.TitleTop1_Panel, 182, 24, 100, 26)
        PlaceControl(Me.Button8Get, "Button8Get", Me.TitleTop2_Panel, 182, 24, 100, 26)
        PlaceControl(Me.Button10, "Button10", Me.TitleBottom1_Panel, 182, 24, 100, 26)
        PlaceControl(Me.Button6Get, "Button6Get", Me.TitleBottom2_Panel, 182, 24, 100, 26)
        PlaceControl(Me.Button32, "Button32", Me.TitleTop1_Panel, 288, 24, 100, 26)
        PlaceControl(Me.Button73, "Button73", Me.TitleTop2_Panel, 288, 24, 100, 26)
        PlaceControl(Me.Button9Get, "Button9Get", Me.TitleBottom1_Panel, 288, 24, 100, 26)
        PlaceControl(Me.Button54, "Button54", Me.TitleBottom2_Panel, 288, 24, 100, 26)
        PlaceControl(Me.NcButton6, "NcButton6", Me.TitleLeft1_Panel, 182, 24, 100, 26)
        PlaceControl(Me.Button24, "Button24", Me.TitleLeft2_Panel, 182, 24, 100, 26)
        PlaceControl(Me.NcButton4, "NcButton4", Me.TitleRight1_Panel, 182, 24, 100, 26)
        PlaceControl(Me.NcButton2, "NcButton2", Me.TitleRight2_Panel, 182, 24, 100, 26)
        PlaceControl(Me.NcButton5, "NcButton5", Me.TitleLeft1_Panel, 288, 24, 100, 26)
        PlaceControl(Me.Button110, "Button110", Me.TitleLeft2_Panel, 288, 24, 100, 26)
        PlaceControl(Me.NcButton3, "NcButton3", Me.TitleRight1_Panel, 288, 24, 100, 26)
        PlaceControl(Me.NcButton1, "NcButton1", Me.TitleRight2_Panel, 288, 24, 100, 26)
        PlaceControl(Me.ComboBox4, "ComboBox4", Me.AxisLeft_Label_Active_Panel, 0, 0, 170, 24)
        PlaceControl(Me.ComboBox3, "ComboBox3", Me.AxisRight_Label_Active_Panel, 0, 0, 170, 24)
        PlaceControl(Me.ComboBox7A, "ComboBox7A", Me.AxisTop_Label_Active_Panel, 0, 0, 170, 24)
        PlaceControl(Me.ComboBox6A, "ComboBox6A", Me.AxisBottom_Label_Active_Panel, 0, 0, 170, 24)
        PlaceControl(Me.Button4, "Button4", Me.AxisLeft_Label_Active_Panel, 0, 30, 100, 26)
        PlaceControl(Me.Button3, "Button3", Me.AxisLeft_Label_Active_Panel, 0, 62, 100, 26)
        PlaceControl(Me.ButtonFive, "ButtonFive", Me.AxisLeft_Ref_Active_Panel, 0, 0, 100, 26)
        PlaceControl(Me.Button2, "Button2", Me.AxisRight_Label_Active_Panel, 0, 30, 100, 26)
        PlaceControl(Me.Button1, "Button1", Me.AxisRight_Label_Active_Panel, 0, 62, 100, 26)
        PlaceControl(Me.ButtonEight, "ButtonEight", Me.AxisRight_Ref_Active_Panel, 0, 0, 100, 26)
        PlaceControl(Me.Button8, "Button8", Me.AxisTop_Label_Active_Panel, 0, 30, 100, 26)
        PlaceControl(Me.Button7, "Button7", Me.AxisTop_Label_Active_Panel, 0, 62, 100, 26)
        PlaceControl(Me.Button152, "Button152", Me.AxisTop_Ref_Active_Panel, 0, 0, 100, 26)
        PlaceControl(Me.Button6, "Button6", Me.AxisBottom_Label_Active_Panel, 0, 30, 100, 26)
        PlaceControl(Me.Button5A, "Button5A", Me.AxisBottom_Label_Active_Panel, 0, 62, 100, 26)
        PlaceControl(Me.Button2A, "Button2A", Me.AxisBottom_Ref_Active_Panel, 0, 0, 100, 26)
        ' A comment's boxes and text button stand in the panel its tick in the comment list (on their page) enables.
        PlaceControl(Me.TextBoxSlot2, "TextBoxSlot2", Me.Panel6Get, 0, 0, 170, 24)
        PlaceControl(Me.TextBox5, "TextBox5", Me.Panel6Get, 176, 0, 170, 24)
        PlaceControl(Me.TextBoxSlot1, "TextBoxSlot1", Me.Panel6Get, 352, 0, 170, 24)
        PlaceControl(Me.SpinBoxSlot2, "SpinBoxSlot2", Me.Panel6Get, 0, 30, 80, 24)
        PlaceControl(Me.SpinBox13, "SpinBox13", Me.Panel6Get, 86, 30, 80, 24)
        PlaceControl(Me.SpinBoxSlot1, "SpinBoxSlot1", Me.Panel6Get, 172, 30, 80, 24)
        PlaceControl(Me.ButtonSlot1, "ButtonSlot1", Me.Panel6Get, 258, 29, 100, 26)
        PlaceControl(Me.ComboBox5, "ComboBox5", Me.TabPanel_6, 182, 24, 170, 24)
        PlaceControl(Me.ComboBox9, "ComboBox9", Me.TabPanel_7, 6, 24, 170, 24)
        PlaceControl(Me.ComboBox8A, "ComboBox8A", Me.TabPanel_7, 182, 24, 170, 24)
        PlaceControl(Me.ComboBox6, "ComboBox6", Me.TabPanel_7, 358, 24, 170, 24)
        PlaceControl(Me.ComboBox3A, "ComboBox3A", Me.TabPanel_7, 6, 54, 170, 24)
        PlaceControl(Me.ComboFour, "ComboFour", Me.TabPanel_7, 182, 54, 170, 24)
        PlaceControl(Me.ComboBox2A, "ComboBox2A", Me.TabPanel_7, 358, 54, 170, 24)
        PlaceControl(Me.ComboThree, "ComboThree", Me.TabPanel_7, 6, 84, 170, 24)
        PlaceControl(Me.ComboBox1, "ComboBox1", Me.TabPanel_8, 6, 24, 170, 24)
        PlaceControl(Me.ComboBox2, "ComboBox2", Me.TabPanel_8, 182, 24, 170, 24)
        PlaceControl(Me.ComboBox5A, "ComboBox5A", Me.TabPanel_8, 358, 24, 170, 24)
        PlaceControl(Me.ComboBox4A, "ComboBox4A", Me.TabPanel_8, 6, 54, 170, 24)
        PlaceControl(Me.AxisLeft_Line_ActiveCheck, "AxisLeft_Line_ActiveCheck", Me.TabPanel_9, 182, 54, 170, 22)
        PlaceControl(Me.AxisLeft_Line_Active_Panel, "AxisLeft_Line_Active_Panel", Me.TabPanel_9, 358, 54, 170, 24)
        PlaceControl(Me.Button9, "Button9", Me.TabPanel_9, 6, 84, 100, 26)
        PlaceControl(Me.Button5, "Button5", Me.TabPanel_9, 112, 84, 100, 26)
        PlaceControl(Me.AxisLeft_Ref_ActiveCheck, "AxisLeft_Ref_ActiveCheck", Me.TabPanel_9, 218, 84, 170, 22)
        PlaceControl(Me.AxisLeft_Ref_Active_Panel, "AxisLeft_Ref_Active_Panel", Me.TabPanel_9, 6, 116, 170, 88)
        PlaceControl(Me.AxisRight_Ref_ActiveCheck, "AxisRight_Ref_ActiveCheck", Me.TabPanel_9, 182, 116, 170, 22)
        PlaceControl(Me.AxisRight_Ref_Active_Panel, "AxisRight_Ref_Active_Panel", Me.TabPanel_9, 358, 116, 170, 88)
        PlaceControl(Me.AxisBottom_Ref_Active_Panel, "AxisBottom_Ref_Active_Panel", Me.TabPanel_9, 6, 210, 170, 88)
        PlaceControl(Me.AxisBottom_Ref_ActiveCheck, "AxisBottom_Ref_ActiveCheck", Me.TabPanel_9, 182, 210, 170, 22)
        PlaceControl(Me.ButtonSix, "ButtonSix", Me.AxisLeft_Ref_Active_Panel, 0, 32, 100, 26)
        PlaceControl(Me.ButtonNine, "ButtonNine", Me.AxisRight_Ref_Active_Panel, 0, 32, 100, 26)
        PlaceControl(Me.Button162, "Button162", Me.AxisTop_Ref_Active_Panel, 0, 32, 100, 26)
        PlaceControl(Me.Button3A, "Button3A", Me.AxisBottom_Ref_Active_Panel, 0, 32, 100, 26)
        PlaceControl(Me.ComboOne, "ComboOne", Me.AxisLeft_Ref_Active_Panel, 0, 64, 170, 24)
        PlaceControl(Me.ComboTwo, "ComboTwo", Me.AxisRight_Ref_Active_Panel, 0, 64, 170, 24)
        PlaceControl(Me.ComboBox6Get, "ComboBox6Get", Me.AxisTop_Ref_Active_Panel, 0, 64, 170, 24)
        PlaceControl(Me.ComboBox1A, "ComboBox1A", Me.AxisBottom_Ref_Active_Panel, 0, 64, 170, 24)
        PlaceControl(Me.AxisLeft_TickMajor_ShowCheck, "AxisLeft_TickMajor_ShowCheck", Me.TabPanel_9, 6, 368, 170, 22)
        PlaceControl(Me.AxisLeft_TickMajor_Active_Panel, "AxisLeft_TickMajor_Active_Panel", Me.TabPanel_9, 182, 368, 170, 24)
        PlaceControl(Me.AxisRight_TickMajor_ShowCheck, "AxisRight_TickMajor_ShowCheck", Me.TabPanel_9, 358, 368, 170, 22)
        PlaceControl(Me.AxisRight_TickMajor_Active_Panel, "AxisRight_TickMajor_Active_Panel", Me.TabPanel_9, 6, 398, 170, 24)
        PlaceControl(Me.AxisLeft_TickMinor_ShowCheck, "AxisLeft_TickMinor_ShowCheck", Me.TabPanel_9, 182, 398, 170, 22)
        PlaceControl(Me.AxisLeft_TickMinor_Active_Panel, "AxisLeft_TickMinor_Active_Panel", Me.TabPanel_9, 358, 398, 170, 24)
        PlaceControl(Me.AxisRight_TickMinor_ShowCheck, "AxisRight_TickMinor_ShowCheck", Me.TabPanel_9, 6, 428, 170, 22)
        PlaceControl(Me.AxisRight_TickMinor_Active_Panel, "AxisRight_TickMinor_Active_Panel", Me.TabPanel_9, 182, 428, 170, 24)
        PlaceControl(Me.AxisTop_TickMajor_ShowCheck, "AxisTop_TickMajor_ShowCheck", Me.TabPanel_9, 358, 428, 170, 22)
        PlaceControl(Me.AxisTop_TickMinor_ShowCheck, "AxisTop_TickMinor_ShowCheck", Me.TabPanel_9, 6, 458, 170, 22)
        PlaceControl(Me.AxisTop_TickMinor_Active_Panel, "AxisTop_TickMinor_Active_Panel", Me.TabPanel_9, 182, 458, 170, 24)
        PlaceControl(Me.AxisBottom_TickMinor_ShowCheck, "AxisBottom_TickMinor_ShowCheck", Me.TabPanel_9, 358, 458, 170, 22)
        PlaceControl(Me.AxisBottom_TickMinor_Active_Panel, "AxisBottom_TickMinor_Active_Panel", Me.TabPanel_9, 6, 488, 170, 24)
        PlaceControl(Me.AxisTop_TickMajor_Active_Panel, "AxisTop_TickMajor_Active_Panel", Me.TabPanel_9, 182, 488, 170, 24)
        PlaceControl(Me.ButtonTen, "ButtonTen", Me.AxisLeft_TickMajor_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.ButtonThree, "ButtonThree", Me.AxisLeft_TickMinor_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.ButtonSeven, "ButtonSeven", Me.AxisRight_TickMajor_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.ButtonOne, "ButtonOne", Me.AxisRight_TickMinor_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.Button1A, "Button1A", Me.AxisTop_TickMajor_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.Button13, "Button13", Me.AxisTop_TickMinor_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.Button4A, "Button4A", Me.AxisBottom_TickMajor_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.Button122, "Button122", Me.AxisBottom_TickMinor_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.Button142Get, "Button142Get", Me.TabPanel_9, 330, 544, 100, 26)
        PlaceControl(Me.ButtonFourGet, "ButtonFourGet", Me.TabPanel_9, 436, 544, 100, 26)
        PlaceControl(Me.Button11Get, "Button11Get", Me.TabPanel_9, 12, 576, 100, 26)
        PlaceControl(Me.ButtonTwoGet, "ButtonTwoGet", Me.TabPanel_9, 118, 576, 100, 26)
        PlaceControl(Me.Button22, "Button22", Me.TabPanel_9, 224, 576, 100, 26)
        PlaceControl(Me.Button17, "Button17", Me.TabPanel_9, 330, 576, 100, 26)
        PlaceControl(Me.ButtonSlot5, "ButtonSlot5", Me.TabPanel_9, 436, 576, 100, 26)
        PlaceControl(Me.ButtonSlot4, "ButtonSlot4", Me.TabPanel_9, 12, 608, 100, 26)
        PlaceControl(Me.Button02, "Button02", Me.TabPanel_9, 118, 608, 100, 26)
        PlaceControl(Me.Button01, "Button01", Me.TabPanel_9, 224, 608, 100, 26)
        PlaceControl(Me.Button44, "Button44", Me.TabPanel_9, 330, 608, 100, 26)
        PlaceControl(Me.Button34, "Button34", Me.TabPanel_9, 436, 608, 100, 26)
        PlaceControl(Me.Button25, "Button25", Me.TabPanel_9, 12, 640, 100, 26)
        PlaceControl(Me.Button19, "Button19", Me.TabPanel_9, 118, 640, 100, 26)
        PlaceControl(Me.SplitButton32, "SplitButton32", Me.DensityActive_Fill_Panel, 0, 0, 100, 26)
        PlaceControl(Me.SplitButton5, "SplitButton5", Me.NormalActive_Fill_Panel, 0, 0, 100, 26)
        PlaceControl(Me.SpinBox45, "SpinBox45", Me.TabPanel_10, 324, 24, 80, 24)
        PlaceControl(Me.SpinBox2, "SpinBox2", Me.DensityActive_Fill_Panel, 0, 32, 80, 24)
        PlaceControl(Me.SpinBox3Get, "SpinBox3Get", Me.TabPanel_10, 6, 56, 80, 24)
        PlaceControl(Me.SpinBox12, "SpinBox12", Me.FreqPolyActive_Fill_Panel, 0, 0, 80, 24)
        PlaceControl(Me.SplitButton1Get, "SplitButton1Get", Me.FreqPolyActive_Fill_Panel, 0, 30, 100, 26)
        PlaceControl(Me.SpinBox3, "SpinBox3", Me.NormalActive_Fill_Panel, 0, 32, 80, 24)
        PlaceControl(Me.SpinBox23, "SpinBox23", Me.TabPanel_10, 264, 56, 80, 24)
        PlaceControl(Me.FreqPolyActiveLineCheck, "FreqPolyActiveLineCheck", Me.TabPanel_10, 6, 86, 170, 22)
        PlaceControl(Me.FreqPolyActive_Line_Panel, "FreqPolyActive_Line_Panel", Me.TabPanel_10, 182, 86, 170, 24)
        PlaceControl(Me.FreqPolyActiveFillCheck, "FreqPolyActiveFillCheck", Me.TabPanel_10, 358, 86, 170, 22)
        PlaceControl(Me.FreqPolyActive_Fill_Panel, "FreqPolyActive_Fill_Panel", Me.TabPanel_10, 6, 116, 170, 56)
        PlaceControl(Me.LineH_ActiveCheck, "LineH_ActiveCheck", Me.TabPanel_10, 358, 116, 170, 22)
        PlaceControl(Me.LineH_Active_Panel, "LineH_Active_Panel", Me.TabPanel_10, 6, 178, 170, 24)
        PlaceControl(Me.ShowBackgroundFrameCheck, "ShowBackgroundFrameCheck", Me.TabPanel_10, 182, 178, 170, 22)
        PlaceControl(Me.ShowBackgroundFrame_Panel, "ShowBackgroundFrame_Panel", Me.TabPanel_10, 358, 178, 170, 24)
        PlaceControl(Me.ShowBackgroundFillCheck, "ShowBackgroundFillCheck", Me.TabPanel_10, 6, 208, 170, 22)
        PlaceControl(Me.BorderFrmBtn, "BorderFrmBtn", Me.ShowBackgroundFrame_Panel, 0, 0, 100, 24)
        PlaceControl(Me.SpinBox63, "SpinBox63", Me.TabPanel_10, 178, 240, 80, 24)
        PlaceControl(Me.SpinBox54, "SpinBox54", Me.TabPanel_10, 264, 240, 80, 24)
        PlaceControl(Me.SpinBox43, "SpinBox43", Me.TabPanel_10, 350, 240, 80, 24)
        PlaceControl(Me.SpinBox36, "SpinBox36", Me.TabPanel_10, 436, 240, 80, 24)
        PlaceControl(Me.SpinBox16, "SpinBox16", Me.TabPanel_10, 6, 270, 80, 24)
        PlaceControl(Me.SpinBox2Get, "SpinBox2Get", Me.TabPanel_10, 92, 270, 80, 24)
        PlaceControl(Me.Panel75, "Panel75", Me.TabPanel_10, 6, 300, 170, 24)
        PlaceControl(Me.Panel11Get, "Panel11Get", Me.TabPanel_10, 182, 300, 170, 24)
        PlaceControl(Me.ShowBackgroundFill_Panel, "ShowBackgroundFill_Panel", Me.TabPanel_10, 358, 300, 170, 56)
        PlaceControl(Me.SplitButton13Get, "SplitButton13Get", Me.ShowBackgroundFill_Panel, 0, 0, 100, 26)
        PlaceControl(Me.SpinBoxSlot4, "SpinBoxSlot4", Me.ShowBackgroundFill_Panel, 0, 32, 80, 24)
        PlaceControl(Me.CheckedListBox1, "CheckedListBox1", Me.TabPanel_10, 6, 330, 200, 90)
        ' A text label's text box and ticks (with their panels) stand in the panel its tick in the text-label list (above them) enables.
        PlaceControl(Me.Panel22Get, "Panel22Get", Me.TabPanel_10, 6, 426, 522, 354)
        PlaceControl(Me.Legend_Labels_T_LabelsCustomFontCheck, "Legend_Labels_T_LabelsCustomFontCheck", Me.Panel22Get, 0, 0, 170, 22)
        PlaceControl(Me.Legend_Labels_T_LabelsCustomFont_Panel, "Legend_Labels_T_LabelsCustomFont_Panel", Me.Panel22Get, 176, 0, 170, 24)
        PlaceControl(Me.ComboBox36, "ComboBox36", Me.Panel22Get, 352, 0, 170, 24)
        PlaceControl(Me.Legend_Labels_T_LabelsCustomCheck, "Legend_Labels_T_LabelsCustomCheck", Me.Panel22Get, 0, 30, 170, 22)
        PlaceControl(Me.Legend_Labels_T_LabelsCustom_Panel, "Legend_Labels_T_LabelsCustom_Panel", Me.Panel22Get, 176, 30, 170, 24)
        PlaceControl(Me.Legend_Labels_T_LabelsCustomWidthCheck, "Legend_Labels_T_LabelsCustomWidthCheck", Me.Panel22Get, 0, 60, 170, 22)
        PlaceControl(Me.Legend_Labels_T_LabelsCustomWidth_Panel, "Legend_Labels_T_LabelsCustomWidth_Panel", Me.Panel22Get, 176, 60, 170, 24)
        PlaceControl(Me.Legend_Labels_T_LabelsCustomLengthCheck, "Legend_Labels_T_LabelsCustomLengthCheck", Me.Panel22Get, 0, 90, 170, 22)
        PlaceControl(Me.Legend_Labels_T_LabelsCustomLength_Panel, "Legend_Labels_T_LabelsCustomLength_Panel", Me.Panel22Get, 176, 90, 170, 24)
        PlaceControl(Me.Legend_Labels_T_LabelsNewColumnCheck, "Legend_Labels_T_LabelsNewColumnCheck", Me.Panel22Get, 0, 120, 170, 22)
        PlaceControl(Me.Legend_Labels_T_LabelsShowVertSpaceCheck, "Legend_Labels_T_LabelsShowVertSpaceCheck", Me.Panel22Get, 0, 150, 170, 22)
        PlaceControl(Me.Legend_Labels_T_LabelsShowVertSpace_Panel, "Legend_Labels_T_LabelsShowVertSpace_Panel", Me.Panel22Get, 176, 150, 170, 24)
        PlaceControl(Me.Legend_Labels_T_LabelsCustomTitleCheck, "Legend_Labels_T_LabelsCustomTitleCheck", Me.Panel22Get, 0, 180, 170, 22)
        PlaceControl(Me.Legend_Labels_T_LabelsCustomTitle_Panel, "Legend_Labels_T_LabelsCustomTitle_Panel", Me.Panel22Get, 176, 180, 170, 84)
        PlaceControl(Me.Legend_Labels_T_LabelsShowByGroupsCheck, "Legend_Labels_T_LabelsShowByGroupsCheck", Me.Panel22Get, 0, 270, 170, 22)
        PlaceControl(Me.Legend_Labels_T_LabelsShowByGroups_Panel, "Legend_Labels_T_LabelsShowByGroups_Panel", Me.Panel22Get, 176, 270, 170, 84)
        PlaceControl(Me.Legend_Label_ActiveCheck, "Legend_Label_ActiveCheck", Me.TabPanel_11, 6, 24, 170, 22)
        PlaceControl(Me.Legend_Label_Active_Panel, "Legend_Label_Active_Panel", Me.TabPanel_11, 182, 24, 170, 88)
        PlaceControl(Me.Legend_Label_2_ActiveCheck, "Legend_Label_2_ActiveCheck", Me.TabPanel_11, 358, 24, 170, 22)
        PlaceControl(Me.Legend_Label_2_Active_Panel, "Legend_Label_2_Active_Panel", Me.TabPanel_11, 6, 118, 170, 88)
        PlaceControl(Me.LegendIncludeCheck, "LegendIncludeCheck", Me.TabPanel_11, 182, 118, 170, 22)
        PlaceControl(Me.Legend_ShowFrameCheck, "Legend_ShowFrameCheck", Me.TabPanel_11, 358, 118, 170, 22)
        PlaceControl(Me.Legend_ShowFrame_Panel, "Legend_ShowFrame_Panel", Me.TabPanel_11, 6, 212, 170, 24)
        PlaceControl(Me.Legend_ShowFillCheck, "Legend_ShowFillCheck", Me.TabPanel_11, 182, 212, 170, 22)
        PlaceControl(Me.Legend_ShowFill_Panel, "Legend_ShowFill_Panel", Me.TabPanel_11, 358, 212, 170, 54)
        PlaceControl(Me.Legend_Labels_T_LabelsShowGroupsCheck, "Legend_Labels_T_LabelsShowGroupsCheck", Me.TabPanel_11, 6, 272, 170, 22)
        PlaceControl(Me.Legend_Labels_T_LabelsShowGroups_Panel, "Legend_Labels_T_LabelsShowGroups_Panel", Me.TabPanel_11, 182, 272, 170, 24)
        PlaceControl(Me.Legend_Labels_V_LabelsShowGroups_Panel, "Legend_Labels_V_LabelsShowGroups_Panel", Me.TabPanel_11, 358, 272, 170, 24)
        PlaceControl(Me.ComboBoxNC64, "ComboBoxNC64", Me.Legend_Label_Active_Panel, 0, 0, 170, 24)
        PlaceControl(Me.ButtonNC62, "ButtonNC62", Me.Legend_Label_Active_Panel, 0, 30, 100, 26)
        PlaceControl(Me.ComboBoxNC74, "ComboBoxNC74", Me.Legend_Label_2_Active_Panel, 0, 0, 170, 24)
        PlaceControl(Me.ButtonNC72, "ButtonNC72", Me.Legend_Label_2_Active_Panel, 0, 30, 100, 26)
        PlaceControl(Me.SplitButton42Get, "SplitButton42Get", Me.Legend_ShowFill_Panel, 0, 0, 100, 24)
        PlaceControl(Me.SpinBoxNC46, "SpinBoxNC46", Me.Legend_ShowFill_Panel, 0, 30, 80, 24)
        PlaceControl(Me.LegendFrmBtn, "LegendFrmBtn", Me.Legend_ShowFrame_Panel, 0, 0, 100, 24)
        PlaceControl(Me.ButtonNC66, "ButtonNC66", Me.Legend_Label_Active_Panel, 0, 62, 100, 26)
        PlaceControl(Me.ButtonNC76, "ButtonNC76", Me.Legend_Label_2_Active_Panel, 0, 62, 100, 26)
        PlaceControl(Me.Button53, "Button53", Me.TabPanel_11, 330, 452, 100, 26)
        PlaceControl(Me.Button36, "Button36", Me.TabPanel_11, 436, 452, 100, 26)
        PlaceControl(Me.Button46, "Button46", Me.TabPanel_11, 12, 484, 100, 26)
        PlaceControl(Me.Button2Get, "Button2Get", Me.TabPanel_11, 118, 484, 100, 26)
        PlaceControl(Me.Button26, "Button26", Me.TabPanel_11, 224, 484, 100, 26)
        PlaceControl(Me.Button45, "Button45", Me.Legend_Labels_T_LabelsCustomFont_Panel, 0, 0, 100, 24)
        PlaceControl(Me.Button14, "Button14", Me.TabPanel_11, 436, 484, 100, 26)
        PlaceControl(Me.Button35, "Button35", Me.Legend_Labels_T_LabelsCustom_Panel, 0, 0, 100, 24)
        PlaceControl(Me.Button18, "Button18", Me.TabPanel_11, 118, 516, 100, 26)
        PlaceControl(Me.Button62, "Button62", Me.Legend_Labels_V_LabelsCustomFont_Panel, 0, 0, 100, 24)
        PlaceControl(Me.Button7Get, "Button7Get", Me.TabPanel_11, 330, 516, 100, 26)
        PlaceControl(Me.Button52, "Button52", Me.Legend_Labels_V_LabelsCustom_Panel, 0, 0, 100, 24)
        PlaceControl(Me.SpinBox28, "SpinBox28", Me.TabPanel_12, 6, 24, 80, 24)
        PlaceControl(Me.SpinBox26, "SpinBox26", Me.TabPanel_12, 92, 24, 80, 24)
        PlaceControl(Me.ComboBox18, "ComboBox18", Me.TabPanel_12, 178, 24, 170, 24)
        PlaceControl(Me.ComboBox162, "ComboBox162", Me.TabPanel_12, 354, 24, 170, 24)
        PlaceControl(Me.XIntsCheck, "XIntsCheck", Me.TabPanel_12, 6, 54, 170, 22)
        PlaceControl(Me.Button5Get, "Button5Get", Me.TabPanel_12, 182, 54, 100, 26)
        PlaceControl(Me.Button15, "Button15", Me.TabPanel_12, 288, 54, 100, 26)
        PlaceControl(Me.Button37, "Button37", Me.TabPanel_12, 394, 54, 100, 26)
        PlaceControl(Me.ComboBox15, "ComboBox15", Me.TabPanel_12, 6, 118, 170, 24)
        PlaceControl(Me.ComboBox22, "ComboBox22", Me.TabPanel_12, 182, 118, 170, 24)
        PlaceControl(Me.ComboBox26, "ComboBox26", Me.TabPanel_12, 182, 148, 170, 24)
        PlaceControl(Me.ComboBox32, "ComboBox32", Me.TabPanel_12, 358, 148, 170, 24)
        PlaceControl(Me.ComboBox1Get, "ComboBox1Get", Me.TabPanel_12, 6, 178, 170, 24)
        PlaceControl(Me.ComboBox3Get, "ComboBox3Get", Me.TabPanel_12, 182, 178, 170, 24)
        PlaceControl(Me.ComboBox5Get, "ComboBox5Get", Me.TabPanel_12, 358, 178, 170, 24)
        PlaceControl(Me.ComboBox43, "ComboBox43", Me.TabPanel_12, 6, 208, 170, 24)
        PlaceControl(Me.ComboBox42, "ComboBox42", Me.TabPanel_12, 182, 208, 170, 24)
        PlaceControl(Me.ComboBox35, "ComboBox35", Me.TabPanel_12, 6, 238, 170, 24)
        PlaceControl(Me.ComboBox2Get, "ComboBox2Get", Me.TabPanel_12, 182, 238, 170, 24)
        PlaceControl(Me.ComboBoxGet, "ComboBoxGet", Me.TabPanel_12, 358, 238, 170, 24)
        PlaceControl(Me.ComboBox34, "ComboBox34", Me.TabPanel_12, 6, 268, 170, 24)
        PlaceControl(Me.Panel102, "Panel102", Me.TabPanel_12, 182, 268, 170, 24)
        PlaceControl(Me.Panel112, "Panel112", Me.TabPanel_12, 358, 268, 170, 24)
        PlaceControl(Me.SpinBox14, "SpinBox14", Me.Legend_Labels_T_LabelsShowVertSpace_Panel, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox1Get, "SpinBox1Get", Me.Legend_Labels_V_LabelsShowVertSpace_Panel, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox42, "SpinBox42", Me.Panel102, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox33, "SpinBox33", Me.Legend_Labels_T_LabelsCustomWidth_Panel, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox5, "SpinBox5", Me.TabPanel_12, 350, 298, 80, 24)
        PlaceControl(Me.SpinBox27, "SpinBox27", Me.Legend_Labels_T_LabelsCustomLength_Panel, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox4, "SpinBox4", Me.Panel112, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox55, "SpinBox55", Me.TabPanel_12, 92, 328, 80, 24)
        PlaceControl(Me.SpinBox32, "SpinBox32", Me.Legend_Labels_V_LabelsCustomWidth_Panel, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox24, "SpinBox24", Me.Legend_Labels_V_LabelsCustomLength_Panel, 0, 0, 80, 24)
        PlaceControl(Me.TextBox2, "TextBox2", Me.Legend_Labels_T_LabelsCustomTitle_Panel, 0, 0, 170, 24)
        PlaceControl(Me.Button27, "Button27", Me.Legend_Labels_T_LabelsCustomTitle_Panel, 0, 30, 100, 24)
        PlaceControl(Me.Button1Get, "Button1Get", Me.Legend_Labels_T_LabelsCustomTitle_Panel, 0, 60, 100, 24)
        PlaceControl(Me.TextBox1, "TextBox1", Me.Legend_Labels_V_LabelsCustomTitle_Panel, 0, 0, 170, 24)
        PlaceControl(Me.Button42, "Button42", Me.Legend_Labels_V_LabelsCustomTitle_Panel, 0, 30, 100, 24)
        PlaceControl(Me.Button3Get, "Button3Get", Me.Legend_Labels_V_LabelsCustomTitle_Panel, 0, 60, 100, 24)
        PlaceControl(Me.ComboBox16, "ComboBox16", Me.Legend_Labels_T_LabelsShowByGroups_Panel, 0, 0, 170, 24)
        PlaceControl(Me.ComboBox25, "ComboBox25", Me.Legend_Labels_T_LabelsShowByGroups_Panel, 0, 30, 170, 24)
        PlaceControl(Me.TextBox13, "TextBox13", Me.Legend_Labels_T_LabelsShowByGroups_Panel, 0, 60, 170, 24)
        ' A value label's text box and ticks (with their panels) stand in the panel its tick in the value-label list (above them) enables.
        PlaceControl(Me.Legend_Labels_V_LabelsCustomFontCheck, "Legend_Labels_V_LabelsCustomFontCheck", Me.Panel33, 0, 0, 170, 22)
        PlaceControl(Me.Legend_Labels_V_LabelsCustomFont_Panel, "Legend_Labels_V_LabelsCustomFont_Panel", Me.Panel33, 176, 0, 170, 24)
        PlaceControl(Me.TextBox25, "TextBox25", Me.Panel33, 352, 0, 170, 24)
        PlaceControl(Me.Legend_Labels_V_LabelsCustomCheck, "Legend_Labels_V_LabelsCustomCheck", Me.Panel33, 0, 30, 170, 22)
        PlaceControl(Me.Legend_Labels_V_LabelsCustom_Panel, "Legend_Labels_V_LabelsCustom_Panel", Me.Panel33, 176, 30, 170, 24)
        PlaceControl(Me.Legend_Labels_V_LabelsCustomWidthCheck, "Legend_Labels_V_LabelsCustomWidthCheck", Me.Panel33, 0, 60, 170, 22)
        PlaceControl(Me.Legend_Labels_V_LabelsCustomWidth_Panel, "Legend_Labels_V_LabelsCustomWidth_Panel", Me.Panel33, 176, 60, 170, 24)
        PlaceControl(Me.Legend_Labels_V_LabelsCustomLengthCheck, "Legend_Labels_V_LabelsCustomLengthCheck", Me.Panel33, 0, 90, 170, 22)
        PlaceControl(Me.Legend_Labels_V_LabelsCustomLength_Panel, "Legend_Labels_V_LabelsCustomLength_Panel", Me.Panel33, 176, 90, 170, 24)
        PlaceControl(Me.Legend_Labels_V_LabelsNewColumnCheck, "Legend_Labels_V_LabelsNewColumnCheck", Me.Panel33, 0, 120, 170, 22)
        PlaceControl(Me.Legend_Labels_V_LabelsShowVertSpaceCheck, "Legend_Labels_V_LabelsShowVertSpaceCheck", Me.Panel33, 0, 150, 170, 22)
        PlaceControl(Me.Legend_Labels_V_LabelsShowVertSpace_Panel, "Legend_Labels_V_LabelsShowVertSpace_Panel", Me.Panel33, 176, 150, 170, 24)
        PlaceControl(Me.Legend_Labels_V_LabelsCustomTitleCheck, "Legend_Labels_V_LabelsCustomTitleCheck", Me.Panel33, 0, 180, 170, 22)
        PlaceControl(Me.Legend_Labels_V_LabelsCustomTitle_Panel, "Legend_Labels_V_LabelsCustomTitle_Panel", Me.Panel33, 176, 180, 170, 84)
        PlaceControl(Me.SpinBox8, "SpinBox8", Me.TabPanel_12, 12, 592, 80, 24)
        PlaceControl(Me.SpinBox44, "SpinBox44", Me.TabPanel_12, 98, 592, 80, 24)
        PlaceControl(Me.SpinBox52, "SpinBox52", Me.TabPanel_12, 184, 592, 80, 24)
        PlaceControl(Me.SpinBox34, "SpinBox34", Me.TabPanel_12, 270, 592, 80, 24)
        PlaceControl(Me.SpinBox9, "SpinBox9", Me.TabPanel_12, 356, 592, 80, 24)
        PlaceControl(Me.SpinBox7, "SpinBox7", Me.TabPanel_12, 442, 592, 80, 24)
        PlaceControl(Me.SpinBox6, "SpinBox6", Me.TabPanel_12, 12, 622, 80, 24)
        PlaceControl(Me.SpinBox04, "SpinBox04", Me.TabPanel_12, 98, 622, 80, 24)
        PlaceControl(Me.SpinBox03, "SpinBox03", Me.TabPanel_12, 184, 622, 80, 24)
        PlaceControl(Me.SpinBox02, "SpinBox02", Me.TabPanel_12, 270, 622, 80, 24)
        PlaceControl(Me.SpinBox05, "SpinBox05", Me.TabPanel_12, 356, 622, 80, 24)
        PlaceControl(Me.SpinBox15, "SpinBox15", Me.TabPanel_12, 442, 622, 80, 24)
        PlaceControl(Me.SpinBox22, "SpinBox22", Me.TabPanel_12, 12, 652, 80, 24)
        PlaceControl(Me.SpinBox01, "SpinBox01", Me.TabPanel_12, 98, 652, 80, 24)
        PlaceControl(Me.SpinBoxNC86, "SpinBoxNC86", Me.TabPanel_12, 184, 652, 80, 24)
        PlaceControl(Me.Panel48, "Panel48", Me.TabPanel_12, 12, 684, 522, 56)
        PlaceControl(Me.ButtonSlot3, "ButtonSlot3", Me.BorderBox_Hort_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.ButtonSlot2, "ButtonSlot2", Me.BorderDot_Hort_Active_Panel, 0, 0, 100, 24)
        ' A line's ends and style button stand in the panel its tick in the line list (on their page) enables.
        PlaceControl(Me.TextBox4, "TextBox4", Me.Panel48, 0, 0, 170, 24)
        PlaceControl(Me.TextBox3, "TextBox3", Me.Panel48, 176, 0, 170, 24)
        PlaceControl(Me.TextBox22, "TextBox22", Me.Panel48, 352, 0, 170, 24)
        PlaceControl(Me.TextBox14, "TextBox14", Me.Panel48, 0, 30, 170, 24)
        PlaceControl(Me.LineSeriesBtn, "LineSeriesBtn", Me.Panel48, 176, 30, 100, 26)
        PlaceControl(Me.Line2Vert_Panel, "Line2Vert_Panel", Me.TabPanel_12, 6, 754, 170, 54)
        PlaceControl(Me.Line2VertCheck, "Line2VertCheck", Me.TabPanel_12, 182, 754, 170, 22)
        PlaceControl(Me.AxisBottom_Grid_Major_ActiveCheck, "AxisBottom_Grid_Major_ActiveCheck", Me.TabPanel_12, 358, 754, 170, 22)
        PlaceControl(Me.AxisBottom_Grid_Major_Active_Panel, "AxisBottom_Grid_Major_Active_Panel", Me.TabPanel_12, 6, 814, 170, 24)
        PlaceControl(Me.AxisBottom_Grid_Minor_ActiveCheck, "AxisBottom_Grid_Minor_ActiveCheck", Me.TabPanel_12, 182, 814, 170, 22)
        PlaceControl(Me.AxisBottom_Grid_Minor_Active_Panel, "AxisBottom_Grid_Minor_Active_Panel", Me.TabPanel_12, 358, 814, 170, 24)
        PlaceControl(Me.Line1HortCheck, "Line1HortCheck", Me.TabPanel_12, 6, 844, 170, 22)
        PlaceControl(Me.Line1Hort_Panel, "Line1Hort_Panel", Me.TabPanel_12, 182, 844, 170, 54)
        PlaceControl(Me.Line2HortCheck, "Line2HortCheck", Me.TabPanel_12, 358, 844, 170, 22)
        PlaceControl(Me.Line2Hort_Panel, "Line2Hort_Panel", Me.TabPanel_12, 6, 904, 170, 54)
        PlaceControl(Me.AxisLeftMinorBtn, "AxisLeftMinorBtn", Me.AxisLeft_Grid_Major_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.AxisRightMinorBtn, "AxisRightMinorBtn", Me.AxisLeft_Grid_Minor_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.AxisMajorMagBottomBtn, "AxisMajorMagBottomBtn", Me.AxisBottom_Grid_Major_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.AxisMinorMagBottomBtn, "AxisMinorMagBottomBtn", Me.AxisBottom_Grid_Minor_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.Line1HortBtn, "Line1HortBtn", Me.Line1Hort_Panel, 0, 0, 100, 24)
        PlaceControl(Me.ComboBox27, "ComboBox27", Me.Line1Hort_Panel, 0, 30, 170, 24)
        PlaceControl(Me.Line2HortBtn, "Line2HortBtn", Me.Line2Hort_Panel, 0, 0, 100, 24)
        PlaceControl(Me.ComboBox13, "ComboBox13", Me.Line2Hort_Panel, 0, 30, 170, 24)
        PlaceControl(Me.FreqPolyBtn, "FreqPolyBtn", Me.FreqPolyActive_Line_Panel, 0, 0, 100, 24)
        PlaceControl(Me.MeanLineHortBtn, "MeanLineHortBtn", Me.LineH_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.Button68, "Button68", Me.TabPanel_12, 330, 990, 100, 26)
        PlaceControl(Me.CheckedList1Get, "CheckedList1Get", Me.TabPanel_12, 12, 1020, 200, 90)
        PlaceControl(Me.Button33, "Button33", Me.TabPanel_12, 218, 1020, 100, 26)
        PlaceControl(Me.Button23, "Button23", Me.TabPanel_12, 218, 1052, 100, 26)
        PlaceControl(Me.CheckedList2, "CheckedList2", Me.TabPanel_5, 6, 24, 200, 90)
        PlaceControl(Me.CheckedListBox12, "CheckedListBox12", Me.TabPanel_12, 12, 1120, 200, 90)
        PlaceControl(Me.Panel33, "Panel33", Me.TabPanel_12, 12, 1216, 522, 264)
        PlaceControl(Me.CheckedListBox13, "CheckedListBox13", Me.TabPanel_13, 212, 120, 200, 90)
        PlaceControl(Me.SplitContainer42, "SplitContainer42", Me.TabPanel_13, 6, 216, 200, 100)
        PlaceControl(Me.RadioButton16, "RadioButton16", Me.TabPanel_13, 212, 216, 170, 22)
        PlaceControl(Me.RadioButton15, "RadioButton15", Me.TabPanel_13, 6, 322, 170, 22)
        PlaceControl(Me.RadioButton14, "RadioButton14", Me.TabPanel_13, 182, 322, 170, 22)
        PlaceControl(Me.RadioButton07Get, "RadioButton07Get", Me.TabPanel_13, 358, 322, 170, 22)
        PlaceControl(Me.RadioButton25, "RadioButton25", Me.TabPanel_13, 6, 350, 170, 22)
        PlaceControl(Me.RadioButton24, "RadioButton24", Me.TabPanel_13, 182, 350, 170, 22)
        PlaceControl(Me.RadioButton23, "RadioButton23", Me.TabPanel_13, 358, 350, 170, 22)
        PlaceControl(Me.RadioButton10Get, "RadioButton10Get", Me.TabPanel_13, 6, 378, 170, 22)
        PlaceControl(Me.RadioButton06, "RadioButton06", Me.TabPanel_13, 182, 378, 170, 22)
        PlaceControl(Me.RadioButton22, "RadioButton22", Me.TabPanel_13, 358, 378, 170, 22)
        PlaceControl(Me.RadioButton21, "RadioButton21", Me.TabPanel_13, 6, 406, 170, 22)
        PlaceControl(Me.RadioButton20, "RadioButton20", Me.TabPanel_13, 182, 406, 170, 22)
        PlaceControl(Me.RadioButton09, "RadioButton09", Me.TabPanel_13, 358, 406, 170, 22)
        PlaceControl(Me.RadioButton05, "RadioButton05", Me.TabPanel_13, 6, 434, 170, 22)
        PlaceControl(Me.RadioButton19, "RadioButton19", Me.TabPanel_13, 182, 434, 170, 22)
        PlaceControl(Me.RadioButton18, "RadioButton18", Me.TabPanel_13, 358, 434, 170, 22)
        PlaceControl(Me.RadioButton17, "RadioButton17", Me.TabPanel_13, 6, 462, 170, 22)
        PlaceControl(Me.RadioButton08, "RadioButton08", Me.TabPanel_13, 182, 462, 170, 22)
        PlaceControl(Me.RadioButton13, "RadioButton13", Me.TabPanel_13, 358, 462, 170, 22)
        PlaceControl(Me.RadioButton12, "RadioButton12", Me.TabPanel_13, 6, 490, 170, 22)
        PlaceControl(Me.RadioButton11, "RadioButton11", Me.TabPanel_13, 182, 490, 170, 22)
        PlaceControl(Me.RadioButton04, "RadioButton04", Me.TabPanel_13, 358, 490, 170, 22)
        PlaceControl(Me.RadioButton03, "RadioButton03", Me.TabPanel_13, 6, 518, 170, 22)
        PlaceControl(Me.RadioButton02, "RadioButton02", Me.TabPanel_13, 182, 518, 170, 22)
        PlaceControl(Me.RadioButton01, "RadioButton01", Me.TabPanel_13, 358, 518, 170, 22)
        PlaceControl(Me.Button55, "Button55", Me.TabPanel_5, 212, 24, 100, 26)
        PlaceControl(Me.Button43, "Button43", Me.TabPanel_5, 212, 56, 100, 26)
        PlaceControl(Me.Panel6Get, "Panel6Get", Me.TabPanel_5, 6, 120, 522, 56)
        PlaceControl(Me.Panel26, "Panel26", Me.TabPanel_13, 358, 726, 170, 24)
        PlaceControl(Me.Panel410, "Panel410", Me.TabPanel_13, 182, 756, 170, 24)
        PlaceControl(Me.Panel35, "Panel35", Me.TabPanel_13, 182, 786, 170, 24)
        PlaceControl(Me.NcPanel5, "NcPanel5", Me.TabPanel_13, 6, 816, 170, 24)
        PlaceControl(Me.NcPanel6, "NcPanel6", Me.TabPanel_13, 358, 816, 170, 24)
        PlaceControl(Me.NcPanel4, "NcPanel4", Me.TabPanel_13, 182, 846, 170, 24)
        PlaceControl(Me.NcPanel3, "NcPanel3", Me.TabPanel_13, 6, 876, 170, 24)
        PlaceControl(Me.PanelTen, "PanelTen", Me.TabPanel_13, 358, 876, 170, 24)
        PlaceControl(Me.PanelFive, "PanelFive", Me.TabPanel_13, 182, 906, 170, 24)
        PlaceControl(Me.PanelSeven, "PanelSeven", Me.TabPanel_13, 6, 936, 170, 24)
        PlaceControl(Me.Panel104, "Panel104", Me.TabPanel_13, 182, 936, 170, 24)
        PlaceControl(Me.PanelEight, "PanelEight", Me.TabPanel_13, 182, 966, 170, 24)
        PlaceControl(Me.PanelSix, "PanelSix", Me.TabPanel_13, 6, 996, 170, 24)
        PlaceControl(Me.PanelThree, "PanelThree", Me.TabPanel_13, 358, 996, 170, 24)
        PlaceControl(Me.PanelTwo, "PanelTwo", Me.TabPanel_13, 182, 1026, 170, 24)
        PlaceControl(Me.Panel17, "Panel17", Me.TabPanel_13, 182, 1084, 170, 24)
        PlaceControl(Me.Panel49, "Panel49", Me.TabPanel_13, 358, 1084, 170, 24)
        PlaceControl(Me.Panel16, "Panel16", Me.TabPanel_13, 182, 1114, 170, 24)
        PlaceControl(Me.Panel55, "Panel55", Me.TabPanel_13, 6, 1200, 170, 24)
        PlaceControl(Me.Panel83, "Panel83", Me.TabPanel_13, 182, 1200, 170, 24)
        PlaceControl(Me.Panel47, "Panel47", Me.TabPanel_13, 358, 1200, 170, 24)
        PlaceControl(Me.Panel54, "Panel54", Me.TabPanel_13, 6, 1230, 170, 24)
        PlaceControl(Me.Panel39, "Panel39", Me.TabPanel_13, 182, 1230, 170, 24)
        PlaceControl(Me.Panel14, "Panel14", Me.TabPanel_13, 182, 1262, 170, 24)
        PlaceControl(Me.Panel84, "Panel84", Me.TabPanel_13, 358, 1262, 170, 24)
        PlaceControl(Me.Panel77, "Panel77", Me.TabPanel_13, 6, 1292, 170, 24)
        PlaceControl(Me.Panel66, "Panel66", Me.TabPanel_13, 182, 1292, 170, 24)
        PlaceControl(Me.Panel53, "Panel53", Me.TabPanel_13, 358, 1292, 170, 24)
        PlaceControl(Me.Panel82, "Panel82", Me.TabPanel_13, 6, 1322, 170, 24)
        PlaceControl(Me.Panel73, "Panel73", Me.TabPanel_13, 182, 1322, 170, 24)
        PlaceControl(Me.Panel67, "Panel67", Me.TabPanel_13, 358, 1322, 170, 24)
        PlaceControl(Me.Panel43, "Panel43", Me.TabPanel_13, 6, 1380, 170, 24)
        PlaceControl(Me.Panel59, "Panel59", Me.TabPanel_13, 358, 1380, 170, 24)
        PlaceControl(Me.Panel38, "Panel38", Me.TabPanel_13, 182, 1410, 170, 24)
        PlaceControl(Me.ListBox1, "ListBox1", Me.TabPanel_13, 182, 1474, 200, 90)
        PlaceControl(Me.ListBox12, "ListBox12", Me.TabPanel_13, 6, 1570, 200, 90)
        PlaceControl(Me.ListBoxSlot1, "ListBoxSlot1", Me.TabPanel_13, 212, 1570, 200, 90)
        PlaceControl(Me.FifthButton, "FifthButton", Me.TabPanel_13, 418, 1570, 100, 26)
        PlaceControl(Me.PanelCurved62, "PanelCurved62", Me.TabPanel_13, 6, 1666, 170, 24)
        PlaceControl(Me.Panel60, "Panel60", Me.TabPanel_13, 182, 1666, 170, 24)
        PlaceControl(Me.ButtonOrange66, "ButtonOrange66", Me.TabPanel_13, 358, 1666, 140, 28)
        PlaceControl(Me.TabControlNC34, "TabControlNC34", Me.TabPanel_13, 6, 1700, 200, 100)
        ' Load disposes the third page of this tab control.
        Me.TabControlNC34.TabPages.AddRange({New TabPage(), New TabPage(), New TabPage()})
        PlaceControl(Me.OrangeButton13, "OrangeButton13", Me.TabPanel_13, 212, 1700, 140, 28)
        PlaceControl(Me.Heading32, "Heading32", Me.TabPanel_13, 6, 1806, 560, 8)
        PlaceControl(Me.Panel65, "Panel65", Me.TabPanel_13, 6, 1820, 170, 24)
        PlaceControl(Me.CheckBox47, "CheckBox47", Me.TabPanel_13, 182, 1820, 170, 22)
        PlaceControl(Me.Panel2Get, "Panel2Get", Me.TabPanel_13, 358, 1820, 170, 24)
        PlaceControl(Me.Label15, "Label15", Me.TabPanel_13, 6, 1850, 170, 20)
        PlaceControl(Me.Label72Get, "Label72Get", Me.TabPanel_13, 182, 1850, 170, 20)
        PlaceControl(Me.Label63Get, "Label63Get", Me.TabPanel_13, 358, 1850, 170, 20)
        PlaceControl(Me.OrangeButton3, "OrangeButton3", Me.TabPanel_13, 388, 1876, 140, 28)
        PlaceControl(Me.Panel78, "Panel78", Me.TabPanel_13, 6, 2032, 170, 24)
        PlaceControl(Me.Panel21Get, "Panel21Get", Me.TabPanel_13, 182, 2032, 170, 24)
        PlaceControl(Me.ChartPanel, "ChartPanel", Me.TabPanel_13, 358, 2032, 170, 24)
        PlaceControl(Me.PanelSlot01, "PanelSlot01", Me.TabPanel_13, 6, 2062, 170, 24)
        PlaceControl(Me.SideSplitter, "SideSplitter", Me.TabPanel_13, 182, 2062, 200, 100)
        PlaceControl(Me.Button16, "Button16", Me.TabPanel_13, 112, 2168, 100, 26)
        PlaceControl(Me.DrawLineFrameBtn, "DrawLineFrameBtn", Me.HistoActive_Line_Panel, 0, 0, 100, 24)
        PlaceControl(Me.DTraceLineBtn, "DTraceLineBtn", Me.DensityActive_Line_Panel, 0, 0, 100, 24)
        PlaceControl(Me.NormalBtn, "NormalBtn", Me.NormalActive_Line_Panel, 0, 0, 100, 24)
        PlaceControl(Me.AxisLeftBtn, "AxisLeftBtn", Me.AxisLeft_Line_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.AxisRightBtn, "AxisRightBtn", Me.AxisRight_Line_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.AxisTopBtn, "AxisTopBtn", Me.AxisTop_Line_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.AxisBottomBtn, "AxisBottomBtn", Me.AxisBottom_Line_Active_Panel, 0, 0, 100, 24)
        PlaceControl(Me.Line1VertBtn, "Line1VertBtn", Me.Line1Vert_Panel, 0, 0, 100, 24)
        PlaceControl(Me.ComboBox8, "ComboBox8", Me.Line1Vert_Panel, 0, 30, 170, 24)
        PlaceControl(Me.Line2VertBtn, "Line2VertBtn", Me.Line2Vert_Panel, 0, 0, 100, 24)
        PlaceControl(Me.ComboBox7, "ComboBox7", Me.Line2Vert_Panel, 0, 30, 170, 24)
        PlaceControl(Me.CheckBox562, "CheckBox562", Me.TabPanel_13, 6, 2296, 170, 22)
        PlaceControl(Me.fraFillColor, "fraFillColor", Me.TabPanel_13, 318, 2328, 170, 24)
        PlaceControl(Me.LineColorSourceCheck, "LineColorSourceCheck", Me.TabPanel_13, 358, 2424, 170, 22)
        PlaceControl(Me.HistoActiveCheck, "HistoActiveCheck", Me.TabPanel_13, 6, 2454, 170, 22)
        PlaceControl(Me.HistoActive_Fill_Panel, "HistoActive_Fill_Panel", Me.TabPanel_13, 182, 2454, 170, 56)
        PlaceControl(Me.HistoActiveLineCheck, "HistoActiveLineCheck", Me.TabPanel_13, 358, 2454, 170, 22)
        PlaceControl(Me.HistoActive_Line_Panel, "HistoActive_Line_Panel", Me.TabPanel_13, 6, 2516, 170, 24)
        PlaceControl(Me.DensityActiveLineCheck, "DensityActiveLineCheck", Me.TabPanel_13, 182, 2516, 170, 22)
        PlaceControl(Me.DensityActive_Line_Panel, "DensityActive_Line_Panel", Me.TabPanel_13, 358, 2516, 170, 24)
        PlaceControl(Me.DensityActiveFillCheck, "DensityActiveFillCheck", Me.TabPanel_13, 6, 2546, 170, 22)
        PlaceControl(Me.DensityActive_Fill_Panel, "DensityActive_Fill_Panel", Me.TabPanel_13, 182, 2546, 170, 56)
        PlaceControl(Me.NormalActiveLineCheck, "NormalActiveLineCheck", Me.TabPanel_13, 358, 2546, 170, 22)
        PlaceControl(Me.NormalActive_Line_Panel, "NormalActive_Line_Panel", Me.TabPanel_13, 6, 2608, 170, 24)
        PlaceControl(Me.NormalActiveFillCheck, "NormalActiveFillCheck", Me.TabPanel_13, 182, 2608, 170, 22)
        PlaceControl(Me.NormalActive_Fill_Panel, "NormalActive_Fill_Panel", Me.TabPanel_13, 358, 2608, 170, 56)
        PlaceControl(Me.ShowInteriorFillCheck, "ShowInteriorFillCheck", Me.TabPanel_13, 182, 2670, 170, 22)
        PlaceControl(Me.ShowInteriorFill_Panel, "ShowInteriorFill_Panel", Me.TabPanel_13, 358, 2670, 170, 56)
        PlaceControl(Me.SplitButtonSlot1, "SplitButtonSlot1", Me.ShowInteriorFill_Panel, 0, 0, 100, 26)
        PlaceControl(Me.SpinBoxSlot3, "SpinBoxSlot3", Me.ShowInteriorFill_Panel, 0, 32, 80, 24)
        PlaceControl(Me.AxisLeft_Label_ActiveCheck, "AxisLeft_Label_ActiveCheck", Me.TabPanel_4, 6, 24, 170, 22)
        PlaceControl(Me.AxisLeft_Label_Active_Panel, "AxisLeft_Label_Active_Panel", Me.TabPanel_4, 182, 24, 170, 88)
        PlaceControl(Me.AxisRight_Label_ActiveCheck, "AxisRight_Label_ActiveCheck", Me.TabPanel_4, 6, 118, 170, 22)
        PlaceControl(Me.AxisRight_Label_Active_Panel, "AxisRight_Label_Active_Panel", Me.TabPanel_4, 182, 118, 170, 88)
        PlaceControl(Me.AxisTop_Label_ActiveCheck, "AxisTop_Label_ActiveCheck", Me.TabPanel_4, 6, 212, 170, 22)
        PlaceControl(Me.AxisTop_Label_Active_Panel, "AxisTop_Label_Active_Panel", Me.TabPanel_4, 182, 212, 170, 88)
        PlaceControl(Me.AxisBottom_Label_ActiveCheck, "AxisBottom_Label_ActiveCheck", Me.TabPanel_4, 6, 306, 170, 22)
        PlaceControl(Me.AxisBottom_Label_Active_Panel, "AxisBottom_Label_Active_Panel", Me.TabPanel_4, 182, 306, 170, 88)
        PlaceControl(Me.AxisRight_Line_ActiveCheck, "AxisRight_Line_ActiveCheck", Me.TabPanel_13, 358, 2760, 170, 22)
        PlaceControl(Me.AxisRight_Line_Active_Panel, "AxisRight_Line_Active_Panel", Me.TabPanel_13, 6, 2790, 170, 24)
        PlaceControl(Me.AxisTop_Line_ActiveCheck, "AxisTop_Line_ActiveCheck", Me.TabPanel_13, 182, 2790, 170, 22)
        PlaceControl(Me.AxisTop_Line_Active_Panel, "AxisTop_Line_Active_Panel", Me.TabPanel_13, 358, 2790, 170, 24)
        PlaceControl(Me.AxisBottom_Line_ActiveCheck, "AxisBottom_Line_ActiveCheck", Me.TabPanel_13, 6, 2820, 170, 22)
        PlaceControl(Me.AxisBottom_Line_Active_Panel, "AxisBottom_Line_Active_Panel", Me.TabPanel_13, 182, 2820, 170, 24)
        PlaceControl(Me.AxisTop_Ref_ActiveCheck, "AxisTop_Ref_ActiveCheck", Me.TabPanel_13, 358, 2820, 170, 22)
        PlaceControl(Me.AxisTop_Ref_Active_Panel, "AxisTop_Ref_Active_Panel", Me.TabPanel_13, 6, 2850, 170, 88)
        PlaceControl(Me.AxisBottom_TickMajor_ShowCheck, "AxisBottom_TickMajor_ShowCheck", Me.TabPanel_13, 358, 2850, 170, 22)
        PlaceControl(Me.AxisBottom_TickMajor_Active_Panel, "AxisBottom_TickMajor_Active_Panel", Me.TabPanel_13, 6, 2944, 170, 24)
        PlaceControl(Me.BorderBox_Hort_ActiveCheck, "BorderBox_Hort_ActiveCheck", Me.TabPanel_13, 182, 2944, 170, 22)
        PlaceControl(Me.BorderBox_Hort_Active_Panel, "BorderBox_Hort_Active_Panel", Me.TabPanel_13, 358, 2944, 170, 24)
        PlaceControl(Me.BorderDot_Hort_ActiveCheck, "BorderDot_Hort_ActiveCheck", Me.TabPanel_13, 6, 2974, 170, 22)
        PlaceControl(Me.BorderDot_Hort_Active_Panel, "BorderDot_Hort_Active_Panel", Me.TabPanel_13, 182, 2974, 170, 24)
        PlaceControl(Me.AxisLeft_Grid_Major_ActiveCheck, "AxisLeft_Grid_Major_ActiveCheck", Me.TabPanel_13, 358, 2974, 170, 22)
        PlaceControl(Me.AxisLeft_Grid_Minor_ActiveCheck, "AxisLeft_Grid_Minor_ActiveCheck", Me.TabPanel_13, 6, 3004, 170, 22)
        PlaceControl(Me.AxisLeft_Grid_Minor_Active_Panel, "AxisLeft_Grid_Minor_Active_Panel", Me.TabPanel_13, 182, 3004, 170, 24)
        PlaceControl(Me.Line1VertCheck, "Line1VertCheck", Me.TabPanel_13, 358, 3004, 170, 22)
        PlaceControl(Me.Line1Vert_Panel, "Line1Vert_Panel", Me.TabPanel_13, 6, 3034, 170, 54)
        PlaceControl(Me.AxisLeft_Grid_Major_Active_Panel, "AxisLeft_Grid_Major_Active_Panel", Me.TabPanel_13, 182, 3034, 170, 24)
        PlaceControl(Me.Panel42, "Panel42", Me.TabPanel_13, 182, 3064, 170, 24)
        PlaceControl(Me.ButtonPdf, "ButtonPdf", Me.PanelHelp, 0, 1, 26, 26)
        PlaceControl(Me.ButtonHelp, "ButtonHelp", Me.PanelHelp, 26, 1, 26, 26)
        ' The help and PDF buttons show their icons, which the Load scales on a scaled screen (ResizeImage), and no caption.
        Me.ButtonHelp.Image = Global.Charting.ImageResources.Help_Small
        Me.ButtonPdf.Image = Global.Charting.ImageResources.HelpPDF_Small
        Me.ButtonHelp.Text = "" : Me.ButtonPdf.Text = ""
        ' Beyond 0..100: the plot area (500 by 500 by default) and the comment and legend shifts in
        ' the text-layout dialog's pixel range, the comment angle in its -90..90, and the density
        ' trace's and normal curve's points up to the density-trace dialog's 1000.
        Me.SpinBox2Get.Maximum = 10000
        Me.SpinBox16.Maximum = 10000
        For Each box As NumericUpDown In {Me.SpinBox13, Me.SpinBoxSlot1, Me.SpinBox01, Me.SpinBoxNC86}
            box.Minimum = -10000
            box.Maximum = 10000
        Next
        Me.SpinBoxSlot2.Minimum = -90
        Me.SpinBoxSlot2.Maximum = 90
        Me.SpinBox3Get.Maximum = 1000
        Me.SpinBox23.Maximum = 1000
        ' The bin count starts at 1, as the border histogram holds its bars: the bins' code divides by it.
        Me.SpinBox62.Minimum = 1
        ' Each fill and line button's grid ends in the custom button that opens the part's fill or line dialog
        ' (OnSeriesFillButtonClick, ShowSelectedLine).
        For Each partButton As Controls.SplitButton In {Me.SplitButton2, Me.SplitButton32, Me.SplitButton5, Me.SplitButton1Get, Me.SplitButton13Get, Me.SplitButtonSlot1, Me.SplitButton42Get, _
                Me.DrawLineFrameBtn, Me.DTraceLineBtn, Me.FreqPolyBtn, Me.NormalBtn, Me.MeanLineHortBtn, Me.AxisLeftBtn, Me.AxisRightBtn, Me.AxisTopBtn, Me.AxisBottomBtn, Me.AxisLeftMinorBtn, _
                Me.AxisRightMinorBtn, Me.Line1VertBtn, Me.Line2VertBtn, Me.AxisMajorMagBottomBtn, Me.AxisMinorMagBottomBtn, Me.Line1HortBtn, Me.Line2HortBtn, Me.BorderFrmBtn, Me.LegendFrmBtn, Me.LineSeriesBtn}
            partButton.CustomButtonShow = True
        Next
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Name = "HistogramFrm"
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
