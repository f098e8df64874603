' Designer code of the form's controls: creates each control the form's code reaches, by field
' or through an accessor, and sets what the code does not set itself (parent, place, size, name and
' a text placeholder: the form's own texts are hidden strings that the code sets where it has them).
Namespace PASS_2010
Partial Class LineFormatFrm

    Friend WithEvents SplitButton06 As Controls.SplitButton
    Friend WithEvents SplitButton08 As Controls.SplitButton
    Friend WithEvents SplitButton29 As Controls.SplitButton
    Friend WithEvents SplitButton8 As Controls.SplitButton
    Friend WithEvents SplitButton6 As Controls.SplitButton
    Friend WithEvents SplitButton27 As Controls.SplitButton
    Friend WithEvents SplitButton11 As Controls.SplitButton
    Friend WithEvents SplitButton21 As Controls.SplitButton
    Friend WithEvents SplitButton392 As Controls.SplitButton
    Friend WithEvents SplitButton14 As Controls.SplitButton
    Friend WithEvents SplitButton37 As Controls.SplitButton
    Friend WithEvents SplitButton19 As Controls.SplitButton
    Friend WithEvents SplitButton133 As Controls.SplitButton
    Friend WithEvents SplitButton31 As Controls.SplitButton
    Friend WithEvents SplitButton102 As Controls.SplitButton
    Friend WithEvents SplitButton2 As Controls.SplitButton
    Friend WithEvents SplitButton25 As Controls.SplitButton
    Friend WithEvents SplitButton09 As Controls.SplitButton
    Friend WithEvents SplitButton23 As Controls.SplitButton
    Friend WithEvents SplitButton412 As Controls.SplitButton
    Friend WithEvents SplitButton4 As Controls.SplitButton
    Friend WithEvents SplitButton07 As Controls.SplitButton
    Friend WithEvents SplitButton15 As Controls.SplitButton
    Friend WithEvents SplitButton112 As Controls.SplitButton
    Friend WithEvents SplitButton05 As Controls.SplitButton
    Friend WithEvents SplitButton462 As Controls.SplitButton
    Friend WithEvents SplitButton03 As Controls.SplitButton
    Friend WithEvents SplitButton092 As Controls.SplitButton
    Friend WithEvents SplitButton13 As Controls.SplitButton
    Friend WithEvents SplitButton41 As Controls.SplitButton
    Friend WithEvents ActionButton01 As Controls.SplitButton
    Friend WithEvents SplitButton452 As Controls.SplitButton
    Friend WithEvents SplitButton40 As Controls.SplitButton
    Friend WithEvents SplitButton372 As Controls.SplitButton
    Friend WithEvents SplitButton38 As Controls.SplitButton
    Friend WithEvents SplitButton43 As Controls.SplitButton
    Friend WithEvents SplitButton46 As Controls.SplitButton
    Friend WithEvents ActionButton03 As Controls.SplitButton
    Friend WithEvents ActionButton17 As Controls.SplitButton
    Friend WithEvents ActionButton13 As Controls.SplitButton
    Friend WithEvents ActionButton09 As Controls.SplitButton
    Friend WithEvents ActionButton05 As Controls.SplitButton
    Friend WithEvents ActionButton07 As Controls.SplitButton
    Friend WithEvents ActionButton11 As Controls.SplitButton
    Friend WithEvents ActionButton15 As Controls.SplitButton
    Friend WithEvents ActionButton10 As Controls.SplitButton
    Friend WithEvents ActionButton02 As Controls.SplitButton
    Friend WithEvents ActionButton06 As Controls.SplitButton
    Friend WithEvents ActionButton12 As Controls.SplitButton
    Friend WithEvents ActionButton16 As Controls.SplitButton
    Friend WithEvents ActionButton14 As Controls.SplitButton
    Friend WithEvents ActionButton08 As Controls.SplitButton
    Friend WithEvents ActionButton04 As Controls.SplitButton
    Friend WithEvents SplitButton42 As Controls.SplitButton
    Friend WithEvents SplitButton36 As Controls.SplitButton
    Friend WithEvents SplitButton39 As Controls.SplitButton
    Friend WithEvents SplitButton44 As Controls.SplitButton
    Friend WithEvents SplitButton30 As Controls.SplitButton
    Friend WithEvents SplitButton28 As Controls.SplitButton
    Friend WithEvents SplitButton26 As Controls.SplitButton
    Friend WithEvents SplitButton24 As Controls.SplitButton
    Friend WithEvents SplitButton082 As Controls.SplitButton
    Friend WithEvents SplitButton45 As Controls.SplitButton
    Friend WithEvents SplitButton04 As Controls.SplitButton
    Friend WithEvents SplitButton10 As Controls.SplitButton
    Friend WithEvents SplitButton142 As Controls.SplitButton
    Friend WithEvents SplitButton12 As Controls.SplitButton
    Friend WithEvents SplitButton062 As Controls.SplitButton
    Friend WithEvents SplitButton02 As Controls.SplitButton
    Friend WithEvents SplitButton292 As Controls.SplitButton
    Friend WithEvents SplitButton262 As Controls.SplitButton
    Friend WithEvents SplitButton252 As Controls.SplitButton
    Friend WithEvents SplitButton232 As Controls.SplitButton
    Friend WithEvents SplitButton7 As Controls.SplitButton
    Friend WithEvents SplitButton422 As Controls.SplitButton
    Friend WithEvents SplitButton3 As Controls.SplitButton
    Friend WithEvents SplitButton9 As Controls.SplitButton
    Friend WithEvents SplitButton132 As Controls.SplitButton
    Friend WithEvents SplitButton113 As Controls.SplitButton
    Friend WithEvents SplitButton5 As Controls.SplitButton
    Friend WithEvents SplitButton442 As Controls.SplitButton
    Friend WithEvents SplitButton242 As Controls.SplitButton
    Friend WithEvents SplitButton22 As Controls.SplitButton
    Friend WithEvents SplitButton20 As Controls.SplitButton
    Friend WithEvents SplitButton18 As Controls.SplitButton


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ModeDropDown = New DropDownButton()
        Me.BottomPanel = New PanelNC()
        Me.EndSpinBox = New SpinBoxNC()
        Me.StartSpinBox = New SpinBoxNC()
        Me.MainSplitter = New System.Windows.Forms.SplitContainer()
        Me.TickTimer = New System.Windows.Forms.Timer()
        Me.LinePanel8 = New Global.Controls.PanelNC()
        Me.Btn_Cancel = New System.Windows.Forms.Button()
        Me.Btn_OK = New System.Windows.Forms.Button()
        Me.Btn_Sym0 = New Controls.SplitButton()
        Me.Btn_Sym1 = New Controls.SplitButton()
        Me.Btn_Sym17 = New Controls.SplitButton()
        Me.Btn_Sym6 = New Controls.SplitButton()
        Me.Btn_Sym12 = New Controls.SplitButton()
        Me.Btn_Sym100 = New Controls.SplitButton()
        Me.Btn_Sym11 = New Controls.SplitButton()
        Me.Btn_Sym99 = New Controls.SplitButton()
        Me.Btn_Sym7 = New Controls.SplitButton()
        Me.Btn_Sym98 = New Controls.SplitButton()
        Me.Btn_Sym18 = New Controls.SplitButton()
        Me.Btn_Sym97 = New Controls.SplitButton()
        Me.Btn_Sym16 = New Controls.SplitButton()
        Me.Btn_Sym5 = New Controls.SplitButton()
        Me.Btn_Sym2 = New Controls.SplitButton()
        Me.Btn_Sym13 = New Controls.SplitButton()
        Me.Btn_Sym10 = New Controls.SplitButton()
        Me.Btn_Sym8 = New Controls.SplitButton()
        Me.Btn_Sym19 = New Controls.SplitButton()
        Me.Btn_Sym90 = New Controls.SplitButton()
        Me.Btn_Sym96 = New Controls.SplitButton()
        Me.Btn_Sym15 = New Controls.SplitButton()
        Me.Btn_Sym91 = New Controls.SplitButton()
        Me.Btn_Sym20 = New Controls.SplitButton()
        Me.Btn_Sym95 = New Controls.SplitButton()
        Me.Btn_Sym4 = New Controls.SplitButton()
        Me.Btn_Sym89 = New Controls.SplitButton()
        Me.Btn_Sym3 = New Controls.SplitButton()
        Me.Btn_Sym92 = New Controls.SplitButton()
        Me.Btn_Sym14 = New Controls.SplitButton()
        Me.Btn_Sym94 = New Controls.SplitButton()
        Me.Btn_Sym93 = New Controls.SplitButton()
        Me.Btn_Sym9 = New Controls.SplitButton()
        Me.Btn_Sym88 = New Controls.SplitButton()
        Me.Btn_Sym87 = New Controls.SplitButton()
        Me.Btn_Sym86 = New Controls.SplitButton()
        Me.Btn_Sym85 = New Controls.SplitButton()
        Me.Btn_Sym78 = New Controls.SplitButton()
        Me.Btn_Sym25 = New Controls.SplitButton()
        Me.Btn_Sym84 = New Controls.SplitButton()
        Me.Btn_Sym26 = New Controls.SplitButton()
        Me.Btn_Sym79 = New Controls.SplitButton()
        Me.Btn_Sym24 = New Controls.SplitButton()
        Me.Btn_Sym83 = New Controls.SplitButton()
        Me.Btn_Sym21 = New Controls.SplitButton()
        Me.Btn_Sym77 = New Controls.SplitButton()
        Me.Btn_Sym27 = New Controls.SplitButton()
        Me.Btn_Sym80 = New Controls.SplitButton()
        Me.Btn_Sym23 = New Controls.SplitButton()
        Me.Btn_Sym82 = New Controls.SplitButton()
        Me.Btn_Sym28 = New Controls.SplitButton()
        Me.Btn_Sym81 = New Controls.SplitButton()
        Me.Btn_Sym22 = New Controls.SplitButton()
        Me.Btn_Sym76 = New Controls.SplitButton()
        Me.Btn_Sym75 = New Controls.SplitButton()
        Me.Btn_Sym74 = New Controls.SplitButton()
        Me.Btn_Sym73 = New Controls.SplitButton()
        Me.Btn_Sym70 = New Controls.SplitButton()
        Me.Btn_Sym33 = New Controls.SplitButton()
        Me.Btn_Sym34 = New Controls.SplitButton()
        Me.Btn_Sym71 = New Controls.SplitButton()
        Me.Btn_Sym32 = New Controls.SplitButton()
        Me.Btn_Sym29 = New Controls.SplitButton()
        Me.Btn_Sym69 = New Controls.SplitButton()
        Me.Btn_Sym35 = New Controls.SplitButton()
        Me.Btn_Sym72 = New Controls.SplitButton()
        Me.Btn_Sym31 = New Controls.SplitButton()
        Me.Btn_Sym36 = New Controls.SplitButton()
        Me.Btn_Sym30 = New Controls.SplitButton()
        Me.Btn_Sym62 = New Controls.SplitButton()
        Me.Btn_Sym37 = New Controls.SplitButton()
        Me.Btn_Sym68 = New Controls.SplitButton()
        Me.Btn_Sym41 = New Controls.SplitButton()
        Me.Btn_Sym63 = New Controls.SplitButton()
        Me.Btn_Sym42 = New Controls.SplitButton()
        Me.Btn_Sym67 = New Controls.SplitButton()
        Me.Btn_Sym40 = New Controls.SplitButton()
        Me.Btn_Sym61 = New Controls.SplitButton()
        Me.Btn_Sym43 = New Controls.SplitButton()
        Me.Btn_Sym64 = New Controls.SplitButton()
        Me.Btn_Sym39 = New Controls.SplitButton()
        Me.Btn_Sym66 = New Controls.SplitButton()
        Me.Btn_Sym44 = New Controls.SplitButton()
        Me.Btn_Sym65 = New Controls.SplitButton()
        Me.Btn_Sym38 = New Controls.SplitButton()
        Me.Btn_Sym54 = New Controls.SplitButton()
        Me.Btn_Sym49 = New Controls.SplitButton()
        Me.Btn_Sym60 = New Controls.SplitButton()
        Me.Btn_Sym50 = New Controls.SplitButton()
        Me.Btn_Sym55 = New Controls.SplitButton()
        Me.Btn_Sym48 = New Controls.SplitButton()
        Me.Btn_Sym59 = New Controls.SplitButton()
        Me.Btn_Sym45 = New Controls.SplitButton()
        Me.Btn_Sym53 = New Controls.SplitButton()
        Me.Btn_Sym51 = New Controls.SplitButton()
        Me.Btn_Sym56 = New Controls.SplitButton()
        Me.Btn_Sym47 = New Controls.SplitButton()
        Me.Btn_Sym58 = New Controls.SplitButton()
        Me.Btn_Sym52 = New Controls.SplitButton()
        Me.Btn_Sym57 = New Controls.SplitButton()
        Me.Btn_Sym46 = New Controls.SplitButton()
        Me.SplitButton06 = Me.Btn_Sym0
        Me.SplitButton08 = Me.Btn_Sym1
        Me.SplitButton29 = Me.Btn_Sym2
        Me.SplitButton8 = Me.Btn_Sym3
        Me.SplitButton6 = Me.Btn_Sym4
        Me.SplitButton27 = Me.Btn_Sym5
        Me.SplitButton11 = Me.Btn_Sym6
        Me.SplitButton21 = Me.Btn_Sym7
        Me.SplitButton392 = Me.Btn_Sym8
        Me.SplitButton14 = Me.Btn_Sym9
        Me.SplitButton37 = Me.Btn_Sym10
        Me.SplitButton19 = Me.Btn_Sym11
        Me.SplitButton133 = Me.Btn_Sym12
        Me.SplitButton31 = Me.Btn_Sym13
        Me.SplitButton102 = Me.Btn_Sym14
        Me.SplitButton2 = Me.Btn_Sym15
        Me.SplitButton25 = Me.Btn_Sym16
        Me.SplitButton09 = Me.Btn_Sym17
        Me.SplitButton23 = Me.Btn_Sym18
        Me.SplitButton412 = Me.Btn_Sym19
        Me.SplitButton4 = Me.Btn_Sym20
        Me.SplitButton07 = Me.Btn_Sym21
        Me.SplitButton15 = Me.Btn_Sym22
        Me.SplitButton112 = Me.Btn_Sym23
        Me.SplitButton05 = Me.Btn_Sym24
        Me.SplitButton462 = Me.Btn_Sym25
        Me.SplitButton03 = Me.Btn_Sym26
        Me.SplitButton092 = Me.Btn_Sym27
        Me.SplitButton13 = Me.Btn_Sym28
        Me.SplitButton41 = Me.Btn_Sym29
        Me.ActionButton01 = Me.Btn_Sym30
        Me.SplitButton452 = Me.Btn_Sym31
        Me.SplitButton40 = Me.Btn_Sym32
        Me.SplitButton372 = Me.Btn_Sym33
        Me.SplitButton38 = Me.Btn_Sym34
        Me.SplitButton43 = Me.Btn_Sym35
        Me.SplitButton46 = Me.Btn_Sym36
        Me.ActionButton03 = Me.Btn_Sym37
        Me.ActionButton17 = Me.Btn_Sym38
        Me.ActionButton13 = Me.Btn_Sym39
        Me.ActionButton09 = Me.Btn_Sym40
        Me.ActionButton05 = Me.Btn_Sym41
        Me.ActionButton07 = Me.Btn_Sym42
        Me.ActionButton11 = Me.Btn_Sym43
        Me.ActionButton15 = Me.Btn_Sym44
        Me.FormatSplitButton8 = Me.Btn_Sym45
        Me.FormatSplitButton16 = Me.Btn_Sym46
        Me.FormatSplitButton12 = Me.Btn_Sym47
        Me.FormatSplitButton6 = Me.Btn_Sym48
        Me.FormatSplitButton2 = Me.Btn_Sym49
        Me.FormatSplitButton4 = Me.Btn_Sym50
        Me.FormatSplitButton10 = Me.Btn_Sym51
        Me.FormatSplitButton14 = Me.Btn_Sym52
        Me.FormatSplitButton9 = Me.Btn_Sym53
        Me.FormatSplitButton1 = Me.Btn_Sym54
        Me.FormatSplitButton5 = Me.Btn_Sym55
        Me.FormatSplitButton11 = Me.Btn_Sym56
        Me.FormatSplitButton15 = Me.Btn_Sym57
        Me.FormatSplitButton13 = Me.Btn_Sym58
        Me.FormatSplitButton7 = Me.Btn_Sym59
        Me.FormatSplitButton3 = Me.Btn_Sym60
        Me.ActionButton10 = Me.Btn_Sym61
        Me.ActionButton02 = Me.Btn_Sym62
        Me.ActionButton06 = Me.Btn_Sym63
        Me.ActionButton12 = Me.Btn_Sym64
        Me.ActionButton16 = Me.Btn_Sym65
        Me.ActionButton14 = Me.Btn_Sym66
        Me.ActionButton08 = Me.Btn_Sym67
        Me.ActionButton04 = Me.Btn_Sym68
        Me.SplitButton42 = Me.Btn_Sym69
        Me.SplitButton36 = Me.Btn_Sym70
        Me.SplitButton39 = Me.Btn_Sym71
        Me.SplitButton44 = Me.Btn_Sym72
        Me.SplitButton30 = Me.Btn_Sym73
        Me.SplitButton28 = Me.Btn_Sym74
        Me.SplitButton26 = Me.Btn_Sym75
        Me.SplitButton24 = Me.Btn_Sym76
        Me.SplitButton082 = Me.Btn_Sym77
        Me.SplitButton45 = Me.Btn_Sym78
        Me.SplitButton04 = Me.Btn_Sym79
        Me.SplitButton10 = Me.Btn_Sym80
        Me.SplitButton142 = Me.Btn_Sym81
        Me.SplitButton12 = Me.Btn_Sym82
        Me.SplitButton062 = Me.Btn_Sym83
        Me.SplitButton02 = Me.Btn_Sym84
        Me.SplitButton292 = Me.Btn_Sym85
        Me.SplitButton262 = Me.Btn_Sym86
        Me.SplitButton252 = Me.Btn_Sym87
        Me.SplitButton232 = Me.Btn_Sym88
        Me.SplitButton7 = Me.Btn_Sym89
        Me.SplitButton422 = Me.Btn_Sym90
        Me.SplitButton3 = Me.Btn_Sym91
        Me.SplitButton9 = Me.Btn_Sym92
        Me.SplitButton132 = Me.Btn_Sym93
        Me.SplitButton113 = Me.Btn_Sym94
        Me.SplitButton5 = Me.Btn_Sym95
        Me.SplitButton442 = Me.Btn_Sym96
        Me.SplitButton242 = Me.Btn_Sym97
        Me.SplitButton22 = Me.Btn_Sym98
        Me.SplitButton20 = Me.Btn_Sym99
        Me.SplitButton18 = Me.Btn_Sym100
        Me.SuspendLayout()
        Me.MainSplitter.Name = "MainSplitter"
        Me.MainSplitter.Dock = DockStyle.Fill
        Me.MainSplitter.Size = New System.Drawing.Size(760, 560)
        Me.MainSplitter.SplitterDistance = 620
        Me.Controls.Add(Me.MainSplitter)
        Me.LinePanel8.Name = "LinePanel8"
        Me.LinePanel8.Dock = DockStyle.Fill
        Me.LinePanel8.AutoScroll = True
        Me.MainSplitter.Panel1.Controls.Add(Me.LinePanel8)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Dock = DockStyle.Bottom
        Me.BottomPanel.Height = 40
        Me.MainSplitter.Panel1.Controls.Add(Me.BottomPanel)
        AddHandler Me.TickTimer.Tick, AddressOf OnFormLoad
        Me.ModeDropDown.Name = "ModeDropDown"
        Me.ModeDropDown.Location = New System.Drawing.Point(6, 6)
        Me.ModeDropDown.Size = New System.Drawing.Size(120, 26)
        Me.MainSplitter.Panel2.Controls.Add(Me.ModeDropDown)
        Me.Btn_OK.Name = "Btn_OK"
        Me.Btn_OK.Text = "Btn_OK"
        Me.Btn_OK.Location = New System.Drawing.Point(6, 40)
        AddHandler Me.Btn_OK.Click, AddressOf OnOkClicked
        Me.MainSplitter.Panel2.Controls.Add(Me.Btn_OK)
        Me.Btn_Cancel.Name = "Btn_Cancel"
        Me.Btn_Cancel.Text = "Btn_Cancel"
        Me.Btn_Cancel.Location = New System.Drawing.Point(6, 70)
        AddHandler Me.Btn_Cancel.Click, AddressOf OnCancelClicked
        Me.MainSplitter.Panel2.Controls.Add(Me.Btn_Cancel)
        PlaceControl(Me.Btn_Sym0, "Btn_Sym0", Me.LinePanel8, 6, 24, 100, 26)
        PlaceControl(Me.Btn_Sym1, "Btn_Sym1", Me.LinePanel8, 112, 24, 100, 26)
        PlaceControl(Me.Btn_Sym2, "Btn_Sym2", Me.LinePanel8, 218, 24, 100, 26)
        PlaceControl(Me.Btn_Sym3, "Btn_Sym3", Me.LinePanel8, 324, 24, 100, 26)
        PlaceControl(Me.Btn_Sym4, "Btn_Sym4", Me.LinePanel8, 430, 24, 100, 26)
        PlaceControl(Me.Btn_Sym5, "Btn_Sym5", Me.LinePanel8, 6, 56, 100, 26)
        PlaceControl(Me.Btn_Sym6, "Btn_Sym6", Me.LinePanel8, 112, 56, 100, 26)
        PlaceControl(Me.Btn_Sym7, "Btn_Sym7", Me.LinePanel8, 218, 56, 100, 26)
        PlaceControl(Me.Btn_Sym8, "Btn_Sym8", Me.LinePanel8, 324, 56, 100, 26)
        PlaceControl(Me.Btn_Sym9, "Btn_Sym9", Me.LinePanel8, 430, 56, 100, 26)
        PlaceControl(Me.Btn_Sym10, "Btn_Sym10", Me.LinePanel8, 6, 88, 100, 26)
        PlaceControl(Me.Btn_Sym11, "Btn_Sym11", Me.LinePanel8, 112, 88, 100, 26)
        PlaceControl(Me.Btn_Sym12, "Btn_Sym12", Me.LinePanel8, 218, 88, 100, 26)
        PlaceControl(Me.Btn_Sym13, "Btn_Sym13", Me.LinePanel8, 324, 88, 100, 26)
        PlaceControl(Me.Btn_Sym14, "Btn_Sym14", Me.LinePanel8, 430, 88, 100, 26)
        PlaceControl(Me.Btn_Sym15, "Btn_Sym15", Me.LinePanel8, 6, 120, 100, 26)
        PlaceControl(Me.Btn_Sym16, "Btn_Sym16", Me.LinePanel8, 112, 120, 100, 26)
        PlaceControl(Me.Btn_Sym17, "Btn_Sym17", Me.LinePanel8, 218, 120, 100, 26)
        PlaceControl(Me.Btn_Sym18, "Btn_Sym18", Me.LinePanel8, 324, 120, 100, 26)
        PlaceControl(Me.Btn_Sym19, "Btn_Sym19", Me.LinePanel8, 430, 120, 100, 26)
        PlaceControl(Me.Btn_Sym20, "Btn_Sym20", Me.LinePanel8, 6, 152, 100, 26)
        PlaceControl(Me.Btn_Sym21, "Btn_Sym21", Me.LinePanel8, 112, 152, 100, 26)
        PlaceControl(Me.Btn_Sym22, "Btn_Sym22", Me.LinePanel8, 218, 152, 100, 26)
        PlaceControl(Me.Btn_Sym23, "Btn_Sym23", Me.LinePanel8, 324, 152, 100, 26)
        PlaceControl(Me.Btn_Sym24, "Btn_Sym24", Me.LinePanel8, 430, 152, 100, 26)
        PlaceControl(Me.Btn_Sym25, "Btn_Sym25", Me.LinePanel8, 6, 184, 100, 26)
        PlaceControl(Me.Btn_Sym26, "Btn_Sym26", Me.LinePanel8, 112, 184, 100, 26)
        PlaceControl(Me.Btn_Sym27, "Btn_Sym27", Me.LinePanel8, 218, 184, 100, 26)
        PlaceControl(Me.Btn_Sym28, "Btn_Sym28", Me.LinePanel8, 324, 184, 100, 26)
        PlaceControl(Me.Btn_Sym29, "Btn_Sym29", Me.LinePanel8, 430, 184, 100, 26)
        PlaceControl(Me.Btn_Sym30, "Btn_Sym30", Me.LinePanel8, 6, 216, 100, 26)
        PlaceControl(Me.Btn_Sym31, "Btn_Sym31", Me.LinePanel8, 112, 216, 100, 26)
        PlaceControl(Me.Btn_Sym32, "Btn_Sym32", Me.LinePanel8, 218, 216, 100, 26)
        PlaceControl(Me.Btn_Sym33, "Btn_Sym33", Me.LinePanel8, 324, 216, 100, 26)
        PlaceControl(Me.Btn_Sym34, "Btn_Sym34", Me.LinePanel8, 430, 216, 100, 26)
        PlaceControl(Me.Btn_Sym35, "Btn_Sym35", Me.LinePanel8, 6, 248, 100, 26)
        PlaceControl(Me.Btn_Sym36, "Btn_Sym36", Me.LinePanel8, 112, 248, 100, 26)
        PlaceControl(Me.Btn_Sym37, "Btn_Sym37", Me.LinePanel8, 218, 248, 100, 26)
        PlaceControl(Me.Btn_Sym38, "Btn_Sym38", Me.LinePanel8, 324, 248, 100, 26)
        PlaceControl(Me.Btn_Sym39, "Btn_Sym39", Me.LinePanel8, 430, 248, 100, 26)
        PlaceControl(Me.Btn_Sym40, "Btn_Sym40", Me.LinePanel8, 6, 280, 100, 26)
        PlaceControl(Me.Btn_Sym41, "Btn_Sym41", Me.LinePanel8, 112, 280, 100, 26)
        PlaceControl(Me.Btn_Sym42, "Btn_Sym42", Me.LinePanel8, 218, 280, 100, 26)
        PlaceControl(Me.Btn_Sym43, "Btn_Sym43", Me.LinePanel8, 324, 280, 100, 26)
        PlaceControl(Me.Btn_Sym44, "Btn_Sym44", Me.LinePanel8, 430, 280, 100, 26)
        PlaceControl(Me.Btn_Sym45, "Btn_Sym45", Me.LinePanel8, 6, 312, 100, 26)
        PlaceControl(Me.Btn_Sym46, "Btn_Sym46", Me.LinePanel8, 112, 312, 100, 26)
        PlaceControl(Me.Btn_Sym47, "Btn_Sym47", Me.LinePanel8, 218, 312, 100, 26)
        PlaceControl(Me.Btn_Sym48, "Btn_Sym48", Me.LinePanel8, 324, 312, 100, 26)
        PlaceControl(Me.Btn_Sym49, "Btn_Sym49", Me.LinePanel8, 430, 312, 100, 26)
        PlaceControl(Me.Btn_Sym50, "Btn_Sym50", Me.LinePanel8, 6, 344, 100, 26)
        PlaceControl(Me.Btn_Sym51, "Btn_Sym51", Me.LinePanel8, 112, 344, 100, 26)
        PlaceControl(Me.Btn_Sym52, "Btn_Sym52", Me.LinePanel8, 218, 344, 100, 26)
        PlaceControl(Me.Btn_Sym53, "Btn_Sym53", Me.LinePanel8, 324, 344, 100, 26)
        PlaceControl(Me.Btn_Sym54, "Btn_Sym54", Me.LinePanel8, 430, 344, 100, 26)
        PlaceControl(Me.Btn_Sym55, "Btn_Sym55", Me.LinePanel8, 6, 376, 100, 26)
        PlaceControl(Me.Btn_Sym56, "Btn_Sym56", Me.LinePanel8, 112, 376, 100, 26)
        PlaceControl(Me.Btn_Sym57, "Btn_Sym57", Me.LinePanel8, 218, 376, 100, 26)
        PlaceControl(Me.Btn_Sym58, "Btn_Sym58", Me.LinePanel8, 324, 376, 100, 26)
        PlaceControl(Me.Btn_Sym59, "Btn_Sym59", Me.LinePanel8, 430, 376, 100, 26)
        PlaceControl(Me.Btn_Sym60, "Btn_Sym60", Me.LinePanel8, 6, 408, 100, 26)
        PlaceControl(Me.Btn_Sym61, "Btn_Sym61", Me.LinePanel8, 112, 408, 100, 26)
        PlaceControl(Me.Btn_Sym62, "Btn_Sym62", Me.LinePanel8, 218, 408, 100, 26)
        PlaceControl(Me.Btn_Sym63, "Btn_Sym63", Me.LinePanel8, 324, 408, 100, 26)
        PlaceControl(Me.Btn_Sym64, "Btn_Sym64", Me.LinePanel8, 430, 408, 100, 26)
        PlaceControl(Me.Btn_Sym65, "Btn_Sym65", Me.LinePanel8, 6, 440, 100, 26)
        PlaceControl(Me.Btn_Sym66, "Btn_Sym66", Me.LinePanel8, 112, 440, 100, 26)
        PlaceControl(Me.Btn_Sym67, "Btn_Sym67", Me.LinePanel8, 218, 440, 100, 26)
        PlaceControl(Me.Btn_Sym68, "Btn_Sym68", Me.LinePanel8, 324, 440, 100, 26)
        PlaceControl(Me.Btn_Sym69, "Btn_Sym69", Me.LinePanel8, 430, 440, 100, 26)
        PlaceControl(Me.Btn_Sym70, "Btn_Sym70", Me.LinePanel8, 6, 472, 100, 26)
        PlaceControl(Me.Btn_Sym71, "Btn_Sym71", Me.LinePanel8, 112, 472, 100, 26)
        PlaceControl(Me.Btn_Sym72, "Btn_Sym72", Me.LinePanel8, 218, 472, 100, 26)
        PlaceControl(Me.Btn_Sym73, "Btn_Sym73", Me.LinePanel8, 324, 472, 100, 26)
        PlaceControl(Me.Btn_Sym74, "Btn_Sym74", Me.LinePanel8, 430, 472, 100, 26)
        PlaceControl(Me.Btn_Sym75, "Btn_Sym75", Me.LinePanel8, 6, 504, 100, 26)
        PlaceControl(Me.Btn_Sym76, "Btn_Sym76", Me.LinePanel8, 112, 504, 100, 26)
        PlaceControl(Me.Btn_Sym77, "Btn_Sym77", Me.LinePanel8, 218, 504, 100, 26)
        PlaceControl(Me.Btn_Sym78, "Btn_Sym78", Me.LinePanel8, 324, 504, 100, 26)
        PlaceControl(Me.Btn_Sym79, "Btn_Sym79", Me.LinePanel8, 430, 504, 100, 26)
        PlaceControl(Me.Btn_Sym80, "Btn_Sym80", Me.LinePanel8, 6, 536, 100, 26)
        PlaceControl(Me.Btn_Sym81, "Btn_Sym81", Me.LinePanel8, 112, 536, 100, 26)
        PlaceControl(Me.Btn_Sym82, "Btn_Sym82", Me.LinePanel8, 218, 536, 100, 26)
        PlaceControl(Me.Btn_Sym83, "Btn_Sym83", Me.LinePanel8, 324, 536, 100, 26)
        PlaceControl(Me.Btn_Sym84, "Btn_Sym84", Me.LinePanel8, 430, 536, 100, 26)
        PlaceControl(Me.Btn_Sym85, "Btn_Sym85", Me.LinePanel8, 6, 568, 100, 26)
        PlaceControl(Me.Btn_Sym86, "Btn_Sym86", Me.LinePanel8, 112, 568, 100, 26)
        PlaceControl(Me.Btn_Sym87, "Btn_Sym87", Me.LinePanel8, 218, 568, 100, 26)
        PlaceControl(Me.Btn_Sym88, "Btn_Sym88", Me.LinePanel8, 324, 568, 100, 26)
        PlaceControl(Me.Btn_Sym89, "Btn_Sym89", Me.LinePanel8, 430, 568, 100, 26)
        PlaceControl(Me.Btn_Sym90, "Btn_Sym90", Me.LinePanel8, 6, 600, 100, 26)
        PlaceControl(Me.Btn_Sym91, "Btn_Sym91", Me.LinePanel8, 112, 600, 100, 26)
        PlaceControl(Me.Btn_Sym92, "Btn_Sym92", Me.LinePanel8, 218, 600, 100, 26)
        PlaceControl(Me.Btn_Sym93, "Btn_Sym93", Me.LinePanel8, 324, 600, 100, 26)
        PlaceControl(Me.Btn_Sym94, "Btn_Sym94", Me.LinePanel8, 430, 600, 100, 26)
        PlaceControl(Me.Btn_Sym95, "Btn_Sym95", Me.LinePanel8, 6, 632, 100, 26)
        PlaceControl(Me.Btn_Sym96, "Btn_Sym96", Me.LinePanel8, 112, 632, 100, 26)
        PlaceControl(Me.Btn_Sym97, "Btn_Sym97", Me.LinePanel8, 218, 632, 100, 26)
        PlaceControl(Me.Btn_Sym98, "Btn_Sym98", Me.LinePanel8, 324, 632, 100, 26)
        PlaceControl(Me.Btn_Sym99, "Btn_Sym99", Me.LinePanel8, 430, 632, 100, 26)
        PlaceControl(Me.Btn_Sym100, "Btn_Sym100", Me.LinePanel8, 6, 664, 100, 26)
        ' Each group button's grid ends in the custom button that opens the group's line dialog (OnCustomGroupButtonClicked).
        For Each groupButton As Controls.SplitButton In Me.LinePanel8.Controls.OfType(Of Controls.SplitButton)()
            groupButton.CustomButtonShow = True
        Next
        PlaceControl(Me.StartSpinBox, "StartSpinBox", Me.BottomPanel, 6, 8, 80, 24)
        PlaceControl(Me.EndSpinBox, "EndSpinBox", Me.BottomPanel, 92, 8, 80, 24)
        ' Line extensions run from -100 (shortened) to 100, as in the line-style dialog's boxes.
        Me.StartSpinBox.Minimum = -100
        Me.EndSpinBox.Minimum = -100
        Me.ClientSize = New System.Drawing.Size(760, 560)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "LineFormatFrm"
        Me.ResumeLayout(False)
    End Sub


    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
End Namespace
