' Sets up chart symbols, text lines and axis tickmarks, and parses numbers typed as text.
' InitSymbolDefaults or InitAlternateSymbol gives a symbol its starting values, and
' RenderSymbolImage draws it into a new bitmap. EditTickmarks hands copies of the tickmark
' settings to a modal form and, when the user confirms, takes the edited copy back and redraws the
' button preview through DrawButtonImage. ParseAbsoluteDouble marks bad input with
' AppGlobals.MinDoubleLimit, and DoubleToStringOrEmpty turns that marker back into an empty
' string.
Imports System.Math

Namespace Charting
Partial Module PlotHelpers

Public Sub RenderSymbolImage(ByRef Symbol As SymbolStructure, ByRef ImageHorizontalResolutionDPI As Single, ByRef ImageVerticalResolutionDPI As Single, ByVal ImageHeightInUnits As Integer, ByVal ImageWidthInUnits As Integer, ByRef SymbolImage As Image)
    ' The bitmap size and the resolution passed to DrawSymbol both go through ScreenLayoutHelper
    ' scaling, so the drawing matches the scaled pixel size.
    Dim Buffer As Bitmap = New Bitmap(ScreenLayoutHelper.ScaleX(ImageWidthInUnits), ScreenLayoutHelper.ScaleY(ImageHeightInUnits))
    Using g As Graphics = Graphics.FromImage(Buffer)
        DrawSymbol(Symbol, CSng(ScreenLayoutHelper.ScaleX(CDbl(ImageHorizontalResolutionDPI))), CSng(ScreenLayoutHelper.ScaleY(CDbl(ImageVerticalResolutionDPI))), g)
    End Using
    ' The Graphics object is disposed, but the bitmap is kept and handed to the caller, who then
    ' owns it.
    SymbolImage = Buffer
End Sub


Public Sub InitSymbolDefaults(ByRef Symbol As SymbolStructure, ByVal IsBlank As Integer, ByRef LegendColor As Integer)
    'INITIAL STATE
    With Symbol
        .Version = 0
        .FontSize = 10
        .Radius = 5.0
        .BorderColorTransparency = 0
        .FillTransparency = 0
        .BorderColor = Color.Black
        .Shape.FontName = "Biosym"
        .Shape.Text = ""
        ' IsBlank 9999 picks a borderless symbol drawn at 125 percent with a two-stop gradient.
        ' Any other value becomes the shape value itself, with a border of width 1 at 100 percent.
        If IsBlank = 9999 Then
            .BorderWidth = 0
            .Shape.Value = -3
            SetTypedTwoStopGradientFromArgb(.Fill, 7, 0, 31, 30, LegendColor, -1)
            .PcntSize = 125.0
        Else
            .PcntSize = 100.0
            .BorderWidth = 1
            .Shape.Value = IsBlank
            SetArgbToWhiteGradient(.Fill, LegendColor)
        End If
    End With
End Sub

Public Sub ClearButtonImage(ByRef ImagePanel As System.Windows.Forms.Button, ByRef Line As TextLineStructure)
    With ImagePanel
    End With
End Sub

''' <summary>
''' Builds a new structure, so every field not set here keeps its default. Unlike SetTextLine, it
''' also sets Transparency. The color is stored as an ARGB integer.
''' </summary>
Public Function CreateTextLine(ByVal Active As Integer, ByVal Text As String, ByVal FontSize As Integer, ByVal Color As System.Drawing.Color, _
                                ByVal FontName As String, ByVal Bold As Integer, ByVal Italics As Integer, ByVal Underline As Integer, _
                                ByVal Rotation As Integer, ByVal HorizontalAlign As Integer, ByVal VerticalAlign As Integer, _
                                ByVal MarginAbove As Integer, ByVal MarginBelow As Integer, ByVal Transparency As Integer) As TextLineStructure
    'A PROCEDURE CAN CREATE A NEW TEXT STRUCTURE USING THIS FUNCTION
    With CreateTextLine
        .Active = Active
        .Text = Text
        .Color = Color.ToArgb
        .HortAlign = HorizontalAlign
        .VertAlign = VerticalAlign
        .Rotation = Rotation
        .MarginAbove = MarginAbove
        .MarginBelow = MarginBelow
        .Transparency = Transparency
        .Font.Bold = Bold
        .Font.Italics = Italics
        .Font.Underline = Underline
        .Font.FontName = FontName
        .Font.Size = FontSize
    End With
End Function

Public Sub SetTextLine(ByRef line As TextLineStructure, ByVal Active As Integer, ByVal Text As String, ByVal FontSize As Integer, ByVal Color As System.Drawing.Color, _
                                ByVal FontName As String, ByVal Bold As Integer, ByVal Italics As Integer, ByVal Underline As Integer, _
                                ByVal Rotation As Integer, ByVal HorizontalAlign As Integer, ByVal VerticalAlign As Integer, _
                                ByVal MarginAbove As Integer, ByVal MarginBelow As Integer)
    ' Updates the given line in place. Transparency and any field not listed keep their current
    ' values.
    With line
        .Active = Active
        .Text = Text
        .Color = Color.ToArgb
        .Rotation = Rotation
        .HortAlign = HorizontalAlign
        .VertAlign = VerticalAlign
        .MarginAbove = MarginAbove
        .MarginBelow = MarginBelow
        .Font.Bold = Bold
        .Font.Italics = Italics
        .Font.Underline = Underline
        .Font.FontName = FontName
        .Font.Size = FontSize
    End With
End Sub

