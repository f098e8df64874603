' Shows a document in a TX Text Control and lets the user print it, preview it, change page setup
' or save it as PDF. Load scales the toolbar, applies page settings and inserts a temp bitmap,
' then sets Ready so that zoom fitting can start. The toolbar buttons only click their matching
' menu items, so every action runs through menuItem_Click. setPrintzoom refits the zoom whenever
' the form is shown, the control is resized or the page setup changes.
Namespace PASS_2010
Public NotInheritable Class PrintingFrm
    Public Viewmode As Integer = 0

    ''' <summary>
    ''' Divisors that turn the control's pixel size into a zoom percent; GetPageScale refills them
    ''' after the page setup dialog.
    ''' </summary>
    Public HeightDivide, WidthDivide As Double
    ''' <summary>
    ''' Set only at the end of Load, because Resize and Shown can fire earlier and setPrintzoom must
    ''' not run before the page settings exist.
    ''' </summary>
    Dim Ready As Boolean
    ''' <summary>
    ''' Created in PrintToPDF while printedPDFFileChecked is False.
    ''' </summary>
    Dim pdfOutputFileHandler As PrintOutputPDFFileHandler
    Dim printedPDFFileChecked As Boolean
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub


    Private Sub PrintingPreviewFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Charting.ScreenLayoutHelper.ScaleForm(Me)
        Charting.ScreenLayoutHelper.PlaceFormOnScreen(Me, 687, 829, 394, 521, "")
        If Charting.AppGlobals.AnalysisData.ScalingActive Then
            PrintButton.Height = ToolBarPanel.Height - 3
            PreviewButton.Height = ToolBarPanel.Height - 3
            PageSetupButton.Height = ToolBarPanel.Height - 3
            PrintButton.Image = Charting.ScreenLayoutHelper.ResizeImage(PrintButton.Image, 1, True)
            PreviewButton.Image = Charting.ScreenLayoutHelper.ResizeImage(PreviewButton.Image, 1, True)
            PageSetupButton.Image = Charting.ScreenLayoutHelper.ResizeImage(PageSetupButton.Image, 1, True)
        End If
        Charting.ReportWriter.ApplyPrintingPageSettings(Me)
        SetPageIndenetLevel()
        ' Scrolls the view back to the top of the document.
        Me.textControl1.ScrollLocation = New Point(1, 1)

        ' Loads the bitmap named from InputPath and LineCount at 25 percent scaling in both
        ' directions.
        Dim img As New TXTextControl.Image()
        img.VerticalScaling = 25
        img.HorizontalScaling = 25
        img.FileName = Charting.AppGlobals.InputPath & "\Temp" & Charting.AppGlobals.LineCount & ".bmp"
        Me.textControl1.Images.Add(img, -1)

        Me.textControl1.Focus()
        Charting.ToolTipStyler.ConfigureToolTip(Me.ToolTip1, Me)
        Ready = True
    End Sub


    Private Sub PrintingFrm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        setPrintzoom()
    End Sub

    Private Sub PrintingPreview_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Dispose runs here, after FormClosing has already saved the window state.
        Me.Dispose()
    End Sub


    Private Sub PrintingPreview_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Charting.ScreenLayoutHelper.SaveWindowState(Me)
    End Sub

    Private Sub textControl1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles textControl1.Resize
        setPrintzoom()
    End Sub


    '***Click New/Update Toolbar Buttons***
    Private Sub btnToolbar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintButton.Click, PageSetupButton.Click, PreviewButton.Click

        ' The clicked button is matched by name, and the matching menu item is clicked so the
        ' shared menu handler does the work.
        Dim SelectedButton As String = DirectCast(sender, Button).Name

        Select Case SelectedButton
            Case Me.PrintButton.Name
                Me.Menu_File_Print.PerformClick()
            Case Me.PreviewButton.Name
                Me.Menu_File_PrintPreview.PerformClick()
            Case Me.PageSetupButton.Name
                Me.Menu_File_PageSetup.PerformClick()
        End Select

    End Sub

    '***Click Menu Items***
    Private Sub menuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Menu_File_Print.Click, Menu_File_PrintPreview.Click, Menu_File_PageSetup.Click, Menu_File_PrintToPDF.Click, Menu_File_Exit.Click
        ' Lets pending UI messages be handled before a print, preview or setup dialog opens.
        Application.DoEvents()

        Dim SelectedButton As String = DirectCast(sender, ToolStripMenuItem).Name

        Select Case SelectedButton
            Case Me.Menu_File_Print.Name
                Me.Print()
            Case Me.Menu_File_PrintToPDF.Name
                PrintToPDF()
            Case Me.Menu_File_PrintPreview.Name
                PrintPreview()
            Case Me.Menu_File_PageSetup.Name
                textControl1.SectionFormatDialog(0)
                ' Page setup can change the page size, so the scale for section 0 is read again
                ' before the zoom is refitted.
                Charting.ReportWriter.GetPageScale(0, WidthDivide, HeightDivide)
                setPrintzoom()
            Case Me.Menu_File_Exit.Name
                Me.Close()
        End Select
    End Sub


    '=========================================================================================================================================
    ' ************* FUNCTIONS
    '=========================================================================================================================================

    Private Sub SetPageIndenetLevel()
        Charting.ScreenLayoutHelper.ApplyPanelBackground(ToolBarPanel)
    End Sub

    Private Sub setPrintzoom()
        If Ready = False Then Return

        ' While the window is minimized the control size is not used, so the zoom does not drop to
        ' its minimum.
        If Not WindowState = FormWindowState.Minimized Then
            Dim zoomheight, zoomwidth, zoom As Integer
            ' Example: a height of 600 with HeightDivide 6 gives 100, and a width of 800 with
            ' WidthDivide 10 gives 80. The smaller value, 80, is used so the page fits both ways,
            ' and the result is clamped to 10 to 400.
            zoomheight = CInt(textControl1.Height / HeightDivide)
            zoomwidth = CInt(textControl1.Width / WidthDivide)
            If zoomwidth <= zoomheight Then
                zoom = zoomwidth
            Else
                zoom = zoomheight
            End If
            If zoom > 400 Then zoom = 400
            If zoom < 10 Then zoom = 10
            textControl1.ZoomFactor = zoom
        End If
    End Sub


    Private Sub Print()
        textControl1.Print("Document")
    End Sub
    Private Sub PrintPreview()
        textControl1.PrintPreview("Document")
    End Sub


    Private Sub PrintToPDF()

        ' An existing handler is reused, and a new one is made only while the flag is False.
        If Not printedPDFFileChecked Then
            pdfOutputFileHandler = New PrintOutputPDFFileHandler(Me)
        End If
        Dim dialogResult As DialogResult = pdfOutputFileHandler.FileSaveAs()
    End Sub


End Class
End Namespace
