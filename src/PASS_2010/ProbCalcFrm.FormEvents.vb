' Runs the form's lifecycle: the first load finishes setup, optionally scales the form and its
' help images, sizes its panels and marks region record 72 as entered. Closing saves window state
' and clears IsFormOpen, then the record is reset and the panels are re-indexed.
Namespace PASS_2010
Partial Public NotInheritable Class ProbCalcFrm
    Inherits System.Windows.Forms.Form


    Private Sub ProbCalcFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This runs the setup only once, so images are not shrunk again on a later Load, but
        ' IsFormOpen is still set every time.
        If Not _isLoaded Then

            InitializeComponent2()

            If Charting.AppGlobals.AnalysisData.ScalingActive Then
                Charting.ScreenLayoutHelper.ScaleForm(Me)
                ButtonOrange_Help.Image = Charting.ScreenLayoutHelper.ResizeImage(ButtonOrange_Help.Image, 1, True)
                ButtonOrange_HelpPDF.Image = Charting.ScreenLayoutHelper.ResizeImage(ButtonOrange_HelpPDF.Image, 1, True)
            End If

            OrangeButton.Image = Charting.ScreenLayoutHelper.ResizeImage(OrangeButton.Image, 0.9, True)

            Charting.ScreenLayoutHelper.PlaceFormOnScreen(Me, 580, 738, 580, 738, "")

            ' Entered is set before IndexVisiblePanels so the re-index counts this region;
            ' FormClosed undoes both.
            Charting.AppGlobals.RegionRecords(72).Entered = 1
            Charting.PanelLayout.IndexVisiblePanels()

            Me.MaximumSize = New Size(Me.Width, Me.Height)
            PanelNC2.Dock = DockStyle.None
            PanelNC2.Size = PanelNC1.Size
            ' The border is half of the width left beside the footer; for example, 580 and 400
            ' give 90.
            SecondaryBorderPanel.Width = CInt((PanelNC1.Width - FooterPanel.Width) / 2)

            Charting.ToolTipStyler.ConfigureToolTip(ToolTipNC1, Me)

            _isLoaded = True
        End If

        IsFormOpen = True

    End Sub

    Private Sub ProbCalcFrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The state is saved here, while the form still has its size and position.
        Charting.ScreenLayoutHelper.SaveWindowState(Me)

        IsFormOpen = False

    End Sub

    Private Sub ProbCalcFrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Charting.AppGlobals.RegionRecords(72).Entered = 0
        Charting.PanelLayout.IndexVisiblePanels()

    End Sub

    Private Sub Btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionButton.Click
        Me.Close()
    End Sub

End Class
End Namespace