Public Sub DrawButtonImage(ByVal LineGroupIndex As Integer, ByRef ImagePanel As System.Windows.Forms.Button, ByRef LineGroups As LineGroupsStructure, ByRef Tickmark As TickmarkStructure)
    ' The buffer matches the button's current size, and DrawAxisTickmarks draws straight into it.
    Dim Buffer As Bitmap = New Bitmap(ImagePanel.Width, ImagePanel.Height)
    DrawAxisTickmarks(LineGroupIndex, ImagePanel.Width, ImagePanel.Height, LineGroups, Tickmark, Buffer)
    ' The old image is disposed only after the new bitmap is assigned, so the button never shows a
    ' disposed image.
    Dim OldImage As Image = ImagePanel.Image
    ImagePanel.Image = Buffer
    If OldImage IsNot Nothing Then OldImage.Dispose()
End Sub

Public Sub SetTickmark(ByVal Active As Integer, _
                             ByVal Width As Integer, ByVal Length As Integer, _
                             ByVal Position As Integer, ByVal Color As Color, _
                             ByRef Tickmark As TickmarkStructure)
    With Tickmark
        .Active = Active
        .Width = Width
        .Length = Length
        .Position = Position
        SetColorToWhiteGradient(.TickFill, Color)
    End With
End Sub

Public Sub InitAlternateSymbol(ByRef Symbol As SymbolStructure)
    'Inital state
    With Symbol
        .Version = 1
        ' Unlike InitSymbolDefaults (version 0, radius 5.0), this version-1 symbol takes its
        ' radius from AppGlobals.SingleScale.
        .Radius = AppGlobals.SingleScale
        .FillTransparency = 0
        .FontSize = 10
        .PcntSize = 100.0
        .Shape.Value = -3
        .Shape.FontName = "Biosym"
        .Shape.Text = ""
        .BorderColor = Color.LightGray
        .BorderColorTransparency = 0
        .BorderWidth = 1
        SetColorToWhiteGradient(.Fill, Color.LightGray)
    End With
End Sub

Public Function DoubleToStringOrEmpty(ByVal DblNum As Double) As String
    ' MinDoubleLimit is the "no value" marker. For example, ParseAbsoluteDouble("abc") returns it,
    ' and it comes back here as "".
    If DblNum = AppGlobals.MinDoubleLimit Then
        DoubleToStringOrEmpty = ""
    Else
        DoubleToStringOrEmpty = CStr(DblNum)
    End If
End Function

Public Function NormalizeWordValue(ByVal IntIn As Integer) As Integer
    'Force a given integer to fit within the range
    If IntIn > 65535 Then
        NormalizeWordValue = -(IntIn - 65535)
    Else
        NormalizeWordValue = IntIn
    End If
End Function

Public Function ParseAbsoluteDouble(ByVal StrNum As String) As Double
    If IsNumeric(StrNum) Then
        ' The sign is dropped, so "-2.5" gives 2.5.
        ParseAbsoluteDouble = Abs(CDbl(StrNum))
    Else
        ParseAbsoluteDouble = AppGlobals.MinDoubleLimit
    End If
End Function

Public Function ParseNonNegativeInt(ByVal StrNum As String) As Integer
    Dim DblNum As Double
    If IsNumeric(StrNum) Then
        DblNum = CDbl(StrNum)
        ' The range check comes before CInt so the conversion cannot overflow. CInt rounds halves
        ' to even: 2.5 gives 2 and 3.5 gives 4. A result of 0 can mean either a real zero or
        ' rejected input.
        If DblNum >= 0 And DblNum <= 2000000000 Then
            ParseNonNegativeInt = CInt(DblNum)
        Else
            ParseNonNegativeInt = 0
        End If
    Else
        ParseNonNegativeInt = 0        'minimum possible value for the integer
    End If
End Function

Public Function ParseSignedInt(ByVal StrNum As String) As Integer
    Dim DblNum As Double
    If IsNumeric(StrNum) Then
        DblNum = CDbl(StrNum)
        ' Same scheme as ParseNonNegativeInt, but the range of plus or minus two billion is
        ' symmetric and fits inside Integer.
        If DblNum >= -2000000000 And DblNum <= 2000000000 Then
            ParseSignedInt = CInt(DblNum)
        Else
            ParseSignedInt = 0
        End If
    Else
        ParseSignedInt = 0
    End If
End Function

Public Sub EditTickmarks(ByRef TickmarkLabel As String, ByVal LineGroupIndex As Integer, ByRef ImagePanel As System.Windows.Forms.Button, _
                       ByRef LineGroups As LineGroupsStructure, ByRef Tickmark As TickmarkStructure)
    ' The form gets deep clones, so edits made in the dialog don't reach the caller's structures
    ' unless the user confirms.
    With My.Forms.TickmarksFrm
        ._title = HIDDEN_LABEL & TickmarkLabel
        ._tickCount = LineGroupIndex
        ._lineGroups = CType(AppHelpers.DeepClone(LineGroups), LineGroupsStructure)
        ._tickmark = CType(AppHelpers.DeepClone(Tickmark), TickmarkStructure)
    End With

    My.Forms.TickmarksFrm.ShowDialog()
    ' On cancel, Tickmark is left as it was and the preview is not redrawn. LineGroups is never
    ' copied back from the form.
    If Not My.Forms.TickmarksFrm._cancelled Then
        With My.Forms.TickmarksFrm
            Tickmark = CType(AppHelpers.DeepClone(._tickmark), TickmarkStructure)
            DrawButtonImage(LineGroupIndex, ImagePanel, LineGroups, Tickmark)
        End With
    End If

    ' Disposing the default form instance means the next My.Forms.TickmarksFrm access creates a
    ' fresh form.
    My.Forms.TickmarksFrm.Dispose()

End Sub


End Module
End Namespace
