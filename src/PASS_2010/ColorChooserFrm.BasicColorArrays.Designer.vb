Imports Charting

Namespace PASS_2010
Partial Class ColorChooserFrm
    Inherits Form

    Public BasicColorsPB As PictureBox()
    Public BasicColors As Color()

    Private Sub InitializeComponent()
        ReDim BasicColorsPB(88)
        BasicColorsPB(1) = GradientBox
        BasicColorsPB(2) = RedSliderBox
        BasicColorsPB(3) = BlueSliderBox
        BasicColorsPB(4) = GreenSliderBox
        BasicColorsPB(5) = SwatchBox2
        BasicColorsPB(6) = SwatchBox1
        BasicColorsPB(7) = HueSliderBox
        BasicColorsPB(8) = AlphaSliderBox
        BasicColorsPB(9) = SwatchBox10
        BasicColorsPB(10) = SwatchBox9
        BasicColorsPB(11) = SwatchBox8
        BasicColorsPB(12) = SwatchBox7
        BasicColorsPB(13) = SwatchBox6
        BasicColorsPB(14) = SwatchBox5
        BasicColorsPB(15) = SwatchBox4
        BasicColorsPB(16) = SwatchBox3
        BasicColorsPB(17) = PictureBox09
        BasicColorsPB(18) = PictureBox08
        BasicColorsPB(19) = PictureBox07
        BasicColorsPB(20) = PictureBox06
        BasicColorsPB(21) = PictureBox05
        BasicColorsPB(22) = PictureBox04
        BasicColorsPB(23) = PictureBox03
        BasicColorsPB(24) = PictureBox02
        BasicColorsPB(25) = PictureBox01
        BasicColorsPB(26) = SwatchBox17
        BasicColorsPB(27) = SwatchBox16
        BasicColorsPB(28) = SwatchBox15
        BasicColorsPB(29) = SwatchBox14
        BasicColorsPB(30) = SwatchBox13
        BasicColorsPB(31) = SwatchBox12
        BasicColorsPB(32) = SwatchBox11
        BasicColorsPB(33) = PictureBox41
        BasicColorsPB(34) = PictureBox40
        BasicColorsPB(35) = PictureBox39
        BasicColorsPB(36) = PictureBox38
        BasicColorsPB(37) = PictureBox37
        BasicColorsPB(38) = PictureBox36
        BasicColorsPB(39) = PictureBox35
        BasicColorsPB(40) = PictureBox34
        BasicColorsPB(41) = PictureBox33
        BasicColorsPB(42) = PictureBox32
        BasicColorsPB(43) = PictureBox31
        BasicColorsPB(44) = PictureBox30
        BasicColorsPB(45) = PictureBox29
        BasicColorsPB(46) = PictureBox28
        BasicColorsPB(47) = PictureBox27
        BasicColorsPB(48) = PictureBox26
        BasicColorsPB(49) = PictureBox25
        BasicColorsPB(50) = PictureBox24
        BasicColorsPB(51) = PictureBox23
        BasicColorsPB(52) = PictureBox22
        BasicColorsPB(53) = PictureBox21
        BasicColorsPB(54) = PictureBox20
        BasicColorsPB(55) = PictureBox19
        BasicColorsPB(56) = PictureBox18
        BasicColorsPB(57) = PictureBox17
        BasicColorsPB(58) = PictureBox16
        BasicColorsPB(59) = PictureBox152
        BasicColorsPB(60) = PictureBox14
        BasicColorsPB(61) = PictureBox132
        BasicColorsPB(62) = PictureBox12
        BasicColorsPB(63) = PictureBox11
        BasicColorsPB(64) = PictureBox102
        BasicColorsPB(65) = Swatch21
        BasicColorsPB(66) = Swatch20
        BasicColorsPB(67) = Swatch19
        BasicColorsPB(68) = Swatch18
        BasicColorsPB(69) = Swatch17
        BasicColorsPB(70) = Swatch16
        BasicColorsPB(71) = Swatch15
        BasicColorsPB(72) = Swatch14
        BasicColorsPB(73) = Swatch13
        BasicColorsPB(74) = Swatch12
        BasicColorsPB(75) = Swatch11
        BasicColorsPB(76) = Swatch10
        BasicColorsPB(77) = Swatch9
        BasicColorsPB(78) = Swatch8
        BasicColorsPB(79) = Swatch7
        BasicColorsPB(80) = Swatch6
        BasicColorsPB(81) = Swatch5
        BasicColorsPB(82) = Swatch4
        BasicColorsPB(83) = Swatch3
        BasicColorsPB(84) = Swatch2
        BasicColorsPB(85) = PictureBox45
        BasicColorsPB(86) = PictureBox44
        BasicColorsPB(87) = PictureBox43
        BasicColorsPB(88) = PictureBox42

        ReDim BasicColors(88)
        BasicColors(1) = ColorConversion.HslToColor(0, 255, 218)
        BasicColors(2) = ColorConversion.HslToColor(0, 255, 190)
        BasicColors(3) = ColorConversion.HslToColor(0, 255, 162)
        BasicColors(4) = ColorConversion.HslToColor(0, 255, 134)
        BasicColors(5) = ColorConversion.HslToColor(0, 255, 106)
        BasicColors(6) = ColorConversion.HslToColor(0, 255, 78)
        BasicColors(7) = ColorConversion.HslToColor(0, 255, 50)
        BasicColors(8) = ColorConversion.HslToColor(0, 255, 35)
        BasicColors(9) = ColorConversion.HslToColor(22, 255, 218)
        BasicColors(10) = ColorConversion.HslToColor(22, 255, 190)
        BasicColors(11) = ColorConversion.HslToColor(22, 255, 162)
        BasicColors(12) = ColorConversion.HslToColor(22, 255, 134)
        BasicColors(13) = ColorConversion.HslToColor(22, 255, 106)
        BasicColors(14) = ColorConversion.HslToColor(22, 255, 78)
        BasicColors(15) = ColorConversion.HslToColor(22, 255, 50)
        BasicColors(16) = ColorConversion.HslToColor(22, 255, 35)
        BasicColors(17) = ColorConversion.HslToColor(42, 255, 218)
        BasicColors(18) = ColorConversion.HslToColor(42, 255, 190)
        BasicColors(19) = ColorConversion.HslToColor(42, 255, 162)
        BasicColors(20) = ColorConversion.HslToColor(42, 255, 134)
        BasicColors(21) = ColorConversion.HslToColor(42, 255, 106)
        BasicColors(22) = ColorConversion.HslToColor(42, 255, 78)
        BasicColors(23) = ColorConversion.HslToColor(42, 255, 50)
        BasicColors(24) = ColorConversion.HslToColor(42, 255, 35)
        BasicColors(25) = ColorConversion.HslToColor(80, 255, 218)
        BasicColors(26) = ColorConversion.HslToColor(80, 255, 190)
        BasicColors(27) = ColorConversion.HslToColor(80, 255, 162)
        BasicColors(28) = ColorConversion.HslToColor(80, 255, 134)
        BasicColors(29) = ColorConversion.HslToColor(80, 255, 106)
        BasicColors(30) = ColorConversion.HslToColor(80, 255, 78)
        BasicColors(31) = ColorConversion.HslToColor(80, 255, 50)
        BasicColors(32) = ColorConversion.HslToColor(80, 255, 35)
        BasicColors(33) = ColorConversion.HslToColor(130, 255, 218)
        BasicColors(34) = ColorConversion.HslToColor(130, 255, 190)
        BasicColors(35) = ColorConversion.HslToColor(130, 255, 162)
        BasicColors(36) = ColorConversion.HslToColor(130, 255, 134)
        BasicColors(37) = ColorConversion.HslToColor(130, 255, 106)
        BasicColors(38) = ColorConversion.HslToColor(130, 255, 78)
        BasicColors(39) = ColorConversion.HslToColor(130, 255, 50)
        BasicColors(40) = ColorConversion.HslToColor(130, 255, 35)
        BasicColors(41) = ColorConversion.HslToColor(174, 255, 218)
        BasicColors(42) = ColorConversion.HslToColor(174, 255, 190)
        BasicColors(43) = ColorConversion.HslToColor(174, 255, 162)
        BasicColors(44) = ColorConversion.HslToColor(174, 255, 134)
        BasicColors(45) = ColorConversion.HslToColor(174, 255, 106)
        BasicColors(46) = ColorConversion.HslToColor(174, 255, 78)
        BasicColors(47) = ColorConversion.HslToColor(174, 255, 50)
        BasicColors(48) = ColorConversion.HslToColor(174, 255, 35)
        BasicColors(49) = ColorConversion.HslToColor(196, 255, 218)
        BasicColors(50) = ColorConversion.HslToColor(196, 255, 190)
        BasicColors(51) = ColorConversion.HslToColor(196, 255, 162)
        BasicColors(52) = ColorConversion.HslToColor(196, 255, 134)
        BasicColors(53) = ColorConversion.HslToColor(196, 255, 106)
        BasicColors(54) = ColorConversion.HslToColor(196, 255, 78)
        BasicColors(55) = ColorConversion.HslToColor(196, 255, 50)
        BasicColors(56) = ColorConversion.HslToColor(196, 255, 35)
        BasicColors(57) = ColorConversion.HslToColor(219, 255, 218)
        BasicColors(58) = ColorConversion.HslToColor(219, 255, 190)
        BasicColors(59) = ColorConversion.HslToColor(219, 255, 162)
        BasicColors(60) = ColorConversion.HslToColor(219, 255, 134)
        BasicColors(61) = ColorConversion.HslToColor(219, 255, 106)
        BasicColors(62) = ColorConversion.HslToColor(219, 255, 78)
        BasicColors(63) = ColorConversion.HslToColor(219, 255, 50)
        BasicColors(64) = ColorConversion.HslToColor(219, 255, 35)
        BasicColors(65) = ColorConversion.HslToColor(235, 255, 218)
        BasicColors(66) = ColorConversion.HslToColor(235, 255, 190)
        BasicColors(67) = ColorConversion.HslToColor(235, 255, 162)
        BasicColors(68) = ColorConversion.HslToColor(235, 255, 134)
        BasicColors(69) = ColorConversion.HslToColor(235, 255, 106)
        BasicColors(70) = ColorConversion.HslToColor(235, 255, 78)
        BasicColors(71) = ColorConversion.HslToColor(235, 255, 50)
        BasicColors(72) = ColorConversion.HslToColor(235, 255, 35)
        BasicColors(73) = ColorConversion.HslToColor(0, 0, 255)
        BasicColors(74) = ColorConversion.HslToColor(0, 0, 238)
        BasicColors(75) = ColorConversion.HslToColor(0, 0, 221)
        BasicColors(76) = ColorConversion.HslToColor(0, 0, 204)
        BasicColors(77) = ColorConversion.HslToColor(0, 0, 187)
        BasicColors(78) = ColorConversion.HslToColor(0, 0, 170)
        BasicColors(79) = ColorConversion.HslToColor(0, 0, 153)
        BasicColors(80) = ColorConversion.HslToColor(0, 0, 136)
        BasicColors(81) = ColorConversion.HslToColor(0, 0, 119)
        BasicColors(82) = ColorConversion.HslToColor(0, 0, 102)
        BasicColors(83) = ColorConversion.HslToColor(0, 0, 85)
        BasicColors(84) = ColorConversion.HslToColor(0, 0, 68)
        BasicColors(85) = ColorConversion.HslToColor(0, 0, 51)
        BasicColors(86) = ColorConversion.HslToColor(0, 0, 34)
        BasicColors(87) = ColorConversion.HslToColor(0, 0, 17)
        BasicColors(88) = ColorConversion.HslToColor(0, 0, 0)

        For i As Integer = 1 To 88
            BasicColorsPB(i).BackColor = BasicColors(i)
            AddHandler BasicColorsPB(i).Click, AddressOf OnBasicColorClick2
            AddHandler BasicColorsPB(i).DoubleClick, AddressOf OnBasicColorDoubleClick
            AddHandler BasicColorsPB(i).MouseEnter, AddressOf PaintBasicColorFrame
            AddHandler BasicColorsPB(i).MouseLeave, AddressOf PaintBasicColorSwatch
        Next

        Dim bmp_color As New Bitmap(BasicColorsPB(1).Width, BasicColorsPB(1).Height)
        Using g As Graphics = Graphics.FromImage(bmp_color)
            Using p As New Pen(Color.Black, 1)
                g.DrawRectangle(p, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
            End Using
        End Using

        For i As Integer = 73 To 80
            BasicColorsPB(i).Image = bmp_color
        Next
    End Sub

End Class
End Namespace
