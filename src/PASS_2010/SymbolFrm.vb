' Edits one chart symbol (shape, fill, border color, size, border width and transparencies) and
' shows it before and after editing. On Load the handlers are attached once, then
' SetFormProperties copies _symbol into the spinners and button icons. Every later edit writes
' into _symbol and calls RefreshPreview(1), which redraws the new preview and passes the symbol to
' AxisTextDrawing.ApplySymbol along with _historyIndex. Spin_Value_Changed keeps the border
' controls enabled or disabled to match the shape and border width. _cancelled stays True unless
' OK is pressed, and OK first runs RenderHelpers.SortSymbols on the symbol.
Imports Charting
Imports Charting.Charting2
Imports Controls

Namespace PASS_2010
Public Class SymbolFrm

    ''' <summary>
    ''' Symbol under edit; Load draws it into the current preview, so it must be set before the form
    ''' is shown.
    ''' </summary>
    Friend _symbol As SymbolStructure
    ''' <summary>
    ''' Values GhostReset restores: _fill for id 0, _shape for id 1, and _defaultBorderArgb for id 2
    ''' as an ARGB integer.
    ''' </summary>
    Friend _fill As FillStructure
    Friend _defaultBorderArgb As Integer
    Friend _shape As ShapeStructure
    ''' <summary>
    ''' Working symbol for the shape button icon; its shape also drives the enable rules when the
    ''' border width spinner changes.
    ''' </summary>
    Dim prev_Symbol As SymbolStructure
    ''' <summary>
    ''' Starts True; only btn_ok_Click sets it False, so closing by Cancel or the window frame
    ''' leaves it True.
    ''' </summary>
    Friend _cancelled As Boolean = True
    ''' <summary>
    ''' Blocks a second set of handlers on a repeated Load, and makes spinner handlers ignore the
    ''' values that SetFormProperties loads during the first Load.
    ''' </summary>
    Dim SymbolFormLoaded As Boolean = False
    ''' <summary>
    ''' Passed unchanged to AxisTextDrawing.ApplySymbol on every refresh in mode 1.
    ''' </summary>
    Friend _historyIndex As Integer
    ''' <summary>
    ''' Icon size handed to the shape, fill and color editors.
    ''' </summary>
    Dim IconSize As Integer = 16

    Sub New()
        InitializeComponent()

    End Sub

    Private Sub frm_Symbol_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ScreenLayoutHelper.ScaleForm(Me)
        ToolTipStyler.ConfigureToolTip(ToolTipNC1, Me)
        If SymbolFormLoaded = False Then
            AddHandler OkBtn.Click, AddressOf btn_ok_Click
            AddHandler Btn_Save.Click, AddressOf btn_save_Click
            AddHandler CancelBtn.Click, AddressOf btn_cancel_Click
            AddHandler Btn_SymFill0.GetWindowReady, AddressOf Button_GetWindowReady
            AddHandler Btn_Shape0.GetWindowReady, AddressOf Button_GetWindowReady
            AddHandler Btn_BorderColor0.GetWindowReady, AddressOf Button_GetWindowReady
            AddHandler Btn_PresetSymbols.GetWindowReady, AddressOf Button_GetWindowReady
            AddHandler Btn_SymFill0.ButtonClicked, AddressOf Button_ButtonClicked
            AddHandler Btn_Shape0.ButtonClicked, AddressOf Button_ButtonClicked
            AddHandler Btn_BorderColor0.ButtonClicked, AddressOf Button_ButtonClicked
            AddHandler Btn_PresetSymbols.ButtonClicked, AddressOf Button_ButtonClicked
            AddHandler Btn_SymFill0.CustomButtonClicked, AddressOf Button_CustomButtonClicked
            AddHandler Btn_Shape0.CustomButtonClicked, AddressOf Button_CustomButtonClicked
            AddHandler Btn_BorderColor0.CustomButtonClicked, AddressOf Button_CustomButtonClicked
            AddHandler Btn_PresetSymbols.CustomButtonClicked, AddressOf Button_CustomButtonClicked
            AddHandler Spin_Size0.ValueChanged, AddressOf Spin_Symbol_Size_ValueChanged
            AddHandler Spin_BorderWidth0.ValueChanged, AddressOf Spin_Symbol_BorderWidth_ValueChanged
            AddHandler Spin_BorderColorTransparency.ValueChanged, AddressOf Spin_Symbol_BorderColor_ValueChanged
            AddHandler Spin_FillTransparency.ValueChanged, AddressOf Spin_Symbol_Fill_ValueChanged
        End If

        ' Handlers are already attached here, so setting the spinners fires them, but they return
        ' early while SymbolFormLoaded is False. The border width handler is the exception and
        ' still recomputes the enable states.
        SetFormProperties()
        Me.BackColor = AppGlobals.GridSettings.BackgroundColor

        ' PicBox_Current is drawn only here, so it keeps the incoming symbol as the "before" image
        ' while PicBox_New follows the edits.
        AxisTextDrawing.DrawSymbolByShape(0, _symbol, PicBox_Current.Image)

        ' Set last so that only user changes from here on update _symbol and call ApplySymbol.
        SymbolFormLoaded = True
    End Sub

    ''' <summary>
    ''' Also called after a preset is chosen, to bring every control back in line with the new
    ''' _symbol.
    ''' </summary>
    Private Sub SetFormProperties()
        prev_Symbol = AppHelpers.DeepClone(_symbol)
        ' The clone is only used for the shape button icon: full size, black-to-white gradient
        ' fill, opaque, no border. This way the icon shows the shape alone.
        prev_Symbol.Radius = AppGlobals.SingleScale
        prev_Symbol.PcntSize = 100
        prev_Symbol.FillTransparency = 0
        prev_Symbol.Fill.Initialized = False
        PlotHelpers.SetColorToWhiteGradient(prev_Symbol.Fill, System.Drawing.Color.Black)
        prev_Symbol.BorderWidth = 0

        Spin_Size0.Value = _symbol.PcntSize
        Spin_BorderWidth0.Value = _symbol.BorderWidth
        Spin_BorderColorTransparency.Value = _symbol.BorderColorTransparency
        Spin_FillTransparency.Value = _symbol.FillTransparency

        AxisTextDrawing.DrawSymbolByShape(1, prev_Symbol, Btn_Shape0.Image)
        PlotHelpers.SetSplitButtonFill(1, 0, Btn_SymFill0, _symbol.Fill)
        PlotHelpers.DrawButtonColor(0, Btn_BorderColor0, _symbol.BorderColor)
        ' Enable states come from _symbol's shape, not the icon symbol's.
        Spin_Value_Changed(_symbol)
        ' Mode 0 redraws the new preview without calling ApplySymbol.
        RefreshPreview(0)
    End Sub
    ''' <summary>
    ''' Border controls are usable only for shape codes -17 to -3; the width is read from the
    ''' spinner, not from arg_Symbol. With shape -5 and width 2 everything is enabled. With width 0,
    ''' only the width spinner and Label7 stay on so a border can be added. With shape -2, all six
    ''' controls are disabled.
    ''' </summary>
    Private Sub Spin_Value_Changed(ByVal arg_Symbol As SymbolStructure) 'change the status of controls
        Dim eType As Integer = arg_Symbol.Shape.Value
        If Spin_BorderWidth0.Value <> 0 Then
            If eType >= -17 AndAlso eType <= -3 Then
                Label6.Enabled = True
                Label7.Enabled = True
                Label8.Enabled = True
                Btn_BorderColor0.Enabled = True
                Spin_BorderWidth0.Enabled = True
                Spin_BorderColorTransparency.Enabled = True
            Else
                Label6.Enabled = False
                Label7.Enabled = False
                Label8.Enabled = False
                Btn_BorderColor0.Enabled = False
                Spin_BorderWidth0.Enabled = False
                Spin_BorderColorTransparency.Enabled = False
            End If
        Else
            If eType >= -17 AndAlso eType <= -3 Then
                Label6.Enabled = False
                Label7.Enabled = True
                Label8.Enabled = False
                Btn_BorderColor0.Enabled = False
                Spin_BorderWidth0.Enabled = True
                Spin_BorderColorTransparency.Enabled = False
            Else
                Label6.Enabled = False
                Label7.Enabled = False
                Label8.Enabled = False
                Btn_BorderColor0.Enabled = False
                Spin_BorderWidth0.Enabled = False
                Spin_BorderColorTransparency.Enabled = False
            End If
        End If
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RenderHelpers.SortSymbols(_symbol)
        _cancelled = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any id other than 0, 1 or 2 changes nothing, but the preview is still refreshed and applied.
    ''' </summary>
    Public Sub GhostReset(ByVal id As Integer)
        'Here the symbol is updated to the clicked ghosted value
        Select Case id
            Case 0 'fill
                _symbol.Fill = AppHelpers.DeepClone(_fill)
            Case 1 'shape
                _symbol.Shape = AppHelpers.DeepClone(_shape)
            Case 2 'border color
                _symbol.BorderColor = System.Drawing.Color.FromArgb(_defaultBorderArgb)
        End Select
        'now update the symbol on the form
        RefreshPreview(1)
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills a button's drop-down before it opens, matching the sender by control name. SplitButton
    ''' is tried first and the handler returns after it, so the DropDownButton check runs only for
    ''' other senders.
    ''' </summary>
    Private Sub Button_GetWindowReady(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Sbutton As SplitButton = TryCast(sender, SplitButton)
        If Sbutton IsNot Nothing Then
            Dim Sbtn As SplitButton = DirectCast(sender, SplitButton)
            Select Case (Sbtn.Name)
                Case Btn_SymFill0.Name
                    PlotHelpers.ConfigureButtonColors(Sbtn)
                Case Btn_Shape0.Name
                    PlotHelpers.ConfigureGradientShape(Sbtn)
                Case Btn_BorderColor0.Name
                    PlotHelpers.ConfigureSplitButtonFills(Sbtn)
                Case Btn_PresetSymbols.Name
                    PlotHelpers.ConfigureColorPalette(Sbtn)
            End Select
            Exit Sub
        End If
        Dim Dbutton As DropDownButton = TryCast(sender, DropDownButton)
        If Dbutton IsNot Nothing Then
            Dim Dbtn As DropDownButton = DirectCast(sender, DropDownButton)
            Select Case (Dbtn.Name)
                Case Btn_PresetSymbols.Name
                    PlotHelpers.ConfigureColorPalette(Dbtn)
            End Select
        End If
    End Sub

    Private Sub Button_ButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Ignores selections that arrive before Load has finished.
        If SymbolFormLoaded = False Then Exit Sub

        Dim Sbutton As SplitButton = TryCast(sender, SplitButton)
        If Sbutton IsNot Nothing Then
            Dim Sb As SplitButton = DirectCast(sender, SplitButton)
            ' Makes the index 1-based, so the first item (SelectedIndex 0) maps to Codes(1) or
            ' preset 1.
            Dim b As Integer = (Sb.SelectedIndex + 1)
            Select Case (Sb.Name)
                Case Btn_Shape0.Name
                    ' Shape code is written to both symbols so that the icon and the edited symbol
                    ' agree.
                    _symbol.Shape.Value = AppGlobals.LayoutSettings.Codes(b)
                    prev_Symbol.Shape.Value = AppGlobals.LayoutSettings.Codes(b)
                    ' The grid's shapes are of the shape dialog's first type, as the symbol presets' are.
                    prev_Symbol.Shape.ShapeType = 0
                    PlotHelpers.ConfigureSymbolButton(Sb, prev_Symbol)
                    ' _symbol's shape is replaced from prev_Symbol after ConfigureSymbolButton has
                    ' run, so ShapeType 0 carries over to the edited symbol too.
                    _symbol.Shape = AppHelpers.DeepClone(prev_Symbol.Shape)
                    Spin_Value_Changed(prev_Symbol)
                Case Btn_SymFill0.Name
                    PlotHelpers.SetSplitButtonFill(1, b, Sb, _symbol.Fill)
                Case Btn_BorderColor0.Name
                    PlotHelpers.DrawButtonColor(b, Sb, _symbol.BorderColor)
            End Select
            ' Split buttons refresh here and return, so the refresh at the end runs only for other
            ' senders.
            RefreshPreview(1)
            Exit Sub
        End If

        Dim Dbutton As DropDownButton = TryCast(sender, DropDownButton)
        If Dbutton IsNot Nothing Then
            Dim Db As DropDownButton = DirectCast(sender, DropDownButton)
            Dim id As Integer = (Db.SelectedIndex + 1)
            Select Case (Db.Name)
                Case Btn_PresetSymbols.Name
                    ' Ids 1-60 index PrimaryFormats directly. Ids 61-80 are shifted by
                    ' PrimaryCount into TertiaryFormats, and ids 81-100 are shifted by
                    ' PrimaryCount plus TertiaryCount into SecondaryFormats. For example, if
                    ' PrimaryCount is 60, id 65 reads TertiaryFormats(5). Ids outside 1-100 leave
                    ' _symbol as it was.
                    If id >= 1 AndAlso id <= 60 Then
                        _symbol = AppHelpers.DeepClone(AppGlobals.ReportSettings.PrimaryFormats(id))
                        RenderHelpers.SortSymbols(_symbol)
                    ElseIf id >= 61 AndAlso id <= 80 Then
                        _symbol = AppHelpers.DeepClone(AppGlobals.ReportSettings.TertiaryFormats(id - AppGlobals.ReportSettings.PrimaryCount))
                        RenderHelpers.SortSymbols(_symbol)
                    ElseIf id >= 81 AndAlso id <= 100 Then
                        _symbol = AppHelpers.DeepClone(AppGlobals.ReportSettings.SecondaryFormats(id - AppGlobals.ReportSettings.PrimaryCount - AppGlobals.ReportSettings.TertiaryCount))
                        RenderHelpers.SortSymbols(_symbol)
                    End If
                    ' SymbolFormLoaded is True here, so each spinner assignment fires its handler,
                    ' which writes the value back and calls RefreshPreview(1).
                    SetFormProperties()
            End Select
        End If
        RefreshPreview(1)

    End Sub

    ''' <summary>
    ''' Mode 0 only redraws PicBox_New; mode 1 also applies the symbol through ApplySymbol.
    ''' </summary>
    Friend Sub RefreshPreview(ByVal mode As Integer)
        AxisTextDrawing.DrawSymbolByShape(0, _symbol, PicBox_New.Image)
        If mode = 1 Then
            AxisTextDrawing.ApplySymbol(SymbolFormLoaded, _historyIndex, _symbol)
        End If
    End Sub

    ''' <summary>
    ''' The sender is cast directly to SplitButton. A name that matches no case skips the edits but
    ''' still refreshes.
    ''' </summary>
    Private Sub Button_CustomButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim symbutton As SplitButton = DirectCast(sender, SplitButton)
        Select Case (symbutton.Name)
            Case Btn_Shape0.Name
                PlotHelpers.EditShape(symbutton, _
                                    _symbol.Shape, "", _
                                        IconSize)
                ' The icon symbol takes the edited shape, so the icon and the enable rules use the
                ' new shape.
                prev_Symbol.Shape = AppHelpers.DeepClone(_symbol.Shape)
                AxisTextDrawing.DrawSymbolByShape(1, prev_Symbol, symbutton.Image)
                Spin_Value_Changed(_symbol)

            Case Btn_SymFill0.Name
                PlotHelpers.EditFill(symbutton, _
                        _symbol.Fill, IconSize)

            Case Btn_BorderColor0.Name
                PlotHelpers.ChooseColor(symbutton, _
                        _symbol.BorderColor, IconSize)
        End Select
        RefreshPreview(1)
    End Sub

    Private Sub Spin_Symbol_Size_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If SymbolFormLoaded = False Then Exit Sub

        ' Spinner values are converted to the symbol's field types: Single for size and width,
        ' Integer for transparencies.
        _symbol.PcntSize = CSng(Spin_Size0.Value)
        RefreshPreview(1)
    End Sub

    Private Sub Spin_Symbol_BorderWidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If SymbolFormLoaded = True Then
            _symbol.BorderWidth = CSng(Spin_BorderWidth0.Value)
            RefreshPreview(1)
        End If
        ' Runs even before Load finishes, so the enable states follow every width change,
        ' including the value loaded by SetFormProperties.
        Spin_Value_Changed(prev_Symbol)
    End Sub

    Private Sub Spin_Symbol_BorderColor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If SymbolFormLoaded = False Then Exit Sub
        _symbol.BorderColorTransparency = CInt(Spin_BorderColorTransparency.Value)
        RefreshPreview(1)
    End Sub

    Private Sub Spin_Symbol_Fill_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If SymbolFormLoaded = False Then Exit Sub
        _symbol.FillTransparency = CInt(Spin_FillTransparency.Value)
        RefreshPreview(1)
    End Sub

    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SSform As SaveSymbolFrm = My.Forms.SaveSymbolFrm
        ' The saved-symbols form is shown modally and then disposed, so no reference to it stays
        ' in this form.
        SSform._selectedSymbol = AppHelpers.DeepClone(_symbol) 'passes the current symbol to saved symbols
        SSform.ShowDialog()
        SSform.Dispose()
        SSform = Nothing
    End Sub

    Private Sub SymbolFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        ' e.Cancel is not set, so the default help-button handling still runs after this call.
        LabelFormatter.ApplyLabelTemplate(String.Empty, 0)
    End Sub
End Class
End Namespace
