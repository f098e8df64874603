' Holds the control fields and the load and close handlers of a multi-tab form with a split
' layout. On its first load, the form scales itself and places itself on screen, wires its
' rich-text and tooltip helpers, and sizes its splitter and tab control. It then sets
' _isRefreshing so that later loads skip that setup. _isCalculated is true from each load until
' the form closes, and closing saves the window state under the selected tab index.
#Region "Imports"

Imports Controls
Imports Charting

#End Region

Namespace PASS_2010
Partial Public NotInheritable Class SurviveFrm
    Inherits System.Windows.Forms.Form

#Region "Form Control Declarations"

    Friend WithEvents TitleTextBox As TextBoxNC
    Friend WithEvents ResultsTab As System.Windows.Forms.TabPage
    Friend WithEvents BlueBorderPanel As PanelBlueBorder
    Friend WithEvents MainPanel As PanelNC
    Friend WithEvents HeadingUnderlinePanel As PanelHeadingUnderlineTop
    Friend WithEvents TitleLabel As LabelNC
    Friend WithEvents NameTextBox As TextBoxNC
    Friend WithEvents DescriptionLabel As LabelNC
    Friend WithEvents CodeTextBox As TextBoxNC
    Friend WithEvents ValueLabel As LabelNC
    Friend WithEvents AmountTextBox As TextBoxNC
    Friend WithEvents UnitLabel As LabelNC
    Friend WithEvents NoteLabel As LabelNC
    Friend WithEvents DateTextBox As TextBoxNC
    Friend WithEvents TotalTextBox As TextBoxNC
    Friend WithEvents ContentPanel As PanelNC
    Friend WithEvents AccentPanel As PanelBlueBorder
    Friend WithEvents FooterPanel As PanelNC
    Friend WithEvents SecondHeadingPanel As PanelHeadingUnderlineTop
    Friend WithEvents SubtitleLabel As LabelNC
    Friend WithEvents TopHeadingLine As HeadingLine
    Friend WithEvents MiddleHeadingLine As HeadingLine
    Friend WithEvents BottomHeadingLine As HeadingLine
    Friend WithEvents SidePanel As PanelNC
    Friend WithEvents NotesBox As System.Windows.Forms.RichTextBox
    Friend WithEvents ButtonPanel As PanelNC
    Friend WithEvents SubmitButton As ButtonOrange
    ''' <summary>
    ''' Shadows hides the inherited Form.CancelButton property, so inside this class the name refers
    ''' to this button rather than the form's cancel-button setting.
    ''' </summary>
    Friend Shadows WithEvents CancelButton As ButtonOrange
    Friend WithEvents PrintButton As ButtonOrange
    Friend WithEvents HelpToolTip As ToolTipNC
    Friend WithEvents NextButton As ButtonNC
    Friend WithEvents BackButton As ButtonNC
#End Region

    Private Sub OnFormLoad(ByVal d As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs once per form instance, because _isRefreshing is set at the end of this block and
        ' never cleared here.
        If Not _isRefreshing Then
            If AppGlobals.AnalysisData.ScalingActive Then
                ScreenLayoutHelper.ScaleForm(Me)
                ' Print and Cancel images are resized at factor 1 only when scaling is active,
                ' while the Submit image below is shrunk to 0.9 on every first load.
                PrintButton.Image = ScreenLayoutHelper.ResizeImage(PrintButton.Image, 1, True)
                CancelButton.Image = ScreenLayoutHelper.ResizeImage(CancelButton.Image, 1, True)
            End If
            ' Scaled, two captions run past their places, so they stay behind the boxes they run into.
            SubtitleLabel.SendToBack()
            UnitLabel.SendToBack()
            SubmitButton.Image = ScreenLayoutHelper.ResizeImage(SubmitButton.Image, 0.9, True)

            ScreenLayoutHelper.PlaceFormOnScreen(Me, 762, 815, 539, 815, PageTabs.SelectedIndex, 0)

            InitializeValueBoxes()

            RichTextFormatter.AttachHandlers(Me, RichTextFormatter.ContentKind.Page)

            ToolTipStyler.ConfigureToolTip(HelpToolTip, Me)
            AppGlobals.RegionRecords(305).Entered = 1
            PanelLayout.IndexVisiblePanels()
            ' The designer splitter distance is scaled once and kept as the minimum; the splitter
            ' is unlocked only after the scaled value is applied.
            _minSplitDistance = ScreenLayoutHelper.ScaleX(MainSplitter.SplitterDistance)
            _activeTabIndex = _minSplitDistance
            MainSplitter.SplitterDistance = _minSplitDistance
            MainSplitter.IsSplitterFixed = False

            ' Stores the form height after any scaling and placement above.
            _propertyIndex = Me.Height

            PageTabs.MinimumSize = New System.Drawing.Size(ScreenLayoutHelper.ScaleX(498), ScreenLayoutHelper.ScaleY(680))

            ' Undocking is needed before Height can be set. The height is the status panel's inner
            ' height: 700 with padding 10 and 10 gives 680.
            PageTabs.Dock = System.Windows.Forms.DockStyle.None
            PageTabs.Height = StatusPanel.Height - StatusPanel.Padding.Top - StatusPanel.Padding.Bottom

            _isRefreshing = True

        End If
        ' Set on every load, including those that skip the setup block; closing clears it.
        _isCalculated = True
    End Sub

    Private Overloads Sub OnFormClosing(ByVal d As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ScreenLayoutHelper.SaveWindowState(Me, CStr(PageTabs.SelectedIndex))
        _isCalculated = False
    End Sub

End Class

End Namespace
