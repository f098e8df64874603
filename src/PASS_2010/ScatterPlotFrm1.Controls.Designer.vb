' Designer code of the form's controls: creates each control the form's code reaches, by field
' or through an accessor, and sets what the code does not set itself (parent, place, size, name and
' a text placeholder: the form's own texts are hidden strings that the code sets where it has them).
Namespace PASS_2010
Partial Class ScatterPlotFrm1

    Friend WithEvents SpinBoxNcSlot51 As Controls.SpinBoxNC
    Friend WithEvents CheckedListBox7 As System.Windows.Forms.CheckedListBox
    Friend WithEvents SpinBoxNcSlot55 As Controls.SpinBoxNC
    Friend WithEvents SpinBoxNcSlot57 As Controls.SpinBoxNC
    Friend WithEvents MaximumSpinBox As Controls.SpinBoxNC
    Friend WithEvents TickSpinBox As Controls.SpinBoxNC
    Friend WithEvents SpinBox05 As Controls.SpinBoxNC
    Friend WithEvents SpinBox04 As Controls.SpinBoxNC
    Friend WithEvents SpinBox03 As Controls.SpinBoxNC
    Friend WithEvents SpinBox02 As Controls.SpinBoxNC
    Friend WithEvents SpinBox01 As Controls.SpinBoxNC
    Friend WithEvents SpinBox53 As Controls.SpinBoxNC
    Friend WithEvents SpinBox08 As Controls.SpinBoxNC
    Friend WithEvents WidthSpinBox As Controls.SpinBoxNC
    Friend WithEvents SpinBox5 As Controls.SpinBoxNC
    Friend WithEvents SpinBox6 As Controls.SpinBoxNC
    Friend WithEvents SpinBox7 As Controls.SpinBoxNC
    Friend WithEvents SpinBox34 As Controls.SpinBoxNC
    Friend WithEvents SpinBox4 As Controls.SpinBoxNC
    Friend WithEvents MinimumSpinBox As Controls.SpinBoxNC
    Friend WithEvents ScaleSpinBox As Controls.SpinBoxNC
    Friend WithEvents SpinBox07 As Controls.SpinBoxNC
    Friend WithEvents SpinBox06 As Controls.SpinBoxNC
    Friend WithEvents CheckedListBox2 As System.Windows.Forms.CheckedListBox
    Friend WithEvents SpinBox12 As Controls.SpinBoxNC
    Friend WithEvents CheckedListBox4 As System.Windows.Forms.CheckedListBox
    Friend WithEvents SpinBox13 As Controls.SpinBoxNC
    Friend WithEvents SpinBox24 As Controls.SpinBoxNC
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents SpinBox32 As Controls.SpinBoxNC
    Friend WithEvents CheckedListBox3 As System.Windows.Forms.CheckedListBox
    Friend WithEvents SpinBox42 As Controls.SpinBoxNC
    Friend WithEvents SpinBox52 As Controls.SpinBoxNC
    Friend WithEvents SpinBox23 As Controls.SpinBoxNC
    Friend WithEvents SpinBox43 As Controls.SpinBoxNC
    Friend WithEvents SpinBox35 As Controls.SpinBoxNC
    Friend WithEvents SpinBox3 As Controls.SpinBoxNC
    Friend WithEvents SpinBox22 As Controls.SpinBoxNC
    Friend WithEvents SpinBox25 As Controls.SpinBoxNC
    Friend WithEvents SpinBox1 As Controls.SpinBoxNC
    Friend WithEvents SpinBoxNC2 As Controls.SpinBoxNC
    Friend WithEvents SpinBoxNC1 As Controls.SpinBoxNC
    Friend WithEvents SpinBoxNC3 As Controls.SpinBoxNC
    Friend WithEvents SpinBox14 As Controls.SpinBoxNC
    Friend WithEvents SpinBox2 As Controls.SpinBoxNC
    Friend WithEvents SpinBox44 As Controls.SpinBoxNC
    Friend WithEvents SpinBox33 As Controls.SpinBoxNC
    Friend WithEvents MarginSpinBox As Controls.SpinBoxNC
    Friend WithEvents MarkerSizeSpinBox As Controls.SpinBoxNC
    Friend WithEvents RadioButton4 As Controls.RadioButtonNC
    Friend WithEvents RadioButton3 As Controls.RadioButtonNC
    Friend WithEvents RadioButton2 As Controls.RadioButtonNC
    Friend WithEvents RadioButton1 As Controls.RadioButtonNC
    Friend WithEvents ComboBox22 As Controls.ComboBoxNC
    Friend WithEvents ComboBox1 As Controls.ComboBoxNC
    Friend WithEvents Panel212 As Controls.PanelNC
    Friend WithEvents ComboBox3 As Controls.ComboBoxNC
    Friend WithEvents ComboBox23 As Controls.ComboBoxNC
    Friend WithEvents ComboBox06 As Controls.ComboBoxNC
    Friend WithEvents ComboBox07 As Controls.ComboBoxNC
    Friend WithEvents ComboBox09 As Controls.ComboBoxNC
    Friend WithEvents ComboBox08 As Controls.ComboBoxNC
    Friend WithEvents ComboBox32 As Controls.ComboBoxNC
    Friend WithEvents Panel75 As Controls.PanelNC
    Friend WithEvents ComboBox13 As Controls.ComboBoxNC
    Friend WithEvents ComboBox2 As Controls.ComboBoxNC
    Friend WithEvents ComboBox02 As Controls.ComboBoxNC
    Friend WithEvents ComboBox03 As Controls.ComboBoxNC
    Friend WithEvents ComboBox05 As Controls.ComboBoxNC
    Friend WithEvents ComboBox04 As Controls.ComboBoxNC
    Friend WithEvents ComboBox01 As Controls.ComboBoxNC
    Friend WithEvents ComboBoxNC3 As Controls.ComboBoxNC
    Friend WithEvents UnitComboBox As Controls.ComboBoxNC
    Friend WithEvents ComboBox58 As Controls.ComboBoxNC
    Friend WithEvents ComboBox60 As Controls.ComboBoxNC
    Friend WithEvents ComboBox52 As Controls.ComboBoxNC
    Friend WithEvents ComboBox82Alt As Controls.ComboBoxNC
    Friend WithEvents ComboBox82 As Controls.ComboBoxNC
    Friend WithEvents ComboBox84Alt As Controls.ComboBoxNC
    Friend WithEvents ComboBox84 As Controls.ComboBoxNC
    Friend WithEvents ComboBox76Alt As Controls.ComboBoxNC
    Friend WithEvents ComboBox76 As Controls.ComboBoxNC
    Friend WithEvents SplitButtonSlot81 As Controls.SplitButton
    Friend WithEvents CheckedListBox6 As System.Windows.Forms.CheckedListBox
    Friend WithEvents ResetCheckBox As Controls.CheckBoxNC
    Friend WithEvents PreviewBox As Controls.PictureBoxNC
    Friend WithEvents Button22Alt As Controls.ButtonNC
    Friend WithEvents Button22 As Controls.ButtonNC
    Friend WithEvents Button24Alt As Controls.ButtonNC
    Friend WithEvents Button24 As Controls.ButtonNC
    Friend WithEvents Button50 As Controls.ButtonNC
    Friend WithEvents Button06 As Controls.ButtonNC
    Friend WithEvents CheckedListBox5 As System.Windows.Forms.CheckedListBox
    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel112 As Controls.PanelNC
    Friend WithEvents CheckBox26 As Controls.CheckBoxNC
    Friend WithEvents CheckBox15 As Controls.CheckBoxNC
    Friend WithEvents CheckBox32 As Controls.CheckBoxNC
    Friend WithEvents CheckBox7Alt As Controls.CheckBoxNC
    Friend WithEvents CheckBox01 As Controls.CheckBoxNC
    Friend WithEvents CheckBox06 As Controls.CheckBoxNC
    Friend WithEvents CheckBox35 As Controls.CheckBoxNC
    Friend WithEvents TextBoxNcSlot89 As Controls.TextBoxNC
    Friend WithEvents TextBox12 As Controls.TextBoxNC
    Friend WithEvents PanelNcSlot3 As Controls.PanelNC
    Friend WithEvents TextBoxNcSlot17 As Controls.TextBoxNC
    Friend WithEvents TextBoxNcSlot9 As Controls.TextBoxNC
    Friend WithEvents TextBoxNcSlot13 As Controls.TextBoxNC
    Friend WithEvents TextBoxNcSlot5 As Controls.TextBoxNC
    Friend WithEvents SplitButtonSlot19 As Controls.SplitButton
    Friend WithEvents SplitButtonSlot20 As Controls.SplitButton
    Friend WithEvents PanelNcSlot41 As Controls.PanelNC
    Friend WithEvents TextBoxNcSlot45 As Controls.TextBoxNC
    Friend WithEvents TextBoxNcSlot49 As Controls.TextBoxNC
    Friend WithEvents TextBoxNcSlot47 As Controls.TextBoxNC
    Friend WithEvents Panel103 As Controls.PanelNC
    Friend WithEvents CheckBox34 As Controls.CheckBoxNC
    Friend WithEvents CheckBox52 As Controls.CheckBoxNC
    Friend WithEvents CheckBox43 As Controls.CheckBoxNC
    Friend WithEvents CheckBox8Alt As Controls.CheckBoxNC
    Friend WithEvents CheckBox72 As Controls.CheckBoxNC
    Friend WithEvents CheckBox6Alt As Controls.CheckBoxNC
    Friend WithEvents TextBox01 As Controls.TextBoxNC
    Friend WithEvents CheckBox25 As Controls.CheckBoxNC
    Friend WithEvents CheckBox4Alt As Controls.CheckBoxNC
    Friend WithEvents TextBox2 As Controls.TextBoxNC
    Friend WithEvents CheckBox42 As Controls.CheckBoxNC
    Friend WithEvents CheckBox3Alt As Controls.CheckBoxNC
    Friend WithEvents CheckBox9Alt As Controls.CheckBoxNC
    Friend WithEvents CheckBox2Alt As Controls.CheckBoxNC
    Friend WithEvents CheckBox13Alt As Controls.CheckBoxNC
    Friend WithEvents CheckBox02 As Controls.CheckBoxNC
    Friend WithEvents CheckBox5Alt As Controls.CheckBoxNC
    Friend WithEvents TextBox13 As Controls.TextBoxNC
    Friend WithEvents TextBox3 As Controls.TextBoxNC
    Friend WithEvents Panel23 As Controls.PanelNC
    Friend WithEvents CheckBox27 As Controls.CheckBoxNC
    Friend WithEvents CheckBox14 As Controls.CheckBoxNC
    Friend WithEvents CheckBox24 As Controls.CheckBoxNC
    Friend WithEvents CheckBox05 As Controls.CheckBoxNC
    Friend WithEvents TextBox22 As Controls.TextBoxNC
    Friend WithEvents TextBox1 As Controls.TextBoxNC
    Friend WithEvents CheckBox03 As Controls.CheckBoxNC
    Friend WithEvents CheckBox62 As Controls.CheckBoxNC
    Friend WithEvents PanelNcSlot63 As Controls.PanelNC
    Friend WithEvents TextBoxNcSlot73 As Controls.TextBoxNC
    Friend WithEvents TextBoxNcSlot69 As Controls.TextBoxNC
    Friend WithEvents NcPanel As Controls.PanelNC
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents Panel54 As Controls.PanelNC
    Friend WithEvents Panel54Read As Controls.PanelNC
    Friend WithEvents Panel78 As Controls.PanelNC
    Friend WithEvents ListBox50 As Controls.ListBoxNC
    Friend WithEvents ListBox36 As Controls.ListBoxNC
    Friend WithEvents ListBox2 As Controls.ListBoxNC
    Friend WithEvents ListBox1 As Controls.ListBoxNC
    Friend WithEvents AltBlueBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents Button01 As Controls.ButtonNC
    Friend WithEvents ButtonOrange12 As Controls.ButtonOrange
    Friend WithEvents FourthNcPanel As Controls.PanelNC
    Friend WithEvents Panel142 As Controls.PanelNC
    Friend WithEvents Panel184 As Controls.PanelNC
    Friend WithEvents Panel22 As Controls.PanelNC
    Friend WithEvents Panel74 As Controls.PanelNC
    Friend WithEvents SecondarySplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents PrintButtonAlt As Controls.ButtonNC
    Friend WithEvents GridCheckBoxAlt As Controls.CheckBoxNC
    Friend WithEvents AutoScaleCheckBox As Controls.CheckBoxNC
    Friend WithEvents ButtonsPanel As Controls.PanelNC
    Friend WithEvents EnableCheckBox As Controls.CheckBoxNC
    Friend WithEvents DetailsPanel As Controls.PanelNC
    Friend WithEvents CheckBoxNC5 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNC4 As Controls.CheckBoxNC
    Friend WithEvents PreviewPanel As Controls.PanelNC
    Friend WithEvents CheckBoxNC3 As Controls.CheckBoxNC
    Friend WithEvents DetailPanel As Controls.PanelNC
    Friend WithEvents CheckBoxNC7 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNC6 As Controls.CheckBoxNC
    Friend WithEvents FilterPanel As Controls.PanelNC
    Friend WithEvents Panel172 As Controls.PanelNC
    Friend WithEvents Panel162 As Controls.PanelNC
    Friend WithEvents OptionsPanel2 As Controls.PanelNC
    Friend WithEvents CheckBox22 As Controls.CheckBoxNC
    Friend WithEvents Panel132 As Controls.PanelNC
    Friend WithEvents Panel133 As Controls.PanelNC
    Friend WithEvents CheckBox16 As Controls.CheckBoxNC
    Friend WithEvents Panel113 As Controls.PanelNC
    Friend WithEvents Panel213 As Controls.PanelNC
    Friend WithEvents Panel193 As Controls.PanelNC
    Friend WithEvents Panel123 As Controls.PanelNC
    Friend WithEvents Panel124 As Controls.PanelNC
    Friend WithEvents CheckBox1Alt As Controls.CheckBoxNC
    Friend WithEvents Panel102 As Controls.PanelNC
    Friend WithEvents Panel104 As Controls.PanelNC
    Friend WithEvents CheckBox12Alt As Controls.CheckBoxNC
    Friend WithEvents Panel202 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot9 As Controls.CheckBoxNC
    Friend WithEvents Panel24 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot8 As Controls.CheckBoxNC
    Friend WithEvents Panel194 As Controls.PanelNC
    Friend WithEvents Panel111 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot26 As Controls.CheckBoxNC
    Friend WithEvents Panel183 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot25 As Controls.CheckBoxNC
    Friend WithEvents Panel173 As Controls.PanelNC
    Friend WithEvents CheckBox23 As Controls.CheckBoxNC
    Friend WithEvents Panel36 As Controls.PanelNC
    Friend WithEvents CheckBox36 As Controls.CheckBoxNC
    Friend WithEvents Panel163 As Controls.PanelNC
    Friend WithEvents CheckBox45 As Controls.CheckBoxNC
    Friend WithEvents Panel153 As Controls.PanelNC
    Friend WithEvents CheckBoxNc01 As Controls.CheckBoxNC
    Friend WithEvents FifthNcPanel As Controls.PanelNC
    Friend WithEvents CheckBoxSlot23 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNC12 As Controls.CheckBoxNC
    Friend WithEvents Panel52 As Controls.PanelNC
    Friend WithEvents CheckBoxNC1 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxSlot24 As Controls.CheckBoxNC
    Friend WithEvents Panel32 As Controls.PanelNC
    Friend WithEvents CheckBoxNC22 As Controls.CheckBoxNC
    Friend WithEvents Panel29 As Controls.PanelNC
    Friend WithEvents Panel210 As Controls.PanelNC
    Friend WithEvents CheckBoxNC2 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxSlot18 As Controls.CheckBoxNC
    Friend WithEvents Panel122 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot19 As Controls.CheckBoxNC
    Friend WithEvents Panel134 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot20 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxSlot21 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxSlot22 As Controls.CheckBoxNC
    Friend WithEvents Panel65 As Controls.PanelNC
    Friend WithEvents CheckBoxNC9 As Controls.CheckBoxNC
    Friend WithEvents Panel93 As Controls.PanelNC
    Friend WithEvents Panel92 As Controls.PanelNC
    Friend WithEvents CheckBoxNC8 As Controls.CheckBoxNC
    Friend WithEvents Panel85 As Controls.PanelNC
    Friend WithEvents Panel73 As Controls.PanelNC
    Friend WithEvents Panel76 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot10 As Controls.CheckBoxNC
    Friend WithEvents Panel232 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot11 As Controls.CheckBoxNC
    Friend WithEvents Panel222 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot14 As Controls.CheckBoxNC
    Friend WithEvents Panel152 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot16 As Controls.CheckBoxNC
    Friend WithEvents Panel143 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot15 As Controls.CheckBoxNC
    Friend WithEvents Panel27 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot13 As Controls.CheckBoxNC
    Friend WithEvents Panel26 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot12 As Controls.CheckBoxNC
    Friend WithEvents Panel252 As Controls.PanelNC
    Friend WithEvents Panel25 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot17 As Controls.CheckBoxNC
    Friend WithEvents Panel28 As Controls.PanelNC
    Friend WithEvents Panel282 As Controls.PanelNC
    Friend WithEvents CheckBoxNc15 As Controls.CheckBoxNC
    Friend WithEvents CheckBox17 As Controls.CheckBoxNC
    Friend WithEvents Panel052 As Controls.PanelNC
    Friend WithEvents Panel053 As Controls.PanelNC
    Friend WithEvents CheckBox07 As Controls.CheckBoxNC
    Friend WithEvents Panel062 As Controls.PanelNC
    Friend WithEvents Panel34 As Controls.PanelNC
    Friend WithEvents Panel53 As Controls.PanelNC
    Friend WithEvents Panel55 As Controls.PanelNC
    Friend WithEvents Panel83 As Controls.PanelNC
    Friend WithEvents Panel110 As Controls.PanelNC
    Friend WithEvents CheckBox04 As Controls.CheckBoxNC
    Friend WithEvents Panel02 As Controls.PanelNC
    Friend WithEvents Panel72 As Controls.PanelNC
    Friend WithEvents Panel022 As Controls.PanelNC
    Friend WithEvents Panel56 As Controls.PanelNC
    Friend WithEvents Panel01 As Controls.PanelNC
    Friend WithEvents Panel04 As Controls.PanelNC
    Friend WithEvents Panel042 As Controls.PanelNC
    Friend WithEvents Panel62 As Controls.PanelNC
    Friend WithEvents Panel64 As Controls.PanelNC
    Friend WithEvents Panel192 As Controls.PanelNC
    Friend WithEvents CheckBox44 As Controls.CheckBoxNC
    Friend WithEvents Panel182 As Controls.PanelNC
    Friend WithEvents Panel174 As Controls.PanelNC
    Friend WithEvents CheckBox18 As Controls.CheckBoxNC
    Friend WithEvents Panel032 As Controls.PanelNC
    Friend WithEvents Panel03 As Controls.PanelNC
    Friend WithEvents CheckBoxNc16 As Controls.CheckBoxNC
    Friend WithEvents Panel07 As Controls.PanelNC
    Friend WithEvents CheckBoxNc17 As Controls.CheckBoxNC
    Friend WithEvents Panel06 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot3 As Controls.CheckBoxNC
    Friend WithEvents Panel05 As Controls.PanelNC
    Friend WithEvents CheckBoxSlot2 As Controls.CheckBoxNC
    Friend WithEvents Panel09 As Controls.PanelNC
    Friend WithEvents Panel08 As Controls.PanelNC
    Friend WithEvents CheckBoxNc02 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNc10 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNc09 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNc08 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNc07 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNc06 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNc05 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNc04 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxNc03 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxSlot28 As Controls.CheckBoxNC
    Friend WithEvents CheckBoxSlot27 As Controls.CheckBoxNC
    Friend WithEvents CheckBox33 As Controls.CheckBoxNC
    Friend WithEvents ShowGridCheckBox As Controls.CheckBoxNC
    Friend WithEvents ShowLegendCheckBox As Controls.CheckBoxNC
    Friend WithEvents RefreshButtonAlt As Controls.ButtonNC
    Friend WithEvents ExportButtonAlt As Controls.ButtonNC
    Friend WithEvents UndoButtonAlt As Controls.ButtonNC
    Friend WithEvents ApplyButtonAlt As Controls.ButtonNC
    Friend WithEvents SaveButtonAlt As Controls.ButtonNC
    Friend WithEvents HelpButtonAlt As Controls.ButtonNC
    Friend WithEvents DefaultButton As Controls.ButtonNC
    Friend WithEvents CloseButton2 As Controls.ButtonNC
    Friend WithEvents BrowseButton As Controls.ButtonNC
    Friend WithEvents Button112 As Controls.ButtonNC
    Friend WithEvents ButtonNc04 As Controls.ButtonNC
    Friend WithEvents ButtonNc06 As Controls.ButtonNC
    Friend WithEvents ButtonSlot5 As Controls.ButtonNC
    Friend WithEvents ButtonNc05 As Controls.ButtonNC
    Friend WithEvents ButtonNc03 As Controls.ButtonNC
    Friend WithEvents Button2Alt As Controls.ButtonNC
    Friend WithEvents ButtonNC7 As Controls.ButtonNC
    Friend WithEvents DismissButton As Controls.ButtonNC
    Friend WithEvents ButtonNC8 As Controls.ButtonNC
    Friend WithEvents ButtonNC1 As Controls.ButtonNC
    Friend WithEvents RedoButton As Controls.ButtonNC
    Friend WithEvents ButtonNC2 As Controls.ButtonNC
    Friend WithEvents ZoomButtonAlt As Controls.ButtonNC
    Friend WithEvents Button14Alt As Controls.ButtonNC
    Friend WithEvents Button12Alt As Controls.ButtonNC
    Friend WithEvents Button35 As Controls.ButtonNC
    Friend WithEvents Button23 As Controls.ButtonNC
    Friend WithEvents Button53 As Controls.ButtonNC
    Friend WithEvents Button73 As Controls.ButtonNC
    Friend WithEvents Button72 As Controls.ButtonNC
    Friend WithEvents Button43 As Controls.ButtonNC
    Friend WithEvents Button64 As Controls.ButtonNC
    Friend WithEvents Button63 As Controls.ButtonNC
    Friend WithEvents Button1Alt As Controls.ButtonNC
    Friend WithEvents Button52 As Controls.ButtonNC
    Friend WithEvents Button42 As Controls.ButtonNC
    Friend WithEvents Button25 As Controls.ButtonNC
    Friend WithEvents Button32 As Controls.ButtonNC
    Friend WithEvents Button111 As Controls.ButtonNC
    Friend WithEvents Button44 As Controls.ButtonNC
    Friend WithEvents Button4Alt As Controls.ButtonNC
    Friend WithEvents Button36 As Controls.ButtonNC
    Friend WithEvents Button65 As Controls.ButtonNC
    Friend WithEvents Button6Alt As Controls.ButtonNC
    Friend WithEvents Button5Alt As Controls.ButtonNC
    Friend WithEvents Button8Alt As Controls.ButtonNC
    Friend WithEvents Button7Alt As Controls.ButtonNC
    Friend WithEvents Button27 As Controls.ButtonNC
    Friend WithEvents Button110 As Controls.ButtonNC
    Friend WithEvents ButtonNC5 As Controls.ButtonNC
    Friend WithEvents ButtonNC6 As Controls.ButtonNC
    Friend WithEvents ButtonNC4 As Controls.ButtonNC
    Friend WithEvents ButtonNC3 As Controls.ButtonNC
    Friend WithEvents ButtonNC10 As Controls.ButtonNC
    Friend WithEvents Button45 As Controls.ButtonNC
    Friend WithEvents ButtonNC9 As Controls.ButtonNC
    Friend WithEvents Button33 As Controls.ButtonNC
    Friend WithEvents Button34 As Controls.ButtonNC
    Friend WithEvents Button11Alt As Controls.ButtonNC
    Friend WithEvents Button122 As Controls.ButtonNC
    Friend WithEvents Button10Alt As Controls.ButtonNC
    Friend WithEvents Button9Alt As Controls.ButtonNC
    Friend WithEvents Button30 As Controls.ButtonNC
    Friend WithEvents Button28Alt As Controls.ButtonNC
    Friend WithEvents Button28 As Controls.ButtonNC
    Friend WithEvents Button142 As Controls.ButtonNC
    Friend WithEvents Button15Alt As Controls.ButtonNC
    Friend WithEvents Button17Alt As Controls.ButtonNC
    Friend WithEvents Button16Alt As Controls.ButtonNC
    Friend WithEvents Button82 As Controls.ButtonNC
    Friend WithEvents ButtonNcSlot43 As Controls.ButtonNC
    Friend WithEvents ButtonNcSlot44 As Controls.ButtonNC
    Friend WithEvents Button55 As Controls.ButtonNC
    Friend WithEvents Button19Alt As Controls.ButtonNC
    Friend WithEvents Button18Alt As Controls.ButtonNC
    Friend WithEvents Button13Alt As Controls.ButtonNC
    Friend WithEvents Button132 As Controls.ButtonNC
    Friend WithEvents ButtonNcSlot21 As Controls.ButtonNC
    Friend WithEvents Button38 As Controls.ButtonNC
    Friend WithEvents ButtonNcSlot39 As Controls.ButtonNC
    Friend WithEvents Button422 As Controls.ButtonNC
    Friend WithEvents ButtonNcSlot61 As Controls.ButtonNC
    Friend WithEvents Button40 As Controls.ButtonNC
    Friend WithEvents Button26 As Controls.ButtonNC
    Friend WithEvents Button62 As Controls.ButtonNC
    Friend WithEvents Button54 As Controls.ButtonNC
    Friend WithEvents Button3Alt As Controls.ButtonNC
    Friend WithEvents ListBox37 As Controls.ListBoxNC
    Friend WithEvents Button322 As Controls.ButtonNC
    Friend WithEvents Button48 As Controls.ButtonNC
    Friend WithEvents ListBox51 As Controls.ListBoxNC
    Friend WithEvents Button46 As Controls.ButtonNC
    Friend WithEvents Button60 As Controls.ButtonNC
    Friend WithEvents Button58 As Controls.ButtonNC
    Friend WithEvents CloseButtonAlt As Controls.ButtonNC
    Friend WithEvents ComboBoxNC1 As Controls.ComboBoxNC
    Friend WithEvents SeriesComboBox As Controls.ComboBoxNC
    Friend WithEvents ComboBoxNC2 As Controls.ComboBoxNC
    Friend WithEvents ScaleComboBox As Controls.ComboBoxNC
    Friend WithEvents ComboBoxSlot4 As Controls.ComboBoxNC
    Friend WithEvents ComboBoxSlot1 As Controls.ComboBoxNC
    Friend WithEvents ComboBoxNc07 As Controls.ComboBoxNC
    Friend WithEvents ComboBoxNc06 As Controls.ComboBoxNC
    Friend WithEvents ComboBoxNc05 As Controls.ComboBoxNC
    Friend WithEvents ComboBox12 As Controls.ComboBoxNC
    Friend WithEvents ComboBox68 As Controls.ComboBoxNC
    Friend WithEvents ComboBox70 As Controls.ComboBoxNC
    Friend WithEvents ComboBox64 As Controls.ComboBoxNC
    Friend WithEvents ComboBox66 As Controls.ComboBoxNC
    Friend WithEvents ComboBox78 As Controls.ComboBoxNC
    Friend WithEvents ComboBox72 As Controls.ComboBoxNC
    Friend WithEvents ComboBox74 As Controls.ComboBoxNC
    Friend WithEvents ComboBox86 As Controls.ComboBoxNC
    Friend WithEvents ComboBox80 As Controls.ComboBoxNC
    Friend WithEvents ColorComboBox As Controls.ComboBoxNC
    Friend WithEvents SeriesComboBox2 As Controls.ComboBoxNC
    Friend WithEvents StyleComboBox As Controls.ComboBoxNC
    Friend WithEvents FontComboBox As Controls.ComboBoxNC
    Friend WithEvents YAxisComboBox As Controls.ComboBoxNC
    Friend WithEvents ComboBox88 As Controls.ComboBoxNC
    Friend WithEvents XAxisComboBox As Controls.ComboBoxNC
    Friend WithEvents ComboBox90 As Controls.ComboBoxNC
    Friend WithEvents LineSel1SplitButton As Controls.SplitButton
    Friend WithEvents SvgHorzAxis1SplitButton As Controls.SplitButton
    Friend WithEvents SvgVertAxis1SplitButton As Controls.SplitButton
    Friend WithEvents AxisTopSplitButton As Controls.SplitButton
    Friend WithEvents AxisBottomSplitButton As Controls.SplitButton
    Friend WithEvents FrameStyleSplitButton As Controls.SplitButton
    Friend WithEvents GridMajorVertLineSplitButton As Controls.SplitButton
    Friend WithEvents GridMinorVertLineSplitButton As Controls.SplitButton
    Friend WithEvents GridMajorHorzLineSplitButton As Controls.SplitButton
    Friend WithEvents GridMinorHorzLineSplitButton As Controls.SplitButton
    Friend WithEvents Line1VertSelSplitButton As Controls.SplitButton
    Friend WithEvents Line2VertSelSplitButton As Controls.SplitButton
    Friend WithEvents Line1HortSelSplitButton As Controls.SplitButton
    Friend WithEvents Line2HortSelSplitButton As Controls.SplitButton
    Friend WithEvents Line3SelSplitButton As Controls.SplitButton
    Friend WithEvents Line3SelList As System.Windows.Forms.CheckedListBox
    Friend WithEvents SunSelSplitButton As Controls.SplitButton
    Friend WithEvents ExportSplitButton As Controls.SplitButton
    Friend WithEvents PrintSplitButton As Controls.SplitButton
    Friend WithEvents MainSplitButton As Controls.SplitButton
    Friend WithEvents LegendFrameSplitButton As Controls.SplitButton
    Friend WithEvents SplitButton111 As Controls.SplitButton
    Friend WithEvents SplitButtonSlot7 As Controls.SplitButton
    Friend WithEvents SplitButtonSlot6 As Controls.SplitButton
    Friend WithEvents SplitButton23 As Controls.SplitButton
    Friend WithEvents ResetButton2 As Controls.ButtonNC
    Friend WithEvents SplitButton1Alt As Controls.SplitButton

    Private Function GetAltBlueBorderPanel() As Controls.PanelBlueBorder
        Return AltBlueBorderPanel
    End Function
    Private Function GetApplyButton() As Controls.ButtonNC
        Return ApplyButtonAlt
    End Function
    Private Function GetAutoScaleCheckBox() As Controls.CheckBoxNC
        Return AutoScaleCheckBox
    End Function
    Private Function GetBrowseButton() As Controls.ButtonNC
        Return BrowseButton
    End Function
    Private Function GetButton01() As Controls.ButtonNC
        Return Button01
    End Function
    Private Function GetButton06() As Controls.ButtonNC
        Return Button06
    End Function
    Private Function GetButton1() As Controls.ButtonNC
        Return Button1Alt
    End Function
    Private Function GetButton10() As Controls.ButtonNC
        Return Button10Alt
    End Function
    Private Function GetButton11() As Controls.ButtonNC
        Return Button11Alt
    End Function
    Private Function GetButton110() As Controls.ButtonNC
        Return Button110
    End Function
    Private Function GetButton111() As Controls.ButtonNC
        Return Button111
    End Function
    Private Function GetButton112() As Controls.ButtonNC
        Return Button112
    End Function
    Private Function GetButton12() As Controls.ButtonNC
        Return Button12Alt
    End Function
    Private Function GetButton13() As Controls.ButtonNC
        Return Button13Alt
    End Function
    Private Function GetButton132() As Controls.ButtonNC
        Return Button132
    End Function
    Private Function GetButton14() As Controls.ButtonNC
        Return Button14Alt
    End Function
    Private Function GetButton142() As Controls.ButtonNC
        Return Button142
    End Function
    Private Function GetButton15() As Controls.ButtonNC
        Return Button15Alt
    End Function
    Private Function GetButton16() As Controls.ButtonNC
        Return Button16Alt
    End Function
    Private Function GetButton17() As Controls.ButtonNC
        Return Button17Alt
    End Function
    Private Function GetButton18() As Controls.ButtonNC
        Return Button18Alt
    End Function
    Private Function GetButton19() As Controls.ButtonNC
        Return Button19Alt
    End Function
    Private Function GetButton2() As Controls.ButtonNC
        Return Button2Alt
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
    Private Function GetButton28() As Controls.ButtonNC
        Return Button28
    End Function
    Private Function GetButton3() As Controls.ButtonNC
        Return Button3Alt
    End Function
    Private Function GetButton32() As Controls.ButtonNC
        Return Button32
    End Function
    Private Function GetButton322() As Controls.ButtonNC
        Return Button322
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
    Private Function GetButton38() As Controls.ButtonNC
        Return Button38
    End Function
    Private Function GetButton4() As Controls.ButtonNC
        Return Button4Alt
    End Function
    Private Function GetButton40() As Controls.ButtonNC
        Return Button40
    End Function
    Private Function GetButton42() As Controls.ButtonNC
        Return Button42
    End Function
    Private Function GetButton422() As Controls.ButtonNC
        Return Button422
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
    Private Function GetButton48() As Controls.ButtonNC
        Return Button48
    End Function
    Private Function GetButton5() As Controls.ButtonNC
        Return Button5Alt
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
    Private Function GetButton58() As Controls.ButtonNC
        Return Button58
    End Function
    Private Function GetButton6() As Controls.ButtonNC
        Return Button6Alt
    End Function
    Private Function GetButton60() As Controls.ButtonNC
        Return Button60
    End Function
    Private Function GetButton62() As Controls.ButtonNC
        Return Button62
    End Function
    Private Function GetButton63() As Controls.ButtonNC
        Return Button63
    End Function
    Private Function GetButton64() As Controls.ButtonNC
        Return Button64
    End Function
    Private Function GetButton65() As Controls.ButtonNC
        Return Button65
    End Function
    Private Function GetButton7() As Controls.ButtonNC
        Return Button7Alt
    End Function
    Private Function GetButton72() As Controls.ButtonNC
        Return Button72
    End Function
    Private Function GetButton73() As Controls.ButtonNC
        Return Button73
    End Function
    Private Function GetButton8() As Controls.ButtonNC
        Return Button8Alt
    End Function
    Private Function GetButton82() As Controls.ButtonNC
        Return Button82
    End Function
    Private Function GetButton9() As Controls.ButtonNC
        Return Button9Alt
    End Function
    Private Function GetButtonNC1() As Controls.ButtonNC
        Return ButtonNC1
    End Function
    Private Function GetButtonNC10() As Controls.ButtonNC
        Return ButtonNC10
    End Function
    Private Function GetButtonNC2() As Controls.ButtonNC
        Return ButtonNC2
    End Function
    Private Function GetButtonNC3() As Controls.ButtonNC
        Return ButtonNC3
    End Function
    Private Function GetButtonNC4() As Controls.ButtonNC
        Return ButtonNC4
    End Function
    Private Function GetButtonNC5() As Controls.ButtonNC
        Return ButtonNC5
    End Function
    Private Function GetButtonNC6() As Controls.ButtonNC
        Return ButtonNC6
    End Function
    Private Function GetButtonNC7() As Controls.ButtonNC
        Return ButtonNC7
    End Function
    Private Function GetButtonNC8() As Controls.ButtonNC
        Return ButtonNC8
    End Function
    Private Function GetButtonNC9() As Controls.ButtonNC
        Return ButtonNC9
    End Function
    Private Function GetButtonNc03() As Controls.ButtonNC
        Return ButtonNc03
    End Function
    Private Function GetButtonNc04() As Controls.ButtonNC
        Return ButtonNc04
    End Function
    Private Function GetButtonNc05() As Controls.ButtonNC
        Return ButtonNc05
    End Function
    Private Function GetButtonNc06() As Controls.ButtonNC
        Return ButtonNc06
    End Function
    Private Function GetButtonNcSlot21() As Controls.ButtonNC
        Return ButtonNcSlot21
    End Function
    Private Function GetButtonNcSlot39() As Controls.ButtonNC
        Return ButtonNcSlot39
    End Function
    Private Function GetButtonNcSlot43() As Controls.ButtonNC
        Return ButtonNcSlot43
    End Function
    Private Function GetButtonNcSlot61() As Controls.ButtonNC
        Return ButtonNcSlot61
    End Function
    Private Function GetButtonOrange12() As Controls.ButtonOrange
        Return ButtonOrange12
    End Function
    Private Function GetButtonSlot5() As Controls.ButtonNC
        Return ButtonSlot5
    End Function
    Private Function GetButtonsPanel() As Controls.PanelNC
        Return ButtonsPanel
    End Function
    Private Function GetCancelButton() As Controls.ButtonOrange
        Return CancelButton
    End Function
    Private Function GetCheckBox01() As Controls.CheckBoxNC
        Return CheckBox01
    End Function
    Private Function GetCheckBox02() As Controls.CheckBoxNC
        Return CheckBox02
    End Function
    Private Function GetCheckBox03() As Controls.CheckBoxNC
        Return CheckBox03
    End Function
    Private Function GetCheckBox04() As Controls.CheckBoxNC
        Return CheckBox04
    End Function
    Private Function GetCheckBox05() As Controls.CheckBoxNC
        Return CheckBox05
    End Function
    Private Function GetCheckBox06() As Controls.CheckBoxNC
        Return CheckBox06
    End Function
    Private Function GetCheckBox07() As Controls.CheckBoxNC
        Return CheckBox07
    End Function
    Private Function GetCheckBox1() As Controls.CheckBoxNC
        Return CheckBox1Alt
    End Function
    Private Function GetCheckBox12() As Controls.CheckBoxNC
        Return CheckBox12Alt
    End Function
    Private Function GetCheckBox13() As Controls.CheckBoxNC
        Return CheckBox13Alt
    End Function
    Private Function GetCheckBox14() As Controls.CheckBoxNC
        Return CheckBox14
    End Function
    Private Function GetCheckBox15() As Controls.CheckBoxNC
        Return CheckBox15
    End Function
    Private Function GetCheckBox16() As Controls.CheckBoxNC
        Return CheckBox16
    End Function
    Private Function GetCheckBox17() As Controls.CheckBoxNC
        Return CheckBox17
    End Function
    Private Function GetCheckBox2() As Controls.CheckBoxNC
        Return CheckBox2Alt
    End Function
    Private Function GetCheckBox22() As Controls.CheckBoxNC
        Return CheckBox22
    End Function
    Private Function GetCheckBox23() As Controls.CheckBoxNC
        Return CheckBox23
    End Function
    Private Function GetCheckBox24() As Controls.CheckBoxNC
        Return CheckBox24
    End Function
    Private Function GetCheckBox25() As Controls.CheckBoxNC
        Return CheckBox25
    End Function
    Private Function GetCheckBox26() As Controls.CheckBoxNC
        Return CheckBox26
    End Function
    Private Function GetCheckBox27() As Controls.CheckBoxNC
        Return CheckBox27
    End Function
    Private Function GetCheckBox3() As Controls.CheckBoxNC
        Return CheckBox3Alt
    End Function
    Private Function GetCheckBox32() As Controls.CheckBoxNC
        Return CheckBox32
    End Function
    Private Function GetCheckBox33() As Controls.CheckBoxNC
        Return CheckBox33
    End Function
    Private Function GetCheckBox34() As Controls.CheckBoxNC
        Return CheckBox34
    End Function
    Private Function GetCheckBox35() As Controls.CheckBoxNC
        Return CheckBox35
    End Function
    Private Function GetCheckBox36() As Controls.CheckBoxNC
        Return CheckBox36
    End Function
    Private Function GetCheckBox4() As Controls.CheckBoxNC
        Return CheckBox4Alt
    End Function
    Private Function GetCheckBox42() As Controls.CheckBoxNC
        Return CheckBox42
    End Function
    Private Function GetCheckBox43() As Controls.CheckBoxNC
        Return CheckBox43
    End Function
    Private Function GetCheckBox45() As Controls.CheckBoxNC
        Return CheckBox45
    End Function
    Private Function GetCheckBox5() As Controls.CheckBoxNC
        Return CheckBox5Alt
    End Function
    Private Function GetCheckBox52() As Controls.CheckBoxNC
        Return CheckBox52
    End Function
    Private Function GetCheckBox6() As Controls.CheckBoxNC
        Return CheckBox6Alt
    End Function
    Private Function GetCheckBox62() As Controls.CheckBoxNC
        Return CheckBox62
    End Function
    Private Function GetCheckBox7() As Controls.CheckBoxNC
        Return CheckBox7Alt
    End Function
    Private Function GetCheckBox72() As Controls.CheckBoxNC
        Return CheckBox72
    End Function
    Private Function GetCheckBox8() As Controls.CheckBoxNC
        Return CheckBox8Alt
    End Function
    Private Function GetCheckBox9() As Controls.CheckBoxNC
        Return CheckBox9Alt
    End Function
    Private Function GetCheckBoxNC1() As Controls.CheckBoxNC
        Return CheckBoxNC1
    End Function
    Private Function GetCheckBoxNC12() As Controls.CheckBoxNC
        Return CheckBoxNC12
    End Function
    Private Function GetCheckBoxNC2() As Controls.CheckBoxNC
        Return CheckBoxNC2
    End Function
    Private Function GetCheckBoxNC22() As Controls.CheckBoxNC
        Return CheckBoxNC22
    End Function
    Private Function GetCheckBoxNC3() As Controls.CheckBoxNC
        Return CheckBoxNC3
    End Function
    Private Function GetCheckBoxNC4() As Controls.CheckBoxNC
        Return CheckBoxNC4
    End Function
    Private Function GetCheckBoxNC5() As Controls.CheckBoxNC
        Return CheckBoxNC5
    End Function
    Private Function GetCheckBoxNC6() As Controls.CheckBoxNC
        Return CheckBoxNC6
    End Function
    Private Function GetCheckBoxNC7() As Controls.CheckBoxNC
        Return CheckBoxNC7
    End Function
    Private Function GetCheckBoxNC8() As Controls.CheckBoxNC
        Return CheckBoxNC8
    End Function
    Private Function GetCheckBoxNC9() As Controls.CheckBoxNC
        Return CheckBoxNC9
    End Function
    Private Function GetCheckBoxNc01() As Controls.CheckBoxNC
        Return CheckBoxNc01
    End Function
    Private Function GetCheckBoxNc02() As Controls.CheckBoxNC
        Return CheckBoxNc02
    End Function
    Private Function GetCheckBoxNc03() As Controls.CheckBoxNC
        Return CheckBoxNc03
    End Function
    Private Function GetCheckBoxNc04() As Controls.CheckBoxNC
        Return CheckBoxNc04
    End Function
    Private Function GetCheckBoxNc05() As Controls.CheckBoxNC
        Return CheckBoxNc05
    End Function
    Private Function GetCheckBoxNc06() As Controls.CheckBoxNC
        Return CheckBoxNc06
    End Function
    Private Function GetCheckBoxNc07() As Controls.CheckBoxNC
        Return CheckBoxNc07
    End Function
    Private Function GetCheckBoxNc08() As Controls.CheckBoxNC
        Return CheckBoxNc08
    End Function
    Private Function GetCheckBoxNc09() As Controls.CheckBoxNC
        Return CheckBoxNc09
    End Function
    Private Function GetCheckBoxNc10() As Controls.CheckBoxNC
        Return CheckBoxNc10
    End Function
    Private Function GetCheckBoxNc15() As Controls.CheckBoxNC
        Return CheckBoxNc15
    End Function
    Private Function GetCheckBoxNc16() As Controls.CheckBoxNC
        Return CheckBoxNc16
    End Function
    Private Function GetCheckBoxNc17() As Controls.CheckBoxNC
        Return CheckBoxNc17
    End Function
    Private Function GetCheckBoxSlot10() As Controls.CheckBoxNC
        Return CheckBoxSlot10
    End Function
    Private Function GetCheckBoxSlot11() As Controls.CheckBoxNC
        Return CheckBoxSlot11
    End Function
    Private Function GetCheckBoxSlot12() As Controls.CheckBoxNC
        Return CheckBoxSlot12
    End Function
    Private Function GetCheckBoxSlot13() As Controls.CheckBoxNC
        Return CheckBoxSlot13
    End Function
    Private Function GetCheckBoxSlot14() As Controls.CheckBoxNC
        Return CheckBoxSlot14
    End Function
    Private Function GetCheckBoxSlot15() As Controls.CheckBoxNC
        Return CheckBoxSlot15
    End Function
    Private Function GetCheckBoxSlot16() As Controls.CheckBoxNC
        Return CheckBoxSlot16
    End Function
    Private Function GetCheckBoxSlot17() As Controls.CheckBoxNC
        Return CheckBoxSlot17
    End Function
    Private Function GetCheckBoxSlot18() As Controls.CheckBoxNC
        Return CheckBoxSlot18
    End Function
    Private Function GetCheckBoxSlot19() As Controls.CheckBoxNC
        Return CheckBoxSlot19
    End Function
    Private Function GetCheckBoxSlot2() As Controls.CheckBoxNC
        Return CheckBoxSlot2
    End Function
    Private Function GetCheckBoxSlot20() As Controls.CheckBoxNC
        Return CheckBoxSlot20
    End Function
    Private Function GetCheckBoxSlot21() As Controls.CheckBoxNC
        Return CheckBoxSlot21
    End Function
    Private Function GetCheckBoxSlot22() As Controls.CheckBoxNC
        Return CheckBoxSlot22
    End Function
    Private Function GetCheckBoxSlot23() As Controls.CheckBoxNC
        Return CheckBoxSlot23
    End Function
    Private Function GetCheckBoxSlot24() As Controls.CheckBoxNC
        Return CheckBoxSlot24
    End Function
    Private Function GetCheckBoxSlot25() As Controls.CheckBoxNC
        Return CheckBoxSlot25
    End Function
    Private Function GetCheckBoxSlot26() As Controls.CheckBoxNC
        Return CheckBoxSlot26
    End Function
    Private Function GetCheckBoxSlot27() As Controls.CheckBoxNC
        Return CheckBoxSlot27
    End Function
    Private Function GetCheckBoxSlot28() As Controls.CheckBoxNC
        Return CheckBoxSlot28
    End Function
    Private Function GetCheckBoxSlot3() As Controls.CheckBoxNC
        Return CheckBoxSlot3
    End Function
    Private Function GetCheckBoxSlot8() As Controls.CheckBoxNC
        Return CheckBoxSlot8
    End Function
    Private Function GetCheckBoxSlot9() As Controls.CheckBoxNC
        Return CheckBoxSlot9
    End Function
    Private Function GetCheckedListBox1() As System.Windows.Forms.CheckedListBox
        Return CheckedListBox1
    End Function
    Private Function GetCheckedListBox2() As System.Windows.Forms.CheckedListBox
        Return CheckedListBox2
    End Function
    Private Function GetCheckedListBox3() As System.Windows.Forms.CheckedListBox
        Return CheckedListBox3
    End Function
    Private Function GetCheckedListBox4() As System.Windows.Forms.CheckedListBox
        Return CheckedListBox4
    End Function
    Private Function GetCheckedListBox5() As System.Windows.Forms.CheckedListBox
        Return CheckedListBox5
    End Function
    Private Function GetCheckedListBox6() As System.Windows.Forms.CheckedListBox
        Return CheckedListBox6
    End Function
    Private Function GetCheckedListBox7() As System.Windows.Forms.CheckedListBox
        Return CheckedListBox7
    End Function
    Private Function GetCloseButton() As Controls.ButtonNC
        Return CloseButtonAlt
    End Function
    Private Function GetCloseButton2() As Controls.ButtonNC
        Return CloseButton2
    End Function
    Private Function GetColorComboBox() As Controls.ComboBoxNC
        Return ColorComboBox
    End Function
    Private Function GetComboBox01() As Controls.ComboBoxNC
        Return ComboBox01
    End Function
    Private Function GetComboBox02() As Controls.ComboBoxNC
        Return ComboBox02
    End Function
    Private Function GetComboBox03() As Controls.ComboBoxNC
        Return ComboBox03
    End Function
    Private Function GetComboBox04() As Controls.ComboBoxNC
        Return ComboBox04
    End Function
    Private Function GetComboBox05() As Controls.ComboBoxNC
        Return ComboBox05
    End Function
    Private Function GetComboBox06() As Controls.ComboBoxNC
        Return ComboBox06
    End Function
    Private Function GetComboBox07() As Controls.ComboBoxNC
        Return ComboBox07
    End Function
    Private Function GetComboBox08() As Controls.ComboBoxNC
        Return ComboBox08
    End Function
    Private Function GetComboBox09() As Controls.ComboBoxNC
        Return ComboBox09
    End Function
    Private Function GetComboBox1() As Controls.ComboBoxNC
        Return ComboBox1
    End Function
    Private Function GetComboBox12() As Controls.ComboBoxNC
        Return ComboBox12
    End Function
    Private Function GetComboBox13() As Controls.ComboBoxNC
        Return ComboBox13
    End Function
    Private Function GetComboBox2() As Controls.ComboBoxNC
        Return ComboBox2
    End Function
    Private Function GetComboBox22() As Controls.ComboBoxNC
        Return ComboBox22
    End Function
    Private Function GetComboBox23() As Controls.ComboBoxNC
        Return ComboBox23
    End Function
    Private Function GetComboBox3() As Controls.ComboBoxNC
        Return ComboBox3
    End Function
    Private Function GetComboBox32() As Controls.ComboBoxNC
        Return ComboBox32
    End Function
    Private Function GetComboBox4() As Controls.ComboBoxNC
        Return ComboBox4
    End Function
    Private Function GetComboBox5() As Controls.ComboBoxNC
        Return ComboBox5
    End Function
    Private Function GetComboBox64() As Controls.ComboBoxNC
        Return ComboBox64
    End Function
    Private Function GetComboBox66() As Controls.ComboBoxNC
        Return ComboBox66
    End Function
    Private Function GetComboBox68() As Controls.ComboBoxNC
        Return ComboBox68
    End Function
    Private Function GetComboBox70() As Controls.ComboBoxNC
        Return ComboBox70
    End Function
    Private Function GetComboBox72() As Controls.ComboBoxNC
        Return ComboBox72
    End Function
    Private Function GetComboBox74() As Controls.ComboBoxNC
        Return ComboBox74
    End Function
    Private Function GetComboBox76() As Controls.ComboBoxNC
        Return ComboBox76
    End Function
    Private Function GetComboBox78() As Controls.ComboBoxNC
        Return ComboBox78
    End Function
    Private Function GetComboBox80() As Controls.ComboBoxNC
        Return ComboBox80
    End Function
    Private Function GetComboBox82() As Controls.ComboBoxNC
        Return ComboBox82
    End Function
    Private Function GetComboBox84() As Controls.ComboBoxNC
        Return ComboBox84
    End Function
    Private Function GetComboBox86() As Controls.ComboBoxNC
        Return ComboBox86
    End Function
    Private Function GetComboBox88() As Controls.ComboBoxNC
        Return ComboBox88
    End Function
    Private Function GetComboBox90() As Controls.ComboBoxNC
        Return ComboBox90
    End Function
    Private Function GetComboBoxNC1() As Controls.ComboBoxNC
        Return ComboBoxNC1
    End Function
    Private Function GetComboBoxNC2() As Controls.ComboBoxNC
        Return ComboBoxNC2
    End Function
    Private Function GetComboBoxNC3() As Controls.ComboBoxNC
        Return ComboBoxNC3
    End Function
    Private Function GetComboBoxNC4() As Global.Controls.ComboBoxNC
        Return ComboBoxNC4
    End Function
    Private Function GetComboBoxNc05() As Controls.ComboBoxNC
        Return ComboBoxNc05
    End Function
    Private Function GetComboBoxNc06() As Controls.ComboBoxNC
        Return ComboBoxNc06
    End Function
    Private Function GetComboBoxNc07() As Controls.ComboBoxNC
        Return ComboBoxNc07
    End Function
    Private Function GetComboBoxSlot1() As Controls.ComboBoxNC
        Return ComboBoxSlot1
    End Function
    Private Function GetComboBoxSlot4() As Controls.ComboBoxNC
        Return ComboBoxSlot4
    End Function
    Private Function GetDefaultButton() As Controls.ButtonNC
        Return DefaultButton
    End Function
    Private Function GetDetailPanel() As Controls.PanelNC
        Return DetailPanel
    End Function
    Private Function GetDetailsPanel() As Controls.PanelNC
        Return DetailsPanel
    End Function
    Private Function GetDismissButton() As Controls.ButtonNC
        Return DismissButton
    End Function
    Private Function GetEnableCheckBox() As Controls.CheckBoxNC
        Return EnableCheckBox
    End Function
    Private Function GetExportButton() As Controls.ButtonNC
        Return ExportButtonAlt
    End Function
    Private Function GetFifthNcPanel() As Controls.PanelNC
        Return FifthNcPanel
    End Function
    Private Function GetFifthOrangeButton() As Global.Controls.ButtonOrange
        Return TabButton_5
    End Function
    Private Function GetFilterPanel() As Controls.PanelNC
        Return FilterPanel
    End Function
    Private Function GetFontComboBox() As Controls.ComboBoxNC
        Return FontComboBox
    End Function
    Private Function GetFooterBarPanel() As Controls.PanelNC
        Return ScatterPanel
    End Function
    Private Function GetFooterPanel() As Controls.PanelNC
        Return FooterPanel
    End Function
    Private Function GetFooterPanel2() As Controls.PanelNC
        Return FooterPanel2
    End Function
    Private Function GetFourthNcPanel() As Controls.PanelNC
        Return FourthNcPanel
    End Function
    Private Function GetFourthTopLabelPanel() As Global.Controls.PanelLabelTop
        Return TabPanel_4
    End Function
    Private Function GetGridCheckBox() As Controls.CheckBoxNC
        Return GridCheckBoxAlt
    End Function
    Private Function GetHeaderPanel() As Controls.PanelNC
        Return HeaderPanel
    End Function
    Private Function GetHeadingUnderline4() As Global.Controls.HeadingUnderline
        Return HeadingUnderline4
    End Function
    Private Function GetHeadingUnderline52() As Global.Controls.HeadingUnderline
        Return HeadingUnderline52
    End Function
    Private Function GetHelpButton() As Controls.ButtonNC
        Return HelpButtonAlt
    End Function
    Private Function GetLabel102() As Global.Controls.LabelNC
        Return Label102
    End Function
    Private Function GetLabel46() As Global.Controls.LabelNC
        Return Label46
    End Function
    Private Function GetLegendPanel() As Controls.PanelNC
        Return LegendPanel
    End Function
    Private Function GetListBox1() As Controls.ListBoxNC
        Return ListBox1
    End Function
    Private Function GetListBox2() As Controls.ListBoxNC
        Return ListBox2
    End Function
    Private Function GetListBox36() As Controls.ListBoxNC
        Return ListBox36
    End Function
    Private Function GetListBox50() As Controls.ListBoxNC
        Return ListBox50
    End Function
    Private Function GetMainSplitContainer() As System.Windows.Forms.SplitContainer
        Return MainSplitContainer
    End Function
    Private Function GetMainSplitter() As System.Windows.Forms.SplitContainer
        Return MainSplitter
    End Function
    Private Function GetMainTabControl() As System.Windows.Forms.TabControl
        Return MainTabControl
    End Function
    Private Function GetMarginSpinBox() As Controls.SpinBoxNC
        Return MarginSpinBox
    End Function
    Private Function GetMarkerSizeSpinBox() As Controls.SpinBoxNC
        Return MarkerSizeSpinBox
    End Function
    Private Function GetMaximumSpinBox() As Controls.SpinBoxNC
        Return MaximumSpinBox
    End Function
    Private Function GetMinimumSpinBox() As Controls.SpinBoxNC
        Return MinimumSpinBox
    End Function
    Private Function GetNcPanel() As Controls.PanelNC
        Return NcPanel
    End Function
    Private Function GetOptionsPanel2() As Controls.PanelNC
        Return OptionsPanel2
    End Function
    Private Function GetPanel01() As Controls.PanelNC
        Return Panel01
    End Function
    Private Function GetPanel02() As Controls.PanelNC
        Return Panel02
    End Function
    Private Function GetPanel022() As Controls.PanelNC
        Return Panel022
    End Function
    Private Function GetPanel03() As Controls.PanelNC
        Return Panel03
    End Function
    Private Function GetPanel032() As Controls.PanelNC
        Return Panel032
    End Function
    Private Function GetPanel04() As Controls.PanelNC
        Return Panel04
    End Function
    Private Function GetPanel042() As Controls.PanelNC
        Return Panel042
    End Function
    Private Function GetPanel05() As Controls.PanelNC
        Return Panel05
    End Function
    Private Function GetPanel052() As Controls.PanelNC
        Return Panel052
    End Function
    Private Function GetPanel06() As Controls.PanelNC
        Return Panel06
    End Function
    Private Function GetPanel062() As Controls.PanelNC
        Return Panel062
    End Function
    Private Function GetPanel07() As Controls.PanelNC
        Return Panel07
    End Function
    Private Function GetPanel08() As Controls.PanelNC
        Return Panel08
    End Function
    Private Function GetPanel09() As Controls.PanelNC
        Return Panel09
    End Function
    Private Function GetPanel10() As Global.Controls.PanelNC
        Return Panel10
    End Function
    Private Function GetPanel102() As Controls.PanelNC
        Return Panel102
    End Function
    Private Function GetPanel103() As Controls.PanelNC
        Return Panel103
    End Function
    Private Function GetPanel104() As Controls.PanelNC
        Return Panel104
    End Function
    Private Function GetPanel11() As Global.Controls.PanelNC
        Return Panel11
    End Function
    Private Function GetPanel110() As Controls.PanelNC
        Return Panel110
    End Function
    Private Function GetPanel112() As Controls.PanelNC
        Return Panel112
    End Function
    Private Function GetPanel113() As Controls.PanelNC
        Return Panel113
    End Function
    Private Function GetPanel12() As Global.Controls.PanelNC
        Return Panel12
    End Function
    Private Function GetPanel123() As Controls.PanelNC
        Return Panel123
    End Function
    Private Function GetPanel13() As Global.Controls.PanelNC
        Return Panel13
    End Function
    Private Function GetPanel132() As Controls.PanelNC
        Return Panel132
    End Function
    Private Function GetPanel14() As Global.Controls.PanelNC
        Return Panel14
    End Function
    Private Function GetPanel142() As Controls.PanelNC
        Return Panel142
    End Function
    Private Function GetPanel15() As Controls.PanelNC
        Return Panel15
    End Function
    Private Function GetPanel152() As Controls.PanelNC
        Return Panel152
    End Function
    Private Function GetPanel153() As Controls.PanelNC
        Return Panel153
    End Function
    Private Function GetPanel16() As Global.Controls.PanelNC
        Return Panel16
    End Function
    Private Function GetPanel162() As Controls.PanelNC
        Return Panel162
    End Function
    Private Function GetPanel163() As Controls.PanelNC
        Return Panel163
    End Function
    Private Function GetPanel17() As Controls.PanelNC
        Return Panel17
    End Function
    Private Function GetPanel172() As Controls.PanelNC
        Return Panel172
    End Function
    Private Function GetPanel173() As Controls.PanelNC
        Return Panel173
    End Function
    Private Function GetPanel18() As Controls.PanelNC
        Return Panel18
    End Function
    Private Function GetPanel182() As Controls.PanelNC
        Return Panel182
    End Function
    Private Function GetPanel183() As Controls.PanelNC
        Return Panel183
    End Function
    Private Function GetPanel184() As Controls.PanelNC
        Return Panel184
    End Function
    Private Function GetPanel19() As Controls.PanelNC
        Return Panel19
    End Function
    Private Function GetPanel192() As Controls.PanelNC
        Return Panel192
    End Function
    Private Function GetPanel193() As Controls.PanelNC
        Return Panel193
    End Function
    Private Function GetPanel194() As Controls.PanelNC
        Return Panel194
    End Function
    Private Function GetPanel202() As Controls.PanelNC
        Return Panel202
    End Function
    Private Function GetPanel21() As Global.Controls.PanelNC
        Return Panel21
    End Function
    Private Function GetPanel210() As Controls.PanelNC
        Return Panel210
    End Function
    Private Function GetPanel212() As Controls.PanelNC
        Return Panel212
    End Function
    Private Function GetPanel22() As Controls.PanelNC
        Return Panel22
    End Function
    Private Function GetPanel222() As Controls.PanelNC
        Return Panel222
    End Function
    Private Function GetPanel23() As Controls.PanelNC
        Return Panel23
    End Function
    Private Function GetPanel232() As Controls.PanelNC
        Return Panel232
    End Function
    Private Function GetPanel24() As Controls.PanelNC
        Return Panel24
    End Function
    Private Function GetPanel252() As Controls.PanelNC
        Return Panel252
    End Function
    Private Function GetPanel26() As Controls.PanelNC
        Return Panel26
    End Function
    Private Function GetPanel27() As Controls.PanelNC
        Return Panel27
    End Function
    Private Function GetPanel28() As Controls.PanelNC
        Return Panel28
    End Function
    Private Function GetPanel29() As Controls.PanelNC
        Return Panel29
    End Function
    Private Function GetPanel3() As Controls.PanelNC
        Return Panel3
    End Function
    Private Function GetPanel32() As Controls.PanelNC
        Return Panel32
    End Function
    Private Function GetPanel33() As Controls.PanelNC
        Return Panel33
    End Function
    Private Function GetPanel35() As Controls.PanelNC
        Return Panel35
    End Function
    Private Function GetPanel36() As Controls.PanelNC
        Return Panel36
    End Function
    Private Function GetPanel4() As Controls.PanelNC
        Return Panel4
    End Function
    Private Function GetPanel42() As Global.Controls.PanelNC
        Return Panel42
    End Function
    Private Function GetPanel43() As Global.Controls.PanelNC
        Return Panel43
    End Function
    Private Function GetPanel44() As Global.Controls.PanelNC
        Return Panel44
    End Function
    Private Function GetPanel45() As Global.Controls.PanelNC
        Return Panel45
    End Function
    Private Function GetPanel52() As Controls.PanelNC
        Return Panel52
    End Function
    Private Function GetPanel53() As Controls.PanelNC
        Return Panel53
    End Function
    Private Function GetPanel54() As Controls.PanelNC
        Return Panel54
    End Function
    Private Function GetPanel6() As Global.Controls.PanelNC
        Return Panel6
    End Function
    Private Function GetPanel62() As Controls.PanelNC
        Return Panel62
    End Function
    Private Function GetPanel65() As Controls.PanelNC
        Return Panel65
    End Function
    Private Function GetPanel73() As Controls.PanelNC
        Return Panel73
    End Function
    Private Function GetPanel74() As Controls.PanelNC
        Return Panel74
    End Function
    Private Function GetPanel75() As Controls.PanelNC
        Return Panel75
    End Function
    Private Function GetPanel76() As Controls.PanelNC
        Return Panel76
    End Function
    Private Function GetPanel8() As Global.Controls.PanelNC
        Return Panel8
    End Function
    Private Function GetPanel83() As Controls.PanelNC
        Return Panel83
    End Function
    Private Function GetPanel85() As Controls.PanelNC
        Return Panel85
    End Function
    Private Function GetPanel9() As Global.Controls.PanelNC
        Return Panel9
    End Function
    Private Function GetPanel92() As Controls.PanelNC
        Return Panel92
    End Function
    Private Function GetPanel93() As Controls.PanelNC
        Return Panel93
    End Function
    Private Function GetPanelNC1() As Global.Controls.PanelNC
        Return PanelNC1
    End Function
    Private Function GetPanelNC10() As Global.Controls.PanelNC
        Return PanelNC10
    End Function
    Private Function GetPanelNC11() As Controls.PanelNC
        Return PanelNC11
    End Function
    Private Function GetPanelNC12() As Controls.PanelNC
        Return PanelNC12
    End Function
    Private Function GetPanelNC13() As Global.Controls.PanelNC
        Return PanelNC13
    End Function
    Private Function GetPanelNC22() As Global.Controls.PanelNC
        Return PanelNC22
    End Function
    Private Function GetPanelNC3() As Global.Controls.PanelNC
        Return PanelNC3
    End Function
    Private Function GetPanelNC4() As Global.Controls.PanelNC
        Return PanelNC4
    End Function
    Private Function GetPanelNC52() As Global.Controls.PanelNC
        Return PanelNC52
    End Function
    Private Function GetPanelNC6() As Controls.PanelNC
        Return PanelNC6
    End Function
    Private Function GetPanelNC7() As Global.Controls.PanelNC
        Return PanelNC7
    End Function
    Private Function GetPanelNC72() As Global.Controls.PanelNC
        Return PanelNC72
    End Function
    Private Function GetPanelNC8() As Global.Controls.PanelNC
        Return PanelNC8
    End Function
    Private Function GetPanelNC82() As Global.Controls.PanelNC
        Return PanelNC82
    End Function
    Private Function GetPanelNC9() As Controls.PanelNC
        Return PanelNC9
    End Function
    Private Function GetPanelNcSlot3() As Controls.PanelNC
        Return PanelNcSlot3
    End Function
    Private Function GetPanelNcSlot41() As Controls.PanelNC
        Return PanelNcSlot41
    End Function
    Private Function GetPanelNcSlot63() As Controls.PanelNC
        Return PanelNcSlot63
    End Function
    Private Function GetPreviewBox() As Controls.PictureBoxNC
        Return PreviewBox
    End Function
    Private Function GetPreviewPanel() As Controls.PanelNC
        Return PreviewPanel
    End Function
    Private Function GetPrintButton() As Controls.ButtonNC
        Return PrintButtonAlt
    End Function
    Private Function GetRadioButton1() As Controls.RadioButtonNC
        Return RadioButton1
    End Function
    Private Function GetRadioButton2() As Controls.RadioButtonNC
        Return RadioButton2
    End Function
    Private Function GetRadioButton3() As Controls.RadioButtonNC
        Return RadioButton3
    End Function
    Private Function GetRadioButton4() As Controls.RadioButtonNC
        Return RadioButton4
    End Function
    Private Function GetRedoButton() As Controls.ButtonNC
        Return RedoButton
    End Function
    Private Function GetRefreshButton() As Controls.ButtonNC
        Return RefreshButtonAlt
    End Function
    Private Function GetResetButton() As Controls.ButtonOrange
        Return ResetButton
    End Function
    Private Function GetResetCheckBox() As Controls.CheckBoxNC
        Return ResetCheckBox
    End Function
    Private Function GetSaveButton() As Controls.ButtonNC
        Return SaveButtonAlt
    End Function
    Private Function GetScaleComboBox() As Controls.ComboBoxNC
        Return ScaleComboBox
    End Function
    Private Function GetScaleSpinBox() As Controls.SpinBoxNC
        Return ScaleSpinBox
    End Function
    Private Function GetSecondarySplitter() As System.Windows.Forms.SplitContainer
        Return SecondarySplitter
    End Function
    Private Function GetSeriesComboBox() As Controls.ComboBoxNC
        Return SeriesComboBox
    End Function
    Private Function GetSeriesComboBox2() As Controls.ComboBoxNC
        Return SeriesComboBox2
    End Function
    Private Function GetSeventhOrangeButton() As Global.Controls.ButtonOrange
        Return TabButton_7
    End Function
    Private Function GetShowGridCheckBox() As Controls.CheckBoxNC
        Return ShowGridCheckBox
    End Function
    Private Function GetShowLegendCheckBox() As Controls.CheckBoxNC
        Return ShowLegendCheckBox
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
    Private Function GetSpinBox06() As Controls.SpinBoxNC
        Return SpinBox06
    End Function
    Private Function GetSpinBox07() As Controls.SpinBoxNC
        Return SpinBox07
    End Function
    Private Function GetSpinBox08() As Controls.SpinBoxNC
        Return SpinBox08
    End Function
    Private Function GetSpinBox1() As Controls.SpinBoxNC
        Return SpinBox1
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
    Private Function GetSpinBox2() As Controls.SpinBoxNC
        Return SpinBox2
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
    Private Function GetSpinBox25() As Controls.SpinBoxNC
        Return SpinBox25
    End Function
    Private Function GetSpinBox3() As Controls.SpinBoxNC
        Return SpinBox3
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
    Private Function GetSpinBox35() As Controls.SpinBoxNC
        Return SpinBox35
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
    Private Function GetSpinBox5() As Controls.SpinBoxNC
        Return SpinBox5
    End Function
    Private Function GetSpinBox52() As Controls.SpinBoxNC
        Return SpinBox52
    End Function
    Private Function GetSpinBox53() As Controls.SpinBoxNC
        Return SpinBox53
    End Function
    Private Function GetSpinBox6() As Controls.SpinBoxNC
        Return SpinBox6
    End Function
    Private Function GetSpinBox7() As Controls.SpinBoxNC
        Return SpinBox7
    End Function
    Private Function GetSpinBoxNC1() As Controls.SpinBoxNC
        Return SpinBoxNC1
    End Function
    Private Function GetSpinBoxNC2() As Controls.SpinBoxNC
        Return SpinBoxNC2
    End Function
    Private Function GetSpinBoxNC3() As Controls.SpinBoxNC
        Return SpinBoxNC3
    End Function
    Private Function GetSpinBoxNcSlot51() As Controls.SpinBoxNC
        Return SpinBoxNcSlot51
    End Function
    Private Function GetSpinBoxNcSlot55() As Controls.SpinBoxNC
        Return SpinBoxNcSlot55
    End Function
    Private Function GetSpinBoxNcSlot57() As Controls.SpinBoxNC
        Return SpinBoxNcSlot57
    End Function
    Private Function GetSplitButtonSlot19() As Controls.SplitButton
        Return SplitButtonSlot19
    End Function
    Private Function GetSplitButtonSlot81() As Controls.SplitButton
        Return SplitButtonSlot81
    End Function
    Private Function GetStyleComboBox() As Controls.ComboBoxNC
        Return StyleComboBox
    End Function
    Private Function GetTenthOrangeButton() As Global.Controls.ButtonOrange
        Return TabButton_10
    End Function
    Private Function GetTextBox01() As Controls.TextBoxNC
        Return TextBox01
    End Function
    Private Function GetTextBox1() As Controls.TextBoxNC
        Return TextBox1
    End Function
    Private Function GetTextBox12() As Controls.TextBoxNC
        Return TextBox12
    End Function
    Private Function GetTextBox13() As Controls.TextBoxNC
        Return TextBox13
    End Function
    Private Function GetTextBox2() As Controls.TextBoxNC
        Return TextBox2
    End Function
    Private Function GetTextBox22() As Controls.TextBoxNC
        Return TextBox22
    End Function
    Private Function GetTextBox3() As Controls.TextBoxNC
        Return TextBox3
    End Function
    Private Function GetTextBoxNcSlot13() As Controls.TextBoxNC
        Return TextBoxNcSlot13
    End Function
    Private Function GetTextBoxNcSlot17() As Controls.TextBoxNC
        Return TextBoxNcSlot17
    End Function
    Private Function GetTextBoxNcSlot45() As Controls.TextBoxNC
        Return TextBoxNcSlot45
    End Function
    Private Function GetTextBoxNcSlot47() As Controls.TextBoxNC
        Return TextBoxNcSlot47
    End Function
    Private Function GetTextBoxNcSlot49() As Controls.TextBoxNC
        Return TextBoxNcSlot49
    End Function
    Private Function GetTextBoxNcSlot5() As Controls.TextBoxNC
        Return TextBoxNcSlot5
    End Function
    Private Function GetTextBoxNcSlot69() As Controls.TextBoxNC
        Return TextBoxNcSlot69
    End Function
    Private Function GetTextBoxNcSlot73() As Controls.TextBoxNC
        Return TextBoxNcSlot73
    End Function
    Private Function GetTextBoxNcSlot89() As Controls.TextBoxNC
        Return TextBoxNcSlot89
    End Function
    Private Function GetTextBoxNcSlot9() As Controls.TextBoxNC
        Return TextBoxNcSlot9
    End Function
    Private Function GetTickSpinBox() As Controls.SpinBoxNC
        Return TickSpinBox
    End Function
    Private Function GetUndoButton() As Controls.ButtonNC
        Return UndoButtonAlt
    End Function
    Private Function GetUnitComboBox() As Controls.ComboBoxNC
        Return UnitComboBox
    End Function
    Private Function GetWidthSpinBox() As Controls.SpinBoxNC
        Return WidthSpinBox
    End Function
    Private Function GetXAxisComboBox() As Controls.ComboBoxNC
        Return XAxisComboBox
    End Function
    Private Function GetYAxisComboBox() As Controls.ComboBoxNC
        Return YAxisComboBox
    End Function
    Private Function GetZoomButton() As Controls.ButtonNC
        Return ZoomButtonAlt
    End Function
    Private Function ReadButton22() As Controls.ButtonNC
        Return Button22Alt
    End Function
    Private Function ReadButton24() As Controls.ButtonNC
        Return Button24Alt
    End Function
    Private Function ReadButton28() As Controls.ButtonNC
        Return Button28Alt
    End Function
    Private Function ReadButton30() As Controls.ButtonNC
        Return Button30
    End Function
    Private Function ReadButton50() As Controls.ButtonNC
        Return Button50
    End Function
    Private Function ReadComboBox52() As Controls.ComboBoxNC
        Return ComboBox52
    End Function
    Private Function ReadComboBox58() As Controls.ComboBoxNC
        Return ComboBox58
    End Function
    Private Function ReadComboBox60() As Controls.ComboBoxNC
        Return ComboBox60
    End Function
    Private Function ReadComboBox76() As Controls.ComboBoxNC
        Return ComboBox76Alt
    End Function
    Private Function ReadComboBox82() As Controls.ComboBoxNC
        Return ComboBox82Alt
    End Function
    Private Function ReadComboBox84() As Controls.ComboBoxNC
        Return ComboBox84Alt
    End Function
    Private Function ReadLabel26() As Controls.LabelNC
        Return Label26
    End Function
    Private Function ReadLabel48() As Global.Controls.LabelNC
        Return Label48
    End Function
    Private Function ReadPanel54() As Controls.PanelNC
        Return Panel54Read
    End Function
    Private Function ReadPanel78() As Controls.PanelNC
        Return Panel78
    End Function
    Private Sub SetAutoScaleCheckBox(ByVal value As Controls.CheckBoxNC)
        AutoScaleCheckBox = value
    End Sub
    Private Sub SetButton10(ByVal value As Controls.ButtonNC)
        Button10Alt = value
    End Sub
    Private Sub SetButton11(ByVal value As Controls.ButtonNC)
        Button11Alt = value
    End Sub
    Private Sub SetButton14(ByVal value As Controls.ButtonNC)
        Button14Alt = value
    End Sub
    Private Sub SetButton122(ByVal value As Controls.ButtonNC)
        Button122 = value
    End Sub
    Private Sub SetButton2(ByVal value As Controls.ButtonNC)
        Button2Alt = value
    End Sub
    Private Sub SetButton24(ByVal value As Controls.ButtonNC)
        Button24 = value
    End Sub
    Private Sub SetButton25(ByVal value As Controls.ButtonNC)
        Button25 = value
    End Sub
    Private Sub SetButton33(ByVal value As Controls.ButtonNC)
        Button33 = value
    End Sub
    Private Sub SetButton42(ByVal value As Controls.ButtonNC)
        Button42 = value
    End Sub
    Private Sub SetButton44(ByVal value As Controls.ButtonNC)
        Button44 = value
    End Sub
    Private Sub SetButton45(ByVal value As Controls.ButtonNC)
        Button45 = value
    End Sub
    Private Sub SetButton53(ByVal value As Controls.ButtonNC)
        Button53 = value
    End Sub
    Private Sub SetButton65(ByVal value As Controls.ButtonNC)
        Button65 = value
    End Sub
    Private Sub SetButton63(ByVal value As Controls.ButtonNC)
        Button63 = value
    End Sub
    Private Sub SetButton73(ByVal value As Controls.ButtonNC)
        Button73 = value
    End Sub
    Private Sub SetButton8(ByVal value As Controls.ButtonNC)
        Button8Alt = value
    End Sub
    Private Sub SetButton9(ByVal value As Controls.ButtonNC)
        Button9Alt = value
    End Sub
    Private Sub SetButtonNC1(ByVal value As Controls.ButtonNC)
        ButtonNC1 = value
    End Sub
    Private Sub SetButtonNC10(ByVal value As Controls.ButtonNC)
        ButtonNC10 = value
    End Sub
    Private Sub SetButtonNC2(ByVal value As Controls.ButtonNC)
        ButtonNC2 = value
    End Sub
    Private Sub SetButtonNC3(ByVal value As Controls.ButtonNC)
        ButtonNC3 = value
    End Sub
    Private Sub SetButtonNC4(ByVal value As Controls.ButtonNC)
        ButtonNC4 = value
    End Sub
    Private Sub SetButtonNC5(ByVal value As Controls.ButtonNC)
        ButtonNC5 = value
    End Sub
    Private Sub SetButtonNC6(ByVal value As Controls.ButtonNC)
        ButtonNC6 = value
    End Sub
    Private Sub SetButtonNC7(ByVal value As Controls.ButtonNC)
        ButtonNC7 = value
    End Sub
    Private Sub SetButtonNC8(ByVal value As Controls.ButtonNC)
        ButtonNC8 = value
    End Sub
    Private Sub SetButtonNC9(ByVal value As Controls.ButtonNC)
        ButtonNC9 = value
    End Sub
    Private Sub SetButtonNc03(ByVal value As Controls.ButtonNC)
        ButtonNc03 = value
    End Sub
    Private Sub SetButtonNc04(ByVal value As Controls.ButtonNC)
        ButtonNc04 = value
    End Sub
    Private Sub SetButtonNc05(ByVal value As Controls.ButtonNC)
        ButtonNc05 = value
    End Sub
    Private Sub SetButtonNc06(ByVal value As Controls.ButtonNC)
        ButtonNc06 = value
    End Sub
    Private Sub SetButtonNcSlot44(ByVal value As Controls.ButtonNC)
        ButtonNcSlot44 = value
    End Sub
    Private Sub SetButtonSlot5(ByVal value As Controls.ButtonNC)
        ButtonSlot5 = value
    End Sub
    Private Sub SetButtonsPanel(ByVal value As Controls.PanelNC)
        ButtonsPanel = value
    End Sub
    Private Sub SetCheckBox01(ByVal value As Controls.CheckBoxNC)
        CheckBox01 = value
    End Sub
    Private Sub SetCheckBox02(ByVal value As Controls.CheckBoxNC)
        CheckBox02 = value
    End Sub
    Private Sub SetCheckBox03(ByVal value As Controls.CheckBoxNC)
        CheckBox03 = value
    End Sub
    Private Sub SetCheckBox04(ByVal value As Controls.CheckBoxNC)
        CheckBox04 = value
    End Sub
    Private Sub SetCheckBox05(ByVal value As Controls.CheckBoxNC)
        CheckBox05 = value
    End Sub
    Private Sub SetCheckBox06(ByVal value As Controls.CheckBoxNC)
        CheckBox06 = value
    End Sub
    Private Sub SetCheckBox07(ByVal value As Controls.CheckBoxNC)
        CheckBox07 = value
    End Sub
    Private Sub SetCheckBox1(ByVal value As Controls.CheckBoxNC)
        CheckBox1Alt = value
    End Sub
    Private Sub SetCheckBox12(ByVal value As Controls.CheckBoxNC)
        CheckBox12Alt = value
    End Sub
    Private Sub SetCheckBox13(ByVal value As Controls.CheckBoxNC)
        CheckBox13Alt = value
    End Sub
    Private Sub SetCheckBox9(ByVal value As Controls.CheckBoxNC)
        CheckBox9Alt = value
    End Sub
    Private Sub SetCheckBox15(ByVal value As Controls.CheckBoxNC)
        CheckBox15 = value
    End Sub
    Private Sub SetCheckBox16(ByVal value As Controls.CheckBoxNC)
        CheckBox16 = value
    End Sub
    Private Sub SetCheckBox17(ByVal value As Controls.CheckBoxNC)
        CheckBox17 = value
    End Sub
    Private Sub SetCheckBox18(ByVal value As Controls.CheckBoxNC)
        CheckBox18 = value
    End Sub
    Private Sub SetCheckBox2(ByVal value As Controls.CheckBoxNC)
        CheckBox2Alt = value
    End Sub
    Private Sub SetCheckBox22(ByVal value As Controls.CheckBoxNC)
        CheckBox22 = value
    End Sub
    Private Sub SetCheckBox23(ByVal value As Controls.CheckBoxNC)
        CheckBox23 = value
    End Sub
    Private Sub SetCheckBox24(ByVal value As Controls.CheckBoxNC)
        CheckBox24 = value
    End Sub
    Private Sub SetCheckBox25(ByVal value As Controls.CheckBoxNC)
        CheckBox25 = value
    End Sub
    Private Sub SetCheckBox26(ByVal value As Controls.CheckBoxNC)
        CheckBox26 = value
    End Sub
    Private Sub SetCheckBox27(ByVal value As Controls.CheckBoxNC)
        CheckBox27 = value
    End Sub
    Private Sub SetCheckBox3(ByVal value As Controls.CheckBoxNC)
        CheckBox3Alt = value
    End Sub
    Private Sub SetCheckBox32(ByVal value As Controls.CheckBoxNC)
        CheckBox32 = value
    End Sub
    Private Sub SetCheckBox33(ByVal value As Controls.CheckBoxNC)
        CheckBox33 = value
    End Sub
    Private Sub SetCheckBox34(ByVal value As Controls.CheckBoxNC)
        CheckBox34 = value
    End Sub
    Private Sub SetCheckBox35(ByVal value As Controls.CheckBoxNC)
        CheckBox35 = value
    End Sub
    Private Sub SetCheckBox36(ByVal value As Controls.CheckBoxNC)
        CheckBox36 = value
    End Sub
    Private Sub SetCheckBox4(ByVal value As Controls.CheckBoxNC)
        CheckBox4Alt = value
    End Sub
    Private Sub SetCheckBox43(ByVal value As Controls.CheckBoxNC)
        CheckBox43 = value
    End Sub
    Private Sub SetCheckBox44(ByVal value As Controls.CheckBoxNC)
        CheckBox44 = value
    End Sub
    Private Sub SetCheckBox45(ByVal value As Controls.CheckBoxNC)
        CheckBox45 = value
    End Sub
    Private Sub SetCheckBox5(ByVal value As Controls.CheckBoxNC)
        CheckBox5Alt = value
    End Sub
    Private Sub SetCheckBox52(ByVal value As Controls.CheckBoxNC)
        CheckBox52 = value
    End Sub
    Private Sub SetCheckBox6(ByVal value As Controls.CheckBoxNC)
        CheckBox6Alt = value
    End Sub
    Private Sub SetCheckBox62(ByVal value As Controls.CheckBoxNC)
        CheckBox62 = value
    End Sub
    Private Sub SetCheckBox7(ByVal value As Controls.CheckBoxNC)
        CheckBox7Alt = value
    End Sub
    Private Sub SetCheckBox72(ByVal value As Controls.CheckBoxNC)
        CheckBox72 = value
    End Sub
    Private Sub SetCheckBox8(ByVal value As Controls.CheckBoxNC)
        CheckBox8Alt = value
    End Sub
    Private Sub SetCheckBoxNC1(ByVal value As Controls.CheckBoxNC)
        CheckBoxNC1 = value
    End Sub
    Private Sub SetCheckBoxNC12(ByVal value As Controls.CheckBoxNC)
        CheckBoxNC12 = value
    End Sub
    Private Sub SetCheckBoxNC2(ByVal value As Controls.CheckBoxNC)
        CheckBoxNC2 = value
    End Sub
    Private Sub SetCheckBoxNC22(ByVal value As Controls.CheckBoxNC)
        CheckBoxNC22 = value
    End Sub
    Private Sub SetCheckBoxNC3(ByVal value As Controls.CheckBoxNC)
        CheckBoxNC3 = value
    End Sub
    Private Sub SetCheckBoxNC4(ByVal value As Controls.CheckBoxNC)
        CheckBoxNC4 = value
    End Sub
    Private Sub SetCheckBoxNC5(ByVal value As Controls.CheckBoxNC)
        CheckBoxNC5 = value
    End Sub
    Private Sub SetCheckBoxNC6(ByVal value As Controls.CheckBoxNC)
        CheckBoxNC6 = value
    End Sub
    Private Sub SetCheckBoxNC7(ByVal value As Controls.CheckBoxNC)
        CheckBoxNC7 = value
    End Sub
    Private Sub SetCheckBoxNC8(ByVal value As Controls.CheckBoxNC)
        CheckBoxNC8 = value
    End Sub
    Private Sub SetCheckBoxNC9(ByVal value As Controls.CheckBoxNC)
        CheckBoxNC9 = value
    End Sub
    Private Sub SetCheckBoxNc01(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc01 = value
    End Sub
    Private Sub SetCheckBoxNc02(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc02 = value
    End Sub
    Private Sub SetCheckBoxNc03(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc03 = value
    End Sub
    Private Sub SetCheckBoxNc04(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc04 = value
    End Sub
    Private Sub SetCheckBoxNc05(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc05 = value
    End Sub
    Private Sub SetCheckBoxNc06(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc06 = value
    End Sub
    Private Sub SetCheckBoxNc07(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc07 = value
    End Sub
    Private Sub SetCheckBoxNc08(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc08 = value
    End Sub
    Private Sub SetCheckBoxNc09(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc09 = value
    End Sub
    Private Sub SetCheckBoxNc10(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc10 = value
    End Sub
    Private Sub SetCheckBoxNc15(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc15 = value
    End Sub
    Private Sub SetCheckBoxNc16(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc16 = value
    End Sub
    Private Sub SetCheckBoxNc17(ByVal value As Controls.CheckBoxNC)
        CheckBoxNc17 = value
    End Sub
    Private Sub SetCheckBoxSlot10(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot10 = value
    End Sub
    Private Sub SetCheckBoxSlot11(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot11 = value
    End Sub
    Private Sub SetCheckBoxSlot12(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot12 = value
    End Sub
    Private Sub SetCheckBoxSlot13(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot13 = value
    End Sub
    Private Sub SetCheckBoxSlot14(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot14 = value
    End Sub
    Private Sub SetCheckBoxSlot15(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot15 = value
    End Sub
    Private Sub SetCheckBoxSlot16(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot16 = value
    End Sub
    Private Sub SetCheckBoxSlot17(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot17 = value
    End Sub
    Private Sub SetCheckBoxSlot18(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot18 = value
    End Sub
    Private Sub SetCheckBoxSlot19(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot19 = value
    End Sub
    Private Sub SetCheckBoxSlot2(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot2 = value
    End Sub
    Private Sub SetCheckBoxSlot20(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot20 = value
    End Sub
    Private Sub SetCheckBoxSlot21(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot21 = value
    End Sub
    Private Sub SetCheckBoxSlot22(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot22 = value
    End Sub
    Private Sub SetCheckBoxSlot23(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot23 = value
    End Sub
    Private Sub SetCheckBoxSlot24(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot24 = value
    End Sub
    Private Sub SetCheckBoxSlot25(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot25 = value
    End Sub
    Private Sub SetCheckBoxSlot26(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot26 = value
    End Sub
    Private Sub SetCheckBoxSlot27(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot27 = value
    End Sub
    Private Sub SetCheckBoxSlot28(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot28 = value
    End Sub
    Private Sub SetCheckBoxSlot3(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot3 = value
    End Sub
    Private Sub SetCheckBoxSlot8(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot8 = value
    End Sub
    Private Sub SetCheckBoxSlot9(ByVal value As Controls.CheckBoxNC)
        CheckBoxSlot9 = value
    End Sub
    Private Sub SetComboBox5(ByVal value As Controls.ComboBoxNC)
        ComboBox5 = value
    End Sub
    Private Sub SetDetailPanel(ByVal value As Controls.PanelNC)
        DetailPanel = value
    End Sub
    Private Sub SetDetailsPanel(ByVal value As Controls.PanelNC)
        DetailsPanel = value
    End Sub
    Private Sub SetDismissButton(ByVal value As Controls.ButtonNC)
        DismissButton = value
    End Sub
    Private Sub SetEnableCheckBox(ByVal value As Controls.CheckBoxNC)
        EnableCheckBox = value
    End Sub
    Private Sub SetFifthNcPanel(ByVal value As Controls.PanelNC)
        FifthNcPanel = value
    End Sub
    Private Sub SetFilterPanel(ByVal value As Controls.PanelNC)
        FilterPanel = value
    End Sub
    Private Sub SetFooterPanel2(ByVal value As Controls.PanelNC)
        FooterPanel2 = value
    End Sub
    Private Sub SetGridCheckBox(ByVal value As Controls.CheckBoxNC)
        GridCheckBoxAlt = value
    End Sub
    Private Sub SetHeaderPanel(ByVal value As Controls.PanelNC)
        HeaderPanel = value
    End Sub
    Private Sub SetLegendPanel(ByVal value As Controls.PanelNC)
        LegendPanel = value
    End Sub
    Private Sub SetListBox1(ByVal value As Controls.ListBoxNC)
        ListBox1 = value
    End Sub
    Private Sub SetListBox2(ByVal value As Controls.ListBoxNC)
        ListBox2 = value
    End Sub
    Private Sub SetListBox37(ByVal value As Controls.ListBoxNC)
        ListBox37 = value
    End Sub
    Private Sub SetListBox51(ByVal value As Controls.ListBoxNC)
        ListBox51 = value
    End Sub
    Private Sub SetMainSplitter(ByVal value As System.Windows.Forms.SplitContainer)
        MainSplitter = value
    End Sub
    Private Sub SetOptionsPanel2(ByVal value As Controls.PanelNC)
        OptionsPanel2 = value
    End Sub
    Private Sub SetPanel01(ByVal value As Controls.PanelNC)
        Panel01 = value
    End Sub
    Private Sub SetPanel02(ByVal value As Controls.PanelNC)
        Panel02 = value
    End Sub
    Private Sub SetPanel022(ByVal value As Controls.PanelNC)
        Panel022 = value
    End Sub
    Private Sub SetPanel03(ByVal value As Controls.PanelNC)
        Panel03 = value
    End Sub
    Private Sub SetPanel032(ByVal value As Controls.PanelNC)
        Panel032 = value
    End Sub
    Private Sub SetPanel04(ByVal value As Controls.PanelNC)
        Panel04 = value
    End Sub
    Private Sub SetPanel042(ByVal value As Controls.PanelNC)
        Panel042 = value
    End Sub
    Private Sub SetPanel05(ByVal value As Controls.PanelNC)
        Panel05 = value
    End Sub
    Private Sub SetPanel053(ByVal value As Controls.PanelNC)
        Panel053 = value
    End Sub
    Private Sub SetPanel06(ByVal value As Controls.PanelNC)
        Panel06 = value
    End Sub
    Private Sub SetPanel07(ByVal value As Controls.PanelNC)
        Panel07 = value
    End Sub
    Private Sub SetPanel08(ByVal value As Controls.PanelNC)
        Panel08 = value
    End Sub
    Private Sub SetPanel09(ByVal value As Controls.PanelNC)
        Panel09 = value
    End Sub
    Private Sub SetPanel10(ByVal value As Global.Controls.PanelNC)
        Panel10 = value
    End Sub
    Private Sub SetPanel102(ByVal value As Controls.PanelNC)
        Panel102 = value
    End Sub
    Private Sub SetPanel104(ByVal value As Controls.PanelNC)
        Panel104 = value
    End Sub
    Private Sub SetPanel11(ByVal value As Global.Controls.PanelNC)
        Panel11 = value
    End Sub
    Private Sub SetPanel113(ByVal value As Global.Controls.PanelNC)
        Panel113 = value
    End Sub
    Private Sub SetPanel110(ByVal value As Controls.PanelNC)
        Panel110 = value
    End Sub
    Private Sub SetPanel111(ByVal value As Controls.PanelNC)
        Panel111 = value
    End Sub
    Private Sub SetPanel062(ByVal value As Global.Controls.PanelNC)
        Panel062 = value
    End Sub
    Private Sub SetPanel122(ByVal value As Controls.PanelNC)
        Panel122 = value
    End Sub
    Private Sub SetPanel124(ByVal value As Controls.PanelNC)
        Panel124 = value
    End Sub
    Private Sub SetPanel133(ByVal value As Controls.PanelNC)
        Panel133 = value
    End Sub
    Private Sub SetPanel134(ByVal value As Controls.PanelNC)
        Panel134 = value
    End Sub
    Private Sub SetPanel143(ByVal value As Controls.PanelNC)
        Panel143 = value
    End Sub
    Private Sub SetPanel153(ByVal value As Controls.PanelNC)
        Panel153 = value
    End Sub
    Private Sub SetPanel152(ByVal value As Controls.PanelNC)
        Panel152 = value
    End Sub
    Private Sub SetPanel16(ByVal value As Global.Controls.PanelNC)
        Panel16 = value
    End Sub
    Private Sub SetPanel162(ByVal value As Controls.PanelNC)
        Panel162 = value
    End Sub
    Private Sub SetPanel163(ByVal value As Controls.PanelNC)
        Panel163 = value
    End Sub
    Private Sub SetPanel172(ByVal value As Controls.PanelNC)
        Panel172 = value
    End Sub
    Private Sub SetPanel173(ByVal value As Controls.PanelNC)
        Panel173 = value
    End Sub
    Private Sub SetPanel174(ByVal value As Controls.PanelNC)
        Panel174 = value
    End Sub
    Private Sub SetPanel18(ByVal value As Controls.PanelNC)
        Panel18 = value
    End Sub
    Private Sub SetPanel182(ByVal value As Controls.PanelNC)
        Panel182 = value
    End Sub
    Private Sub SetPanel183(ByVal value As Controls.PanelNC)
        Panel183 = value
    End Sub
    Private Sub SetPanel192(ByVal value As Controls.PanelNC)
        Panel192 = value
    End Sub
    Private Sub SetPanel193(ByVal value As Controls.PanelNC)
        Panel193 = value
    End Sub
    Private Sub SetPanel20(ByVal value As Controls.PanelNC)
        Panel20 = value
    End Sub
    Private Sub SetPanel210(ByVal value As Controls.PanelNC)
        Panel210 = value
    End Sub
    Private Sub SetPanel29(ByVal value As Controls.PanelNC)
        Panel29 = value
    End Sub
    Private Sub SetPanel24(ByVal value As Controls.PanelNC)
        Panel24 = value
    End Sub
    Private Sub SetPanel213(ByVal value As Controls.PanelNC)
        Panel213 = value
    End Sub
    Private Sub SetPanel222(ByVal value As Controls.PanelNC)
        Panel222 = value
    End Sub
    Private Sub SetPanel232(ByVal value As Controls.PanelNC)
        Panel232 = value
    End Sub
    Private Sub SetPanel25(ByVal value As Controls.PanelNC)
        Panel25 = value
    End Sub
    Private Sub SetPanel26(ByVal value As Controls.PanelNC)
        Panel26 = value
    End Sub
    Private Sub SetPanel27(ByVal value As Controls.PanelNC)
        Panel27 = value
    End Sub
    Private Sub SetPanel282(ByVal value As Controls.PanelNC)
        Panel282 = value
    End Sub
    Private Sub SetPanel3(ByVal value As Controls.PanelNC)
        Panel3 = value
    End Sub
    Private Sub SetPanel32(ByVal value As Controls.PanelNC)
        Panel32 = value
    End Sub
    Private Sub SetPanel33(ByVal value As Controls.PanelNC)
        Panel33 = value
    End Sub
    Private Sub SetPanel34(ByVal value As Controls.PanelNC)
        Panel34 = value
    End Sub
    Private Sub SetPanel36(ByVal value As Controls.PanelNC)
        Panel36 = value
    End Sub
    Private Sub SetPanel4(ByVal value As Controls.PanelNC)
        Panel4 = value
    End Sub
    Private Sub SetPanel42(ByVal value As Global.Controls.PanelNC)
        Panel42 = value
    End Sub
    Private Sub SetPanel43(ByVal value As Global.Controls.PanelNC)
        Panel43 = value
    End Sub
    Private Sub SetPanel46(ByVal value As Global.Controls.PanelNC)
        Panel46 = value
    End Sub
    Private Sub SetPanel47(ByVal value As Global.Controls.PanelNC)
        Panel47 = value
    End Sub
    Private Sub SetPanel52(ByVal value As Controls.PanelNC)
        Panel52 = value
    End Sub
    Private Sub SetPanel55(ByVal value As Controls.PanelNC)
        Panel55 = value
    End Sub
    Private Sub SetPanel56(ByVal value As Controls.PanelNC)
        Panel56 = value
    End Sub
    Private Sub SetPanel64(ByVal value As Controls.PanelNC)
        Panel64 = value
    End Sub
    Private Sub SetPanel65(ByVal value As Controls.PanelNC)
        Panel65 = value
    End Sub
    Private Sub SetPanel72(ByVal value As Controls.PanelNC)
        Panel72 = value
    End Sub
    Private Sub SetPanel76(ByVal value As Controls.PanelNC)
        Panel76 = value
    End Sub
    Private Sub SetPanel73(ByVal value As Controls.PanelNC)
        Panel73 = value
    End Sub
    Private Sub SetPanel8(ByVal value As Global.Controls.PanelNC)
        Panel8 = value
    End Sub
    Private Sub SetPanel83(ByVal value As Controls.PanelNC)
        Panel83 = value
    End Sub
    Private Sub SetPanel85(ByVal value As Controls.PanelNC)
        Panel85 = value
    End Sub
    Private Sub SetPanel9(ByVal value As Global.Controls.PanelNC)
        Panel9 = value
    End Sub
    Private Sub SetPanel92(ByVal value As Controls.PanelNC)
        Panel92 = value
    End Sub
    Private Sub SetPanel93(ByVal value As Controls.PanelNC)
        Panel93 = value
    End Sub
    Private Sub SetPanelNC10(ByVal value As Global.Controls.PanelNC)
        PanelNC10 = value
    End Sub
    Private Sub SetPanelNC11(ByVal value As Controls.PanelNC)
        PanelNC11 = value
    End Sub
    Private Sub SetPanelNC12(ByVal value As Controls.PanelNC)
        PanelNC12 = value
    End Sub
    Private Sub SetPanelNC13(ByVal value As Global.Controls.PanelNC)
        PanelNC13 = value
    End Sub
    Private Sub SetPanelNC1(ByVal value As Global.Controls.PanelNC)
        PanelNC1 = value
    End Sub
    Private Sub SetPanelNC22(ByVal value As Global.Controls.PanelNC)
        PanelNC22 = value
    End Sub
    Private Sub SetPanelNC3(ByVal value As Global.Controls.PanelNC)
        PanelNC3 = value
    End Sub
    Private Sub SetPanelNC4(ByVal value As Global.Controls.PanelNC)
        PanelNC4 = value
    End Sub
    Private Sub SetPanelNC52(ByVal value As Global.Controls.PanelNC)
        PanelNC52 = value
    End Sub
    Private Sub SetPanelNC6(ByVal value As Controls.PanelNC)
        PanelNC6 = value
    End Sub
    Private Sub SetPanelNC7(ByVal value As Global.Controls.PanelNC)
        PanelNC7 = value
    End Sub
    Private Sub SetPanelNC72(ByVal value As Global.Controls.PanelNC)
        PanelNC72 = value
    End Sub
    Private Sub SetPanelNC8(ByVal value As Global.Controls.PanelNC)
        PanelNC8 = value
    End Sub
    Private Sub SetPanelNC82(ByVal value As Global.Controls.PanelNC)
        PanelNC82 = value
    End Sub
    Private Sub SetPanelNC9(ByVal value As Controls.PanelNC)
        PanelNC9 = value
    End Sub
    Private Sub SetPreviewPanel(ByVal value As Controls.PanelNC)
        PreviewPanel = value
    End Sub
    Private Sub SetRedoButton(ByVal value As Controls.ButtonNC)
        RedoButton = value
    End Sub
    Private Sub SetShowGridCheckBox(ByVal value As Controls.CheckBoxNC)
        ShowGridCheckBox = value
    End Sub
    Private Sub SetShowLegendCheckBox(ByVal value As Controls.CheckBoxNC)
        ShowLegendCheckBox = value
    End Sub
    Private Sub SetSplitButtonSlot20(ByVal value As Controls.SplitButton)
        SplitButtonSlot20 = value
    End Sub
    Private Sub SetZoomButton(ByVal value As Controls.ButtonNC)
        ZoomButtonAlt = value
    End Sub
    Private Function get_CheckBox1() As Controls.CheckBoxNC
        Return CheckBox1
    End Function
    Private Function get_CheckBox10() As Controls.CheckBoxNC
        Return CheckBox10
    End Function
    Private Function get_CheckBox11() As Controls.CheckBoxNC
        Return CheckBox11
    End Function
    Private Function get_CheckBox12() As Controls.CheckBoxNC
        Return CheckBox12
    End Function
    Private Function get_CheckBox13() As Controls.CheckBoxNC
        Return CheckBox13
    End Function
    Private Function get_CheckBox2() As Controls.CheckBoxNC
        Return CheckBox2
    End Function
    Private Function get_CheckBox3() As Controls.CheckBoxNC
        Return CheckBox3
    End Function
    Private Function get_CheckBox4() As Controls.CheckBoxNC
        Return CheckBox4
    End Function
    Private Function get_CheckBox5() As Controls.CheckBoxNC
        Return CheckBox5
    End Function
    Private Function get_CheckBox6() As Controls.CheckBoxNC
        Return CheckBox6
    End Function
    Private Function get_CheckBox7() As Controls.CheckBoxNC
        Return CheckBox7
    End Function
    Private Function get_CheckBox8() As Controls.CheckBoxNC
        Return CheckBox8
    End Function
    Private Function get_CheckBox9() As Controls.CheckBoxNC
        Return CheckBox9
    End Function
    Private Function get_ColorBox() As Controls.ComboBoxNC
        Return ColorBox
    End Function
    Private Function get_GridCheckBox() As Controls.CheckBoxNC
        Return GridCheckBox
    End Function
    Private Function get_IntervalSpinBox() As Controls.SpinBoxNC
        Return IntervalSpinBox
    End Function
    Private Function get_LabelCheckBox() As Controls.CheckBoxNC
        Return LabelCheckBox
    End Function
    Private Function get_LegendCheckBox() As Controls.CheckBoxNC
        Return LegendCheckBox
    End Function
    Private Function get_MarkerBox() As Controls.ComboBoxNC
        Return MarkerBox
    End Function
    Private Function get_Panel1() As Controls.PanelNC
        Return Panel1
    End Function
    Private Function get_SeriesBox() As Controls.ComboBoxNC
        Return SeriesBox
    End Function
    Private Function get_TrendCheckBox() As Controls.CheckBoxNC
        Return TrendCheckBox
    End Function
    Private Function get_Worker() As System.ComponentModel.BackgroundWorker
        Return Worker
    End Function
    Private Function get_XAxisBox() As Controls.ComboBoxNC
        Return XAxisBox
    End Function
    Private Function get_XMaxSpinBox() As Controls.SpinBoxNC
        Return XMaxSpinBox
    End Function
    Private Function get_XMinSpinBox() As Controls.SpinBoxNC
        Return XMinSpinBox
    End Function
    Private Function get_YMaxSpinBox() As Controls.SpinBoxNC
        Return YMaxSpinBox
    End Function
    Private Function get_YMinSpinBox() As Controls.SpinBoxNC
        Return YMinSpinBox
    End Function
    Private Sub set_CheckBox1(ByVal value As Controls.CheckBoxNC)
        CheckBox1 = value
    End Sub
    Private Sub set_CheckBox10(ByVal value As Controls.CheckBoxNC)
        CheckBox10 = value
    End Sub
    Private Sub set_CheckBox11(ByVal value As Controls.CheckBoxNC)
        CheckBox11 = value
    End Sub
    Private Sub set_CheckBox12(ByVal value As Controls.CheckBoxNC)
        CheckBox12 = value
    End Sub
    Private Sub set_CheckBox13(ByVal value As Controls.CheckBoxNC)
        CheckBox13 = value
    End Sub
    Private Sub set_CheckBox2(ByVal value As Controls.CheckBoxNC)
        CheckBox2 = value
    End Sub
    Private Sub set_CheckBox3(ByVal value As Controls.CheckBoxNC)
        CheckBox3 = value
    End Sub
    Private Sub set_CheckBox4(ByVal value As Controls.CheckBoxNC)
        CheckBox4 = value
    End Sub
    Private Sub set_CheckBox5(ByVal value As Controls.CheckBoxNC)
        CheckBox5 = value
    End Sub
    Private Sub set_CheckBox6(ByVal value As Controls.CheckBoxNC)
        CheckBox6 = value
    End Sub
    Private Sub set_CheckBox7(ByVal value As Controls.CheckBoxNC)
        CheckBox7 = value
    End Sub
    Private Sub set_CheckBox8(ByVal value As Controls.CheckBoxNC)
        CheckBox8 = value
    End Sub
    Private Sub set_CheckBox9(ByVal value As Controls.CheckBoxNC)
        CheckBox9 = value
    End Sub
    Private Sub set_GridCheckBox(ByVal value As Controls.CheckBoxNC)
        GridCheckBox = value
    End Sub
    Private Sub set_LabelCheckBox(ByVal value As Controls.CheckBoxNC)
        LabelCheckBox = value
    End Sub
    Private Sub set_LegendCheckBox(ByVal value As Controls.CheckBoxNC)
        LegendCheckBox = value
    End Sub
    Private Sub set_Panel1(ByVal value As Controls.PanelNC)
        Panel1 = value
    End Sub
    Private Sub set_ScatterPanel(ByVal value As Controls.PanelNC)
        ScatterPanel = value
    End Sub
    Private Sub set_TrendCheckBox(ByVal value As Controls.CheckBoxNC)
        TrendCheckBox = value
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SpinBoxNcSlot51 = New Controls.SpinBoxNC()
        Me.CheckedListBox7 = New System.Windows.Forms.CheckedListBox()
        Me.SpinBoxNcSlot55 = New Controls.SpinBoxNC()
        Me.SpinBoxNcSlot57 = New Controls.SpinBoxNC()
        Me.MaximumSpinBox = New Controls.SpinBoxNC()
        Me.TickSpinBox = New Controls.SpinBoxNC()
        Me.SpinBox05 = New Controls.SpinBoxNC()
        Me.SpinBox04 = New Controls.SpinBoxNC()
        Me.SpinBox03 = New Controls.SpinBoxNC()
        Me.SpinBox02 = New Controls.SpinBoxNC()
        Me.SpinBox01 = New Controls.SpinBoxNC()
        Me.SpinBox53 = New Controls.SpinBoxNC()
        Me.SpinBox08 = New Controls.SpinBoxNC()
        Me.WidthSpinBox = New Controls.SpinBoxNC()
        Me.SpinBox5 = New Controls.SpinBoxNC()
        Me.SpinBox6 = New Controls.SpinBoxNC()
        Me.SpinBox7 = New Controls.SpinBoxNC()
        Me.SpinBox34 = New Controls.SpinBoxNC()
        Me.SpinBox4 = New Controls.SpinBoxNC()
        Me.MinimumSpinBox = New Controls.SpinBoxNC()
        Me.ScaleSpinBox = New Controls.SpinBoxNC()
        Me.SpinBox07 = New Controls.SpinBoxNC()
        Me.SpinBox06 = New Controls.SpinBoxNC()
        Me.CheckedListBox2 = New System.Windows.Forms.CheckedListBox()
        Me.SpinBox12 = New Controls.SpinBoxNC()
        Me.IntervalSpinBox = New Controls.SpinBoxNC()
        Me.CheckedListBox4 = New System.Windows.Forms.CheckedListBox()
        Me.SpinBox13 = New Controls.SpinBoxNC()
        Me.SpinBox24 = New Controls.SpinBoxNC()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.SpinBox32 = New Controls.SpinBoxNC()
        Me.CheckedListBox3 = New System.Windows.Forms.CheckedListBox()
        Me.SpinBox42 = New Controls.SpinBoxNC()
        Me.SpinBox52 = New Controls.SpinBoxNC()
        Me.SpinBox23 = New Controls.SpinBoxNC()
        Me.SpinBox43 = New Controls.SpinBoxNC()
        Me.SpinBox35 = New Controls.SpinBoxNC()
        Me.SpinBox3 = New Controls.SpinBoxNC()
        Me.SpinBox22 = New Controls.SpinBoxNC()
        Me.SpinBox25 = New Controls.SpinBoxNC()
        Me.SpinBox1 = New Controls.SpinBoxNC()
        Me.XMinSpinBox = New Controls.SpinBoxNC()
        Me.XMaxSpinBox = New Controls.SpinBoxNC()
        Me.YMaxSpinBox = New Controls.SpinBoxNC()
        Me.YMinSpinBox = New Controls.SpinBoxNC()
        Me.SpinBoxNC2 = New Controls.SpinBoxNC()
        Me.SpinBoxNC1 = New Controls.SpinBoxNC()
        Me.SpinBoxNC3 = New Controls.SpinBoxNC()
        Me.SpinBox14 = New Controls.SpinBoxNC()
        Me.SpinBox2 = New Controls.SpinBoxNC()
        Me.SpinBox44 = New Controls.SpinBoxNC()
        Me.SpinBox33 = New Controls.SpinBoxNC()
        Me.MarginSpinBox = New Controls.SpinBoxNC()
        Me.MarkerSizeSpinBox = New Controls.SpinBoxNC()
        Me.RadioButton4 = New Controls.RadioButtonNC()
        Me.RadioButton3 = New Controls.RadioButtonNC()
        Me.RadioButton2 = New Controls.RadioButtonNC()
        Me.RadioButton1 = New Controls.RadioButtonNC()
        Me.ComboBox22 = New Controls.ComboBoxNC()
        Me.ComboBox1 = New Controls.ComboBoxNC()
        Me.Panel212 = New Controls.PanelNC()
        Me.ComboBox3 = New Controls.ComboBoxNC()
        Me.ComboBox23 = New Controls.ComboBoxNC()
        Me.ComboBox06 = New Controls.ComboBoxNC()
        Me.ComboBox07 = New Controls.ComboBoxNC()
        Me.ComboBox09 = New Controls.ComboBoxNC()
        Me.ComboBox08 = New Controls.ComboBoxNC()
        Me.ComboBox4 = New Controls.ComboBoxNC()
        Me.ComboBox32 = New Controls.ComboBoxNC()
        Me.Panel75 = New Controls.PanelNC()
        Me.ComboBox13 = New Controls.ComboBoxNC()
        Me.ComboBox2 = New Controls.ComboBoxNC()
        Me.ComboBox02 = New Controls.ComboBoxNC()
        Me.ComboBox03 = New Controls.ComboBoxNC()
        Me.ComboBox05 = New Controls.ComboBoxNC()
        Me.ComboBox04 = New Controls.ComboBoxNC()
        Me.ComboBox01 = New Controls.ComboBoxNC()
        Me.ComboBoxNC3 = New Controls.ComboBoxNC()
        Me.UnitComboBox = New Controls.ComboBoxNC()
        Me.ComboBoxNC4 = New Global.Controls.ComboBoxNC()
        Me.ComboBox58 = New Controls.ComboBoxNC()
        Me.ComboBox60 = New Controls.ComboBoxNC()
        Me.ComboBox52 = New Controls.ComboBoxNC()
        Me.ComboBox82Alt = New Controls.ComboBoxNC()
        Me.ComboBox82 = New Controls.ComboBoxNC()
        Me.ComboBox84Alt = New Controls.ComboBoxNC()
        Me.ComboBox84 = New Controls.ComboBoxNC()
        Me.ComboBox76Alt = New Controls.ComboBoxNC()
        Me.ComboBox76 = New Controls.ComboBoxNC()
        Me.SplitButtonSlot81 = New Controls.SplitButton()
        Me.CheckedListBox6 = New System.Windows.Forms.CheckedListBox()
        Me.ResetCheckBox = New Controls.CheckBoxNC()
        Me.PreviewBox = New Controls.PictureBoxNC()
        Me.Button22Alt = New Controls.ButtonNC()
        Me.Button22 = New Controls.ButtonNC()
        Me.Button24Alt = New Controls.ButtonNC()
        Me.Button24 = New Controls.ButtonNC()
        Me.Button50 = New Controls.ButtonNC()
        Me.Button06 = New Controls.ButtonNC()
        Me.FooterPanel = New Controls.PanelNC()
        Me.CheckedListBox5 = New System.Windows.Forms.CheckedListBox()
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.Worker = New System.ComponentModel.BackgroundWorker()
        Me.MainSplitter = New System.Windows.Forms.SplitContainer()
        Me.Panel112 = New Controls.PanelNC()
        Me.CheckBox26 = New Controls.CheckBoxNC()
        Me.CheckBox15 = New Controls.CheckBoxNC()
        Me.CheckBox32 = New Controls.CheckBoxNC()
        Me.CheckBox7Alt = New Controls.CheckBoxNC()
        Me.CheckBox7 = New Controls.CheckBoxNC()
        Me.CheckBox01 = New Controls.CheckBoxNC()
        Me.CheckBox06 = New Controls.CheckBoxNC()
        Me.CheckBox35 = New Controls.CheckBoxNC()
        Me.TextBoxNcSlot89 = New Controls.TextBoxNC()
        Me.TextBox12 = New Controls.TextBoxNC()
        Me.PanelNcSlot3 = New Controls.PanelNC()
        Me.TextBoxNcSlot17 = New Controls.TextBoxNC()
        Me.TextBoxNcSlot9 = New Controls.TextBoxNC()
        Me.TextBoxNcSlot13 = New Controls.TextBoxNC()
        Me.TextBoxNcSlot5 = New Controls.TextBoxNC()
        Me.SplitButtonSlot19 = New Controls.SplitButton()
        Me.SplitButtonSlot20 = New Controls.SplitButton()
        Me.PanelNcSlot41 = New Controls.PanelNC()
        Me.TextBoxNcSlot45 = New Controls.TextBoxNC()
        Me.TextBoxNcSlot49 = New Controls.TextBoxNC()
        Me.TextBoxNcSlot47 = New Controls.TextBoxNC()
        Me.ComboBox5 = New Controls.ComboBoxNC()
        Me.Panel103 = New Controls.PanelNC()
        Me.Panel6 = New Global.Controls.PanelNC()
        Me.CheckBox34 = New Controls.CheckBoxNC()
        Me.CheckBox52 = New Controls.CheckBoxNC()
        Me.CheckBox43 = New Controls.CheckBoxNC()
        Me.CheckBox8Alt = New Controls.CheckBoxNC()
        Me.CheckBox8 = New Controls.CheckBoxNC()
        Me.CheckBox72 = New Controls.CheckBoxNC()
        Me.CheckBox6Alt = New Controls.CheckBoxNC()
        Me.CheckBox6 = New Controls.CheckBoxNC()
        Me.TextBox01 = New Controls.TextBoxNC()
        Me.CheckBox25 = New Controls.CheckBoxNC()
        Me.CheckBox4Alt = New Controls.CheckBoxNC()
        Me.CheckBox4 = New Controls.CheckBoxNC()
        Me.TextBox2 = New Controls.TextBoxNC()
        Me.Panel15 = New Controls.PanelNC()
        Me.CheckBox42 = New Controls.CheckBoxNC()
        Me.CheckBox3Alt = New Controls.CheckBoxNC()
        Me.CheckBox3 = New Controls.CheckBoxNC()
        Me.CheckBox9Alt = New Controls.CheckBoxNC()
        Me.CheckBox9 = New Controls.CheckBoxNC()
        Me.CheckBox2Alt = New Controls.CheckBoxNC()
        Me.CheckBox2 = New Controls.CheckBoxNC()
        Me.CheckBox13Alt = New Controls.CheckBoxNC()
        Me.CheckBox13 = New Controls.CheckBoxNC()
        Me.CheckBox02 = New Controls.CheckBoxNC()
        Me.CheckBox5Alt = New Controls.CheckBoxNC()
        Me.CheckBox5 = New Controls.CheckBoxNC()
        Me.TextBox13 = New Controls.TextBoxNC()
        Me.TextBox3 = New Controls.TextBoxNC()
        Me.Panel23 = New Controls.PanelNC()
        Me.CheckBox27 = New Controls.CheckBoxNC()
        Me.CheckBox14 = New Controls.CheckBoxNC()
        Me.CheckBox24 = New Controls.CheckBoxNC()
        Me.CheckBox05 = New Controls.CheckBoxNC()
        Me.TextBox22 = New Controls.TextBoxNC()
        Me.TextBox1 = New Controls.TextBoxNC()
        Me.CheckBox03 = New Controls.CheckBoxNC()
        Me.CheckBox62 = New Controls.CheckBoxNC()
        Me.PanelNcSlot63 = New Controls.PanelNC()
        Me.TextBoxNcSlot73 = New Controls.TextBoxNC()
        Me.TextBoxNcSlot69 = New Controls.TextBoxNC()
        Me.NcPanel = New Controls.PanelNC()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.Panel54 = New Controls.PanelNC()
        Me.Panel54Read = New Controls.PanelNC()
        Me.Label48 = New Global.Controls.LabelNC()
        Me.Panel78 = New Controls.PanelNC()
        Me.Label26 = New Controls.LabelNC()
        Me.Label102 = New Global.Controls.LabelNC()
        Me.ListBox50 = New Controls.ListBoxNC()
        Me.ListBox36 = New Controls.ListBoxNC()
        Me.ListBox2 = New Controls.ListBoxNC()
        Me.ListBox1 = New Controls.ListBoxNC()
        Me.AltBlueBorderPanel = New Controls.PanelBlueBorder()
        Me.Button01 = New Controls.ButtonNC()
        Me.ButtonOrange12 = New Controls.ButtonOrange()
        Me.FourthNcPanel = New Controls.PanelNC()
        Me.Panel142 = New Controls.PanelNC()
        Me.Panel184 = New Controls.PanelNC()
        Me.Panel22 = New Controls.PanelNC()
        Me.HeadingUnderline4 = New Global.Controls.HeadingUnderline()
        Me.HeadingUnderline52 = New Global.Controls.HeadingUnderline()
        Me.Label46 = New Global.Controls.LabelNC()
        Me.Panel74 = New Controls.PanelNC()
        Me.Panel19 = New Controls.PanelNC()
        Me.SecondarySplitter = New System.Windows.Forms.SplitContainer()
        Me.PrintButtonAlt = New Controls.ButtonNC()
        Me.GridCheckBoxAlt = New Controls.CheckBoxNC()
        Me.GridCheckBox = New Controls.CheckBoxNC()
        Me.LegendPanel = New Controls.PanelNC()
        Me.LegendPanel2 = New Controls.PanelNC()
        Me.AutoScaleCheckBox = New Controls.CheckBoxNC()
        Me.ButtonsPanel = New Controls.PanelNC()
        Me.EnableCheckBox = New Controls.CheckBoxNC()
        Me.DetailsPanel = New Controls.PanelNC()
        Me.CheckBoxNC5 = New Controls.CheckBoxNC()
        Me.PanelNC12 = New Controls.PanelNC()
        Me.CheckBoxNC4 = New Controls.CheckBoxNC()
        Me.PreviewPanel = New Controls.PanelNC()
        Me.FooterPanel2 = New Controls.PanelNC()
        Me.CheckBoxNC3 = New Controls.CheckBoxNC()
        Me.DetailPanel = New Controls.PanelNC()
        Me.CheckBoxNC7 = New Controls.CheckBoxNC()
        Me.PanelNC13 = New Global.Controls.PanelNC()
        Me.CheckBoxNC6 = New Controls.CheckBoxNC()
        Me.FilterPanel = New Controls.PanelNC()
        Me.Panel172 = New Controls.PanelNC()
        Me.Panel16 = New Global.Controls.PanelNC()
        Me.Panel162 = New Controls.PanelNC()
        Me.Panel1 = New Controls.PanelNC()
        Me.OptionsPanel2 = New Controls.PanelNC()
        Me.OptionsPanel = New Controls.PanelNC()
        Me.ScatterPanel = New Controls.PanelNC()
        Me.HeaderPanel = New Controls.PanelNC()
        Me.CheckBox22 = New Controls.CheckBoxNC()
        Me.Panel132 = New Controls.PanelNC()
        Me.Panel133 = New Controls.PanelNC()
        Me.CheckBox16 = New Controls.CheckBoxNC()
        Me.Panel113 = New Controls.PanelNC()
        Me.Panel11 = New Global.Controls.PanelNC()
        Me.CheckBox10 = New Controls.CheckBoxNC()
        Me.Panel21 = New Global.Controls.PanelNC()
        Me.Panel213 = New Controls.PanelNC()
        Me.Panel193 = New Controls.PanelNC()
        Me.Panel123 = New Controls.PanelNC()
        Me.Panel124 = New Controls.PanelNC()
        Me.CheckBox1Alt = New Controls.CheckBoxNC()
        Me.CheckBox1 = New Controls.CheckBoxNC()
        Me.Panel102 = New Controls.PanelNC()
        Me.Panel104 = New Controls.PanelNC()
        Me.CheckBox12Alt = New Controls.CheckBoxNC()
        Me.CheckBox12 = New Controls.CheckBoxNC()
        Me.Panel202 = New Controls.PanelNC()
        Me.Panel20 = New Controls.PanelNC()
        Me.CheckBox11 = New Controls.CheckBoxNC()
        Me.Panel18 = New Controls.PanelNC()
        Me.CheckBoxSlot9 = New Controls.CheckBoxNC()
        Me.Panel24 = New Controls.PanelNC()
        Me.CheckBoxSlot8 = New Controls.CheckBoxNC()
        Me.Panel194 = New Controls.PanelNC()
        Me.Panel111 = New Controls.PanelNC()
        Me.CheckBoxSlot26 = New Controls.CheckBoxNC()
        Me.Panel183 = New Controls.PanelNC()
        Me.CheckBoxSlot25 = New Controls.CheckBoxNC()
        Me.Panel173 = New Controls.PanelNC()
        Me.Panel44 = New Global.Controls.PanelNC()
        Me.Panel46 = New Global.Controls.PanelNC()
        Me.CheckBox23 = New Controls.CheckBoxNC()
        Me.Panel36 = New Controls.PanelNC()
        Me.Panel35 = New Controls.PanelNC()
        Me.CheckBox36 = New Controls.CheckBoxNC()
        Me.Panel163 = New Controls.PanelNC()
        Me.CheckBox45 = New Controls.CheckBoxNC()
        Me.Panel153 = New Controls.PanelNC()
        Me.CheckBoxNc01 = New Controls.CheckBoxNC()
        Me.FifthNcPanel = New Controls.PanelNC()
        Me.CheckBoxSlot23 = New Controls.CheckBoxNC()
        Me.Panel4 = New Controls.PanelNC()
        Me.Panel42 = New Global.Controls.PanelNC()
        Me.CheckBoxNC12 = New Controls.CheckBoxNC()
        Me.Panel52 = New Controls.PanelNC()
        Me.CheckBoxNC1 = New Controls.CheckBoxNC()
        Me.CheckBoxSlot24 = New Controls.CheckBoxNC()
        Me.Panel32 = New Controls.PanelNC()
        Me.Panel33 = New Controls.PanelNC()
        Me.CheckBoxNC22 = New Controls.CheckBoxNC()
        Me.Panel29 = New Controls.PanelNC()
        Me.Panel210 = New Controls.PanelNC()
        Me.CheckBoxNC2 = New Controls.CheckBoxNC()
        Me.CheckBoxSlot18 = New Controls.CheckBoxNC()
        Me.Panel12 = New Global.Controls.PanelNC()
        Me.Panel122 = New Controls.PanelNC()
        Me.CheckBoxSlot19 = New Controls.CheckBoxNC()
        Me.Panel13 = New Global.Controls.PanelNC()
        Me.Panel134 = New Controls.PanelNC()
        Me.CheckBoxSlot20 = New Controls.CheckBoxNC()
        Me.CheckBoxSlot21 = New Controls.CheckBoxNC()
        Me.Panel10 = New Global.Controls.PanelNC()
        Me.CheckBoxSlot22 = New Controls.CheckBoxNC()
        Me.Panel65 = New Controls.PanelNC()
        Me.CheckBoxNC9 = New Controls.CheckBoxNC()
        Me.Panel93 = New Controls.PanelNC()
        Me.Panel92 = New Controls.PanelNC()
        Me.CheckBoxNC8 = New Controls.CheckBoxNC()
        Me.Panel85 = New Controls.PanelNC()
        Me.Panel73 = New Controls.PanelNC()
        Me.Panel76 = New Controls.PanelNC()
        Me.CheckBoxSlot10 = New Controls.CheckBoxNC()
        Me.Panel232 = New Controls.PanelNC()
        Me.CheckBoxSlot11 = New Controls.CheckBoxNC()
        Me.Panel222 = New Controls.PanelNC()
        Me.CheckBoxSlot14 = New Controls.CheckBoxNC()
        Me.Panel152 = New Controls.PanelNC()
        Me.CheckBoxSlot16 = New Controls.CheckBoxNC()
        Me.Panel14 = New Global.Controls.PanelNC()
        Me.Panel143 = New Controls.PanelNC()
        Me.CheckBoxSlot15 = New Controls.CheckBoxNC()
        Me.Panel27 = New Controls.PanelNC()
        Me.CheckBoxSlot13 = New Controls.CheckBoxNC()
        Me.Panel26 = New Controls.PanelNC()
        Me.CheckBoxSlot12 = New Controls.CheckBoxNC()
        Me.Panel252 = New Controls.PanelNC()
        Me.Panel25 = New Controls.PanelNC()
        Me.CheckBoxSlot17 = New Controls.CheckBoxNC()
        Me.Panel28 = New Controls.PanelNC()
        Me.Panel282 = New Controls.PanelNC()
        Me.CheckBoxNc15 = New Controls.CheckBoxNC()
        Me.CheckBox17 = New Controls.CheckBoxNC()
        Me.Panel052 = New Controls.PanelNC()
        Me.Panel053 = New Controls.PanelNC()
        Me.CheckBox07 = New Controls.CheckBoxNC()
        Me.Panel062 = New Controls.PanelNC()
        Me.PanelNC72 = New Global.Controls.PanelNC()
        Me.PanelNC8 = New Global.Controls.PanelNC()
        Me.Panel2 = New Global.Controls.PanelNC()
        Me.Panel34 = New Controls.PanelNC()
        Me.Panel43 = New Global.Controls.PanelNC()
        Me.Panel53 = New Controls.PanelNC()
        Me.Panel55 = New Controls.PanelNC()
        Me.Panel83 = New Controls.PanelNC()
        Me.Panel110 = New Controls.PanelNC()
        Me.CheckBox04 = New Controls.CheckBoxNC()
        Me.Panel02 = New Controls.PanelNC()
        Me.Panel72 = New Controls.PanelNC()
        Me.Panel022 = New Controls.PanelNC()
        Me.Panel45 = New Global.Controls.PanelNC()
        Me.Panel47 = New Global.Controls.PanelNC()
        Me.Panel56 = New Controls.PanelNC()
        Me.Panel3 = New Controls.PanelNC()
        Me.Panel01 = New Controls.PanelNC()
        Me.Panel9 = New Global.Controls.PanelNC()
        Me.Panel04 = New Controls.PanelNC()
        Me.Panel042 = New Controls.PanelNC()
        Me.Panel8 = New Global.Controls.PanelNC()
        Me.Panel7 = New Global.Controls.PanelNC()
        Me.Panel62 = New Controls.PanelNC()
        Me.Panel64 = New Controls.PanelNC()
        Me.Panel192 = New Controls.PanelNC()
        Me.CheckBox44 = New Controls.CheckBoxNC()
        Me.Panel182 = New Controls.PanelNC()
        Me.Panel17 = New Controls.PanelNC()
        Me.Panel174 = New Controls.PanelNC()
        Me.CheckBox18 = New Controls.CheckBoxNC()
        Me.Panel032 = New Controls.PanelNC()
        Me.Panel03 = New Controls.PanelNC()
        Me.CheckBoxNc16 = New Controls.CheckBoxNC()
        Me.Panel07 = New Controls.PanelNC()
        Me.CheckBoxNc17 = New Controls.CheckBoxNC()
        Me.Panel06 = New Controls.PanelNC()
        Me.CheckBoxSlot3 = New Controls.CheckBoxNC()
        Me.Panel05 = New Controls.PanelNC()
        Me.CheckBoxSlot2 = New Controls.CheckBoxNC()
        Me.TrendCheckBox = New Controls.CheckBoxNC()
        Me.LabelCheckBox = New Controls.CheckBoxNC()
        Me.Panel09 = New Controls.PanelNC()
        Me.LegendCheckBox = New Controls.CheckBoxNC()
        Me.Panel08 = New Controls.PanelNC()
        Me.CheckBoxNc02 = New Controls.CheckBoxNC()
        Me.PanelNC11 = New Controls.PanelNC()
        Me.CheckBoxNc10 = New Controls.CheckBoxNC()
        Me.PanelNC10 = New Global.Controls.PanelNC()
        Me.CheckBoxNc09 = New Controls.CheckBoxNC()
        Me.PanelNC9 = New Controls.PanelNC()
        Me.CheckBoxNc08 = New Controls.CheckBoxNC()
        Me.PanelNC82 = New Global.Controls.PanelNC()
        Me.CheckBoxNc07 = New Controls.CheckBoxNC()
        Me.PanelNC7 = New Global.Controls.PanelNC()
        Me.CheckBoxNc06 = New Controls.CheckBoxNC()
        Me.PanelNC6 = New Controls.PanelNC()
        Me.CheckBoxNc05 = New Controls.CheckBoxNC()
        Me.PanelNC52 = New Global.Controls.PanelNC()
        Me.CheckBoxNc04 = New Controls.CheckBoxNC()
        Me.PanelNC4 = New Global.Controls.PanelNC()
        Me.CheckBoxNc03 = New Controls.CheckBoxNC()
        Me.PanelNC3 = New Global.Controls.PanelNC()
        Me.PanelNC32 = New Global.Controls.PanelNC()
        Me.CheckBoxSlot28 = New Controls.CheckBoxNC()
        Me.PanelNC22 = New Global.Controls.PanelNC()
        Me.CheckBoxSlot27 = New Controls.CheckBoxNC()
        Me.PanelNC1 = New Global.Controls.PanelNC()
        Me.PanelNC14 = New Global.Controls.PanelNC()
        Me.CheckBox33 = New Controls.CheckBoxNC()
        Me.ShowGridCheckBox = New Controls.CheckBoxNC()
        Me.ShowLegendCheckBox = New Controls.CheckBoxNC()
        Me.CancelButton = New Controls.ButtonOrange()
        Me.RefreshButtonAlt = New Controls.ButtonNC()
        Me.ExportButtonAlt = New Controls.ButtonNC()
        Me.ResetButton = New Controls.ButtonOrange()
        Me.UndoButtonAlt = New Controls.ButtonNC()
        Me.ApplyButtonAlt = New Controls.ButtonNC()
        Me.SaveButtonAlt = New Controls.ButtonNC()
        Me.HelpButtonAlt = New Controls.ButtonNC()
        Me.DefaultButton = New Controls.ButtonNC()
        Me.CloseButton2 = New Controls.ButtonNC()
        Me.BrowseButton = New Controls.ButtonNC()
        Me.Button112 = New Controls.ButtonNC()
        Me.ButtonNc04 = New Controls.ButtonNC()
        Me.ButtonNc06 = New Controls.ButtonNC()
        Me.ButtonSlot5 = New Controls.ButtonNC()
        Me.ButtonNc05 = New Controls.ButtonNC()
        Me.ButtonNc03 = New Controls.ButtonNC()
        Me.Button2Alt = New Controls.ButtonNC()
        Me.ButtonNC7 = New Controls.ButtonNC()
        Me.DismissButton = New Controls.ButtonNC()
        Me.ButtonNC8 = New Controls.ButtonNC()
        Me.ButtonNC1 = New Controls.ButtonNC()
        Me.RedoButton = New Controls.ButtonNC()
        Me.ButtonNC2 = New Controls.ButtonNC()
        Me.ZoomButtonAlt = New Controls.ButtonNC()
        Me.Button14Alt = New Controls.ButtonNC()
        Me.Button12Alt = New Controls.ButtonNC()
        Me.Button35 = New Controls.ButtonNC()
        Me.Button23 = New Controls.ButtonNC()
        Me.Button53 = New Controls.ButtonNC()
        Me.Button73 = New Controls.ButtonNC()
        Me.Button72 = New Controls.ButtonNC()
        Me.Button43 = New Controls.ButtonNC()
        Me.Button64 = New Controls.ButtonNC()
        Me.Button63 = New Controls.ButtonNC()
        Me.Button1Alt = New Controls.ButtonNC()
        Me.Button52 = New Controls.ButtonNC()
        Me.Button42 = New Controls.ButtonNC()
        Me.Button25 = New Controls.ButtonNC()
        Me.Button32 = New Controls.ButtonNC()
        Me.Button111 = New Controls.ButtonNC()
        Me.Button44 = New Controls.ButtonNC()
        Me.Button4Alt = New Controls.ButtonNC()
        Me.Button36 = New Controls.ButtonNC()
        Me.Button65 = New Controls.ButtonNC()
        Me.Button6Alt = New Controls.ButtonNC()
        Me.Button5Alt = New Controls.ButtonNC()
        Me.Button8Alt = New Controls.ButtonNC()
        Me.Button7Alt = New Controls.ButtonNC()
        Me.Button27 = New Controls.ButtonNC()
        Me.Button110 = New Controls.ButtonNC()
        Me.ButtonNC5 = New Controls.ButtonNC()
        Me.ButtonNC6 = New Controls.ButtonNC()
        Me.ButtonNC4 = New Controls.ButtonNC()
        Me.ButtonNC3 = New Controls.ButtonNC()
        Me.ButtonNC10 = New Controls.ButtonNC()
        Me.Button45 = New Controls.ButtonNC()
        Me.ButtonNC9 = New Controls.ButtonNC()
        Me.Button33 = New Controls.ButtonNC()
        Me.Button34 = New Controls.ButtonNC()
        Me.Button11Alt = New Controls.ButtonNC()
        Me.Button122 = New Controls.ButtonNC()
        Me.Button10Alt = New Controls.ButtonNC()
        Me.Button9Alt = New Controls.ButtonNC()
        Me.Button30 = New Controls.ButtonNC()
        Me.Button28Alt = New Controls.ButtonNC()
        Me.Button28 = New Controls.ButtonNC()
        Me.Button142 = New Controls.ButtonNC()
        Me.Button15Alt = New Controls.ButtonNC()
        Me.Button17Alt = New Controls.ButtonNC()
        Me.Button16Alt = New Controls.ButtonNC()
        Me.Button82 = New Controls.ButtonNC()
        Me.ButtonNcSlot43 = New Controls.ButtonNC()
        Me.ButtonNcSlot44 = New Controls.ButtonNC()
        Me.Button55 = New Controls.ButtonNC()
        Me.Button19Alt = New Controls.ButtonNC()
        Me.Button18Alt = New Controls.ButtonNC()
        Me.Button13Alt = New Controls.ButtonNC()
        Me.Button132 = New Controls.ButtonNC()
        Me.ButtonNcSlot21 = New Controls.ButtonNC()
        Me.Button38 = New Controls.ButtonNC()
        Me.ButtonNcSlot39 = New Controls.ButtonNC()
        Me.Button422 = New Controls.ButtonNC()
        Me.ButtonNcSlot61 = New Controls.ButtonNC()
        Me.Button40 = New Controls.ButtonNC()
        Me.Button26 = New Controls.ButtonNC()
        Me.Button62 = New Controls.ButtonNC()
        Me.Button54 = New Controls.ButtonNC()
        Me.Button3Alt = New Controls.ButtonNC()
        Me.ListBox37 = New Controls.ListBoxNC()
        Me.Button322 = New Controls.ButtonNC()
        Me.Button48 = New Controls.ButtonNC()
        Me.ListBox51 = New Controls.ListBoxNC()
        Me.Button46 = New Controls.ButtonNC()
        Me.Button60 = New Controls.ButtonNC()
        Me.Button58 = New Controls.ButtonNC()
        Me.CloseButtonAlt = New Controls.ButtonNC()
        Me.ComboBoxNC1 = New Controls.ComboBoxNC()
        Me.SeriesComboBox = New Controls.ComboBoxNC()
        Me.ComboBoxNC2 = New Controls.ComboBoxNC()
        Me.ScaleComboBox = New Controls.ComboBoxNC()
        Me.ComboBoxSlot4 = New Controls.ComboBoxNC()
        Me.ComboBoxSlot1 = New Controls.ComboBoxNC()
        Me.ComboBoxNc07 = New Controls.ComboBoxNC()
        Me.ComboBoxNc06 = New Controls.ComboBoxNC()
        Me.MarkerBox = New Controls.ComboBoxNC()
        Me.ColorBox = New Controls.ComboBoxNC()
        Me.SeriesBox = New Controls.ComboBoxNC()
        Me.XAxisBox = New Controls.ComboBoxNC()
        Me.ComboBoxNc05 = New Controls.ComboBoxNC()
        Me.ComboBox12 = New Controls.ComboBoxNC()
        Me.ComboBox68 = New Controls.ComboBoxNC()
        Me.ComboBox70 = New Controls.ComboBoxNC()
        Me.ComboBox64 = New Controls.ComboBoxNC()
        Me.ComboBox66 = New Controls.ComboBoxNC()
        Me.ComboBox78 = New Controls.ComboBoxNC()
        Me.ComboBox72 = New Controls.ComboBoxNC()
        Me.ComboBox74 = New Controls.ComboBoxNC()
        Me.ComboBox86 = New Controls.ComboBoxNC()
        Me.ComboBox80 = New Controls.ComboBoxNC()
        Me.ColorComboBox = New Controls.ComboBoxNC()
        Me.SeriesComboBox2 = New Controls.ComboBoxNC()
        Me.StyleComboBox = New Controls.ComboBoxNC()
        Me.FontComboBox = New Controls.ComboBoxNC()
        Me.YAxisComboBox = New Controls.ComboBoxNC()
        Me.ComboBox88 = New Controls.ComboBoxNC()
        Me.XAxisComboBox = New Controls.ComboBoxNC()
        Me.ComboBox90 = New Controls.ComboBoxNC()
        Me.ExportSplitButton = New Controls.SplitButton()
        Me.PrintSplitButton = New Controls.SplitButton()
        Me.MainSplitButton = New Controls.SplitButton()
        Me.SplitButton111 = New Controls.SplitButton()
        Me.SplitButtonSlot7 = New Controls.SplitButton()
        Me.SplitButtonSlot6 = New Controls.SplitButton()
        Me.SplitButton23 = New Controls.SplitButton()
        Me.ResetButton2 = New Controls.ButtonNC()
        Me.SplitButton1Alt = New Controls.SplitButton()
        Me.HelpButton = New Controls.ButtonNC()
        Me.button1 = New Controls.ButtonNC()
        Me.button10 = New Controls.ButtonNC()
        Me.SplitButton1 = New Controls.SplitButton()
        Me.SplitButton2 = New Controls.SplitButton()
        Me.SplitButton3 = New Controls.SplitButton()
        Me.SplitButton4 = New Controls.SplitButton()
        Me.SplitButton5 = New Controls.SplitButton()
        Me.SplitButton6 = New Controls.SplitButton()
        Me.SplitButton7 = New Controls.SplitButton()
        Me.SplitButton8 = New Controls.SplitButton()
        Me.SplitButton9 = New Controls.SplitButton()
        Me.SplitButton10 = New Controls.SplitButton()
        ' The style pickers' handler (ApplyLineFormat) names the line buttons by the setting they serve.
        Me.LineSel1SplitButton = Me.MainSplitButton
        Me.SvgHorzAxis1SplitButton = Me.SplitButton1
        Me.SvgVertAxis1SplitButton = Me.ExportSplitButton
        Me.AxisTopSplitButton = Me.PrintSplitButton
        Me.AxisBottomSplitButton = Me.SplitButton2
        Me.FrameStyleSplitButton = Me.SplitButton1Alt
        Me.LegendFrameSplitButton = Me.SplitButton1Alt
        Me.GridMajorVertLineSplitButton = Me.SplitButton6
        Me.GridMinorVertLineSplitButton = Me.SplitButton5
        Me.GridMajorHorzLineSplitButton = Me.SplitButton10
        Me.GridMinorHorzLineSplitButton = Me.SplitButton9
        Me.Line1VertSelSplitButton = Me.SplitButton4
        Me.Line2VertSelSplitButton = Me.SplitButton3
        Me.Line1HortSelSplitButton = Me.SplitButton8
        Me.Line2HortSelSplitButton = Me.SplitButton7
        Me.Line3SelSplitButton = Me.SplitButtonSlot19
        Me.Line3SelList = Me.CheckedListBox5
        Me.SunSelSplitButton = Me.SplitButton111
        Me.Button2 = New Controls.ButtonNC()
        Me.Button3 = New Controls.ButtonNC()
        Me.Button4 = New Controls.ButtonNC()
        Me.Button5 = New Controls.ButtonNC()
        Me.Button6 = New Controls.ButtonNC()
        Me.Button7 = New Controls.ButtonNC()
        Me.Button8 = New Controls.ButtonNC()
        Me.Button9 = New Controls.ButtonNC()
        Me.Button11 = New Controls.ButtonNC()
        Me.Button12 = New Controls.ButtonNC()
        Me.Button13 = New Controls.ButtonNC()
        Me.Button14 = New Controls.ButtonNC()
        Me.Button15 = New Controls.ButtonNC()
        Me.Button16 = New Controls.ButtonNC()
        Me.Button17 = New Controls.ButtonNC()
        Me.Button18 = New Controls.ButtonNC()
        Me.Button19 = New Controls.ButtonNC()
        Me.Button20 = New Controls.ButtonNC()
        Me.ChartTab = New System.Windows.Forms.TabPage()
        Me.LinearRadio = New Controls.RadioButtonNC()
        Me.LogRadio = New Controls.RadioButtonNC()
        Me.ScaleRadioX = New Controls.RadioButtonNC()
        Me.RadioOption3 = New Controls.RadioButtonNC()
        Me.RadioOption4 = New Controls.RadioButtonNC()
        Me.RadioOption5 = New Controls.RadioButtonNC()
        Me.RadioOption6 = New Controls.RadioButtonNC()
        Me.RadioOption7 = New Controls.RadioButtonNC()
        Me.RadioOption8 = New Controls.RadioButtonNC()
        Me.RadioOption9 = New Controls.RadioButtonNC()
        Me.RadioOption10 = New Controls.RadioButtonNC()
        Me.RadioOption11 = New Controls.RadioButtonNC()
        Me.RadioOption12 = New Controls.RadioButtonNC()
        Me.RadioOption13 = New Controls.RadioButtonNC()
        Me.RadioOption14 = New Controls.RadioButtonNC()
        Me.RadioOption15 = New Controls.RadioButtonNC()
        Me.RadioOption16 = New Controls.RadioButtonNC()
        Me.RadioOption17 = New Controls.RadioButtonNC()
        Me.RadioOption18 = New Controls.RadioButtonNC()
        Me.RadioOption19 = New Controls.RadioButtonNC()
        Me.RadioOption20 = New Controls.RadioButtonNC()
        Me.PreviewShape = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ApplyButton2 = New Controls.ButtonNC()
        Me.AxisPanel = New Controls.PanelNC()
        Me.TitlePanel = New Controls.PanelNC()
        Me.SeriesPanel = New Controls.PanelNC()
        Me.MarkerPanel = New Controls.PanelNC()
        Me.Panel_Buttons = New Global.Controls.PanelNC()
        Me.Btn_Cancel = New Global.Controls.ButtonNC()
        Me.Btn_OK = New Global.Controls.ButtonNC()
        Me.TabButton_7 = New Global.Controls.ButtonOrange()
        Me.TabButton_10 = New Global.Controls.ButtonOrange()
        Me.TabButton_5 = New Global.Controls.ButtonOrange()
        Me.TabButton_4 = New Global.Controls.ButtonOrange()
        Me.TabButton_6 = New Global.Controls.ButtonOrange()
        Me.TabButton_8 = New Global.Controls.ButtonOrange()
        Me.TabButton_9 = New Global.Controls.ButtonOrange()
        Me.TabButton_3 = New Global.Controls.ButtonOrange()
        Me.TabButton_1 = New Global.Controls.ButtonOrange()
        Me.TabButton_2 = New Global.Controls.ButtonOrange()
        Me.TabPage_1 = New System.Windows.Forms.TabPage()
        Me.TabPanel_1 = New Global.Controls.PanelLabelTop()
        Me.TabPage_2 = New System.Windows.Forms.TabPage()
        Me.TabPanel_2 = New Global.Controls.PanelLabelTop()
        Me.TabPage_4 = New System.Windows.Forms.TabPage()
        Me.TabPanel_4 = New Global.Controls.PanelLabelTop()
        Me.TabPage_6 = New System.Windows.Forms.TabPage()
        Me.TabPanel_6 = New Global.Controls.PanelLabelTop()
        Me.TabPage_7 = New System.Windows.Forms.TabPage()
        Me.TabPanel_7 = New Global.Controls.PanelLabelTop()
        Me.TabPage_8 = New System.Windows.Forms.TabPage()
        Me.TabPanel_8 = New Global.Controls.PanelLabelTop()
        Me.TabPage_9 = New System.Windows.Forms.TabPage()
        Me.TabPanel_9 = New Global.Controls.PanelLabelTop()
        Me.TabPage_10 = New System.Windows.Forms.TabPage()
        Me.TabPanel_10 = New Global.Controls.PanelLabelTop()
        Me.TabPage_11 = New System.Windows.Forms.TabPage()
        Me.TabPanel_11 = New Global.Controls.PanelLabelTop()
        Me.TabPage_5 = New System.Windows.Forms.TabPage()
        Me.TabPanel_5 = New Global.Controls.PanelLabelTop()
        Me.TabPage_3 = New System.Windows.Forms.TabPage()
        Me.TabPanel_3 = New Global.Controls.PanelLabelTop()
        Me.CurvedPanel = New Controls.PanelCurvedNC()
        Me.NavButton = New Controls.ButtonNC()
        Me.ContentPanel2 = New Controls.PanelNC()
        Me.ComboBox = New Controls.ComboBoxNC()
        Me.PrimaryButton = New Controls.ButtonNC()
        Me.TitleLabel = New Controls.LabelNC()
        Me.ChartTypeBox = New Controls.ComboBoxNC()
        Me.SaveButton = New Controls.ButtonNC()
        Me.ExportButton = New Controls.ButtonNC()
        Me.ApplyButton = New Controls.ButtonNC()
        Me.CloseButton = New Controls.ButtonNC()
        Me.ClearButton = New Controls.ButtonNC()
        Me.YAxisBox = New Controls.ButtonNC()
        Me.RefreshButton = New Controls.ButtonNC()
        Me.ZoomButton = New Controls.ButtonNC()
        Me.PrintButton = New Controls.ButtonNC()
        Me.UndoButton = New Controls.ButtonNC()
        Me.NextButton = New Controls.ButtonNC()
        Me.SuspendLayout()
        Me.MainSplitter.Name = "MainSplitter"
        Me.MainSplitter.Dock = DockStyle.Fill
        Me.MainSplitter.Size = New System.Drawing.Size(1000, 700)
        Me.MainSplitter.SplitterDistance = 700
        Me.Controls.Add(Me.MainSplitter)
        AddHandler Me.MainSplitter.SplitterMoved, AddressOf SplitterMoved
        Me.AltBlueBorderPanel.Name = "AltBlueBorderPanel"
        Me.AltBlueBorderPanel.Dock = DockStyle.Fill
        Me.MainSplitter.Panel1.Controls.Add(Me.AltBlueBorderPanel)
        Me.NcPanel.Name = "NcPanel"
        Me.NcPanel.Dock = DockStyle.Left
        Me.NcPanel.Width = 150
        Me.MainSplitter.Panel1.Controls.Add(Me.NcPanel)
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
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Dock = DockStyle.Fill
        Me.FooterPanel.AutoScroll = True
        Me.MainSplitter.Panel2.Controls.Add(Me.FooterPanel)
        Me.PreviewBox.Name = "PreviewBox"
        Me.FooterPanel.Controls.Add(Me.PreviewBox)
        Me.Worker.WorkerSupportsCancellation = True
        AddHandler Me.Worker.DoWork, AddressOf OnPlotDoWork
        AddHandler Me.Worker.RunWorkerCompleted, AddressOf OnPlotCompleted
        Me.ChartTab.Name = "ChartTab"
        Me.PreviewShape.Name = "PreviewShape"
        Me.ButtonOrange12.Name = "ButtonOrange12"
        Me.ButtonOrange12.Text = "ButtonOrange12"
        Me.ButtonOrange12.Dock = DockStyle.Top
        Me.ButtonOrange12.Height = 28
        Me.NcPanel.Controls.Add(Me.ButtonOrange12)
        Me.TabButton_10.Name = "TabButton_10"
        Me.TabButton_10.Text = "TabButton_10"
        Me.TabButton_10.Dock = DockStyle.Top
        Me.TabButton_10.Height = 28
        Me.NcPanel.Controls.Add(Me.TabButton_10)
        Me.TabButton_9.Name = "TabButton_9"
        Me.TabButton_9.Text = "TabButton_9"
        Me.TabButton_9.Dock = DockStyle.Top
        Me.TabButton_9.Height = 28
        Me.NcPanel.Controls.Add(Me.TabButton_9)
        Me.TabButton_8.Name = "TabButton_8"
        Me.TabButton_8.Text = "TabButton_8"
        Me.TabButton_8.Dock = DockStyle.Top
        Me.TabButton_8.Height = 28
        Me.NcPanel.Controls.Add(Me.TabButton_8)
        Me.TabButton_7.Name = "TabButton_7"
        Me.TabButton_7.Text = "TabButton_7"
        Me.TabButton_7.Dock = DockStyle.Top
        Me.TabButton_7.Height = 28
        Me.NcPanel.Controls.Add(Me.TabButton_7)
        Me.TabButton_6.Name = "TabButton_6"
        Me.TabButton_6.Text = "TabButton_6"
        Me.TabButton_6.Dock = DockStyle.Top
        Me.TabButton_6.Height = 28
        Me.NcPanel.Controls.Add(Me.TabButton_6)
        Me.TabButton_5.Name = "TabButton_5"
        Me.TabButton_5.Text = "TabButton_5"
        Me.TabButton_5.Dock = DockStyle.Top
        Me.TabButton_5.Height = 28
        Me.NcPanel.Controls.Add(Me.TabButton_5)
        Me.TabButton_4.Name = "TabButton_4"
        Me.TabButton_4.Text = "TabButton_4"
        Me.TabButton_4.Dock = DockStyle.Top
        Me.TabButton_4.Height = 28
        Me.NcPanel.Controls.Add(Me.TabButton_4)
        Me.TabButton_3.Name = "TabButton_3"
        Me.TabButton_3.Text = "TabButton_3"
        Me.TabButton_3.Dock = DockStyle.Top
        Me.TabButton_3.Height = 28
        Me.NcPanel.Controls.Add(Me.TabButton_3)
        Me.TabButton_2.Name = "TabButton_2"
        Me.TabButton_2.Text = "TabButton_2"
        Me.TabButton_2.Dock = DockStyle.Top
        Me.TabButton_2.Height = 28
        Me.NcPanel.Controls.Add(Me.TabButton_2)
        Me.TabButton_1.Name = "TabButton_1"
        Me.TabButton_1.Text = "TabButton_1"
        Me.TabButton_1.Dock = DockStyle.Top
        Me.TabButton_1.Height = 28
        Me.NcPanel.Controls.Add(Me.TabButton_1)
        ' Only the selected side button is a tab stop (the selection handler moves it), so Tab leaves the column and Up and Down move the selection.
        For Each sideButton As Control In Me.NcPanel.Controls : sideButton.TabStop = False : Next
        Me.Panel_Buttons.Name = "Panel_Buttons"
        Me.Panel_Buttons.Dock = DockStyle.Bottom
        Me.Panel_Buttons.Size = New System.Drawing.Size(1000, 36)
        Me.Controls.Add(Me.Panel_Buttons)
        Me.Btn_OK.Name = "Btn_OK"
        Me.Btn_OK.Text = "Btn_OK"
        Me.Btn_OK.Location = New System.Drawing.Point(780, 5)
        Me.Btn_OK.Size = New System.Drawing.Size(100, 26)
        AddHandler Me.Btn_OK.Click, AddressOf OkClick
        Me.Panel_Buttons.Controls.Add(Me.Btn_OK)
        Me.Btn_Cancel.Name = "Btn_Cancel"
        Me.Btn_Cancel.Text = "Btn_Cancel"
        Me.Btn_Cancel.Location = New System.Drawing.Point(886, 5)
        Me.Btn_Cancel.Size = New System.Drawing.Size(100, 26)
        AddHandler Me.Btn_Cancel.Click, AddressOf CancelClick
        Me.Panel_Buttons.Controls.Add(Me.Btn_Cancel)
        Me.Btn_Help = New Global.Controls.ButtonOrange()
        Me.Btn_Help.Name = "Btn_Help"
        Me.Btn_Help.Image = Global.Charting.ImageResources.Help_Small
        Me.Btn_Help.Location = New System.Drawing.Point(748, 5)
        Me.Btn_Help.Size = New System.Drawing.Size(26, 26)
        AddHandler Me.Btn_Help.Click, AddressOf ShowHelp
        Me.Panel_Buttons.Controls.Add(Me.Btn_Help)
        Me.Btn_PDF = New Global.Controls.ButtonOrange()
        Me.Btn_PDF.Name = "Btn_PDF"
        Me.Btn_PDF.Image = Global.Charting.ImageResources.HelpPDF_Small
        Me.Btn_PDF.Location = New System.Drawing.Point(716, 5)
        Me.Btn_PDF.Size = New System.Drawing.Size(26, 26)
        AddHandler Me.Btn_PDF.Click, AddressOf ShowMessage
        Me.Panel_Buttons.Controls.Add(Me.Btn_PDF)
        ' The PDF button stands left of Help: Tab takes it first, as in the chi-square window's help pair.
        Me.Btn_PDF.TabIndex = 2 : Me.Btn_Help.TabIndex = 3
        ' The code places the window narrower than this layout (957 by default, 618 at least): the buttons keep to its right edge.
        For Each button As Control In Me.Panel_Buttons.Controls : button.Anchor = AnchorStyles.Top Or AnchorStyles.Right : Next
        ' The settings file's open and save buttons stand at the strip's left.
        Me.Btn_Open = New Global.Controls.ButtonNC()
        Me.Btn_Save = New Global.Controls.ButtonNC()
        PlaceControl(Me.Btn_Open, "Btn_Open", Me.Panel_Buttons, 6, 5, 100, 26)
        PlaceControl(Me.Btn_Save, "Btn_Save", Me.Panel_Buttons, 112, 5, 100, 26)
        AddHandler Me.Btn_Open.Click, AddressOf OpenDataFile
        AddHandler Me.Btn_Save.Click, AddressOf SaveDataFile
        PlaceControl(Me.CheckBoxNc16, "CheckBoxNc16", Me.TabPanel_1, 6, 24, 170, 22)
        PlaceControl(Me.Panel07, "Panel07", Me.TabPanel_1, 6, 52, 548, 56)
        PlaceControl(Me.ComboBoxSlot4, "ComboBoxSlot4", Me.Panel07, 6, 24, 170, 24)
        PlaceControl(Me.CheckBoxNc17, "CheckBoxNc17", Me.TabPanel_1, 6, 114, 170, 22)
        PlaceControl(Me.Panel06, "Panel06", Me.TabPanel_1, 6, 142, 548, 56)
        PlaceControl(Me.ComboBoxSlot1, "ComboBoxSlot1", Me.Panel06, 6, 24, 170, 24)
        PlaceControl(Me.CheckBoxSlot3, "CheckBoxSlot3", Me.TabPanel_1, 6, 204, 170, 22)
        PlaceControl(Me.Panel05, "Panel05", Me.TabPanel_1, 6, 232, 548, 56)
        PlaceControl(Me.ComboBoxNc07, "ComboBoxNc07", Me.Panel05, 6, 24, 170, 24)
        PlaceControl(Me.CheckBoxSlot2, "CheckBoxSlot2", Me.TabPanel_1, 6, 294, 170, 22)
        PlaceControl(Me.Panel042, "Panel042", Me.TabPanel_1, 6, 322, 548, 56)
        PlaceControl(Me.ComboBoxNc06, "ComboBoxNc06", Me.Panel042, 6, 24, 170, 24)
        PlaceControl(Me.TrendCheckBox, "TrendCheckBox", Me.TabPanel_1, 6, 384, 170, 22)
        PlaceControl(Me.Panel03, "Panel03", Me.TabPanel_1, 6, 412, 548, 56)
        PlaceControl(Me.MarkerBox, "MarkerBox", Me.Panel03, 6, 24, 170, 24)
        PlaceControl(Me.LabelCheckBox, "LabelCheckBox", Me.TabPanel_1, 6, 474, 170, 22)
        PlaceControl(Me.Panel022, "Panel022", Me.TabPanel_1, 6, 502, 548, 56)
        PlaceControl(Me.ColorBox, "ColorBox", Me.Panel022, 6, 24, 170, 24)
        PlaceControl(Me.GridCheckBox, "GridCheckBox", Me.TabPanel_1, 6, 564, 170, 22)
        PlaceControl(Me.Panel09, "Panel09", Me.TabPanel_1, 6, 592, 548, 56)
        PlaceControl(Me.SeriesBox, "SeriesBox", Me.Panel09, 6, 24, 170, 24)
        PlaceControl(Me.LegendCheckBox, "LegendCheckBox", Me.TabPanel_1, 6, 654, 170, 22)
        PlaceControl(Me.Panel08, "Panel08", Me.TabPanel_1, 6, 682, 548, 56)
        PlaceControl(Me.XAxisBox, "XAxisBox", Me.Panel08, 6, 24, 170, 24)
        PlaceControl(Me.ButtonNc04, "ButtonNc04", Me.Panel07, 182, 24, 100, 26)
        PlaceControl(Me.ButtonNc06, "ButtonNc06", Me.Panel06, 182, 24, 100, 26)
        PlaceControl(Me.ButtonSlot5, "ButtonSlot5", Me.Panel05, 182, 24, 100, 26)
        PlaceControl(Me.ButtonNc05, "ButtonNc05", Me.Panel042, 182, 24, 100, 26)
        PlaceControl(Me.PrintButtonAlt, "PrintButtonAlt", Me.Panel07, 288, 24, 100, 26)
        PlaceControl(Me.CancelButton, "CancelButton", Me.Panel06, 288, 24, 140, 26)
        PlaceControl(Me.RefreshButtonAlt, "RefreshButtonAlt", Me.Panel05, 288, 24, 100, 26)
        PlaceControl(Me.ExportButtonAlt, "ExportButtonAlt", Me.Panel042, 288, 24, 100, 26)
        PlaceControl(Me.NextButton, "NextButton", Me.Panel03, 182, 24, 100, 26)
        PlaceControl(Me.PrintButton, "PrintButton", Me.Panel022, 182, 24, 100, 26)
        PlaceControl(Me.RefreshButton, "RefreshButton", Me.Panel09, 182, 24, 100, 26)
        PlaceControl(Me.ClearButton, "ClearButton", Me.Panel08, 182, 24, 100, 26)
        PlaceControl(Me.UndoButton, "UndoButton", Me.Panel03, 288, 24, 100, 26)
        PlaceControl(Me.ZoomButton, "ZoomButton", Me.Panel022, 288, 24, 100, 26)
        PlaceControl(Me.YAxisBox, "YAxisBox", Me.Panel09, 288, 24, 100, 26)
        PlaceControl(Me.HelpButton, "HelpButton", Me.Panel08, 288, 24, 100, 26)
        PlaceControl(Me.CheckBoxNC5, "CheckBoxNC5", Me.TabPanel_2, 6, 24, 170, 22)
        PlaceControl(Me.PanelNC12, "PanelNC12", Me.TabPanel_2, 182, 24, 170, 90)
        PlaceControl(Me.CheckBoxNC4, "CheckBoxNC4", Me.TabPanel_2, 358, 24, 170, 22)
        PlaceControl(Me.PreviewPanel, "PreviewPanel", Me.TabPanel_2, 6, 120, 170, 88)
        PlaceControl(Me.CheckBox13, "CheckBox13", Me.TabPanel_2, 182, 120, 170, 22)
        PlaceControl(Me.FooterPanel2, "FooterPanel2", Me.TabPanel_2, 358, 120, 170, 88)
        PlaceControl(Me.CheckBoxNC3, "CheckBoxNC3", Me.TabPanel_2, 6, 214, 170, 22)
        PlaceControl(Me.DetailPanel, "DetailPanel", Me.TabPanel_2, 6, 242, 548, 24)
        PlaceControl(Me.PanelNcSlot41, "PanelNcSlot41", Me.TabPanel_2, 12, 272, 522, 56)
        PlaceControl(Me.CheckedListBox7, "CheckedListBox7", Me.TabPanel_2, 12, 362, 200, 86)
        PlaceControl(Me.ButtonNcSlot39, "ButtonNcSlot39", Me.TabPanel_2, 218, 362, 100, 26)
        PlaceControl(Me.Button422, "Button422", Me.TabPanel_2, 218, 394, 100, 26)
        PlaceControl(Me.ComboBoxNC1, "ComboBoxNC1", Me.PanelNC12, 0, 0, 170, 24)
        PlaceControl(Me.SeriesComboBox, "SeriesComboBox", Me.PreviewPanel, 0, 0, 170, 24)
        PlaceControl(Me.ComboBoxNC2, "ComboBoxNC2", Me.FooterPanel2, 0, 0, 170, 24)
        PlaceControl(Me.ScaleComboBox, "ScaleComboBox", Me.DetailPanel, 0, 0, 170, 24)
        PlaceControl(Me.ButtonNC1, "ButtonNC1", Me.PanelNC12, 0, 30, 100, 26)
        PlaceControl(Me.ResetButton, "ResetButton", Me.PanelNC12, 0, 62, 140, 28)
        ' The two orange layout buttons carry an icon, which the Load resizes on a scaled screen (RefreshPlot); the first
        ' commit names none, so each carries a blank one.
        Me.CancelButton.Image = New System.Drawing.Bitmap(16, 16)
        Me.ResetButton.Image = New System.Drawing.Bitmap(16, 16)
        PlaceControl(Me.HelpButtonAlt, "HelpButtonAlt", Me.Panel1, 0, 0, 100, 26)
        PlaceControl(Me.RedoButton, "RedoButton", Me.PreviewPanel, 0, 30, 100, 26)
        PlaceControl(Me.UndoButtonAlt, "UndoButtonAlt", Me.PreviewPanel, 0, 62, 100, 26)
        PlaceControl(Me.DefaultButton, "DefaultButton", Me.OptionsPanel2, 0, 0, 100, 26)
        PlaceControl(Me.ButtonNC2, "ButtonNC2", Me.FooterPanel2, 0, 30, 100, 26)
        PlaceControl(Me.ApplyButtonAlt, "ApplyButtonAlt", Me.FooterPanel2, 0, 62, 100, 26)
        PlaceControl(Me.PrimaryButton, "PrimaryButton", Me.ScatterPanel, 0, 0, 100, 26)
        PlaceControl(Me.ZoomButtonAlt, "ZoomButtonAlt", Me.DetailPanel, 176, 0, 100, 24)
        PlaceControl(Me.SaveButtonAlt, "SaveButtonAlt", Me.DetailPanel, 282, 0, 100, 24)
        PlaceControl(Me.CloseButton2, "CloseButton2", Me.HeaderPanel, 0, 0, 100, 24)
        ' A comment's boxes and text button stand in the panel its tick in the comment list (below them) enables.
        PlaceControl(Me.TextBoxNcSlot45, "TextBoxNcSlot45", Me.PanelNcSlot41, 0, 0, 170, 24)
        PlaceControl(Me.TextBoxNcSlot49, "TextBoxNcSlot49", Me.PanelNcSlot41, 176, 0, 170, 24)
        PlaceControl(Me.TextBoxNcSlot47, "TextBoxNcSlot47", Me.PanelNcSlot41, 352, 0, 170, 24)
        PlaceControl(Me.SpinBoxNcSlot51, "SpinBoxNcSlot51", Me.PanelNcSlot41, 0, 30, 80, 24)
        PlaceControl(Me.SpinBoxNcSlot55, "SpinBoxNcSlot55", Me.PanelNcSlot41, 86, 30, 80, 24)
        PlaceControl(Me.SpinBoxNcSlot57, "SpinBoxNcSlot57", Me.PanelNcSlot41, 172, 30, 80, 24)
        PlaceControl(Me.ButtonNcSlot43, "ButtonNcSlot43", Me.PanelNcSlot41, 258, 29, 100, 26)
        PlaceControl(Me.ComboBox52, "ComboBox52", Me.TabPanel_2, 270, 424, 170, 24)
        PlaceControl(Me.ComboBox76Alt, "ComboBox76Alt", Me.TabPanel_2, 12, 454, 170, 24)
        ' An axis pair's log format and log base boxes stand in the panel its scale list enables for a log scale.
        PlaceControl(Me.Panel54Read, "Panel54Read", Me.TabPanel_2, 188, 454, 170, 56)
        PlaceControl(Me.ComboBox60, "ComboBox60", Me.Panel54Read, 0, 0, 170, 24)
        PlaceControl(Me.ComboBox58, "ComboBox58", Me.Panel54Read, 0, 30, 170, 24)
        PlaceControl(Me.Panel78, "Panel78", Me.TabPanel_2, 364, 454, 170, 56)
        PlaceControl(Me.ComboBox84Alt, "ComboBox84Alt", Me.Panel78, 0, 0, 170, 24)
        PlaceControl(Me.ComboBox82Alt, "ComboBox82Alt", Me.Panel78, 0, 30, 170, 24)
        PlaceControl(Me.ComboBox66, "ComboBox66", Me.TabPanel_2, 12, 484, 170, 24)
        PlaceControl(Me.ComboBox70, "ComboBox70", Me.TabPanel_2, 12, 514, 170, 24)
        PlaceControl(Me.ComboBox64, "ComboBox64", Me.TabPanel_2, 188, 514, 170, 24)
        PlaceControl(Me.ComboBox68, "ComboBox68", Me.TabPanel_2, 364, 514, 170, 24)
        PlaceControl(Me.ComboBox74, "ComboBox74", Me.TabPanel_2, 12, 544, 170, 24)
        PlaceControl(Me.ComboBox78, "ComboBox78", Me.TabPanel_2, 188, 544, 170, 24)
        PlaceControl(Me.ComboBox72, "ComboBox72", Me.TabPanel_2, 364, 544, 170, 24)
        PlaceControl(Me.ComboBox76, "ComboBox76", Me.TabPanel_2, 12, 574, 170, 24)
        PlaceControl(Me.ComboBox80, "ComboBox80", Me.TabPanel_2, 188, 574, 170, 24)
        PlaceControl(Me.ComboBox82, "ComboBox82", Me.TabPanel_2, 364, 574, 170, 24)
        PlaceControl(Me.ComboBox86, "ComboBox86", Me.TabPanel_2, 12, 604, 170, 24)
        PlaceControl(Me.ComboBox84, "ComboBox84", Me.TabPanel_2, 188, 604, 170, 24)
        PlaceControl(Me.CheckBoxNC7, "CheckBoxNC7", Me.TabPanel_2, 6, 672, 170, 22)
        PlaceControl(Me.PanelNC13, "PanelNC13", Me.TabPanel_2, 182, 672, 170, 24)
        PlaceControl(Me.CheckBoxNC6, "CheckBoxNC6", Me.TabPanel_2, 358, 672, 170, 22)
        PlaceControl(Me.FilterPanel, "FilterPanel", Me.TabPanel_2, 6, 702, 170, 24)
        PlaceControl(Me.CheckBox6, "CheckBox6", Me.TabPanel_2, 182, 702, 170, 22)
        PlaceControl(Me.Panel172, "Panel172", Me.TabPanel_2, 358, 702, 170, 24)
        PlaceControl(Me.CheckBox5, "CheckBox5", Me.TabPanel_2, 6, 732, 170, 22)
        PlaceControl(Me.Panel16, "Panel16", Me.TabPanel_2, 6, 760, 548, 24)
        PlaceControl(Me.SplitButton1, "SplitButton1", Me.PanelNC13, 0, 0, 100, 24)
        PlaceControl(Me.ExportSplitButton, "ExportSplitButton", Me.FilterPanel, 0, 0, 100, 24)
        PlaceControl(Me.PrintSplitButton, "PrintSplitButton", Me.Panel172, 0, 0, 100, 24)
        PlaceControl(Me.SplitButton2, "SplitButton2", Me.Panel16, 0, 0, 100, 24)
        PlaceControl(Me.Button30, "Button30", Me.TabPanel_2, 436, 784, 100, 26)
        PlaceControl(Me.Button28Alt, "Button28Alt", Me.TabPanel_2, 12, 816, 100, 26)
        PlaceControl(Me.CheckBox4, "CheckBox4", Me.TabPanel_2, 6, 856, 170, 22)
        PlaceControl(Me.Panel1, "Panel1", Me.TabPanel_2, 182, 856, 170, 88)
        PlaceControl(Me.CheckBox3, "CheckBox3", Me.TabPanel_2, 358, 856, 170, 22)
        PlaceControl(Me.OptionsPanel2, "OptionsPanel2", Me.TabPanel_2, 6, 950, 170, 88)
        PlaceControl(Me.CheckBox8, "CheckBox8", Me.TabPanel_2, 182, 950, 170, 22)
        PlaceControl(Me.ScatterPanel, "ScatterPanel", Me.TabPanel_2, 358, 950, 170, 88)
        PlaceControl(Me.CheckBox7, "CheckBox7", Me.TabPanel_2, 6, 1044, 170, 22)
        PlaceControl(Me.HeaderPanel, "HeaderPanel", Me.TabPanel_2, 6, 1072, 548, 24)
        PlaceControl(Me.ButtonNC7, "ButtonNC7", Me.Panel1, 0, 32, 100, 26)
        PlaceControl(Me.DismissButton, "DismissButton", Me.OptionsPanel2, 0, 32, 100, 26)
        PlaceControl(Me.SaveButton, "SaveButton", Me.ScatterPanel, 0, 32, 100, 26)
        PlaceControl(Me.ButtonNC8, "ButtonNC8", Me.HeaderPanel, 106, 0, 100, 24)
        PlaceControl(Me.ComboBoxNC3, "ComboBoxNC3", Me.Panel1, 0, 64, 170, 24)
        PlaceControl(Me.UnitComboBox, "UnitComboBox", Me.OptionsPanel2, 0, 64, 170, 24)
        PlaceControl(Me.ChartTypeBox, "ChartTypeBox", Me.ScatterPanel, 0, 64, 170, 24)
        PlaceControl(Me.ComboBoxNC4, "ComboBoxNC4", Me.HeaderPanel, 212, 0, 170, 24)
        PlaceControl(Me.CheckBox22, "CheckBox22", Me.TabPanel_2, 6, 1196, 170, 22)
        PlaceControl(Me.Panel132, "Panel132", Me.TabPanel_2, 182, 1196, 170, 24)
        PlaceControl(Me.CheckBox16, "CheckBox16", Me.TabPanel_2, 358, 1196, 170, 22)
        PlaceControl(Me.Panel113, "Panel113", Me.TabPanel_2, 6, 1226, 170, 24)
        PlaceControl(Me.CheckBox2, "CheckBox2", Me.TabPanel_2, 182, 1226, 170, 22)
        PlaceControl(Me.Panel123, "Panel123", Me.TabPanel_2, 358, 1226, 170, 24)
        PlaceControl(Me.CheckBox1, "CheckBox1", Me.TabPanel_2, 6, 1256, 170, 22)
        PlaceControl(Me.Panel102, "Panel102", Me.TabPanel_2, 182, 1256, 170, 24)
        PlaceControl(Me.CheckBox10, "CheckBox10", Me.TabPanel_2, 358, 1256, 170, 22)
        PlaceControl(Me.Panel21, "Panel21", Me.TabPanel_2, 6, 1286, 170, 24)
        PlaceControl(Me.CheckBox9, "CheckBox9", Me.TabPanel_2, 182, 1286, 170, 22)
        PlaceControl(Me.Panel193, "Panel193", Me.TabPanel_2, 358, 1286, 170, 24)
        PlaceControl(Me.CheckBox12, "CheckBox12", Me.TabPanel_2, 6, 1316, 170, 22)
        PlaceControl(Me.Panel202, "Panel202", Me.TabPanel_2, 182, 1316, 170, 24)
        PlaceControl(Me.CheckBox11, "CheckBox11", Me.TabPanel_2, 358, 1316, 170, 22)
        PlaceControl(Me.Panel18, "Panel18", Me.TabPanel_2, 6, 1346, 548, 24)
        PlaceControl(Me.ButtonNC5, "ButtonNC5", Me.Panel132, 0, 0, 100, 24)
        PlaceControl(Me.ButtonNC6, "ButtonNC6", Me.Panel123, 0, 0, 100, 24)
        PlaceControl(Me.ResetButton2, "ResetButton2", Me.Panel113, 0, 0, 100, 24)
        PlaceControl(Me.ExportButton, "ExportButton", Me.Panel102, 0, 0, 100, 24)
        PlaceControl(Me.ButtonNC4, "ButtonNC4", Me.Panel21, 0, 0, 100, 24)
        PlaceControl(Me.ButtonNC3, "ButtonNC3", Me.Panel202, 0, 0, 100, 24)
        PlaceControl(Me.CloseButton, "CloseButton", Me.Panel193, 0, 0, 100, 24)
        PlaceControl(Me.ApplyButton, "ApplyButton", Me.Panel18, 0, 0, 100, 24)
        PlaceControl(Me.Button22Alt, "Button22Alt", Me.TabPanel_2, 330, 1402, 100, 26)
        PlaceControl(Me.Button24Alt, "Button24Alt", Me.TabPanel_2, 436, 1402, 100, 26)
        PlaceControl(Me.Button50, "Button50", Me.TabPanel_2, 12, 1434, 100, 26)
        PlaceControl(Me.Button06, "Button06", Me.TabPanel_2, 118, 1434, 100, 26)
        ' An extra symbol's place boxes and symbol button stand in the panel its tick in the extra-symbol list (below them) enables.
        PlaceControl(Me.TextBoxNcSlot73, "TextBoxNcSlot73", Me.PanelNcSlot63, 0, 0, 170, 24)
        PlaceControl(Me.TextBoxNcSlot69, "TextBoxNcSlot69", Me.PanelNcSlot63, 176, 0, 170, 24)
        PlaceControl(Me.SplitButtonSlot81, "SplitButtonSlot81", Me.PanelNcSlot63, 352, 0, 100, 26)
        PlaceControl(Me.CheckBoxSlot23, "CheckBoxSlot23", Me.TabPanel_4, 6, 24, 170, 22)
        PlaceControl(Me.Panel4, "Panel4", Me.TabPanel_4, 182, 24, 170, 24)
        PlaceControl(Me.CheckBoxNC12, "CheckBoxNC12", Me.TabPanel_4, 358, 24, 170, 22)
        PlaceControl(Me.Panel52, "Panel52", Me.TabPanel_4, 6, 54, 170, 24)
        PlaceControl(Me.CheckBoxSlot24, "CheckBoxSlot24", Me.TabPanel_4, 182, 54, 170, 22)
        PlaceControl(Me.Panel32, "Panel32", Me.TabPanel_4, 358, 54, 170, 24)
        PlaceControl(Me.CheckBoxNC22, "CheckBoxNC22", Me.TabPanel_4, 6, 84, 170, 22)
        PlaceControl(Me.Panel29, "Panel29", Me.TabPanel_4, 182, 84, 170, 24)
        PlaceControl(Me.CheckBoxSlot22, "CheckBoxSlot22", Me.TabPanel_4, 358, 84, 170, 22)
        PlaceControl(Me.Panel65, "Panel65", Me.TabPanel_4, 6, 114, 170, 24)
        PlaceControl(Me.CheckBoxNC9, "CheckBoxNC9", Me.TabPanel_4, 182, 114, 170, 22)
        PlaceControl(Me.Panel93, "Panel93", Me.TabPanel_4, 358, 114, 170, 24)
        PlaceControl(Me.CheckBoxNC8, "CheckBoxNC8", Me.TabPanel_4, 6, 144, 170, 22)
        PlaceControl(Me.Panel85, "Panel85", Me.TabPanel_4, 182, 144, 170, 24)
        PlaceControl(Me.CheckBox1Alt, "CheckBox1Alt", Me.TabPanel_4, 358, 144, 170, 22)
        PlaceControl(Me.Panel73, "Panel73", Me.TabPanel_4, 6, 174, 170, 24)
        PlaceControl(Me.CheckBoxSlot18, "CheckBoxSlot18", Me.TabPanel_4, 182, 174, 170, 22)
        PlaceControl(Me.Panel12, "Panel12", Me.TabPanel_4, 358, 174, 170, 24)
        PlaceControl(Me.CheckBoxSlot19, "CheckBoxSlot19", Me.TabPanel_4, 6, 204, 170, 22)
        PlaceControl(Me.Panel13, "Panel13", Me.TabPanel_4, 182, 204, 170, 24)
        PlaceControl(Me.CheckBoxSlot20, "CheckBoxSlot20", Me.TabPanel_4, 358, 204, 170, 22)
        PlaceControl(Me.Panel11, "Panel11", Me.TabPanel_4, 6, 234, 170, 24)
        PlaceControl(Me.CheckBoxSlot21, "CheckBoxSlot21", Me.TabPanel_4, 182, 234, 170, 22)
        PlaceControl(Me.Panel104, "Panel104", Me.TabPanel_4, 6, 264, 548, 24)
        PlaceControl(Me.Button11Alt, "Button11Alt", Me.Panel12, 0, 0, 100, 24)
        PlaceControl(Me.Button12Alt, "Button12Alt", Me.Panel13, 0, 0, 100, 24)
        PlaceControl(Me.Button10Alt, "Button10Alt", Me.Panel11, 0, 0, 100, 24)
        PlaceControl(Me.Button9Alt, "Button9Alt", Me.Panel104, 0, 0, 100, 24)
        PlaceControl(Me.ButtonNC10, "ButtonNC10", Me.Panel65, 0, 0, 100, 24)
        PlaceControl(Me.Button45, "Button45", Me.Panel93, 0, 0, 100, 24)
        PlaceControl(Me.ButtonNC9, "ButtonNC9", Me.Panel85, 0, 0, 100, 24)
        PlaceControl(Me.Button33, "Button33", Me.Panel73, 0, 0, 100, 24)
        PlaceControl(Me.Button82, "Button82", Me.Panel4, 0, 0, 100, 24)
        PlaceControl(Me.Button6Alt, "Button6Alt", Me.Panel52, 0, 0, 100, 24)
        PlaceControl(Me.Button72, "Button72", Me.Panel32, 0, 0, 100, 24)
        PlaceControl(Me.Button55, "Button55", Me.Panel29, 0, 0, 100, 24)
        PlaceControl(Me.Button28, "Button28", Me.TabPanel_4, 224, 352, 100, 26)
        PlaceControl(Me.Button26, "Button26", Me.TabPanel_4, 330, 352, 100, 26)
        PlaceControl(Me.Button62, "Button62", Me.TabPanel_4, 436, 352, 100, 26)
        PlaceControl(Me.Button54, "Button54", Me.TabPanel_4, 12, 384, 100, 26)
        PlaceControl(Me.Button4Alt, "Button4Alt", Me.TabPanel_4, 118, 384, 100, 26)
        PlaceControl(Me.Button3Alt, "Button3Alt", Me.TabPanel_4, 224, 384, 100, 26)
        PlaceControl(Me.Button34, "Button34", Me.TabPanel_4, 330, 384, 100, 26)
        PlaceControl(Me.Button322, "Button322", Me.TabPanel_4, 436, 384, 100, 26)
        PlaceControl(Me.Button48, "Button48", Me.TabPanel_4, 12, 416, 100, 26)
        PlaceControl(Me.Button46, "Button46", Me.TabPanel_4, 118, 416, 100, 26)
        PlaceControl(Me.Button60, "Button60", Me.TabPanel_4, 224, 416, 100, 26)
        PlaceControl(Me.Button58, "Button58", Me.TabPanel_4, 330, 416, 100, 26)
        PlaceControl(Me.CheckBoxSlot9, "CheckBoxSlot9", Me.TabPanel_4, 6, 456, 170, 22)
        PlaceControl(Me.Panel24, "Panel24", Me.TabPanel_4, 182, 456, 170, 24)
        PlaceControl(Me.CheckBoxSlot8, "CheckBoxSlot8", Me.TabPanel_4, 358, 456, 170, 22)
        PlaceControl(Me.Panel194, "Panel194", Me.TabPanel_4, 6, 486, 170, 24)
        PlaceControl(Me.CheckBoxSlot26, "CheckBoxSlot26", Me.TabPanel_4, 182, 486, 170, 22)
        PlaceControl(Me.Panel183, "Panel183", Me.TabPanel_4, 358, 486, 170, 24)
        PlaceControl(Me.CheckBoxSlot25, "CheckBoxSlot25", Me.TabPanel_4, 6, 516, 170, 22)
        PlaceControl(Me.Panel173, "Panel173", Me.TabPanel_4, 182, 516, 170, 24)
        PlaceControl(Me.CheckBox12Alt, "CheckBox12Alt", Me.TabPanel_4, 358, 516, 170, 22)
        PlaceControl(Me.Panel44, "Panel44", Me.TabPanel_4, 6, 546, 170, 24)
        PlaceControl(Me.CheckBox23, "CheckBox23", Me.TabPanel_4, 182, 546, 170, 22)
        PlaceControl(Me.Panel36, "Panel36", Me.TabPanel_4, 358, 546, 170, 24)
        PlaceControl(Me.CheckBox36, "CheckBox36", Me.TabPanel_4, 6, 576, 170, 22)
        PlaceControl(Me.Panel163, "Panel163", Me.TabPanel_4, 182, 576, 170, 24)
        PlaceControl(Me.CheckBox45, "CheckBox45", Me.TabPanel_4, 358, 576, 170, 22)
        PlaceControl(Me.Panel153, "Panel153", Me.TabPanel_4, 6, 606, 170, 24)
        PlaceControl(Me.GridCheckBoxAlt, "GridCheckBoxAlt", Me.TabPanel_4, 182, 606, 170, 22)
        PlaceControl(Me.LegendPanel, "LegendPanel", Me.TabPanel_4, 358, 606, 170, 24)
        PlaceControl(Me.AutoScaleCheckBox, "AutoScaleCheckBox", Me.TabPanel_4, 6, 636, 170, 22)
        PlaceControl(Me.ButtonsPanel, "ButtonsPanel", Me.TabPanel_4, 182, 636, 170, 54)
        PlaceControl(Me.EnableCheckBox, "EnableCheckBox", Me.TabPanel_4, 358, 636, 170, 22)
        PlaceControl(Me.DetailsPanel, "DetailsPanel", Me.TabPanel_4, 6, 696, 548, 24)
        PlaceControl(Me.MainSplitButton, "MainSplitButton", Me.LegendPanel, 0, 0, 100, 24)
        PlaceControl(Me.SplitButtonSlot7, "SplitButtonSlot7", Me.ButtonsPanel, 0, 0, 100, 24)
        PlaceControl(Me.SpinBoxNC2, "SpinBoxNC2", Me.ButtonsPanel, 0, 30, 80, 24)
        PlaceControl(Me.SplitButtonSlot6, "SplitButtonSlot6", Me.DetailsPanel, 0, 0, 100, 24)
        PlaceControl(Me.SpinBoxNC1, "SpinBoxNC1", Me.DetailsPanel, 106, 0, 80, 24)
        PlaceControl(Me.XMinSpinBox, "XMinSpinBox", Me.TabPanel_4, 12, 722, 80, 24)
        PlaceControl(Me.XMaxSpinBox, "XMaxSpinBox", Me.TabPanel_4, 98, 722, 80, 24)
        PlaceControl(Me.YMaxSpinBox, "YMaxSpinBox", Me.TabPanel_4, 184, 722, 80, 24)
        PlaceControl(Me.YMinSpinBox, "YMinSpinBox", Me.TabPanel_4, 270, 722, 80, 24)
        PlaceControl(Me.TickSpinBox, "TickSpinBox", Me.TabPanel_4, 356, 722, 80, 24)
        PlaceControl(Me.MaximumSpinBox, "MaximumSpinBox", Me.TabPanel_4, 442, 722, 80, 24)
        PlaceControl(Me.CheckBoxNc01, "CheckBoxNc01", Me.TabPanel_5, 6, 24, 170, 22)
        PlaceControl(Me.FifthNcPanel, "FifthNcPanel", Me.TabPanel_5, 6, 52, 548, 24)
        PlaceControl(Me.SpinBox14, "SpinBox14", Me.FifthNcPanel, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox2, "SpinBox2", Me.FifthNcPanel, 86, 0, 80, 24)
        PlaceControl(Me.SpinBox44, "SpinBox44", Me.FifthNcPanel, 172, 0, 80, 24)
        PlaceControl(Me.SpinBox33, "SpinBox33", Me.FifthNcPanel, 258, 0, 80, 24)
        PlaceControl(Me.SplitButton111, "SplitButton111", Me.FifthNcPanel, 344, 0, 100, 24)
        PlaceControl(Me.BrowseButton, "BrowseButton", Me.Panel052, 0, 0, 100, 26)
        PlaceControl(Me.Button112, "Button112", Me.Panel062, 182, 24, 100, 26)
        PlaceControl(Me.CheckBox17, "CheckBox17", Me.TabPanel_6, 6, 24, 170, 22)
        PlaceControl(Me.Panel052, "Panel052", Me.TabPanel_6, 182, 24, 170, 88)
        PlaceControl(Me.CheckBox07, "CheckBox07", Me.TabPanel_6, 358, 24, 170, 22)
        ' The legend's own tick has no dependent panel (this_CheckedChanged), so it stands on the page, not in the second label's.
        PlaceControl(Me.CheckBoxNc15, "CheckBoxNc15", Me.TabPanel_6, 6, 52, 170, 22)
        PlaceControl(Me.Panel062, "Panel062", Me.TabPanel_6, 6, 118, 548, 82)
        PlaceControl(Me.CheckBoxNC1, "CheckBoxNC1", Me.TabPanel_6, 6, 206, 170, 22)
        PlaceControl(Me.PanelNC72, "PanelNC72", Me.TabPanel_6, 182, 206, 170, 24)
        PlaceControl(Me.CheckBoxNC2, "CheckBoxNC2", Me.TabPanel_6, 358, 206, 170, 22)
        PlaceControl(Me.PanelNC8, "PanelNC8", Me.TabPanel_6, 6, 236, 170, 54)
        PlaceControl(Me.CheckBox04, "CheckBox04", Me.TabPanel_6, 182, 236, 170, 22)
        PlaceControl(Me.Panel02, "Panel02", Me.TabPanel_6, 358, 236, 170, 84)
        PlaceControl(Me.Panel74, "Panel74", Me.TabPanel_6, 6, 326, 548, 82)
        PlaceControl(Me.CheckBox06, "CheckBox06", Me.Panel74, 6, 24, 170, 22)
        ' A text label's vertical-space and title ticks (with their panels) stand in the panel its tick in the text-label list enables, as its other rows stand in the list's (Panel103).
        PlaceControl(Me.Panel6, "Panel6", Me.TabPanel_6, 6, 414, 522, 114)
        PlaceControl(Me.CheckBox4Alt, "CheckBox4Alt", Me.Panel6, 0, 0, 170, 22)
        PlaceControl(Me.Panel35, "Panel35", Me.Panel6, 176, 0, 170, 24)
        PlaceControl(Me.CheckBox8Alt, "CheckBox8Alt", Me.Panel6, 0, 30, 170, 22)
        PlaceControl(Me.Panel92, "Panel92", Me.Panel6, 176, 30, 170, 84)
        PlaceControl(Me.ComboBoxNc05, "ComboBoxNc05", Me.Panel052, 0, 32, 170, 24)
        PlaceControl(Me.ComboBox12, "ComboBox12", Me.Panel062, 288, 24, 170, 24)
        PlaceControl(Me.SplitButton23, "SplitButton23", Me.PanelNC8, 0, 0, 100, 24)
        PlaceControl(Me.SplitButton1Alt, "SplitButton1Alt", Me.PanelNC72, 0, 0, 100, 24)
        PlaceControl(Me.ButtonNc03, "ButtonNc03", Me.Panel052, 0, 62, 100, 26)
        PlaceControl(Me.Button2Alt, "Button2Alt", Me.Panel062, 0, 56, 100, 26)
        PlaceControl(Me.ComboBox13, "ComboBox13", Me.Panel02, 0, 0, 170, 24)
        PlaceControl(Me.Button14Alt, "Button14Alt", Me.Panel02, 0, 30, 100, 24)
        PlaceControl(Me.ApplyButton2, "ApplyButton2", Me.Panel45, 0, 0, 100, 24)
        PlaceControl(Me.Button35, "Button35", Me.Panel02, 0, 60, 100, 24)
        PlaceControl(Me.Button23, "Button23", Me.Panel3, 0, 0, 100, 24)
        PlaceControl(Me.Button53, "Button53", Me.TabPanel_6, 224, 652, 100, 26)
        PlaceControl(Me.Button73, "Button73", Me.Panel9, 0, 0, 100, 24)
        PlaceControl(Me.Button43, "Button43", Me.TabPanel_6, 436, 652, 100, 26)
        PlaceControl(Me.Button64, "Button64", Me.Panel8, 0, 0, 100, 24)
        PlaceControl(Me.Button24, "Button24", Me.TabPanel_6, 118, 684, 100, 26)
        PlaceControl(Me.Button63, "Button63", Me.Panel192, 0, 0, 100, 24)
        PlaceControl(Me.Button1Alt, "Button1Alt", Me.TabPanel_6, 330, 684, 100, 26)
        PlaceControl(Me.Button52, "Button52", Me.Panel182, 0, 0, 100, 24)
        PlaceControl(Me.Button42, "Button42", Me.TabPanel_6, 12, 716, 100, 26)
        PlaceControl(Me.Button25, "Button25", Me.Panel42, 0, 0, 100, 24)
        PlaceControl(Me.Button32, "Button32", Me.TabPanel_6, 224, 716, 100, 26)
        PlaceControl(Me.Button111, "Button111", Me.Panel33, 0, 0, 100, 24)
        PlaceControl(Me.MarginSpinBox, "MarginSpinBox", Me.TabPanel_7, 6, 24, 80, 24)
        PlaceControl(Me.MarkerSizeSpinBox, "MarkerSizeSpinBox", Me.TabPanel_7, 92, 24, 80, 24)
        PlaceControl(Me.ColorComboBox, "ColorComboBox", Me.TabPanel_7, 178, 24, 170, 24)
        PlaceControl(Me.SeriesComboBox2, "SeriesComboBox2", Me.TabPanel_7, 354, 24, 170, 24)
        PlaceControl(Me.StyleComboBox, "StyleComboBox", Me.TabPanel_7, 6, 54, 170, 24)
        PlaceControl(Me.FontComboBox, "FontComboBox", Me.TabPanel_7, 182, 54, 170, 24)
        PlaceControl(Me.ShowGridCheckBox, "ShowGridCheckBox", Me.TabPanel_7, 358, 54, 170, 22)
        PlaceControl(Me.ShowLegendCheckBox, "ShowLegendCheckBox", Me.TabPanel_7, 6, 84, 170, 22)
        PlaceControl(Me.CloseButtonAlt, "CloseButtonAlt", Me.TabPanel_7, 182, 84, 100, 26)
        PlaceControl(Me.SpinBoxNC3, "SpinBoxNC3", Me.PanelNC8, 0, 30, 80, 24)
        PlaceControl(Me.ComboBox03, "ComboBox03", Me.TabPanel_7, 198, 148, 170, 24)
        PlaceControl(Me.ComboBox02, "ComboBox02", Me.TabPanel_7, 374, 148, 170, 24)
        PlaceControl(Me.ComboBox04, "ComboBox04", Me.TabPanel_7, 6, 180, 170, 24)
        PlaceControl(Me.ComboBox05, "ComboBox05", Me.TabPanel_7, 182, 180, 170, 24)
        PlaceControl(Me.ComboBox08, "ComboBox08", Me.TabPanel_7, 182, 210, 170, 24)
        PlaceControl(Me.ComboBox09, "ComboBox09", Me.TabPanel_7, 358, 210, 170, 24)
        PlaceControl(Me.ComboBox01, "ComboBox01", Me.TabPanel_7, 6, 240, 170, 24)
        PlaceControl(Me.ComboBox2, "ComboBox2", Me.TabPanel_7, 182, 240, 170, 24)
        PlaceControl(Me.ComboBox4, "ComboBox4", Me.TabPanel_7, 358, 240, 170, 24)
        PlaceControl(Me.ComboBox32, "ComboBox32", Me.TabPanel_7, 6, 270, 170, 24)
        PlaceControl(Me.ComboBox22, "ComboBox22", Me.TabPanel_7, 6, 300, 170, 24)
        PlaceControl(Me.ComboBox1, "ComboBox1", Me.TabPanel_7, 182, 300, 170, 24)
        PlaceControl(Me.ComboBox3, "ComboBox3", Me.TabPanel_7, 358, 300, 170, 24)
        PlaceControl(Me.ComboBox23, "ComboBox23", Me.TabPanel_7, 6, 330, 170, 24)
        PlaceControl(Me.ComboBox, "ComboBox", Me.TabPanel_7, 182, 330, 170, 24)
        PlaceControl(Me.Panel75, "Panel75", Me.TabPanel_7, 358, 330, 170, 24)
        PlaceControl(Me.Panel212, "Panel212", Me.TabPanel_7, 6, 360, 170, 24)
        PlaceControl(Me.SpinBox13, "SpinBox13", Me.Panel210, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox24, "SpinBox24", Me.Panel35, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox32, "SpinBox32", Me.Panel43, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox42, "SpinBox42", Me.Panel53, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox12, "SpinBox12", Me.TabPanel_7, 6, 390, 80, 24)
        PlaceControl(Me.SpinBox07, "SpinBox07", Me.TabPanel_7, 178, 390, 80, 24)
        PlaceControl(Me.SpinBox52, "SpinBox52", Me.Panel75, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox23, "SpinBox23", Me.Panel76, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox43, "SpinBox43", Me.TabPanel_7, 6, 420, 80, 24)
        PlaceControl(Me.SpinBox35, "SpinBox35", Me.Panel62, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox3, "SpinBox3", Me.Panel212, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox25, "SpinBox25", Me.TabPanel_7, 264, 420, 80, 24)
        PlaceControl(Me.SpinBox22, "SpinBox22", Me.Panel17, 0, 0, 80, 24)
        PlaceControl(Me.SpinBox1, "SpinBox1", Me.Panel162, 0, 0, 80, 24)
        PlaceControl(Me.TextBox12, "TextBox12", Me.Panel83, 0, 0, 170, 24)
        PlaceControl(Me.Button44, "Button44", Me.Panel83, 0, 30, 100, 24)
        PlaceControl(Me.Button36, "Button36", Me.Panel83, 0, 60, 100, 24)
        PlaceControl(Me.TextBox2, "TextBox2", Me.Panel92, 0, 0, 170, 24)
        PlaceControl(Me.Button65, "Button65", Me.Panel92, 0, 30, 100, 24)
        PlaceControl(Me.Button5Alt, "Button5Alt", Me.Panel92, 0, 60, 100, 24)
        PlaceControl(Me.TextBox3, "TextBox3", Me.Panel10, 0, 0, 170, 24)
        PlaceControl(Me.Button8Alt, "Button8Alt", Me.Panel10, 0, 30, 100, 24)
        PlaceControl(Me.Button7Alt, "Button7Alt", Me.Panel10, 0, 60, 100, 24)
        PlaceControl(Me.TextBox1, "TextBox1", Me.Panel110, 0, 0, 170, 24)
        PlaceControl(Me.Button27, "Button27", Me.Panel110, 0, 30, 100, 24)
        PlaceControl(Me.Button110, "Button110", Me.Panel110, 0, 60, 100, 24)
        ' A text label's text box, by-group tick and other ticks (with their panels) stand in the panel its tick in the text-label list (above them) enables.
        PlaceControl(Me.CheckedListBox1, "CheckedListBox1", Me.TabPanel_7, 12, 450, 200, 90)
        PlaceControl(Me.Panel103, "Panel103", Me.TabPanel_7, 12, 546, 522, 234)
        ' A group label's and a symbol label's text box, size box and ticks (with their panels) stand in the panel its tick in the group or symbol label list (above them) enables.
        PlaceControl(Me.CheckBox26, "CheckBox26", Me.Panel112, 0, 0, 170, 22)
        PlaceControl(Me.Panel45, "Panel45", Me.Panel112, 176, 0, 170, 24)
        PlaceControl(Me.TextBoxNcSlot89, "TextBoxNcSlot89", Me.Panel112, 352, 0, 170, 24)
        PlaceControl(Me.CheckBox15, "CheckBox15", Me.Panel112, 0, 30, 170, 22)
        PlaceControl(Me.Panel54, "Panel54", Me.Panel112, 176, 30, 170, 24)
        PlaceControl(Me.CheckBox32, "CheckBox32", Me.Panel112, 0, 60, 170, 22)
        PlaceControl(Me.Panel3, "Panel3", Me.Panel112, 176, 60, 170, 24)
        PlaceControl(Me.CheckBox7Alt, "CheckBox7Alt", Me.Panel112, 0, 90, 170, 22)
        PlaceControl(Me.Panel83, "Panel83", Me.Panel112, 176, 90, 170, 84)
        PlaceControl(Me.CheckBox01, "CheckBox01", Me.Panel112, 0, 180, 170, 22)
        PlaceControl(Me.Panel01, "Panel01", Me.Panel112, 176, 180, 170, 24)
        PlaceControl(Me.IntervalSpinBox, "IntervalSpinBox", Me.Panel01, 0, 0, 80, 24)
        PlaceControl(Me.CheckBox35, "CheckBox35", Me.Panel112, 0, 210, 170, 22)
        PlaceControl(Me.Panel210, "Panel210", Me.Panel112, 176, 210, 170, 24)
        PlaceControl(Me.ComboBox06, "ComboBox06", Me.Panel04, 0, 0, 170, 24)
        PlaceControl(Me.ComboBox07, "ComboBox07", Me.Panel04, 0, 30, 170, 24)
        PlaceControl(Me.TextBox01, "TextBox01", Me.Panel04, 0, 60, 170, 24)
        PlaceControl(Me.CheckBox52, "CheckBox52", Me.Panel103, 0, 0, 170, 22)
        PlaceControl(Me.Panel9, "Panel9", Me.Panel103, 176, 0, 170, 24)
        PlaceControl(Me.ComboBox5, "ComboBox5", Me.Panel103, 352, 0, 170, 24)
        PlaceControl(Me.CheckBox43, "CheckBox43", Me.Panel103, 0, 30, 170, 22)
        PlaceControl(Me.Panel8, "Panel8", Me.Panel103, 176, 30, 170, 24)
        PlaceControl(Me.CheckBox72, "CheckBox72", Me.Panel103, 0, 60, 170, 22)
        PlaceControl(Me.Panel76, "Panel76", Me.Panel103, 176, 60, 170, 24)
        PlaceControl(Me.CheckBox6Alt, "CheckBox6Alt", Me.Panel103, 0, 90, 170, 22)
        PlaceControl(Me.Panel62, "Panel62", Me.Panel103, 176, 90, 170, 24)
        PlaceControl(Me.CheckBox34, "CheckBox34", Me.Panel103, 0, 120, 170, 22)
        PlaceControl(Me.Panel04, "Panel04", Me.Panel103, 176, 120, 170, 84)
        PlaceControl(Me.CheckBox25, "CheckBox25", Me.Panel103, 0, 210, 170, 22)
        ' A value label's text box and ticks (with their panels) stand in the panel its tick in the value-label list (above them) enables.
        PlaceControl(Me.CheckBox42, "CheckBox42", Me.Panel15, 0, 0, 170, 22)
        PlaceControl(Me.Panel192, "Panel192", Me.Panel15, 176, 0, 170, 24)
        PlaceControl(Me.TextBox13, "TextBox13", Me.Panel15, 352, 0, 170, 24)
        PlaceControl(Me.CheckBox3Alt, "CheckBox3Alt", Me.Panel15, 0, 30, 170, 22)
        PlaceControl(Me.Panel182, "Panel182", Me.Panel15, 176, 30, 170, 24)
        PlaceControl(Me.CheckBox9Alt, "CheckBox9Alt", Me.Panel15, 0, 60, 170, 22)
        PlaceControl(Me.Panel10, "Panel10", Me.Panel15, 176, 60, 170, 84)
        PlaceControl(Me.CheckBox2Alt, "CheckBox2Alt", Me.Panel15, 0, 150, 170, 22)
        PlaceControl(Me.Panel17, "Panel17", Me.Panel15, 176, 150, 170, 24)
        PlaceControl(Me.CheckBox13Alt, "CheckBox13Alt", Me.Panel15, 0, 180, 170, 22)
        PlaceControl(Me.Panel162, "Panel162", Me.Panel15, 176, 180, 170, 24)
        PlaceControl(Me.CheckBox5Alt, "CheckBox5Alt", Me.Panel15, 0, 210, 170, 22)
        PlaceControl(Me.Panel43, "Panel43", Me.Panel15, 176, 210, 170, 24)
        PlaceControl(Me.CheckBox02, "CheckBox02", Me.Panel15, 0, 240, 170, 22)
        PlaceControl(Me.CheckBox27, "CheckBox27", Me.Panel23, 0, 0, 170, 22)
        PlaceControl(Me.Panel42, "Panel42", Me.Panel23, 176, 0, 170, 24)
        PlaceControl(Me.TextBox22, "TextBox22", Me.Panel23, 352, 0, 170, 24)
        PlaceControl(Me.CheckBox14, "CheckBox14", Me.Panel23, 0, 30, 170, 22)
        PlaceControl(Me.Panel33, "Panel33", Me.Panel23, 176, 30, 170, 24)
        PlaceControl(Me.CheckBox24, "CheckBox24", Me.Panel23, 0, 60, 170, 22)
        PlaceControl(Me.Panel110, "Panel110", Me.Panel23, 176, 60, 170, 84)
        PlaceControl(Me.CheckBox05, "CheckBox05", Me.Panel23, 0, 150, 170, 22)
        PlaceControl(Me.Panel032, "Panel032", Me.Panel23, 176, 150, 170, 24)
        PlaceControl(Me.SpinBox06, "SpinBox06", Me.Panel032, 0, 0, 80, 24)
        PlaceControl(Me.CheckBox62, "CheckBox62", Me.Panel23, 0, 180, 170, 22)
        PlaceControl(Me.Panel53, "Panel53", Me.Panel23, 176, 180, 170, 24)
        PlaceControl(Me.CheckBox03, "CheckBox03", Me.Panel23, 0, 210, 170, 22)
        PlaceControl(Me.SpinBox05, "SpinBox05", Me.TabPanel_7, 12, 864, 80, 24)
        PlaceControl(Me.SpinBox04, "SpinBox04", Me.TabPanel_7, 98, 864, 80, 24)
        PlaceControl(Me.SpinBox03, "SpinBox03", Me.TabPanel_7, 184, 864, 80, 24)
        PlaceControl(Me.SpinBox02, "SpinBox02", Me.TabPanel_7, 270, 864, 80, 24)
        PlaceControl(Me.SpinBox01, "SpinBox01", Me.TabPanel_7, 356, 864, 80, 24)
        PlaceControl(Me.SpinBox08, "SpinBox08", Me.TabPanel_7, 442, 864, 80, 24)
        PlaceControl(Me.SpinBox53, "SpinBox53", Me.TabPanel_7, 12, 894, 80, 24)
        PlaceControl(Me.WidthSpinBox, "WidthSpinBox", Me.TabPanel_7, 98, 894, 80, 24)
        PlaceControl(Me.SpinBox5, "SpinBox5", Me.TabPanel_7, 184, 894, 80, 24)
        PlaceControl(Me.SpinBox6, "SpinBox6", Me.TabPanel_7, 270, 894, 80, 24)
        PlaceControl(Me.SpinBox7, "SpinBox7", Me.TabPanel_7, 356, 894, 80, 24)
        PlaceControl(Me.SpinBox34, "SpinBox34", Me.TabPanel_7, 442, 894, 80, 24)
        PlaceControl(Me.SpinBox4, "SpinBox4", Me.TabPanel_7, 12, 924, 80, 24)
        PlaceControl(Me.MinimumSpinBox, "MinimumSpinBox", Me.TabPanel_7, 98, 924, 80, 24)
        PlaceControl(Me.ScaleSpinBox, "ScaleSpinBox", Me.TabPanel_7, 184, 924, 80, 24)
        PlaceControl(Me.CheckedListBox3, "CheckedListBox3", Me.TabPanel_7, 12, 954, 200, 90)
        PlaceControl(Me.Panel15, "Panel15", Me.TabPanel_7, 12, 1050, 522, 264)
        PlaceControl(Me.CheckedListBox4, "CheckedListBox4", Me.TabPanel_7, 12, 1320, 200, 90)
        PlaceControl(Me.Panel112, "Panel112", Me.TabPanel_7, 12, 1416, 522, 234)
        PlaceControl(Me.CheckedListBox2, "CheckedListBox2", Me.TabPanel_7, 12, 1656, 200, 90)
        PlaceControl(Me.Panel23, "Panel23", Me.TabPanel_7, 12, 1752, 522, 234)
        PlaceControl(Me.Button15Alt, "Button15Alt", Me.Panel194, 0, 0, 100, 24)
        PlaceControl(Me.Button142, "Button142", Me.Panel24, 0, 0, 100, 24)
        PlaceControl(Me.Button16Alt, "Button16Alt", Me.Panel173, 0, 0, 100, 24)
        PlaceControl(Me.Button17Alt, "Button17Alt", Me.Panel183, 0, 0, 100, 24)
        PlaceControl(Me.Button13Alt, "Button13Alt", Me.Panel36, 0, 0, 100, 24)
        PlaceControl(Me.Button22, "Button22", Me.Panel44, 0, 0, 100, 24)
        PlaceControl(Me.Button18Alt, "Button18Alt", Me.Panel153, 0, 0, 100, 24)
        PlaceControl(Me.Button19Alt, "Button19Alt", Me.Panel163, 0, 0, 100, 24)
        PlaceControl(Me.CheckBoxNc02, "CheckBoxNc02", Me.TabPanel_8, 6, 24, 170, 22)
        PlaceControl(Me.PanelNC11, "PanelNC11", Me.TabPanel_8, 182, 24, 170, 58)
        PlaceControl(Me.CheckBoxNc10, "CheckBoxNc10", Me.TabPanel_8, 358, 24, 170, 22)
        PlaceControl(Me.PanelNC10, "PanelNC10", Me.TabPanel_8, 6, 88, 170, 24)
        PlaceControl(Me.CheckBoxNc09, "CheckBoxNc09", Me.TabPanel_8, 182, 88, 170, 22)
        PlaceControl(Me.PanelNC9, "PanelNC9", Me.TabPanel_8, 358, 88, 170, 58)
        PlaceControl(Me.CheckBoxNc08, "CheckBoxNc08", Me.TabPanel_8, 6, 152, 170, 22)
        PlaceControl(Me.PanelNC82, "PanelNC82", Me.TabPanel_8, 182, 152, 170, 58)
        PlaceControl(Me.CheckBoxNc07, "CheckBoxNc07", Me.TabPanel_8, 358, 152, 170, 22)
        PlaceControl(Me.PanelNC7, "PanelNC7", Me.TabPanel_8, 6, 216, 170, 58)
        PlaceControl(Me.CheckBoxNc06, "CheckBoxNc06", Me.TabPanel_8, 182, 216, 170, 22)
        PlaceControl(Me.PanelNC6, "PanelNC6", Me.TabPanel_8, 358, 216, 170, 58)
        PlaceControl(Me.CheckBoxNc05, "CheckBoxNc05", Me.TabPanel_8, 6, 280, 170, 22)
        PlaceControl(Me.PanelNC52, "PanelNC52", Me.TabPanel_8, 182, 280, 170, 58)
        PlaceControl(Me.CheckBoxNc04, "CheckBoxNc04", Me.TabPanel_8, 358, 280, 170, 22)
        PlaceControl(Me.PanelNC4, "PanelNC4", Me.TabPanel_8, 6, 344, 170, 58)
        PlaceControl(Me.CheckBoxNc03, "CheckBoxNc03", Me.TabPanel_8, 182, 344, 170, 22)
        PlaceControl(Me.PanelNC3, "PanelNC3", Me.TabPanel_8, 358, 344, 170, 58)
        PlaceControl(Me.CheckBoxSlot28, "CheckBoxSlot28", Me.TabPanel_8, 6, 408, 170, 22)
        PlaceControl(Me.PanelNC22, "PanelNC22", Me.TabPanel_8, 182, 408, 170, 24)
        PlaceControl(Me.CheckBoxSlot27, "CheckBoxSlot27", Me.TabPanel_8, 358, 408, 170, 22)
        PlaceControl(Me.PanelNC1, "PanelNC1", Me.TabPanel_8, 6, 438, 548, 24)
        PlaceControl(Me.Button2, "Button2", Me.PanelNC11, 0, 0, 100, 24)
        PlaceControl(Me.Button19, "Button19", Me.PanelNC10, 0, 0, 100, 24)
        PlaceControl(Me.Button14, "Button14", Me.PanelNC7, 0, 0, 100, 26)
        PlaceControl(Me.Button18, "Button18", Me.PanelNC9, 0, 0, 100, 26)
        PlaceControl(Me.Button16, "Button16", Me.PanelNC82, 0, 0, 100, 26)
        PlaceControl(Me.Button12, "Button12", Me.PanelNC6, 0, 0, 100, 26)
        PlaceControl(Me.button10, "button10", Me.PanelNC52, 0, 0, 100, 26)
        PlaceControl(Me.Button8, "Button8", Me.PanelNC4, 0, 0, 100, 26)
        PlaceControl(Me.Button6, "Button6", Me.PanelNC3, 0, 0, 100, 26)
        PlaceControl(Me.Button4, "Button4", Me.PanelNC22, 0, 0, 100, 24)
        PlaceControl(Me.Button3, "Button3", Me.PanelNC1, 0, 0, 100, 24)
        PlaceControl(Me.button1, "button1", Me.PanelNC11, 0, 32, 100, 26)
        PlaceControl(Me.Button13, "Button13", Me.PanelNC7, 0, 32, 100, 26)
        PlaceControl(Me.Button17, "Button17", Me.PanelNC9, 0, 32, 100, 26)
        PlaceControl(Me.Button15, "Button15", Me.PanelNC82, 0, 32, 100, 26)
        PlaceControl(Me.Button11, "Button11", Me.PanelNC6, 0, 32, 100, 26)
        PlaceControl(Me.Button9, "Button9", Me.PanelNC52, 0, 32, 100, 24)
        PlaceControl(Me.Button7, "Button7", Me.PanelNC4, 0, 32, 100, 26)
        PlaceControl(Me.Button5, "Button5", Me.PanelNC3, 0, 32, 100, 26)
        PlaceControl(Me.Button132, "Button132", Me.TabPanel_8, 436, 490, 100, 26)
        ' A line's ends and style button stand in the panel its tick in the line list (below them) enables.
        PlaceControl(Me.TextBoxNcSlot17, "TextBoxNcSlot17", Me.PanelNcSlot3, 0, 0, 170, 24)
        PlaceControl(Me.TextBoxNcSlot9, "TextBoxNcSlot9", Me.PanelNcSlot3, 176, 0, 170, 24)
        PlaceControl(Me.TextBoxNcSlot13, "TextBoxNcSlot13", Me.PanelNcSlot3, 352, 0, 170, 24)
        PlaceControl(Me.TextBoxNcSlot5, "TextBoxNcSlot5", Me.PanelNcSlot3, 0, 30, 170, 24)
        PlaceControl(Me.SplitButtonSlot19, "SplitButtonSlot19", Me.PanelNcSlot3, 176, 30, 100, 26)
        PlaceControl(Me.CheckBoxSlot14, "CheckBoxSlot14", Me.TabPanel_9, 6, 24, 170, 22)
        PlaceControl(Me.Panel152, "Panel152", Me.TabPanel_9, 182, 24, 170, 24)
        PlaceControl(Me.CheckBoxSlot16, "CheckBoxSlot16", Me.TabPanel_9, 358, 24, 170, 22)
        PlaceControl(Me.Panel14, "Panel14", Me.TabPanel_9, 6, 54, 170, 24)
        PlaceControl(Me.CheckBoxSlot15, "CheckBoxSlot15", Me.TabPanel_9, 182, 54, 170, 22)
        PlaceControl(Me.Panel27, "Panel27", Me.TabPanel_9, 358, 54, 170, 54)
        PlaceControl(Me.CheckBoxSlot13, "CheckBoxSlot13", Me.TabPanel_9, 6, 114, 170, 22)
        PlaceControl(Me.Panel26, "Panel26", Me.TabPanel_9, 182, 114, 170, 54)
        PlaceControl(Me.CheckBoxSlot10, "CheckBoxSlot10", Me.TabPanel_9, 358, 114, 170, 22)
        PlaceControl(Me.Panel232, "Panel232", Me.TabPanel_9, 6, 174, 170, 24)
        PlaceControl(Me.CheckBoxSlot11, "CheckBoxSlot11", Me.TabPanel_9, 182, 174, 170, 22)
        PlaceControl(Me.Panel222, "Panel222", Me.TabPanel_9, 358, 174, 170, 24)
        PlaceControl(Me.CheckBoxSlot12, "CheckBoxSlot12", Me.TabPanel_9, 6, 204, 170, 22)
        PlaceControl(Me.Panel252, "Panel252", Me.TabPanel_9, 182, 204, 170, 54)
        PlaceControl(Me.CheckBoxSlot17, "CheckBoxSlot17", Me.TabPanel_9, 358, 204, 170, 22)
        PlaceControl(Me.Panel28, "Panel28", Me.TabPanel_9, 6, 264, 548, 54)
        PlaceControl(Me.SplitButton6, "SplitButton6", Me.Panel152, 0, 0, 100, 24)
        PlaceControl(Me.SplitButton5, "SplitButton5", Me.Panel14, 0, 0, 100, 24)
        PlaceControl(Me.SplitButton4, "SplitButton4", Me.Panel27, 0, 0, 100, 24)
        PlaceControl(Me.SplitButton3, "SplitButton3", Me.Panel26, 0, 0, 100, 24)
        PlaceControl(Me.SplitButton10, "SplitButton10", Me.Panel232, 0, 0, 100, 24)
        PlaceControl(Me.SplitButton9, "SplitButton9", Me.Panel222, 0, 0, 100, 24)
        PlaceControl(Me.SplitButton8, "SplitButton8", Me.Panel252, 0, 0, 100, 24)
        PlaceControl(Me.SplitButton7, "SplitButton7", Me.Panel28, 0, 0, 100, 24)
        PlaceControl(Me.YAxisComboBox, "YAxisComboBox", Me.Panel252, 0, 30, 170, 24)
        PlaceControl(Me.ComboBox88, "ComboBox88", Me.Panel28, 0, 30, 170, 24)
        PlaceControl(Me.XAxisComboBox, "XAxisComboBox", Me.Panel27, 0, 30, 170, 24)
        PlaceControl(Me.ComboBox90, "ComboBox90", Me.Panel26, 0, 30, 170, 24)
        PlaceControl(Me.RadioButton4, "RadioButton4", Me.TabPanel_10, 6, 216, 170, 22)
        PlaceControl(Me.RadioButton3, "RadioButton3", Me.TabPanel_10, 182, 216, 170, 22)
        PlaceControl(Me.RadioButton2, "RadioButton2", Me.TabPanel_10, 358, 216, 170, 22)
        PlaceControl(Me.RadioButton1, "RadioButton1", Me.TabPanel_10, 6, 244, 170, 22)
        PlaceControl(Me.PanelNcSlot63, "PanelNcSlot63", Me.TabPanel_3, 6, 24, 452, 26)
        PlaceControl(Me.CheckedListBox6, "CheckedListBox6", Me.TabPanel_3, 6, 60, 200, 90)
        PlaceControl(Me.ResetCheckBox, "ResetCheckBox", Me.TabPanel_10, 6, 340, 170, 22)
        PlaceControl(Me.PanelNcSlot3, "PanelNcSlot3", Me.TabPanel_8, 12, 522, 522, 56)
        PlaceControl(Me.CheckedListBox5, "CheckedListBox5", Me.TabPanel_8, 12, 590, 200, 90)
        PlaceControl(Me.MainSplitContainer, "MainSplitContainer", Me.TabPanel_10, 6, 436, 200, 100)
        PlaceControl(Me.Label48, "Label48", Me.TabPanel_10, 6, 572, 170, 20)
        PlaceControl(Me.Label26, "Label26", Me.TabPanel_10, 358, 572, 170, 20)
        PlaceControl(Me.Label102, "Label102", Me.TabPanel_10, 6, 602, 170, 20)
        PlaceControl(Me.ListBox50, "ListBox50", Me.TabPanel_10, 182, 602, 200, 90)
        PlaceControl(Me.ListBox36, "ListBox36", Me.TabPanel_10, 6, 698, 200, 90)
        PlaceControl(Me.ListBox2, "ListBox2", Me.TabPanel_10, 212, 698, 200, 90)
        PlaceControl(Me.ListBox1, "ListBox1", Me.TabPanel_10, 6, 794, 200, 90)
        PlaceControl(Me.Button01, "Button01", Me.TabPanel_10, 212, 794, 100, 26)
        PlaceControl(Me.FourthNcPanel, "FourthNcPanel", Me.TabPanel_10, 318, 794, 170, 24)
        PlaceControl(Me.Panel142, "Panel142", Me.TabPanel_10, 6, 890, 170, 24)
        PlaceControl(Me.Panel184, "Panel184", Me.TabPanel_10, 182, 890, 170, 24)
        PlaceControl(Me.Panel22, "Panel22", Me.TabPanel_10, 358, 890, 170, 24)
        PlaceControl(Me.HeadingUnderline4, "HeadingUnderline4", Me.TabPanel_10, 6, 920, 560, 8)
        PlaceControl(Me.HeadingUnderline52, "HeadingUnderline52", Me.TabPanel_10, 6, 934, 560, 8)
        PlaceControl(Me.Label46, "Label46", Me.TabPanel_10, 6, 948, 170, 20)
        PlaceControl(Me.Panel19, "Panel19", Me.TabPanel_10, 182, 948, 170, 24)
        PlaceControl(Me.SecondarySplitter, "SecondarySplitter", Me.TabPanel_10, 6, 978, 200, 100)
        PlaceControl(Me.LegendPanel2, "LegendPanel2", Me.TabPanel_10, 212, 978, 170, 24)
        PlaceControl(Me.Panel133, "Panel133", Me.TabPanel_10, 182, 1084, 170, 24)
        PlaceControl(Me.Panel213, "Panel213", Me.TabPanel_10, 358, 1084, 170, 24)
        PlaceControl(Me.Panel124, "Panel124", Me.TabPanel_10, 6, 1114, 170, 24)
        PlaceControl(Me.Panel20, "Panel20", Me.TabPanel_10, 182, 1114, 170, 24)
        PlaceControl(Me.Panel111, "Panel111", Me.TabPanel_10, 358, 1114, 170, 24)
        PlaceControl(Me.Panel46, "Panel46", Me.TabPanel_10, 6, 1144, 170, 24)
        PlaceControl(Me.Panel122, "Panel122", Me.TabPanel_10, 182, 1144, 170, 24)
        PlaceControl(Me.Panel134, "Panel134", Me.TabPanel_10, 358, 1144, 170, 24)
        PlaceControl(Me.Panel143, "Panel143", Me.TabPanel_10, 6, 1174, 170, 24)
        PlaceControl(Me.Panel25, "Panel25", Me.TabPanel_10, 182, 1174, 170, 24)
        PlaceControl(Me.Panel282, "Panel282", Me.TabPanel_10, 358, 1174, 170, 24)
        PlaceControl(Me.Panel053, "Panel053", Me.TabPanel_10, 6, 1204, 170, 24)
        PlaceControl(Me.Panel2, "Panel2", Me.TabPanel_10, 182, 1204, 170, 24)
        PlaceControl(Me.Panel34, "Panel34", Me.TabPanel_10, 358, 1204, 170, 24)
        PlaceControl(Me.Panel55, "Panel55", Me.TabPanel_10, 6, 1234, 170, 24)
        PlaceControl(Me.Panel72, "Panel72", Me.TabPanel_10, 182, 1234, 170, 24)
        PlaceControl(Me.Panel47, "Panel47", Me.TabPanel_10, 358, 1234, 170, 24)
        PlaceControl(Me.Panel56, "Panel56", Me.TabPanel_10, 6, 1264, 170, 24)
        PlaceControl(Me.Panel7, "Panel7", Me.TabPanel_10, 182, 1264, 170, 24)
        PlaceControl(Me.Panel64, "Panel64", Me.TabPanel_10, 358, 1264, 170, 24)
        PlaceControl(Me.Panel174, "Panel174", Me.TabPanel_10, 182, 1294, 170, 24)
        PlaceControl(Me.PanelNC32, "PanelNC32", Me.TabPanel_10, 6, 1324, 170, 24)
        PlaceControl(Me.PanelNC14, "PanelNC14", Me.TabPanel_10, 182, 1324, 170, 24)
        PlaceControl(Me.CheckBox33, "CheckBox33", Me.TabPanel_10, 358, 1324, 170, 22)
        PlaceControl(Me.ButtonNcSlot21, "ButtonNcSlot21", Me.TabPanel_8, 218, 590, 100, 26)
        PlaceControl(Me.Button38, "Button38", Me.TabPanel_8, 218, 622, 100, 26)
        PlaceControl(Me.ButtonNcSlot61, "ButtonNcSlot61", Me.TabPanel_3, 212, 60, 100, 26)
        PlaceControl(Me.Button40, "Button40", Me.TabPanel_3, 212, 92, 100, 26)
        ' The panel toggle stands before Button20, on the page of the panel it folds: the code's Tab from it goes to Button20.
        PlaceControl(Me.NavButton, "NavButton", Me.TabPanel_10, 6, 1738, 100, 26)
        PlaceControl(Me.Button20, "Button20", Me.TabPanel_10, 112, 1738, 100, 26)
        PlaceControl(Me.LinearRadio, "LinearRadio", Me.TabPanel_10, 218, 1738, 170, 22)
        PlaceControl(Me.LogRadio, "LogRadio", Me.TabPanel_10, 6, 1770, 170, 22)
        PlaceControl(Me.ScaleRadioX, "ScaleRadioX", Me.TabPanel_10, 182, 1770, 170, 22)
        PlaceControl(Me.RadioOption3, "RadioOption3", Me.TabPanel_10, 358, 1770, 170, 22)
        PlaceControl(Me.RadioOption4, "RadioOption4", Me.TabPanel_10, 6, 1798, 170, 22)
        PlaceControl(Me.RadioOption5, "RadioOption5", Me.TabPanel_10, 182, 1798, 170, 22)
        PlaceControl(Me.RadioOption6, "RadioOption6", Me.TabPanel_10, 358, 1798, 170, 22)
        PlaceControl(Me.RadioOption7, "RadioOption7", Me.TabPanel_10, 6, 1826, 170, 22)
        PlaceControl(Me.RadioOption8, "RadioOption8", Me.TabPanel_10, 182, 1826, 170, 22)
        PlaceControl(Me.RadioOption9, "RadioOption9", Me.TabPanel_10, 358, 1826, 170, 22)
        PlaceControl(Me.RadioOption10, "RadioOption10", Me.TabPanel_10, 6, 1854, 170, 22)
        PlaceControl(Me.RadioOption11, "RadioOption11", Me.TabPanel_10, 182, 1854, 170, 22)
        PlaceControl(Me.RadioOption12, "RadioOption12", Me.TabPanel_10, 358, 1854, 170, 22)
        PlaceControl(Me.RadioOption13, "RadioOption13", Me.TabPanel_10, 6, 1882, 170, 22)
        PlaceControl(Me.RadioOption14, "RadioOption14", Me.TabPanel_10, 182, 1882, 170, 22)
        PlaceControl(Me.RadioOption15, "RadioOption15", Me.TabPanel_10, 358, 1882, 170, 22)
        PlaceControl(Me.RadioOption16, "RadioOption16", Me.TabPanel_10, 6, 1910, 170, 22)
        PlaceControl(Me.RadioOption17, "RadioOption17", Me.TabPanel_10, 182, 1910, 170, 22)
        PlaceControl(Me.RadioOption18, "RadioOption18", Me.TabPanel_10, 358, 1910, 170, 22)
        PlaceControl(Me.RadioOption19, "RadioOption19", Me.TabPanel_10, 6, 1938, 170, 22)
        PlaceControl(Me.RadioOption20, "RadioOption20", Me.TabPanel_10, 182, 1938, 170, 22)
        PlaceControl(Me.AxisPanel, "AxisPanel", Me.TabPanel_10, 6, 2030, 350, 56)
        PlaceControl(Me.OptionsPanel, "OptionsPanel", Me.TabPanel_10, 6, 2088, 350, 56)
        PlaceControl(Me.TitlePanel, "TitlePanel", Me.TabPanel_10, 6, 2146, 350, 56)
        PlaceControl(Me.MarkerPanel, "MarkerPanel", Me.TabPanel_10, 6, 2204, 350, 56)
        PlaceControl(Me.SeriesPanel, "SeriesPanel", Me.TabPanel_10, 6, 2262, 350, 56)
        ' The symbol groups' buttons, 1 to 100 (NumSyms), 20 a panel in two rows of ten, the five panels
        ' one under another below the page's other controls: RefreshPlot files each split button of these
        ' five panels under the number that ends its name. Each grid ends in the custom button that opens the
        ' symbol dialog (ApplySymbolImage).
        Dim symbolPanels() As Controls.PanelNC = {Me.AxisPanel, Me.OptionsPanel, Me.TitlePanel, Me.MarkerPanel, Me.SeriesPanel}
        For symbolNo As Integer = 1 To 100
            PlaceControl(New Controls.SplitButton() With {.CustomButtonShow = True}, "SymbolButton" & symbolNo, symbolPanels((symbolNo - 1) \ 20), ((symbolNo - 1) Mod 10) * 34, (((symbolNo - 1) Mod 20) \ 10) * 28, 32, 24)
        Next
        PlaceControl(Me.CurvedPanel, "CurvedPanel", Me.TabPanel_10, 6, 1998, 170, 24)
        PlaceControl(Me.ContentPanel2, "ContentPanel2", Me.TabPanel_10, 182, 1998, 170, 24)
        PlaceControl(Me.TitleLabel, "TitleLabel", Me.TabPanel_10, 358, 1998, 170, 20)
        ' Beyond 0..100: the plot area (500 by 500 by default), the comment and legend shifts in the
        ' text-layout dialog's pixel range and the comment angle in its -90..90.
        Me.MaximumSpinBox.Maximum = 10000
        Me.TickSpinBox.Maximum = 10000
        For Each box As NumericUpDown In {Me.SpinBoxNcSlot55, Me.SpinBoxNcSlot57, Me.MinimumSpinBox, Me.ScaleSpinBox}
            box.Minimum = -10000
            box.Maximum = 10000
        Next
        Me.SpinBoxNcSlot51.Minimum = -90
        Me.SpinBoxNcSlot51.Maximum = 90
        ' The legend's symbol sizes are percents, up to the symbol dialog's 5000.
        For Each box As NumericUpDown In {Me.SpinBox12, Me.IntervalSpinBox, Me.SpinBox07, Me.SpinBox06}
            box.Maximum = 5000
        Next
        ' Each line, fill and extra-symbol button's grid ends in the custom button that opens the part's line, fill or
        ' symbol dialog (ApplyLineFormat2, ApplyFillPicker, ApplySymbolImage).
        For Each partButton As Controls.SplitButton In {Me.SplitButton1, Me.ExportSplitButton, Me.PrintSplitButton, Me.SplitButton2, Me.SplitButton6, _
                Me.SplitButton5, Me.SplitButton4, Me.SplitButton3, Me.SplitButton10, Me.SplitButton9, Me.SplitButton8, Me.SplitButton7, Me.MainSplitButton, _
                Me.SplitButton1Alt, Me.SplitButtonSlot19, Me.SplitButton111, Me.SplitButtonSlot7, Me.SplitButtonSlot6, Me.SplitButton23, Me.SplitButtonSlot81}
            partButton.CustomButtonShow = True
        Next
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Name = "ScatterPlotFrm1"
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
