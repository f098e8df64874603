Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineEstimationFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainPanel = New Global.Controls.PanelFormBack
        Me.ContentSplitter = New System.Windows.Forms.SplitContainer
        Me.BorderPanel = New Global.Controls.PanelBlueBorder
        Me.ScrollPanel = New Global.Controls.PanelNC
        Me.ContentPanel = New Global.Controls.PanelNC
        Me.SmoothPanel = New Global.Controls.PanelNC
        Me.RowsInSmoothSpin = New Global.Controls.SpinBoxNC
        Me.RowsInSmoothLabel = New System.Windows.Forms.Label
        Me.SymbolPanel = New Global.Controls.PanelNC
        Me.SymbolBorderWidthSpin = New Global.Controls.SpinBoxNC
        Me.SymbolSizeSpin = New Global.Controls.SpinBoxNC
        Me.SymbolTransparencySpin = New Global.Controls.SpinBoxNC
        Me.SymbolSizeCaption = New System.Windows.Forms.Label
        Me.SymbolBorderCaption = New System.Windows.Forms.Label
        Me.SymbolTransparencyCaption = New System.Windows.Forms.Label
        Me.ConnectPanel = New Global.Controls.PanelNC
        Me.ModeCombo = New Global.Controls.ComboBoxNC
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.MeanPanel = New Global.Controls.PanelNC
        Me.AlphaCISpin = New Global.Controls.SpinBoxNC
        Me.NumCalcCISpin = New Global.Controls.SpinBoxNC
        Me.MeanCaption = New System.Windows.Forms.Label
        Me.MeanNoteLabel = New System.Windows.Forms.Label
        Me.LoessPanel = New Global.Controls.PanelNC
        Me.LoessRobIterSpin = New Global.Controls.SpinBoxNC
        Me.CalcFracLoessSpin = New Global.Controls.SpinBoxNC
        Me.NumCalcLoessSpin = New Global.Controls.SpinBoxNC
        Me.LoessPolyOrderCombo = New Global.Controls.ComboBoxNC
        Me.LoessCaption = New System.Windows.Forms.Label
        Me.LoessFracCaption = New System.Windows.Forms.Label
        Me.LoessIterCaption = New System.Windows.Forms.Label
        Me.LoessNoteLabel = New System.Windows.Forms.Label
        Me.SplinePanel = New Global.Controls.PanelNC
        Me.NumCalcSplineSpin = New Global.Controls.SpinBoxNC
        Me.SplineTypeCombo = New Global.Controls.ComboBoxNC
        Me.SplineTypeCaption = New System.Windows.Forms.Label
        Me.SplineNoteLabel = New System.Windows.Forms.Label
        Me.PolyPanel = New Global.Controls.PanelNC
        Me.PolyOrderSpin = New Global.Controls.SpinBoxNC
        Me.NumCalcPolySpin = New Global.Controls.SpinBoxNC
        Me.PolyCaption = New System.Windows.Forms.Label
        Me.PolyNoteLabel = New System.Windows.Forms.Label
        Me.RegPanel = New Global.Controls.PanelNC
        Me.RegLineEstCombo = New Global.Controls.ComboBoxNC
        Me.RegCaption = New System.Windows.Forms.Label
        Me.CiIndPanel = New Global.Controls.PanelNC
        Me.AlphaPISpin = New Global.Controls.SpinBoxNC
        Me.NumCalcPISpin = New Global.Controls.SpinBoxNC
        Me.CiIndLabel = New System.Windows.Forms.Label
        Me.CiIndCaption = New System.Windows.Forms.Label
        Me.RightBorderPanel = New Global.Controls.PanelBlueBorder
        Me.NotesPanel = New Global.Controls.PanelNC
        Me.NotesBox = New System.Windows.Forms.RichTextBox
        Me.BottomPanel = New System.Windows.Forms.Panel
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.MainPanel.SuspendLayout()
        Me.ContentSplitter.Panel1.SuspendLayout()
        Me.ContentSplitter.Panel2.SuspendLayout()
        Me.ContentSplitter.SuspendLayout()
        Me.BorderPanel.SuspendLayout()
        Me.ScrollPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.SmoothPanel.SuspendLayout()
        CType(Me.RowsInSmoothSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SymbolPanel.SuspendLayout()
        CType(Me.SymbolBorderWidthSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SymbolSizeSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SymbolTransparencySpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConnectPanel.SuspendLayout()
        Me.MeanPanel.SuspendLayout()
        CType(Me.AlphaCISpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumCalcCISpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LoessPanel.SuspendLayout()
        CType(Me.LoessRobIterSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CalcFracLoessSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumCalcLoessSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplinePanel.SuspendLayout()
        CType(Me.NumCalcSplineSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PolyPanel.SuspendLayout()
        CType(Me.PolyOrderSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumCalcPolySpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RegPanel.SuspendLayout()
        Me.CiIndPanel.SuspendLayout()
        CType(Me.AlphaPISpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumCalcPISpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RightBorderPanel.SuspendLayout()
        Me.NotesPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.ContentSplitter)
        Me.MainPanel.Controls.Add(Me.BottomPanel)
        Me.MainPanel.Location = New System.Drawing.Point(0, 0)
        Me.MainPanel.Name = "PanelFormBack1"
        Me.MainPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.MainPanel.Size = New System.Drawing.Size(614, 856)
        Me.MainPanel.TabIndex = 1
        '
        'ContentSplitter
        '
        Me.ContentSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentSplitter.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.ContentSplitter.Location = New System.Drawing.Point(5, 5)
        Me.ContentSplitter.Name = "SplitContainer1"
        '
        'ContentSplitter.Panel1
        '
        Me.ContentSplitter.Panel1.AutoScroll = True
        Me.ContentSplitter.Panel1.Controls.Add(Me.BorderPanel)
        Me.ContentSplitter.Panel1MinSize = 0
        '
        'ContentSplitter.Panel2
        '
        Me.ContentSplitter.Panel2.Controls.Add(Me.RightBorderPanel)
        Me.ContentSplitter.Panel2MinSize = 0
        Me.ContentSplitter.Size = New System.Drawing.Size(604, 806)
        Me.ContentSplitter.SplitterDistance = 393
        Me.ContentSplitter.SplitterWidth = 5
        Me.ContentSplitter.TabIndex = 0
        '
        'BorderPanel
        '
        Me.BorderPanel.Controls.Add(Me.ScrollPanel)
        Me.BorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.BorderPanel.Name = "PanelBlueBorder1"
        Me.BorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BorderPanel.Size = New System.Drawing.Size(393, 806)
        Me.BorderPanel.TabIndex = 1
        '
        'ScrollPanel
        '
        Me.ScrollPanel.AutoScroll = True
        Me.ScrollPanel.BackColor = System.Drawing.Color.White
        Me.ScrollPanel.Controls.Add(Me.ContentPanel)
        Me.ScrollPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollPanel.Location = New System.Drawing.Point(1, 1)
        Me.ScrollPanel.Name = "PanelNC1"
        Me.ScrollPanel.Size = New System.Drawing.Size(391, 804)
        Me.ScrollPanel.TabIndex = 1
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.SmoothPanel)
        Me.ContentPanel.Controls.Add(Me.SymbolPanel)
        Me.ContentPanel.Controls.Add(Me.ConnectPanel)
        Me.ContentPanel.Controls.Add(Me.MeanPanel)
        Me.ContentPanel.Controls.Add(Me.LoessPanel)
        Me.ContentPanel.Controls.Add(Me.SplinePanel)
        Me.ContentPanel.Controls.Add(Me.PolyPanel)
        Me.ContentPanel.Controls.Add(Me.RegPanel)
        Me.ContentPanel.Controls.Add(Me.CiIndPanel)
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = "PanelNC2"
        Me.ContentPanel.Size = New System.Drawing.Size(367, 778)
        Me.ContentPanel.TabIndex = 0
        '
        'SmoothPanel
        '
        Me.SmoothPanel.Controls.Add(Me.RowsInSmoothSpin)
        Me.SmoothPanel.Controls.Add(Me.RowsInSmoothLabel)
        Me.SmoothPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SmoothPanel.Location = New System.Drawing.Point(0, 714)
        Me.SmoothPanel.Name = "MedSmthPanel"
        Me.SmoothPanel.Size = New System.Drawing.Size(367, 52)
        Me.SmoothPanel.TabIndex = 9
        Me.SmoothPanel.Visible = False
        '
        'RowsInSmoothSpin
        '
        Me.RowsInSmoothSpin.Location = New System.Drawing.Point(122, 17)
        Me.RowsInSmoothSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.RowsInSmoothSpin.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.RowsInSmoothSpin.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.RowsInSmoothSpin.Name = "Spin_RowsInSmooth"
        Me.RowsInSmoothSpin.Size = New System.Drawing.Size(59, 24)
        Me.RowsInSmoothSpin.TabIndex = 2
        Me.RowsInSmoothSpin.Tag = "Prins_TileCount"
        Me.RowsInSmoothSpin.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'RowsInSmoothLabel
        '
        Me.RowsInSmoothLabel.AutoSize = True
        Me.RowsInSmoothLabel.Location = New System.Drawing.Point(8, 19)
        Me.RowsInSmoothLabel.Name = "Label10"
        Me.RowsInSmoothLabel.Size = New System.Drawing.Size(106, 16)
        Me.RowsInSmoothLabel.TabIndex = 1
        Me.RowsInSmoothLabel.Text = "Rows In Smooth:"
        '
        'SymbolPanel
        '
        Me.SymbolPanel.Controls.Add(Me.SymbolBorderWidthSpin)
        Me.SymbolPanel.Controls.Add(Me.SymbolSizeSpin)
        Me.SymbolPanel.Controls.Add(Me.SymbolTransparencySpin)
        Me.SymbolPanel.Controls.Add(Me.SymbolSizeCaption)
        Me.SymbolPanel.Controls.Add(Me.SymbolBorderCaption)
        Me.SymbolPanel.Controls.Add(Me.SymbolTransparencyCaption)
        Me.SymbolPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SymbolPanel.Location = New System.Drawing.Point(0, 597)
        Me.SymbolPanel.Name = "Panel_SymbolChange"
        Me.SymbolPanel.Size = New System.Drawing.Size(367, 117)
        Me.SymbolPanel.TabIndex = 8
        Me.SymbolPanel.Visible = False
        '
        'SymbolBorderWidthSpin
        '
        Me.SymbolBorderWidthSpin.Location = New System.Drawing.Point(108, 50)
        Me.SymbolBorderWidthSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.SymbolBorderWidthSpin.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.SymbolBorderWidthSpin.Name = "Spin_SymbolBorderWidth"
        Me.SymbolBorderWidthSpin.Size = New System.Drawing.Size(59, 24)
        Me.SymbolBorderWidthSpin.TabIndex = 4
        Me.SymbolBorderWidthSpin.Tag = "BorderWidth"
        Me.SymbolBorderWidthSpin.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SymbolSizeSpin
        '
        Me.SymbolSizeSpin.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SymbolSizeSpin.Location = New System.Drawing.Point(108, 17)
        Me.SymbolSizeSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.SymbolSizeSpin.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.SymbolSizeSpin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SymbolSizeSpin.Name = "Spin_SymbolSize"
        Me.SymbolSizeSpin.Size = New System.Drawing.Size(59, 24)
        Me.SymbolSizeSpin.TabIndex = 2
        Me.SymbolSizeSpin.Tag = "SymbolSize"
        Me.SymbolSizeSpin.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'SymbolTransparencySpin
        '
        Me.SymbolTransparencySpin.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SymbolTransparencySpin.Location = New System.Drawing.Point(108, 83)
        Me.SymbolTransparencySpin.Margin = New System.Windows.Forms.Padding(5)
        Me.SymbolTransparencySpin.Name = "Spin_SymbolTransparency"
        Me.SymbolTransparencySpin.Size = New System.Drawing.Size(59, 24)
        Me.SymbolTransparencySpin.TabIndex = 6
        Me.SymbolTransparencySpin.Tag = "SymbolTransparency"
        '
        'SymbolSizeCaption
        '
        Me.SymbolSizeCaption.AutoSize = True
        Me.SymbolSizeCaption.Location = New System.Drawing.Point(8, 19)
        Me.SymbolSizeCaption.Name = "Label9"
        Me.SymbolSizeCaption.Size = New System.Drawing.Size(37, 16)
        Me.SymbolSizeCaption.TabIndex = 1
        Me.SymbolSizeCaption.Text = "Size:"
        '
        'SymbolBorderCaption
        '
        Me.SymbolBorderCaption.AutoSize = True
        Me.SymbolBorderCaption.Location = New System.Drawing.Point(8, 52)
        Me.SymbolBorderCaption.Name = "Label14"
        Me.SymbolBorderCaption.Size = New System.Drawing.Size(88, 16)
        Me.SymbolBorderCaption.TabIndex = 3
        Me.SymbolBorderCaption.Text = "Border Width:"
        '
        'SymbolTransparencyCaption
        '
        Me.SymbolTransparencyCaption.AutoSize = True
        Me.SymbolTransparencyCaption.Location = New System.Drawing.Point(8, 85)
        Me.SymbolTransparencyCaption.Name = "Label15"
        Me.SymbolTransparencyCaption.Size = New System.Drawing.Size(91, 16)
        Me.SymbolTransparencyCaption.TabIndex = 5
        Me.SymbolTransparencyCaption.Text = "Transparency:"
        '
        'ConnectPanel
        '
        Me.ConnectPanel.Controls.Add(Me.ModeCombo)
        Me.ConnectPanel.Controls.Add(Me.TitleLabel)
        Me.ConnectPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ConnectPanel.Location = New System.Drawing.Point(0, 545)
        Me.ConnectPanel.Name = "ConnectPanel"
        Me.ConnectPanel.Size = New System.Drawing.Size(367, 52)
        Me.ConnectPanel.TabIndex = 7
        Me.ConnectPanel.Visible = False
        '
        'ModeCombo
        '
        Me.ModeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModeCombo.FormattingEnabled = True
        Me.ModeCombo.Items.AddRange(New Object() {Global.Charting.StringTable5.GetResourceId(72957), Global.Charting.StringTable5.GetResourceId(72978)})
        Me.ModeCombo.Location = New System.Drawing.Point(129, 16)
        Me.ModeCombo.Margin = New System.Windows.Forms.Padding(5)
        Me.ModeCombo.Name = "ComboBoxNC2"
        Me.ModeCombo.Size = New System.Drawing.Size(161, 24)
        Me.ModeCombo.TabIndex = 2
        Me.ModeCombo.Tag = "GridLocation"
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(8, 19)
        Me.TitleLabel.Name = "Label12"
        Me.TitleLabel.Size = New System.Drawing.Size(113, 16)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = "Grid Line Density"
        '
        'MeanPanel
        '
        Me.MeanPanel.Controls.Add(Me.AlphaCISpin)
        Me.MeanPanel.Controls.Add(Me.NumCalcCISpin)
        Me.MeanPanel.Controls.Add(Me.MeanCaption)
        Me.MeanPanel.Controls.Add(Me.MeanNoteLabel)
        Me.MeanPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.MeanPanel.Location = New System.Drawing.Point(0, 459)
        Me.MeanPanel.Name = "CIMeanPanel"
        Me.MeanPanel.Size = New System.Drawing.Size(367, 86)
        Me.MeanPanel.TabIndex = 6
        Me.MeanPanel.Visible = False
        '
        'AlphaCISpin
        '
        Me.AlphaCISpin.DecimalPlaces = 3
        Me.AlphaCISpin.Increment = New Decimal(New Integer() {5, 0, 0, 196608})
        Me.AlphaCISpin.Location = New System.Drawing.Point(193, 17)
        Me.AlphaCISpin.Margin = New System.Windows.Forms.Padding(5)
        Me.AlphaCISpin.Maximum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.AlphaCISpin.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.AlphaCISpin.Name = "Spin_AlphaCI"
        Me.AlphaCISpin.Size = New System.Drawing.Size(59, 24)
        Me.AlphaCISpin.TabIndex = 2
        Me.AlphaCISpin.Tag = "AlphaCI"
        Me.AlphaCISpin.Value = New Decimal(New Integer() {5, 0, 0, 131072})
        '
        'NumCalcCISpin
        '
        Me.NumCalcCISpin.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumCalcCISpin.Location = New System.Drawing.Point(193, 50)
        Me.NumCalcCISpin.Margin = New System.Windows.Forms.Padding(5)
        Me.NumCalcCISpin.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumCalcCISpin.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NumCalcCISpin.Name = "Spin_NumCalcCI"
        Me.NumCalcCISpin.Size = New System.Drawing.Size(59, 24)
        Me.NumCalcCISpin.TabIndex = 4
        Me.NumCalcCISpin.Tag = "NumCalcLine"
        Me.NumCalcCISpin.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'MeanCaption
        '
        Me.MeanCaption.AutoSize = True
        Me.MeanCaption.Location = New System.Drawing.Point(8, 19)
        Me.MeanCaption.Name = "Label18"
        Me.MeanCaption.Size = New System.Drawing.Size(159, 16)
        Me.MeanCaption.TabIndex = 1
        Me.MeanCaption.Text = "Alpha (%):"
        '
        'MeanNoteLabel
        '
        Me.MeanNoteLabel.AutoSize = True
        Me.MeanNoteLabel.Location = New System.Drawing.Point(8, 52)
        Me.MeanNoteLabel.Name = "Label19"
        Me.MeanNoteLabel.Size = New System.Drawing.Size(177, 16)
        Me.MeanNoteLabel.TabIndex = 3
        Me.MeanNoteLabel.Text = "Number Of Calculations:"
        '
        'LoessPanel
        '
        Me.LoessPanel.Controls.Add(Me.LoessRobIterSpin)
        Me.LoessPanel.Controls.Add(Me.CalcFracLoessSpin)
        Me.LoessPanel.Controls.Add(Me.NumCalcLoessSpin)
        Me.LoessPanel.Controls.Add(Me.LoessPolyOrderCombo)
        Me.LoessPanel.Controls.Add(Me.LoessCaption)
        Me.LoessPanel.Controls.Add(Me.LoessFracCaption)
        Me.LoessPanel.Controls.Add(Me.LoessIterCaption)
        Me.LoessPanel.Controls.Add(Me.LoessNoteLabel)
        Me.LoessPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LoessPanel.Location = New System.Drawing.Point(0, 306)
        Me.LoessPanel.Name = "LOESSPanel"
        Me.LoessPanel.Size = New System.Drawing.Size(367, 153)
        Me.LoessPanel.TabIndex = 5
        Me.LoessPanel.Visible = False
        '
        'LoessRobIterSpin
        '
        Me.LoessRobIterSpin.Location = New System.Drawing.Point(193, 84)
        Me.LoessRobIterSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.LoessRobIterSpin.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.LoessRobIterSpin.Name = "Spin_LoessRobIter"
        Me.LoessRobIterSpin.Size = New System.Drawing.Size(59, 24)
        Me.LoessRobIterSpin.TabIndex = 6
        Me.LoessRobIterSpin.Tag = "NumCalcLoess"
        Me.LoessRobIterSpin.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'CalcFracLoessSpin
        '
        Me.CalcFracLoessSpin.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.CalcFracLoessSpin.Location = New System.Drawing.Point(193, 17)
        Me.CalcFracLoessSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.CalcFracLoessSpin.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.CalcFracLoessSpin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CalcFracLoessSpin.Name = "Spin_CalcFracLoess"
        Me.CalcFracLoessSpin.Size = New System.Drawing.Size(59, 24)
        Me.CalcFracLoessSpin.TabIndex = 2
        Me.CalcFracLoessSpin.Tag = "RobustIt"
        Me.CalcFracLoessSpin.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'NumCalcLoessSpin
        '
        Me.NumCalcLoessSpin.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumCalcLoessSpin.Location = New System.Drawing.Point(193, 117)
        Me.NumCalcLoessSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.NumCalcLoessSpin.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumCalcLoessSpin.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NumCalcLoessSpin.Name = "Spin_NumCalcLoess"
        Me.NumCalcLoessSpin.Size = New System.Drawing.Size(59, 24)
        Me.NumCalcLoessSpin.TabIndex = 8
        Me.NumCalcLoessSpin.Tag = "NumCalcLine"
        Me.NumCalcLoessSpin.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'LoessPolyOrderCombo
        '
        Me.LoessPolyOrderCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LoessPolyOrderCombo.FormattingEnabled = True
        Me.LoessPolyOrderCombo.Location = New System.Drawing.Point(193, 50)
        Me.LoessPolyOrderCombo.Margin = New System.Windows.Forms.Padding(5)
        Me.LoessPolyOrderCombo.Name = "LOESSPolyOrderDDL"
        Me.LoessPolyOrderCombo.Size = New System.Drawing.Size(100, 24)
        Me.LoessPolyOrderCombo.TabIndex = 4
        Me.LoessPolyOrderCombo.Tag = "GridLocation"
        '
        'LoessCaption
        '
        Me.LoessCaption.AutoSize = True
        Me.LoessCaption.Location = New System.Drawing.Point(8, 19)
        Me.LoessCaption.Name = "Label4"
        Me.LoessCaption.Size = New System.Drawing.Size(125, 16)
        Me.LoessCaption.TabIndex = 1
        Me.LoessCaption.Tag = "RobustIt"
        Me.LoessCaption.Text = "Calc Weights Every:"
        '
        'LoessFracCaption
        '
        Me.LoessFracCaption.AutoSize = True
        Me.LoessFracCaption.Location = New System.Drawing.Point(8, 54)
        Me.LoessFracCaption.Name = "Label5"
        Me.LoessFracCaption.Size = New System.Drawing.Size(111, 16)
        Me.LoessFracCaption.TabIndex = 3
        Me.LoessFracCaption.Text = "Percentage Of Data Range"
        '
        'LoessIterCaption
        '
        Me.LoessIterCaption.AutoSize = True
        Me.LoessIterCaption.Location = New System.Drawing.Point(8, 86)
        Me.LoessIterCaption.Name = "Label6"
        Me.LoessIterCaption.Size = New System.Drawing.Size(174, 16)
        Me.LoessIterCaption.TabIndex = 5
        Me.LoessIterCaption.Text = "Number Of Robustness Items"
        '
        'LoessNoteLabel
        '
        Me.LoessNoteLabel.AutoSize = True
        Me.LoessNoteLabel.Location = New System.Drawing.Point(8, 119)
        Me.LoessNoteLabel.Name = "Label7"
        Me.LoessNoteLabel.Size = New System.Drawing.Size(177, 16)
        Me.LoessNoteLabel.TabIndex = 7
        Me.LoessNoteLabel.Text = "Number Of Calculations:"
        '
        'SplinePanel
        '
        Me.SplinePanel.Controls.Add(Me.NumCalcSplineSpin)
        Me.SplinePanel.Controls.Add(Me.SplineTypeCombo)
        Me.SplinePanel.Controls.Add(Me.SplineTypeCaption)
        Me.SplinePanel.Controls.Add(Me.SplineNoteLabel)
        Me.SplinePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplinePanel.Location = New System.Drawing.Point(0, 222)
        Me.SplinePanel.Name = "SplinePanel"
        Me.SplinePanel.Size = New System.Drawing.Size(367, 84)
        Me.SplinePanel.TabIndex = 4
        Me.SplinePanel.Visible = False
        '
        'NumCalcSplineSpin
        '
        Me.NumCalcSplineSpin.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumCalcSplineSpin.Location = New System.Drawing.Point(200, 51)
        Me.NumCalcSplineSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.NumCalcSplineSpin.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumCalcSplineSpin.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NumCalcSplineSpin.Name = "Spin_NumCalcSpline"
        Me.NumCalcSplineSpin.Size = New System.Drawing.Size(59, 24)
        Me.NumCalcSplineSpin.TabIndex = 4
        Me.NumCalcSplineSpin.Tag = "NumCalcLine"
        Me.NumCalcSplineSpin.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'SplineTypeCombo
        '
        Me.SplineTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SplineTypeCombo.FormattingEnabled = True
        Me.SplineTypeCombo.Location = New System.Drawing.Point(107, 16)
        Me.SplineTypeCombo.Margin = New System.Windows.Forms.Padding(5)
        Me.SplineTypeCombo.Name = "SplineTypeDDL"
        Me.SplineTypeCombo.Size = New System.Drawing.Size(208, 24)
        Me.SplineTypeCombo.TabIndex = 2
        Me.SplineTypeCombo.Tag = "SplineType"
        '
        'SplineTypeCaption
        '
        Me.SplineTypeCaption.AutoSize = True
        Me.SplineTypeCaption.Location = New System.Drawing.Point(8, 19)
        Me.SplineTypeCaption.Name = "Label8"
        Me.SplineTypeCaption.Size = New System.Drawing.Size(91, 16)
        Me.SplineTypeCaption.TabIndex = 1
        Me.SplineTypeCaption.Text = "Spline Type:"
        '
        'SplineNoteLabel
        '
        Me.SplineNoteLabel.AutoSize = True
        Me.SplineNoteLabel.Location = New System.Drawing.Point(8, 53)
        Me.SplineNoteLabel.Name = "Label1"
        Me.SplineNoteLabel.Size = New System.Drawing.Size(177, 16)
        Me.SplineNoteLabel.TabIndex = 3
        Me.SplineNoteLabel.Text = "Number Of Calculations:"
        '
        'PolyPanel
        '
        Me.PolyPanel.Controls.Add(Me.PolyOrderSpin)
        Me.PolyPanel.Controls.Add(Me.NumCalcPolySpin)
        Me.PolyPanel.Controls.Add(Me.PolyCaption)
        Me.PolyPanel.Controls.Add(Me.PolyNoteLabel)
        Me.PolyPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PolyPanel.Location = New System.Drawing.Point(0, 138)
        Me.PolyPanel.Name = "PolyPanel"
        Me.PolyPanel.Size = New System.Drawing.Size(367, 84)
        Me.PolyPanel.TabIndex = 3
        Me.PolyPanel.Visible = False
        '
        'PolyOrderSpin
        '
        Me.PolyOrderSpin.Location = New System.Drawing.Point(193, 17)
        Me.PolyOrderSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.PolyOrderSpin.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.PolyOrderSpin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PolyOrderSpin.Name = "Spin_PolyOrder"
        Me.PolyOrderSpin.Size = New System.Drawing.Size(59, 24)
        Me.PolyOrderSpin.TabIndex = 2
        Me.PolyOrderSpin.Tag = "PolyOrder"
        Me.PolyOrderSpin.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'NumCalcPolySpin
        '
        Me.NumCalcPolySpin.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumCalcPolySpin.Location = New System.Drawing.Point(193, 50)
        Me.NumCalcPolySpin.Margin = New System.Windows.Forms.Padding(5)
        Me.NumCalcPolySpin.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumCalcPolySpin.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NumCalcPolySpin.Name = "Spin_NumCalcPoly"
        Me.NumCalcPolySpin.Size = New System.Drawing.Size(59, 24)
        Me.NumCalcPolySpin.TabIndex = 4
        Me.NumCalcPolySpin.Tag = "NumCalcLine"
        Me.NumCalcPolySpin.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'PolyCaption
        '
        Me.PolyCaption.AutoSize = True
        Me.PolyCaption.Location = New System.Drawing.Point(8, 19)
        Me.PolyCaption.Name = "Label2"
        Me.PolyCaption.Size = New System.Drawing.Size(111, 16)
        Me.PolyCaption.TabIndex = 1
        Me.PolyCaption.Text = "Polynomial Order:"
        '
        'PolyNoteLabel
        '
        Me.PolyNoteLabel.AutoSize = True
        Me.PolyNoteLabel.Location = New System.Drawing.Point(8, 52)
        Me.PolyNoteLabel.Name = "Label17"
        Me.PolyNoteLabel.Size = New System.Drawing.Size(177, 16)
        Me.PolyNoteLabel.TabIndex = 3
        Me.PolyNoteLabel.Text = "Number Of Calculations:"
        '
        'RegPanel
        '
        Me.RegPanel.Controls.Add(Me.RegLineEstCombo)
        Me.RegPanel.Controls.Add(Me.RegCaption)
        Me.RegPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.RegPanel.Location = New System.Drawing.Point(0, 85)
        Me.RegPanel.Name = "RegPanel"
        Me.RegPanel.Size = New System.Drawing.Size(367, 53)
        Me.RegPanel.TabIndex = 2
        Me.RegPanel.Visible = False
        '
        'RegLineEstCombo
        '
        Me.RegLineEstCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RegLineEstCombo.FormattingEnabled = True
        Me.RegLineEstCombo.Location = New System.Drawing.Point(88, 16)
        Me.RegLineEstCombo.Margin = New System.Windows.Forms.Padding(5)
        Me.RegLineEstCombo.Name = "RegLineEstDDL"
        Me.RegLineEstCombo.Size = New System.Drawing.Size(255, 24)
        Me.RegLineEstCombo.TabIndex = 2
        Me.RegLineEstCombo.Tag = "GridLocation"
        '
        'RegCaption
        '
        Me.RegCaption.AutoSize = True
        Me.RegCaption.Location = New System.Drawing.Point(8, 19)
        Me.RegCaption.Name = "Label3"
        Me.RegCaption.Size = New System.Drawing.Size(72, 16)
        Me.RegCaption.TabIndex = 1
        Me.RegCaption.Text = "Fit Method:"
        '
        'CiIndPanel
        '
        Me.CiIndPanel.Controls.Add(Me.AlphaPISpin)
        Me.CiIndPanel.Controls.Add(Me.NumCalcPISpin)
        Me.CiIndPanel.Controls.Add(Me.CiIndLabel)
        Me.CiIndPanel.Controls.Add(Me.CiIndCaption)
        Me.CiIndPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CiIndPanel.Location = New System.Drawing.Point(0, 0)
        Me.CiIndPanel.Name = "CIIndPanel"
        Me.CiIndPanel.Size = New System.Drawing.Size(367, 85)
        Me.CiIndPanel.TabIndex = 1
        Me.CiIndPanel.Visible = False
        '
        'AlphaPISpin
        '
        Me.AlphaPISpin.DecimalPlaces = 3
        Me.AlphaPISpin.Increment = New Decimal(New Integer() {5, 0, 0, 196608})
        Me.AlphaPISpin.Location = New System.Drawing.Point(193, 17)
        Me.AlphaPISpin.Margin = New System.Windows.Forms.Padding(5)
        Me.AlphaPISpin.Maximum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.AlphaPISpin.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.AlphaPISpin.Name = "Spin_AlphaPI"
        Me.AlphaPISpin.Size = New System.Drawing.Size(59, 24)
        Me.AlphaPISpin.TabIndex = 2
        Me.AlphaPISpin.Tag = "AlphaCI"
        Me.AlphaPISpin.Value = New Decimal(New Integer() {5, 0, 0, 131072})
        '
        'NumCalcPISpin
        '
        Me.NumCalcPISpin.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumCalcPISpin.Location = New System.Drawing.Point(193, 50)
        Me.NumCalcPISpin.Margin = New System.Windows.Forms.Padding(5)
        Me.NumCalcPISpin.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumCalcPISpin.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NumCalcPISpin.Name = "Spin_NumCalcPI"
        Me.NumCalcPISpin.Size = New System.Drawing.Size(59, 24)
        Me.NumCalcPISpin.TabIndex = 4
        Me.NumCalcPISpin.Tag = "NumCalcLine"
        Me.NumCalcPISpin.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'CiIndLabel
        '
        Me.CiIndLabel.AutoSize = True
        Me.CiIndLabel.Location = New System.Drawing.Point(8, 19)
        Me.CiIndLabel.Name = "Label20"
        Me.CiIndLabel.Size = New System.Drawing.Size(159, 16)
        Me.CiIndLabel.TabIndex = 1
        Me.CiIndLabel.Text = "Alpha (%):"
        '
        'CiIndCaption
        '
        Me.CiIndCaption.AutoSize = True
        Me.CiIndCaption.Location = New System.Drawing.Point(8, 52)
        Me.CiIndCaption.Name = "Label22"
        Me.CiIndCaption.Size = New System.Drawing.Size(177, 16)
        Me.CiIndCaption.TabIndex = 3
        Me.CiIndCaption.Text = "Number Of Calculations:"
        '
        'RightBorderPanel
        '
        Me.RightBorderPanel.Controls.Add(Me.NotesPanel)
        Me.RightBorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightBorderPanel.Name = "PanelBlueBorder3"
        Me.RightBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.RightBorderPanel.Size = New System.Drawing.Size(206, 806)
        Me.RightBorderPanel.TabIndex = 4
        '
        'NotesPanel
        '
        Me.NotesPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.NotesPanel.Controls.Add(Me.NotesBox)
        Me.NotesPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesPanel.Location = New System.Drawing.Point(1, 1)
        Me.NotesPanel.Name = "PanelNC17"
        Me.NotesPanel.Padding = New System.Windows.Forms.Padding(5)
        Me.NotesPanel.Size = New System.Drawing.Size(204, 804)
        Me.NotesPanel.TabIndex = 2
        '
        'NotesBox
        '
        Me.NotesBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.NotesBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesBox.DetectUrls = False
        Me.NotesBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesBox.Location = New System.Drawing.Point(5, 5)
        Me.NotesBox.Name = "RichTextBox_Notes"
        Me.NotesBox.ReadOnly = True
        Me.NotesBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.NotesBox.Size = New System.Drawing.Size(194, 794)
        Me.NotesBox.TabIndex = 0
        Me.NotesBox.TabStop = False
        Me.NotesBox.Text = ""
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.OkButton)
        Me.BottomPanel.Controls.Add(Me.CancelButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(5, 811)
        Me.BottomPanel.Name = "Panel1"
        Me.BottomPanel.Size = New System.Drawing.Size(604, 45)
        Me.BottomPanel.TabIndex = 1
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(504, 5)
        Me.OkButton.Name = "Button1"
        Me.OkButton.Size = New System.Drawing.Size(100, 35)
        Me.OkButton.TabIndex = 103
        Me.OkButton.Text = "CANCEL"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(399, 5)
        Me.CancelButton.Name = "Button2"
        Me.CancelButton.Size = New System.Drawing.Size(100, 35)
        Me.CancelButton.TabIndex = 102
        Me.CancelButton.Text = "OK"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'LineEstimationFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(614, 856)
        Me.Controls.Add(Me.MainPanel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LineEstimationFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Line Estimation"
        Me.MainPanel.ResumeLayout(False)
        Me.ContentSplitter.Panel1.ResumeLayout(False)
        Me.ContentSplitter.Panel2.ResumeLayout(False)
        Me.ContentSplitter.ResumeLayout(False)
        Me.BorderPanel.ResumeLayout(False)
        Me.ScrollPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.SmoothPanel.ResumeLayout(False)
        Me.SmoothPanel.PerformLayout()
        CType(Me.RowsInSmoothSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SymbolPanel.ResumeLayout(False)
        Me.SymbolPanel.PerformLayout()
        CType(Me.SymbolBorderWidthSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SymbolSizeSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SymbolTransparencySpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConnectPanel.ResumeLayout(False)
        Me.ConnectPanel.PerformLayout()
        Me.MeanPanel.ResumeLayout(False)
        Me.MeanPanel.PerformLayout()
        CType(Me.AlphaCISpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumCalcCISpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LoessPanel.ResumeLayout(False)
        Me.LoessPanel.PerformLayout()
        CType(Me.LoessRobIterSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CalcFracLoessSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumCalcLoessSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplinePanel.ResumeLayout(False)
        Me.SplinePanel.PerformLayout()
        CType(Me.NumCalcSplineSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PolyPanel.ResumeLayout(False)
        Me.PolyPanel.PerformLayout()
        CType(Me.PolyOrderSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumCalcPolySpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RegPanel.ResumeLayout(False)
        Me.RegPanel.PerformLayout()
        Me.CiIndPanel.ResumeLayout(False)
        Me.CiIndPanel.PerformLayout()
        CType(Me.AlphaPISpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumCalcPISpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RightBorderPanel.ResumeLayout(False)
        Me.NotesPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPanel As Global.Controls.PanelFormBack
    Friend WithEvents BorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents ConnectPanel As Global.Controls.PanelNC
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SmoothPanel As Global.Controls.PanelNC
    Friend WithEvents RowsInSmoothLabel As System.Windows.Forms.Label
    Friend WithEvents CiIndPanel As Global.Controls.PanelNC
    Friend WithEvents CiIndLabel As System.Windows.Forms.Label
    Friend WithEvents CiDisplayCombo As Global.Controls.ComboBoxNC
    Friend WithEvents CiIndCaption As System.Windows.Forms.Label
    Friend WithEvents MeanPanel As Global.Controls.PanelNC
    Friend WithEvents MeanCaption As System.Windows.Forms.Label
    Friend WithEvents MeanNoteLabel As System.Windows.Forms.Label
    Friend WithEvents PolyPanel As Global.Controls.PanelNC
    Friend WithEvents PolyCaption As System.Windows.Forms.Label
    Friend WithEvents PolyNoteLabel As System.Windows.Forms.Label
    Friend WithEvents RegPanel As Global.Controls.PanelNC
    Friend WithEvents RegLineEstCombo As Global.Controls.ComboBoxNC
    Friend WithEvents RegCaption As System.Windows.Forms.Label
    Friend WithEvents SplinePanel As Global.Controls.PanelNC
    Friend WithEvents SplineNoteLabel As System.Windows.Forms.Label
    Friend WithEvents LoessPanel As Global.Controls.PanelNC
    Friend WithEvents LoessPolyOrderCombo As Global.Controls.ComboBoxNC
    Friend WithEvents LoessCaption As System.Windows.Forms.Label
    Friend WithEvents LoessFracCaption As System.Windows.Forms.Label
    Friend WithEvents LoessIterCaption As System.Windows.Forms.Label
    Friend WithEvents LoessNoteLabel As System.Windows.Forms.Label
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ModeCombo As Global.Controls.ComboBoxNC
    Friend WithEvents ScrollPanel As Global.Controls.PanelNC
    Friend WithEvents SplineTypeCombo As Global.Controls.ComboBoxNC
    Friend WithEvents SplineTypeCaption As System.Windows.Forms.Label
    Friend WithEvents RowsInSmoothSpin As Global.Controls.SpinBoxNC
    Friend WithEvents NumCalcCISpin As Global.Controls.SpinBoxNC
    Friend WithEvents NumCalcSplineSpin As Global.Controls.SpinBoxNC
    Friend WithEvents NumCalcPISpin As Global.Controls.SpinBoxNC
    Friend WithEvents NumCalcPolySpin As Global.Controls.SpinBoxNC
    Friend WithEvents NumCalcLoessSpin As Global.Controls.SpinBoxNC
    Friend WithEvents AlphaCISpin As Global.Controls.SpinBoxNC
    Friend WithEvents AlphaPISpin As Global.Controls.SpinBoxNC
    Friend WithEvents CalcFracLoessSpin As Global.Controls.SpinBoxNC
    Friend WithEvents LoessRobIterSpin As Global.Controls.SpinBoxNC
    Friend WithEvents PolyOrderSpin As Global.Controls.SpinBoxNC
    Friend WithEvents SymbolPanel As Global.Controls.PanelNC
    Friend WithEvents SymbolBorderWidthSpin As Global.Controls.SpinBoxNC
    Friend WithEvents SymbolSizeSpin As Global.Controls.SpinBoxNC
    Friend WithEvents SymbolTransparencySpin As Global.Controls.SpinBoxNC
    Friend WithEvents SymbolSizeCaption As System.Windows.Forms.Label
    Friend WithEvents SymbolBorderCaption As System.Windows.Forms.Label
    Friend WithEvents SymbolTransparencyCaption As System.Windows.Forms.Label
    Friend WithEvents ContentSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents RightBorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents ContentPanel As Global.Controls.PanelNC
    Friend WithEvents NotesPanel As Global.Controls.PanelNC
    Friend WithEvents NotesBox As System.Windows.Forms.RichTextBox
End Class
End Namespace
