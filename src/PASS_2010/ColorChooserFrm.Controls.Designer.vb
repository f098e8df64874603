' Designer code of the form's controls: creates each control the form's code reaches, by field
' or through an accessor, and sets what the code does not set itself (parent, place, size, name and
' a text placeholder: the form's own texts are hidden strings that the code sets where it has them).
Namespace PASS_2010
Partial Class ColorChooserFrm

    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents MainPictureBox As Controls.PictureBoxNC
    Friend WithEvents SecondaryPictureBox As Controls.PictureBoxNC
    Friend WithEvents HuePictureBox As Controls.PictureBoxNC
    Friend WithEvents SamplePictureBox As Controls.PictureBoxNC
    Friend WithEvents PreviewPictureBox As Controls.PictureBoxNC
    Friend WithEvents ConfirmButton As Controls.ButtonNC
    Friend WithEvents Panel3 As Controls.PanelNC
    Friend WithEvents SpinBox1 As Controls.SpinBoxNC
    Friend WithEvents SpinBox3 As Controls.SpinBoxNC
    Friend WithEvents SpinBox2 As Controls.SpinBoxNC
    Friend WithEvents BlueSpinBox As Controls.SpinBoxNC
    Friend WithEvents RedSpinBox As Controls.SpinBoxNC
    Friend WithEvents GreenSpinBox As Controls.SpinBoxNC
    Friend WithEvents RgbLabel As Controls.LabelNC
    Friend WithEvents SolidRadioButton As Controls.RadioButtonNC
    Friend WithEvents TransparentRadioButton As Controls.RadioButtonNC
    Friend WithEvents HeaderLabel As Controls.LabelNC
    Friend WithEvents ValueLabel2 As Controls.LabelNC
    Friend WithEvents NameLabel As Controls.LabelNC
    Friend WithEvents Swatch29 As Controls.PictureBoxNC
    Friend WithEvents PreviewLabel As Controls.LabelNC
    Friend WithEvents PictureBox162 As Controls.PictureBoxNC
    Friend WithEvents PictureBox15 As Controls.PictureBoxNC
    Friend WithEvents PictureBox142 As Controls.PictureBoxNC
    Friend WithEvents PictureBox13 As Controls.PictureBoxNC
    Friend WithEvents PictureBox122 As Controls.PictureBoxNC
    Friend WithEvents PictureBox112 As Controls.PictureBoxNC
    Friend WithEvents PictureBox10 As Controls.PictureBoxNC
    Friend WithEvents PictureBox9 As Controls.PictureBoxNC
    Friend WithEvents PictureBox8 As Controls.PictureBoxNC
    Friend WithEvents PictureBox7 As Controls.PictureBoxNC
    Friend WithEvents PictureBox6 As Controls.PictureBoxNC
    Friend WithEvents PictureBox5 As Controls.PictureBoxNC
    Friend WithEvents PictureBox4 As Controls.PictureBoxNC
    Friend WithEvents PictureBox3 As Controls.PictureBoxNC
    Friend WithEvents PictureBox2 As Controls.PictureBoxNC
    Friend WithEvents PictureBox1 As Controls.PictureBoxNC
    Friend WithEvents Swatch45 As Controls.PictureBoxNC
    Friend WithEvents Swatch44 As Controls.PictureBoxNC
    Friend WithEvents Swatch43 As Controls.PictureBoxNC
    Friend WithEvents Swatch42 As Controls.PictureBoxNC
    Friend WithEvents Swatch28 As Controls.PictureBoxNC
    Friend WithEvents Swatch27 As Controls.PictureBoxNC
    Friend WithEvents Swatch26 As Controls.PictureBoxNC
    Friend WithEvents Swatch25 As Controls.PictureBoxNC
    Friend WithEvents Swatch24 As Controls.PictureBoxNC
    Friend WithEvents Swatch23 As Controls.PictureBoxNC
    Friend WithEvents Swatch22 As Controls.PictureBoxNC
    Friend WithEvents Swatch37 As Controls.PictureBoxNC
    Friend WithEvents Swatch36 As Controls.PictureBoxNC
    Friend WithEvents Swatch35 As Controls.PictureBoxNC
    Friend WithEvents Swatch34 As Controls.PictureBoxNC
    Friend WithEvents Swatch33 As Controls.PictureBoxNC
    Friend WithEvents Swatch32 As Controls.PictureBoxNC
    Friend WithEvents Swatch31 As Controls.PictureBoxNC
    Friend WithEvents Swatch30 As Controls.PictureBoxNC
    Friend WithEvents Swatch41 As Controls.PictureBoxNC
    Friend WithEvents Swatch40 As Controls.PictureBoxNC
    Friend WithEvents Swatch39 As Controls.PictureBoxNC
    Friend WithEvents Swatch38 As Controls.PictureBoxNC
    Friend WithEvents SwatchPictureBox As Controls.PictureBoxNC
    Friend WithEvents ColorWheelButton As Controls.ButtonNC
    Friend WithEvents SpectrumPanel As Controls.PanelNC
    Friend WithEvents PictureBox09 As Controls.PictureBoxNC
    Friend WithEvents PictureBox08 As Controls.PictureBoxNC
    Friend WithEvents PictureBox07 As Controls.PictureBoxNC
    Friend WithEvents PictureBox06 As Controls.PictureBoxNC
    Friend WithEvents PictureBox05 As Controls.PictureBoxNC
    Friend WithEvents PictureBox04 As Controls.PictureBoxNC
    Friend WithEvents PictureBox03 As Controls.PictureBoxNC
    Friend WithEvents PictureBox02 As Controls.PictureBoxNC
    Friend WithEvents PictureBox01 As Controls.PictureBoxNC
    Friend WithEvents PictureBox41 As Controls.PictureBoxNC
    Friend WithEvents PictureBox40 As Controls.PictureBoxNC
    Friend WithEvents PictureBox39 As Controls.PictureBoxNC
    Friend WithEvents PictureBox38 As Controls.PictureBoxNC
    Friend WithEvents PictureBox37 As Controls.PictureBoxNC
    Friend WithEvents PictureBox36 As Controls.PictureBoxNC
    Friend WithEvents PictureBox35 As Controls.PictureBoxNC
    Friend WithEvents PictureBox34 As Controls.PictureBoxNC
    Friend WithEvents PictureBox33 As Controls.PictureBoxNC
    Friend WithEvents PictureBox32 As Controls.PictureBoxNC
    Friend WithEvents PictureBox31 As Controls.PictureBoxNC
    Friend WithEvents PictureBox30 As Controls.PictureBoxNC
    Friend WithEvents PictureBox29 As Controls.PictureBoxNC
    Friend WithEvents PictureBox28 As Controls.PictureBoxNC
    Friend WithEvents PictureBox27 As Controls.PictureBoxNC
    Friend WithEvents PictureBox26 As Controls.PictureBoxNC
    Friend WithEvents PictureBox25 As Controls.PictureBoxNC
    Friend WithEvents PictureBox24 As Controls.PictureBoxNC
    Friend WithEvents PictureBox23 As Controls.PictureBoxNC
    Friend WithEvents PictureBox22 As Controls.PictureBoxNC
    Friend WithEvents PictureBox21 As Controls.PictureBoxNC
    Friend WithEvents PictureBox20 As Controls.PictureBoxNC
    Friend WithEvents PictureBox19 As Controls.PictureBoxNC
    Friend WithEvents PictureBox18 As Controls.PictureBoxNC
    Friend WithEvents PictureBox17 As Controls.PictureBoxNC
    Friend WithEvents PictureBox16 As Controls.PictureBoxNC
    Friend WithEvents PictureBox152 As Controls.PictureBoxNC
    Friend WithEvents PictureBox14 As Controls.PictureBoxNC
    Friend WithEvents PictureBox132 As Controls.PictureBoxNC
    Friend WithEvents PictureBox12 As Controls.PictureBoxNC
    Friend WithEvents PictureBox11 As Controls.PictureBoxNC
    Friend WithEvents PictureBox102 As Controls.PictureBoxNC
    Friend WithEvents Swatch21 As Controls.PictureBoxNC
    Friend WithEvents Swatch20 As Controls.PictureBoxNC
    Friend WithEvents Swatch19 As Controls.PictureBoxNC
    Friend WithEvents Swatch18 As Controls.PictureBoxNC
    Friend WithEvents Swatch17 As Controls.PictureBoxNC
    Friend WithEvents Swatch16 As Controls.PictureBoxNC
    Friend WithEvents Swatch15 As Controls.PictureBoxNC
    Friend WithEvents Swatch14 As Controls.PictureBoxNC
    Friend WithEvents Swatch13 As Controls.PictureBoxNC
    Friend WithEvents Swatch12 As Controls.PictureBoxNC
    Friend WithEvents Swatch11 As Controls.PictureBoxNC
    Friend WithEvents Swatch10 As Controls.PictureBoxNC
    Friend WithEvents Swatch9 As Controls.PictureBoxNC
    Friend WithEvents Swatch8 As Controls.PictureBoxNC
    Friend WithEvents Swatch7 As Controls.PictureBoxNC
    Friend WithEvents Swatch6 As Controls.PictureBoxNC
    Friend WithEvents Swatch5 As Controls.PictureBoxNC
    Friend WithEvents Swatch4 As Controls.PictureBoxNC
    Friend WithEvents Swatch3 As Controls.PictureBoxNC
    Friend WithEvents Swatch2 As Controls.PictureBoxNC
    Friend WithEvents PictureBox45 As Controls.PictureBoxNC
    Friend WithEvents PictureBox44 As Controls.PictureBoxNC
    Friend WithEvents PictureBox43 As Controls.PictureBoxNC
    Friend WithEvents PictureBox42 As Controls.PictureBoxNC
    Friend WithEvents TitleLabel As Controls.LabelNC
    Friend WithEvents HexLabel As Controls.LabelNC


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeControls()
        Me.components = New System.ComponentModel.Container()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.NamedColorsTabPage = New System.Windows.Forms.TabPage()
        Me.MainPictureBox = New Controls.PictureBoxNC()
        Me.SecondaryPictureBox = New Controls.PictureBoxNC()
        Me.HuePictureBox = New Controls.PictureBoxNC()
        Me.SamplePictureBox = New Controls.PictureBoxNC()
        Me.PreviewPictureBox = New Controls.PictureBoxNC()
        Me.ConfirmButton = New Controls.ButtonNC()
        Me.Panel3 = New Controls.PanelNC()
        Me.SpinBox1 = New Controls.SpinBoxNC()
        Me.SpinBox3 = New Controls.SpinBoxNC()
        Me.SpinBox2 = New Controls.SpinBoxNC()
        Me.BlueSpinBox = New Controls.SpinBoxNC()
        Me.RedSpinBox = New Controls.SpinBoxNC()
        Me.GreenSpinBox = New Controls.SpinBoxNC()
        Me.RgbLabel = New Controls.LabelNC()
        Me.SolidRadioButton = New Controls.RadioButtonNC()
        Me.TransparentRadioButton = New Controls.RadioButtonNC()
        Me.HeaderLabel = New Controls.LabelNC()
        Me.ValueLabel2 = New Controls.LabelNC()
        Me.NameLabel = New Controls.LabelNC()
        Me.Swatch29 = New Controls.PictureBoxNC()
        Me.PreviewLabel = New Controls.LabelNC()
        Me.PictureBox162 = New Controls.PictureBoxNC()
        Me.PictureBox15 = New Controls.PictureBoxNC()
        Me.PictureBox142 = New Controls.PictureBoxNC()
        Me.PictureBox13 = New Controls.PictureBoxNC()
        Me.PictureBox122 = New Controls.PictureBoxNC()
        Me.PictureBox112 = New Controls.PictureBoxNC()
        Me.PictureBox10 = New Controls.PictureBoxNC()
        Me.PictureBox9 = New Controls.PictureBoxNC()
        Me.PictureBox8 = New Controls.PictureBoxNC()
        Me.PictureBox7 = New Controls.PictureBoxNC()
        Me.PictureBox6 = New Controls.PictureBoxNC()
        Me.PictureBox5 = New Controls.PictureBoxNC()
        Me.PictureBox4 = New Controls.PictureBoxNC()
        Me.PictureBox3 = New Controls.PictureBoxNC()
        Me.PictureBox2 = New Controls.PictureBoxNC()
        Me.PictureBox1 = New Controls.PictureBoxNC()
        Me.Swatch45 = New Controls.PictureBoxNC()
        Me.Swatch44 = New Controls.PictureBoxNC()
        Me.Swatch43 = New Controls.PictureBoxNC()
        Me.Swatch42 = New Controls.PictureBoxNC()
        Me.Swatch28 = New Controls.PictureBoxNC()
        Me.Swatch27 = New Controls.PictureBoxNC()
        Me.Swatch26 = New Controls.PictureBoxNC()
        Me.Swatch25 = New Controls.PictureBoxNC()
        Me.Swatch24 = New Controls.PictureBoxNC()
        Me.Swatch23 = New Controls.PictureBoxNC()
        Me.Swatch22 = New Controls.PictureBoxNC()
        Me.Swatch37 = New Controls.PictureBoxNC()
        Me.Swatch36 = New Controls.PictureBoxNC()
        Me.Swatch35 = New Controls.PictureBoxNC()
        Me.Swatch34 = New Controls.PictureBoxNC()
        Me.Swatch33 = New Controls.PictureBoxNC()
        Me.Swatch32 = New Controls.PictureBoxNC()
        Me.Swatch31 = New Controls.PictureBoxNC()
        Me.Swatch30 = New Controls.PictureBoxNC()
        Me.Swatch41 = New Controls.PictureBoxNC()
        Me.Swatch40 = New Controls.PictureBoxNC()
        Me.Swatch39 = New Controls.PictureBoxNC()
        Me.Swatch38 = New Controls.PictureBoxNC()
        Me.SwatchPictureBox = New Controls.PictureBoxNC()
        Me.ColorWheelButton = New Controls.ButtonNC()
        Me.SpectrumPanel = New Controls.PanelNC()
        Me.PictureBox09 = New Controls.PictureBoxNC()
        Me.PictureBox08 = New Controls.PictureBoxNC()
        Me.PictureBox07 = New Controls.PictureBoxNC()
        Me.PictureBox06 = New Controls.PictureBoxNC()
        Me.PictureBox05 = New Controls.PictureBoxNC()
        Me.PictureBox04 = New Controls.PictureBoxNC()
        Me.PictureBox03 = New Controls.PictureBoxNC()
        Me.PictureBox02 = New Controls.PictureBoxNC()
        Me.PictureBox01 = New Controls.PictureBoxNC()
        Me.PictureBox41 = New Controls.PictureBoxNC()
        Me.PictureBox40 = New Controls.PictureBoxNC()
        Me.PictureBox39 = New Controls.PictureBoxNC()
        Me.PictureBox38 = New Controls.PictureBoxNC()
        Me.PictureBox37 = New Controls.PictureBoxNC()
        Me.PictureBox36 = New Controls.PictureBoxNC()
        Me.PictureBox35 = New Controls.PictureBoxNC()
        Me.PictureBox34 = New Controls.PictureBoxNC()
        Me.PictureBox33 = New Controls.PictureBoxNC()
        Me.PictureBox32 = New Controls.PictureBoxNC()
        Me.PictureBox31 = New Controls.PictureBoxNC()
        Me.PictureBox30 = New Controls.PictureBoxNC()
        Me.PictureBox29 = New Controls.PictureBoxNC()
        Me.PictureBox28 = New Controls.PictureBoxNC()
        Me.PictureBox27 = New Controls.PictureBoxNC()
        Me.PictureBox26 = New Controls.PictureBoxNC()
        Me.PictureBox25 = New Controls.PictureBoxNC()
        Me.PictureBox24 = New Controls.PictureBoxNC()
        Me.PictureBox23 = New Controls.PictureBoxNC()
        Me.PictureBox22 = New Controls.PictureBoxNC()
        Me.PictureBox21 = New Controls.PictureBoxNC()
        Me.PictureBox20 = New Controls.PictureBoxNC()
        Me.PictureBox19 = New Controls.PictureBoxNC()
        Me.PictureBox18 = New Controls.PictureBoxNC()
        Me.PictureBox17 = New Controls.PictureBoxNC()
        Me.PictureBox16 = New Controls.PictureBoxNC()
        Me.PictureBox152 = New Controls.PictureBoxNC()
        Me.PictureBox14 = New Controls.PictureBoxNC()
        Me.PictureBox132 = New Controls.PictureBoxNC()
        Me.PictureBox12 = New Controls.PictureBoxNC()
        Me.PictureBox11 = New Controls.PictureBoxNC()
        Me.PictureBox102 = New Controls.PictureBoxNC()
        Me.Swatch21 = New Controls.PictureBoxNC()
        Me.Swatch20 = New Controls.PictureBoxNC()
        Me.Swatch19 = New Controls.PictureBoxNC()
        Me.Swatch18 = New Controls.PictureBoxNC()
        Me.Swatch17 = New Controls.PictureBoxNC()
        Me.Swatch16 = New Controls.PictureBoxNC()
        Me.Swatch15 = New Controls.PictureBoxNC()
        Me.Swatch14 = New Controls.PictureBoxNC()
        Me.Swatch13 = New Controls.PictureBoxNC()
        Me.Swatch12 = New Controls.PictureBoxNC()
        Me.Swatch11 = New Controls.PictureBoxNC()
        Me.Swatch10 = New Controls.PictureBoxNC()
        Me.Swatch9 = New Controls.PictureBoxNC()
        Me.Swatch8 = New Controls.PictureBoxNC()
        Me.Swatch7 = New Controls.PictureBoxNC()
        Me.Swatch6 = New Controls.PictureBoxNC()
        Me.Swatch5 = New Controls.PictureBoxNC()
        Me.Swatch4 = New Controls.PictureBoxNC()
        Me.Swatch3 = New Controls.PictureBoxNC()
        Me.Swatch2 = New Controls.PictureBoxNC()
        Me.PictureBox45 = New Controls.PictureBoxNC()
        Me.PictureBox44 = New Controls.PictureBoxNC()
        Me.PictureBox43 = New Controls.PictureBoxNC()
        Me.PictureBox42 = New Controls.PictureBoxNC()
        Me.TitleLabel = New Controls.LabelNC()
        Me.HexLabel = New Controls.LabelNC()
        Me.HuePickerBox = New Controls.PictureBoxNC()
        Me.SaturationPickerBox = New Controls.PictureBoxNC()
        Me.OptionsPanel = New Controls.PanelNC()
        Me.PreviewBox = New Controls.PictureBoxNC()
        Me.CancelButton = New Controls.ButtonNC()
        Me.AlphaSpinBox = New Controls.SpinBoxNC()
        Me.ValueLabel = New Controls.LabelNC()
        Me.ResetButton = New Controls.ButtonNC()
        Me.GradientBox = New Controls.PictureBoxNC()
        Me.RedSliderBox = New Controls.PictureBoxNC()
        Me.GreenSliderBox = New Controls.PictureBoxNC()
        Me.BlueSliderBox = New Controls.PictureBoxNC()
        Me.AlphaSliderBox = New Controls.PictureBoxNC()
        Me.HueSliderBox = New Controls.PictureBoxNC()
        Me.SwatchBox1 = New Controls.PictureBoxNC()
        Me.SwatchBox2 = New Controls.PictureBoxNC()
        Me.SwatchBox3 = New Controls.PictureBoxNC()
        Me.SwatchBox4 = New Controls.PictureBoxNC()
        Me.SwatchBox5 = New Controls.PictureBoxNC()
        Me.SwatchBox6 = New Controls.PictureBoxNC()
        Me.SwatchBox7 = New Controls.PictureBoxNC()
        Me.SwatchBox8 = New Controls.PictureBoxNC()
        Me.SwatchBox9 = New Controls.PictureBoxNC()
        Me.SwatchBox10 = New Controls.PictureBoxNC()
        Me.SwatchBox11 = New Controls.PictureBoxNC()
        Me.SwatchBox12 = New Controls.PictureBoxNC()
        Me.SwatchBox13 = New Controls.PictureBoxNC()
        Me.SwatchBox14 = New Controls.PictureBoxNC()
        Me.SwatchBox15 = New Controls.PictureBoxNC()
        Me.SwatchBox16 = New Controls.PictureBoxNC()
        Me.SwatchBox17 = New Controls.PictureBoxNC()
        Me.newColor = New PictureBoxNC()
        Me.okButton = New ButtonNC()
        Me.Label4 = New LabelNC()
        Me.TabControl1 = New TabControlNC()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2 = New PanelNC()
        Me.ListBoxNamedColors = New ListBoxColors()
        Me.SuspendLayout()
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Dock = DockStyle.Top
        Me.TabControl1.Height = 302
        Me.Controls.Add(Me.TabControl1)
        Me.ListBoxNamedColors.Name = "ListBoxNamedColors"
        Me.ListBoxNamedColors.Location = New System.Drawing.Point(6, 6)
        Me.ListBoxNamedColors.Size = New System.Drawing.Size(300, 264)
        Me.NamedColorsTabPage.Controls.Add(Me.ListBoxNamedColors)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.AutoScroll = True
        Me.TabControl1.TabPages.Add(Me.TabPage1)
        Me.NamedColorsTabPage.Name = "NamedColorsTabPage"
        Me.NamedColorsTabPage.AutoScroll = True
        Me.TabControl1.TabPages.Add(Me.NamedColorsTabPage)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.AutoScroll = True
        Me.TabControl1.TabPages.Add(Me.TabPage2)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.AutoScroll = True
        Me.TabControl1.TabPages.Add(Me.TabPage3)
        ' Each page's name stands as its tab's caption until the program sets one; a tab without a
        ' caption is drawn a few pixels high and can hardly be picked.
        For Each page As TabPage In Me.TabControl1.TabPages
            page.Text = page.Name
        Next
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Dock = DockStyle.Bottom
        ' As wide as the window, so the Load's right-aligning of its buttons on a scaled screen counts from the window's width;
        ' they keep to its right edge as the window is resized.
        Me.Panel3.Size = New System.Drawing.Size(600, 36)
        Me.Controls.Add(Me.Panel3)
        Me.ConfirmButton.Name = "ConfirmButton"
        Me.ConfirmButton.Text = "ConfirmButton"
        Me.ConfirmButton.Location = New System.Drawing.Point(380, 5)
        Me.ConfirmButton.Size = New System.Drawing.Size(100, 26)
        Me.ConfirmButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        AddHandler Me.ConfirmButton.Click, AddressOf OnOkClick
        Me.Panel3.Controls.Add(Me.ConfirmButton)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Text = "CancelButton"
        Me.CancelButton.Location = New System.Drawing.Point(486, 5)
        Me.CancelButton.Size = New System.Drawing.Size(100, 26)
        Me.CancelButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        AddHandler Me.CancelButton.Click, AddressOf OnCancelClick
        Me.Panel3.Controls.Add(Me.CancelButton)
        PlaceControl(Me.GradientBox, "GradientBox", Me.TabPage1, 6, 24, 22, 22)
        PlaceControl(Me.RedSliderBox, "RedSliderBox", Me.TabPage1, 6, 52, 22, 22)
        PlaceControl(Me.BlueSliderBox, "BlueSliderBox", Me.TabPage1, 6, 80, 22, 22)
        PlaceControl(Me.GreenSliderBox, "GreenSliderBox", Me.TabPage1, 6, 108, 22, 22)
        PlaceControl(Me.SwatchBox2, "SwatchBox2", Me.TabPage1, 6, 136, 22, 22)
        PlaceControl(Me.SwatchBox1, "SwatchBox1", Me.TabPage1, 6, 164, 22, 22)
        PlaceControl(Me.HueSliderBox, "HueSliderBox", Me.TabPage1, 6, 192, 22, 22)
        PlaceControl(Me.AlphaSliderBox, "AlphaSliderBox", Me.TabPage1, 6, 220, 22, 22)
        PlaceControl(Me.SwatchBox10, "SwatchBox10", Me.TabPage1, 34, 24, 22, 22)
        PlaceControl(Me.SwatchBox9, "SwatchBox9", Me.TabPage1, 34, 52, 22, 22)
        PlaceControl(Me.SwatchBox8, "SwatchBox8", Me.TabPage1, 34, 80, 22, 22)
        PlaceControl(Me.SwatchBox7, "SwatchBox7", Me.TabPage1, 34, 108, 22, 22)
        PlaceControl(Me.SwatchBox6, "SwatchBox6", Me.TabPage1, 34, 136, 22, 22)
        PlaceControl(Me.SwatchBox5, "SwatchBox5", Me.TabPage1, 34, 164, 22, 22)
        PlaceControl(Me.SwatchBox4, "SwatchBox4", Me.TabPage1, 34, 192, 22, 22)
        PlaceControl(Me.SwatchBox3, "SwatchBox3", Me.TabPage1, 34, 220, 22, 22)
        PlaceControl(Me.PictureBox09, "PictureBox09", Me.TabPage1, 62, 24, 22, 22)
        PlaceControl(Me.PictureBox08, "PictureBox08", Me.TabPage1, 62, 52, 22, 22)
        PlaceControl(Me.PictureBox07, "PictureBox07", Me.TabPage1, 62, 80, 22, 22)
        PlaceControl(Me.PictureBox06, "PictureBox06", Me.TabPage1, 62, 108, 22, 22)
        PlaceControl(Me.PictureBox05, "PictureBox05", Me.TabPage1, 62, 136, 22, 22)
        PlaceControl(Me.PictureBox04, "PictureBox04", Me.TabPage1, 62, 164, 22, 22)
        PlaceControl(Me.PictureBox03, "PictureBox03", Me.TabPage1, 62, 192, 22, 22)
        PlaceControl(Me.PictureBox02, "PictureBox02", Me.TabPage1, 62, 220, 22, 22)
        PlaceControl(Me.PictureBox01, "PictureBox01", Me.TabPage1, 90, 24, 22, 22)
        PlaceControl(Me.SwatchBox17, "SwatchBox17", Me.TabPage1, 90, 52, 22, 22)
        PlaceControl(Me.SwatchBox16, "SwatchBox16", Me.TabPage1, 90, 80, 22, 22)
        PlaceControl(Me.SwatchBox15, "SwatchBox15", Me.TabPage1, 90, 108, 22, 22)
        PlaceControl(Me.SwatchBox14, "SwatchBox14", Me.TabPage1, 90, 136, 22, 22)
        PlaceControl(Me.SwatchBox13, "SwatchBox13", Me.TabPage1, 90, 164, 22, 22)
        PlaceControl(Me.SwatchBox12, "SwatchBox12", Me.TabPage1, 90, 192, 22, 22)
        PlaceControl(Me.SwatchBox11, "SwatchBox11", Me.TabPage1, 90, 220, 22, 22)
        PlaceControl(Me.PictureBox41, "PictureBox41", Me.TabPage1, 118, 24, 22, 22)
        PlaceControl(Me.PictureBox40, "PictureBox40", Me.TabPage1, 118, 52, 22, 22)
        PlaceControl(Me.PictureBox39, "PictureBox39", Me.TabPage1, 118, 80, 22, 22)
        PlaceControl(Me.PictureBox38, "PictureBox38", Me.TabPage1, 118, 108, 22, 22)
        PlaceControl(Me.PictureBox37, "PictureBox37", Me.TabPage1, 118, 136, 22, 22)
        PlaceControl(Me.PictureBox36, "PictureBox36", Me.TabPage1, 118, 164, 22, 22)
        PlaceControl(Me.PictureBox35, "PictureBox35", Me.TabPage1, 118, 192, 22, 22)
        PlaceControl(Me.PictureBox34, "PictureBox34", Me.TabPage1, 118, 220, 22, 22)
        PlaceControl(Me.PictureBox33, "PictureBox33", Me.TabPage1, 146, 24, 22, 22)
        PlaceControl(Me.PictureBox32, "PictureBox32", Me.TabPage1, 146, 52, 22, 22)
        PlaceControl(Me.PictureBox31, "PictureBox31", Me.TabPage1, 146, 80, 22, 22)
        PlaceControl(Me.PictureBox30, "PictureBox30", Me.TabPage1, 146, 108, 22, 22)
        PlaceControl(Me.PictureBox29, "PictureBox29", Me.TabPage1, 146, 136, 22, 22)
        PlaceControl(Me.PictureBox28, "PictureBox28", Me.TabPage1, 146, 164, 22, 22)
        PlaceControl(Me.PictureBox27, "PictureBox27", Me.TabPage1, 146, 192, 22, 22)
        PlaceControl(Me.PictureBox26, "PictureBox26", Me.TabPage1, 146, 220, 22, 22)
        PlaceControl(Me.PictureBox25, "PictureBox25", Me.TabPage1, 174, 24, 22, 22)
        PlaceControl(Me.PictureBox24, "PictureBox24", Me.TabPage1, 174, 52, 22, 22)
        PlaceControl(Me.PictureBox23, "PictureBox23", Me.TabPage1, 174, 80, 22, 22)
        PlaceControl(Me.PictureBox22, "PictureBox22", Me.TabPage1, 174, 108, 22, 22)
        PlaceControl(Me.PictureBox21, "PictureBox21", Me.TabPage1, 174, 136, 22, 22)
        PlaceControl(Me.PictureBox20, "PictureBox20", Me.TabPage1, 174, 164, 22, 22)
        PlaceControl(Me.PictureBox19, "PictureBox19", Me.TabPage1, 174, 192, 22, 22)
        PlaceControl(Me.PictureBox18, "PictureBox18", Me.TabPage1, 174, 220, 22, 22)
        PlaceControl(Me.PictureBox17, "PictureBox17", Me.TabPage1, 202, 24, 22, 22)
        PlaceControl(Me.PictureBox16, "PictureBox16", Me.TabPage1, 202, 52, 22, 22)
        PlaceControl(Me.PictureBox152, "PictureBox152", Me.TabPage1, 202, 80, 22, 22)
        PlaceControl(Me.PictureBox14, "PictureBox14", Me.TabPage1, 202, 108, 22, 22)
        PlaceControl(Me.PictureBox132, "PictureBox132", Me.TabPage1, 202, 136, 22, 22)
        PlaceControl(Me.PictureBox12, "PictureBox12", Me.TabPage1, 202, 164, 22, 22)
        PlaceControl(Me.PictureBox11, "PictureBox11", Me.TabPage1, 202, 192, 22, 22)
        PlaceControl(Me.PictureBox102, "PictureBox102", Me.TabPage1, 202, 220, 22, 22)
        PlaceControl(Me.Swatch21, "Swatch21", Me.TabPage1, 230, 24, 22, 22)
        PlaceControl(Me.Swatch20, "Swatch20", Me.TabPage1, 230, 52, 22, 22)
        PlaceControl(Me.Swatch19, "Swatch19", Me.TabPage1, 230, 80, 22, 22)
        PlaceControl(Me.Swatch18, "Swatch18", Me.TabPage1, 230, 108, 22, 22)
        PlaceControl(Me.Swatch17, "Swatch17", Me.TabPage1, 230, 136, 22, 22)
        PlaceControl(Me.Swatch16, "Swatch16", Me.TabPage1, 230, 164, 22, 22)
        PlaceControl(Me.Swatch15, "Swatch15", Me.TabPage1, 230, 192, 22, 22)
        PlaceControl(Me.Swatch14, "Swatch14", Me.TabPage1, 230, 220, 22, 22)
        PlaceControl(Me.Swatch13, "Swatch13", Me.TabPage1, 258, 24, 22, 22)
        PlaceControl(Me.Swatch12, "Swatch12", Me.TabPage1, 258, 52, 22, 22)
        PlaceControl(Me.Swatch11, "Swatch11", Me.TabPage1, 258, 80, 22, 22)
        PlaceControl(Me.Swatch10, "Swatch10", Me.TabPage1, 258, 108, 22, 22)
        PlaceControl(Me.Swatch9, "Swatch9", Me.TabPage1, 258, 136, 22, 22)
        PlaceControl(Me.Swatch8, "Swatch8", Me.TabPage1, 258, 164, 22, 22)
        PlaceControl(Me.Swatch7, "Swatch7", Me.TabPage1, 258, 192, 22, 22)
        PlaceControl(Me.Swatch6, "Swatch6", Me.TabPage1, 258, 220, 22, 22)
        PlaceControl(Me.Swatch5, "Swatch5", Me.TabPage1, 286, 24, 22, 22)
        PlaceControl(Me.Swatch4, "Swatch4", Me.TabPage1, 286, 52, 22, 22)
        PlaceControl(Me.Swatch3, "Swatch3", Me.TabPage1, 286, 80, 22, 22)
        PlaceControl(Me.Swatch2, "Swatch2", Me.TabPage1, 286, 108, 22, 22)
        PlaceControl(Me.PictureBox45, "PictureBox45", Me.TabPage1, 286, 136, 22, 22)
        PlaceControl(Me.PictureBox44, "PictureBox44", Me.TabPage1, 286, 164, 22, 22)
        PlaceControl(Me.PictureBox43, "PictureBox43", Me.TabPage1, 286, 192, 22, 22)
        PlaceControl(Me.PictureBox42, "PictureBox42", Me.TabPage1, 286, 220, 22, 22)
        PlaceControl(Me.PictureBox162, "PictureBox162", Me, 220, 402, 22, 22)
        PlaceControl(Me.PictureBox15, "PictureBox15", Me, 248, 402, 22, 22)
        PlaceControl(Me.PictureBox142, "PictureBox142", Me, 276, 402, 22, 22)
        PlaceControl(Me.PictureBox13, "PictureBox13", Me, 304, 402, 22, 22)
        PlaceControl(Me.PictureBox122, "PictureBox122", Me, 332, 402, 22, 22)
        PlaceControl(Me.PictureBox112, "PictureBox112", Me, 360, 402, 22, 22)
        PlaceControl(Me.PictureBox10, "PictureBox10", Me, 388, 402, 22, 22)
        PlaceControl(Me.PictureBox9, "PictureBox9", Me, 416, 402, 22, 22)
        PlaceControl(Me.PictureBox8, "PictureBox8", Me, 444, 402, 22, 22)
        PlaceControl(Me.PictureBox7, "PictureBox7", Me, 472, 402, 22, 22)
        PlaceControl(Me.PictureBox6, "PictureBox6", Me, 220, 430, 22, 22)
        PlaceControl(Me.PictureBox5, "PictureBox5", Me, 248, 430, 22, 22)
        PlaceControl(Me.PictureBox4, "PictureBox4", Me, 276, 430, 22, 22)
        PlaceControl(Me.PictureBox3, "PictureBox3", Me, 304, 430, 22, 22)
        PlaceControl(Me.PictureBox2, "PictureBox2", Me, 332, 430, 22, 22)
        PlaceControl(Me.PictureBox1, "PictureBox1", Me, 360, 430, 22, 22)
        PlaceControl(Me.Swatch45, "Swatch45", Me, 388, 430, 22, 22)
        PlaceControl(Me.Swatch44, "Swatch44", Me, 416, 430, 22, 22)
        PlaceControl(Me.Swatch43, "Swatch43", Me, 444, 430, 22, 22)
        PlaceControl(Me.Swatch42, "Swatch42", Me, 472, 430, 22, 22)
        PlaceControl(Me.Swatch29, "Swatch29", Me, 220, 326, 22, 22)
        PlaceControl(Me.Swatch28, "Swatch28", Me, 248, 326, 22, 22)
        PlaceControl(Me.Swatch27, "Swatch27", Me, 276, 326, 22, 22)
        PlaceControl(Me.Swatch26, "Swatch26", Me, 304, 326, 22, 22)
        PlaceControl(Me.Swatch25, "Swatch25", Me, 332, 326, 22, 22)
        PlaceControl(Me.Swatch24, "Swatch24", Me, 360, 326, 22, 22)
        PlaceControl(Me.Swatch23, "Swatch23", Me, 388, 326, 22, 22)
        PlaceControl(Me.Swatch22, "Swatch22", Me, 416, 326, 22, 22)
        PlaceControl(Me.Swatch37, "Swatch37", Me, 444, 326, 22, 22)
        PlaceControl(Me.Swatch36, "Swatch36", Me, 472, 326, 22, 22)
        PlaceControl(Me.Swatch35, "Swatch35", Me, 220, 354, 22, 22)
        PlaceControl(Me.Swatch34, "Swatch34", Me, 248, 354, 22, 22)
        PlaceControl(Me.Swatch33, "Swatch33", Me, 276, 354, 22, 22)
        PlaceControl(Me.Swatch32, "Swatch32", Me, 304, 354, 22, 22)
        PlaceControl(Me.Swatch31, "Swatch31", Me, 332, 354, 22, 22)
        PlaceControl(Me.Swatch30, "Swatch30", Me, 360, 354, 22, 22)
        PlaceControl(Me.Swatch41, "Swatch41", Me, 388, 354, 22, 22)
        PlaceControl(Me.Swatch40, "Swatch40", Me, 416, 354, 22, 22)
        PlaceControl(Me.Swatch39, "Swatch39", Me, 444, 354, 22, 22)
        PlaceControl(Me.Swatch38, "Swatch38", Me, 472, 354, 22, 22)
        ' The current colour and the one the chooser opened with, which Cancel restores, stand beside the shade and recent
        ' grids, below the tab strip, so every page shows them.
        PlaceControl(Me.MainPictureBox, "MainPictureBox", Me, 500, 326, 94, 50)
        PlaceControl(Me.SecondaryPictureBox, "SecondaryPictureBox", Me, 500, 402, 94, 50)
        PlaceControl(Me.HuePictureBox, "HuePictureBox", Me.TabPage2, 6, 180, 3, 8)
        PlaceControl(Me.SamplePictureBox, "SamplePictureBox", Me.TabPage2, 212, 180, 3, 8)
        ' The hue and saturation quad and the luminosity bar span the 0 to 255 that a press maps to (UpdateFromQuadCursor,
        ' UpdateFromSpectrumCursor, PaintColorLines), on rows of their own.
        PlaceControl(Me.PreviewPictureBox, "PreviewPictureBox", Me.TabPage2, 240, 9, 256, 256)
        ' The boxes that the Load lines up 3 pixels right of a label stand in rows beside it: red, green
        ' and blue (hue, saturation, luminosity) beside TitleLabel, HexLabel and RgbLabel (OnFormLoad), the
        ' wheel's three beside Label4 and the segments box beside ValueLabel, before ResetButton (LayoutButtons). The
        ' Load widens the channel boxes by the screen's scale, so they leave room before the shades at 220.
        PlaceControl(Me.SpinBox1, "SpinBox1", Me.TabPage3, 443, 6, 80, 24)
        PlaceControl(Me.SpinBox3, "SpinBox3", Me.TabPage3, 443, 32, 80, 24)
        PlaceControl(Me.SpinBox2, "SpinBox2", Me.TabPage3, 443, 58, 80, 24)
        PlaceControl(Me.BlueSpinBox, "BlueSpinBox", Me, 129, 408, 64, 24)
        PlaceControl(Me.RedSpinBox, "RedSpinBox", Me, 129, 356, 64, 24)
        PlaceControl(Me.GreenSpinBox, "GreenSpinBox", Me, 129, 382, 64, 24)
        PlaceControl(Me.RgbLabel, "RgbLabel", Me, 6, 408, 120, 20)
        PlaceControl(Me.SolidRadioButton, "SolidRadioButton", Me, 6, 328, 170, 22)
        PlaceControl(Me.TransparentRadioButton, "TransparentRadioButton", Me, 6, 306, 170, 22)
        ' The channel boxes open in hue, saturation and luminosity (the Load's case without SolidRadioButton), so that option is ticked.
        Me.TransparentRadioButton.Checked = True
        PlaceControl(Me.HeaderLabel, "HeaderLabel", Me.TabPage2, 182, 285, 170, 20)
        PlaceControl(Me.ValueLabel2, "ValueLabel2", Me.TabPage2, 358, 334, 170, 20)
        PlaceControl(Me.NameLabel, "NameLabel", Me, 220, 306, 170, 20)
        PlaceControl(Me.PreviewLabel, "PreviewLabel", Me, 220, 382, 170, 20)
        ' The luminosity arrow's Top is 255 less the luminosity (PositionValueIndicator, UpdateFromSpectrumCursor), so it
        ' shares a panel with the bar, whose row for that luminosity is 9 lower, at the arrow's tip.
        PlaceControl(Me.SpectrumPanel, "SpectrumPanel", Me.TabPage2, 6, 0, 224, 273)
        PlaceControl(Me.SwatchPictureBox, "SwatchPictureBox", Me.SpectrumPanel, 0, 9, 200, 256)
        PlaceControl(Me.ColorWheelButton, "ColorWheelButton", Me.SpectrumPanel, 206, 0, 18, 18)
        PlaceControl(Me.TitleLabel, "TitleLabel", Me, 6, 356, 120, 20)
        PlaceControl(Me.HexLabel, "HexLabel", Me, 6, 382, 120, 20)
        PlaceControl(Me.HuePickerBox, "HuePickerBox", Me.TabPage2, 182, 732, 8, 3)
        PlaceControl(Me.SaturationPickerBox, "SaturationPickerBox", Me.TabPage2, 6, 888, 8, 3)
        ' The four cross-hair ticks around the picked point sit above the colour quad.
        Me.HuePickerBox.BringToFront()
        Me.SaturationPickerBox.BringToFront()
        PlaceControl(Me.OptionsPanel, "OptionsPanel", Me.TabPage2, 212, 308, 170, 24)
        PlaceControl(Me.PreviewBox, "PreviewBox", Me.TabPage3, 6, 6, 150, 150)
        PlaceControl(Me.AlphaSpinBox, "AlphaSpinBox", Me.TabPage3, 129, 162, 80, 24)
        AddHandler Me.AlphaSpinBox.ValueChanged, AddressOf OnComponentValueChanged
        PlaceControl(Me.ValueLabel, "ValueLabel", Me.TabPage3, 6, 162, 120, 20)
        PlaceControl(Me.ResetButton, "ResetButton", Me.TabPage3, 320, 162, 100, 26)
        AddHandler Me.ResetButton.Click, AddressOf OnShowPaletteClick
        PlaceControl(Me.newColor, "newColor", Me.TabPage2, 112, 360, 200, 150)
        PlaceControl(Me.okButton, "okButton", Me, 6, 438, 100, 26)
        AddHandler Me.okButton.Click, AddressOf OnDefineColorClick
        PlaceControl(Me.Label4, "Label4", Me.TabPage3, 320, 6, 120, 20)
        PlaceControl(Me.Panel2, "Panel2", Me.TabPage2, 6, 516, 540, 24)
        ' Channels run 0..255; the red/hue and wheel-hue boxes reach one step past each end, where the code wraps them.
        For Each box As NumericUpDown In {Me.RedSpinBox, Me.GreenSpinBox, Me.BlueSpinBox, Me.SpinBox3, Me.SpinBox2, Me.SpinBox1}
            box.Maximum = 255
        Next
        Me.RedSpinBox.Minimum = -1
        Me.RedSpinBox.Maximum = 256
        Me.SpinBox3.Minimum = -1
        Me.SpinBox3.Maximum = 256
        ' The wheel has at least one segment, and at most the 20 that the palette save (SaveSlicesFrm) holds.
        Me.AlphaSpinBox.Minimum = 1
        Me.AlphaSpinBox.Maximum = 20
        Me.ClientSize = New System.Drawing.Size(600, 520)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "ColorChooserFrm"
        Me.ResumeLayout(False)
    End Sub


    ' The form disposes its components as it is disposed: the tool tip's window would outlive it.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeControls()
    End Sub
End Class
End Namespace
