' Runs the fill-colour form's load step: it fixes the window size and background, lays out
' controls and sets up the tooltip on the first pass only, bounds the two spin boxes, and loads
' the current fill into the controls. It then draws the fill's solid colour on the split button
' and renders a gradient preview. The shared _hasChanges flag is False for the first load and set
' True at the end, so later loads skip the layout and tooltip setup.
Namespace PASS_2010
Partial Public NotInheritable Class FillColorFrm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets handler methods attach to these designer-created controls through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents ColorMenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorMenuItemThree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorMenuItemFour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorMenuItemFive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorMenuItemSix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorMenuItemSeven As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorMenuItemEight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorMenuItemNine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorMenuItemTen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorMenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FirstPanel As Global.Controls.PanelNC
    Friend WithEvents FirstLabel As Global.Controls.LabelNC
    Friend WithEvents SecondPanel As Global.Controls.PanelNC
    Friend WithEvents TypePanel As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline As Global.Controls.HeadingUnderline
    Friend WithEvents GradientPanel As Global.Controls.PanelHeadingUnderlineTop
    Friend WithEvents SolidFillPanel As Global.Controls.PanelNC
    Friend WithEvents FourthLabel As Global.Controls.LabelNC
#End Region

#Region "Variables for Type of Fill"
#End Region

#Region "Sub HandleFormLoad"
    Private Sub HandleFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Height = 665
        Me.Width = 500

        Me.BackColor = Charting.AppGlobals.GridSettings.BackgroundColor

        ' Layout and tooltip setup run only while _hasChanges is False; the last line of this
        ' method sets it True.
        If _hasChanges = False Then
            LayoutControls()
            Charting.ToolTipStyler.ConfigureToolTip(HelpToolTip, Me)
        End If

        ' Both spin boxes get the same range, shifted down by 50 from the centre-offset limits;
        ' for example, limits of 0 and 100 give a range of -50 to 50.
        CType(SecondSpinBox2, NumericUpDown).Minimum = _minCenterOffset - 50
        CType(ValueSpinBox, NumericUpDown).Minimum = _minCenterOffset - 50

        CType(SecondSpinBox2, NumericUpDown).Maximum = _maxCenterOffset - 50
        CType(ValueSpinBox, NumericUpDown).Maximum = _maxCenterOffset - 50

        _angleStep = 4
        CType(ThirdComboBox, ComboBox).Text = Charting.StringTable5.GetResourceId(9067)
        LoadFromStructure()
        ' The values put in the position box as the form was made and as the fill is shown (the
        ' designer's 50, then the first stop's position) raised the edit flag; no edit has started,
        ' so the first tick leaves the selected stop where it is.
        _positionState = 0

        Charting.PlotHelpers.DrawButtonColor(0, ConfirmSplitButton, _fill.SolidColor)

        ' The bounds are changed after the button is drawn and before the preview render, so only
        ' the preview call sees X and Y as -1.
        _fill.Bounds.X = -1
        _fill.Bounds.Y = -1

        Charting.PlotHelpers.RenderGradientPreview(1, Color.Blue, 0, SwatchBox, _fill, 0)
        ' The preview box is given the same Image object that the render left in the swatch box,
        ' not a separate copy.
        CType(PreviewBox, PictureBox).Image = CType(SwatchBox, PictureBox).Image

        _hasChanges = True
    End Sub

#End Region
End Class
End Namespace
