' Opens modal editor dialogs for chart lines, default line styles, shapes, text layout and text
' format, and returns the results through ByRef parameters. Each method snapshots the caller's
' structure with a deep clone and hands the dialog a separate clone to edit. After the dialog
' closes, it reads the form's cancel flag. A False flag copies the edited value back, and any
' other value restores the snapshot. The line editors then redraw the caller's button image with
' DrawSymbolLinePreview, and every form is disposed before the method returns.
Namespace Charting

    Partial Friend Module PlotHelpers
#Region " Methods "

#Region " Line Methods "

        ''' <summary>
        ''' LineGroup and SymbolGroup both reach the dialog only as clones, so edits made while it
        ''' is open cannot touch the caller's data. Only LineGroup and TextButton are reassigned
        ''' here, and SymbolGroup is only read again for the preview.
        ''' </summary>
        Public Sub EditLineDetail(ByVal Caption As String, ByRef TextButton As Button, ByRef LineGroup As ChartStructures.LineGroupsStructure, ByRef SymbolGroup As ChartStructures.SymbolGroupsStructure, ByVal Index As Integer)
            Dim OriginalLineGroup As ChartStructures.LineGroupsStructure
            Dim LineForm As PASS_2010.LineDetailFrm = My.Forms.LineDetailFrm

            ' The snapshot is taken before the form gets its own clone, so the cancel branch can
            ' put the group back exactly as it came in.
            OriginalLineGroup = CType(AppHelpers.DeepClone(LineGroup), ChartStructures.LineGroupsStructure)

            With LineForm
                ._currentGroup = Index
                ._captionText = Caption
                ._lineGroups = CType(AppHelpers.DeepClone(LineGroup), ChartStructures.LineGroupsStructure)
                ._symbolGroups = CType(AppHelpers.DeepClone(SymbolGroup), ChartStructures.SymbolGroupsStructure)

                .ShowDialog()
                ' The edited copy is kept only when _cancelled is False. Any other result copies
                ' the snapshot from before the dialog back, so the caller's group always leaves in
                ' one known state.
                If ._cancelled = False Then
                    LineGroup = CType(AppHelpers.DeepClone(._lineGroups), ChartStructures.LineGroupsStructure)
                    ' The cast assumes the caller's button is a SplitButton and throws
                    ' InvalidCastException otherwise, but only on the accept path, after LineGroup
                    ' has already been replaced.
                    Dim PreviewButton As Controls.SplitButton = CType(TextButton, Controls.SplitButton)
                    Call DrawSymbolLinePreview(LineGroup, PreviewButton, SymbolGroup)
                    ' TextButton is ByRef, so the redrawn button reference is written back into
                    ' the caller's variable.
                    TextButton = PreviewButton
                Else
                    LineGroup = CType(AppHelpers.DeepClone(OriginalLineGroup), ChartStructures.LineGroupsStructure)
                End If
            End With

            ' Disposing the default instance means the next access through My.Forms builds a new
            ' form, so fields set on this one do not carry over.
            LineForm.Dispose()
            LineForm = Nothing
        End Sub

        ''' <summary>
        ''' Works like EditLineDetail but also edits the end settings in AddEnds. SymbolGroup is
        ''' taken ByVal here and is used only to seed the dialog and draw the preview.
        ''' </summary>
        Public Sub EditDefaultLineStyle(ByVal Caption As String, ByRef TextButton As Button, ByRef LineGroup As ChartStructures.LineGroupsStructure, ByRef AddEnds As ChartStructures.LineAddEndsType, ByVal SymbolGroup As ChartStructures.SymbolGroupsStructure, ByVal Index As Integer)
            Dim OriginalAddEnds As ChartStructures.LineAddEndsType, OriginalLineGroup As ChartStructures.LineGroupsStructure

            OriginalLineGroup = CType(AppHelpers.DeepClone(LineGroup), ChartStructures.LineGroupsStructure)
            ' Both snapshots are taken up front so a cancel restores the group and its ends
            ' together.
            OriginalAddEnds = CType(AppHelpers.DeepClone(AddEnds), ChartStructures.LineAddEndsType)

            Dim StyleForm As PASS_2010.LineDefaultStyleFrm = My.Forms.LineDefaultStyleFrm
            With StyleForm
                ' The caption goes straight to the window title, whereas EditLineDetail passes it
                ' in through a form field.
                .Text = Caption
                ._lineGroups = CType(AppHelpers.DeepClone(LineGroup), ChartStructures.LineGroupsStructure)
                ._lineAddEnds = CType(AppHelpers.DeepClone(AddEnds), ChartStructures.LineAddEndsType)
                .StSymbolGroups = CType(AppHelpers.DeepClone(SymbolGroup), ChartStructures.SymbolGroupsStructure)
                ._selectedIndex = Index
                .ShowDialog()
                ' Same rule with _cancelled. Only False keeps the edited group and ends.
                If ._cancelled = False Then
                    LineGroup = CType(AppHelpers.DeepClone(._lineGroups), ChartStructures.LineGroupsStructure)
                    AddEnds = CType(AppHelpers.DeepClone(._lineAddEnds), ChartStructures.LineAddEndsType)
                    Dim PreviewButton As Controls.SplitButton = CType(TextButton, Controls.SplitButton)
                    Call DrawSymbolLinePreview(LineGroup, PreviewButton, SymbolGroup)
                    TextButton = PreviewButton
                Else
                    LineGroup = CType(AppHelpers.DeepClone(OriginalLineGroup), ChartStructures.LineGroupsStructure)
                    AddEnds = CType(AppHelpers.DeepClone(OriginalAddEnds), ChartStructures.LineAddEndsType)
                End If
            End With
            StyleForm.Dispose()
            StyleForm = Nothing
        End Sub

#End Region

#Region " Object Methods "
        ' Sets the settings for the shape dialog.  Also handles the user input from that dialog
        Public Sub EditShape(ByRef SplitButton As Button, ByRef Shape As ChartStructures.ShapeStructure, ByVal Caption As String, ByVal Index As Integer)
            ' Only Shape goes back to the caller. The radius, size and fill set below shape the
            ' dialog's own preview symbol and are never returned.
            Dim OriginalShape As ChartStructures.ShapeStructure

            OriginalShape = CType(AppHelpers.DeepClone(Shape), ChartStructures.ShapeStructure)

            My.Forms.ShapeFrm.Text = Caption
            ' Form state is set here on the default instance, so a later use of ShapeFrm through
            ' My.Forms in this call refers to the same form.
            My.Forms.ShapeFrm.Symbol.Shape = CType(AppHelpers.DeepClone(Shape), ChartStructures.ShapeStructure)
            My.Forms.ShapeFrm.SymbolIndex = Index

            With My.Forms.ShapeFrm
                .Symbol.Radius = AppGlobals.SingleScale
                .Symbol.PcntSize = 100

                ' The fill is marked uninitialized and then given a white gradient from black on
                ' every call, so the preview starts the same way each time.
                .Symbol.Fill.Initialized = False
                Call SetColorToWhiteGradient(.Symbol.Fill, Color.Black)
            End With

            My.Forms.ShapeFrm.ShowDialog()
            ' Edits are kept only when Cancelled is False.
            If My.Forms.ShapeFrm.Cancelled = False Then
                With My.Forms.ShapeFrm
                    Shape = CType(AppHelpers.DeepClone(.Symbol.Shape), ChartStructures.ShapeStructure)
                End With
            Else
                Shape = CType(AppHelpers.DeepClone(OriginalShape), ChartStructures.ShapeStructure)
            End If
            ' Disposing here means the next access through My.Forms builds a new ShapeFrm.
            My.Forms.ShapeFrm.Dispose()

        End Sub

        ''' <summary>
        ''' Left is passed to _pageMode and Width to _layoutMode, so callers pass values by position
        ''' to those form fields, whatever the parameter names suggest.
        ''' </summary>
        Public Sub EditTextLayout(ByVal Left As Integer, ByVal Width As Integer, ByVal caption As String, ByRef TextLine As ChartStructures.TextLineStructure, ByVal Index As Integer)
            Dim OriginalTextLine As ChartStructures.TextLineStructure

            OriginalTextLine = CType(AppHelpers.DeepClone(TextLine), ChartStructures.TextLineStructure)

            Dim LayoutForm As PASS_2010.TextLayoutFrm = My.Forms.TextLayoutFrm
            With LayoutForm
                ._updateIndex = Index
                ._layoutMode = Width
                ._textLine = CType(AppHelpers.DeepClone(TextLine), ChartStructures.TextLineStructure)
                ._formTitle = caption
                ._pageMode = Left
                .ShowDialog()
                If ._cancelled = False Then
                    TextLine = CType(AppHelpers.DeepClone(._textLine), ChartStructures.TextLineStructure)
                Else
                    TextLine = CType(AppHelpers.DeepClone(OriginalTextLine), ChartStructures.TextLineStructure)
                End If
            End With
            LayoutForm.Dispose()
            LayoutForm = Nothing
        End Sub

#End Region

#Region " Text Methods "
        ''' <summary>
        ''' Caption holds a text line in its serialized string form. The string is parsed into a
        ''' structure, edited in the dialog, and serialized back into Caption only when the edit is
        ''' accepted. FromListFile sets the form's _isPreviewOnly.
        ''' </summary>
        Public Sub EditTextFormat(ByRef TextButton As Button, ByRef Caption As String, ByVal Text As String, Optional ByVal FromListFile As Boolean = False)
            Dim FoundTextLineStructure As ChartStructures.TextLineStructure
            Dim OriginalTextLine As ChartStructures.TextLineStructure

            ' FoundTextLineStructure is declared without assignment and handed to ParseTextLine,
            ' and the clones below copy whatever it holds after that call.
            Call PlotParameterReader.ParseTextLine(Caption, FoundTextLineStructure)
            OriginalTextLine = CType(AppHelpers.DeepClone(FoundTextLineStructure), ChartStructures.TextLineStructure)

            Dim FormatForm As PASS_2010.TextFormatFrm = My.Forms.TextFormatFrm
            With FormatForm
                ._lastLoadState = 1
                ._formTitle = Text
                ._textLine = CType(AppHelpers.DeepClone(FoundTextLineStructure), ChartStructures.TextLineStructure)
                ._previewState = 0
                ._isPreviewOnly = FromListFile

                .ShowDialog()
                ' This form exposes Cancelled rather than _cancelled. On cancel Caption is left
                ' exactly as the caller passed it.
                If .Cancelled = False Then
                    Caption = PlotParameterReader.SerializeTextLine(._textLine)
                End If
            End With

            FormatForm.Dispose()
            FormatForm = Nothing
        End Sub

#End Region

#End Region

    End Module
End Namespace
