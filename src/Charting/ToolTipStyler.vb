' Draws WinForms tooltips itself, with a vertical gradient background, a border and rich text
' produced by RichTextFormatter. ConfigureToolTip attaches the Popup and Draw handlers and
' reformats the tip texts already set on the form's child controls. On Popup, the tip's text is
' parsed and measured into the shared module buffer, and the buffer's PageSize sets the tip size.
' Draw then paints segments from that same buffer, so each Draw relies on the Popup before it.
Imports System.Drawing.Drawing2D

Namespace Charting
Partial Module ToolTipStyler

    ''' <summary>
    ''' Filled by OnPopup and read by OnDrawToolTip, so it holds one tip at a time.
    ''' </summary>
    Dim currentBuffer As RichTextFormatter.FormatBuffer

    Dim gradientTopColor As Color = Color.White
    Dim gradientBottomColor As Color = Color.FromArgb(201, 217, 239)
    Dim borderColor As Color = Color.FromArgb(127, 157, 185)

    Dim maxTipWidth As Integer = ScreenLayoutHelper.ScaleX(400)
    Dim textAreaWidth As Integer = maxTipWidth - ScreenLayoutHelper.ScaleX(30)

    Friend Sub ConfigureToolTip(ByRef toolTip As System.Windows.Forms.ToolTip, ByRef form As System.Windows.Forms.Control)

        With toolTip
            .OwnerDraw = True
            .IsBalloon = False
            .ShowAlways = True
            .AutomaticDelay = 10000
            .InitialDelay = 2000
            .ReshowDelay = 200
            AddHandler .Popup, AddressOf OnPopup
            AddHandler .Draw, AddressOf OnDrawToolTip
        End With
        ApplyToChildControls(toolTip, form)

    End Sub

    Friend Sub OnDrawToolTip(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawToolTipEventArgs)

        Using bg = New LinearGradientBrush(e.Bounds, gradientTopColor, gradientBottomColor, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(bg, e.Bounds)
        End Using
        ' Width and height are reduced by 1 so the right and bottom border lines stay inside the
        ' bounds.
        e.Graphics.DrawRectangle(New Pen(borderColor), New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1))

        ' Segments are numbered from 1 to LastSegment, and their X and Y positions are set earlier
        ' by MeasureSegments.
        For i As Integer = 1 To currentBuffer.LastSegment
            e.Graphics.DrawString(currentBuffer.Segments(i).Text, currentBuffer.Segments(i).TextFont, New SolidBrush(currentBuffer.Segments(i).TextColor), currentBuffer.Segments(i).X, currentBuffer.Segments(i).Y)
        Next

    End Sub

    Friend Sub OnPopup(ByVal sender As Object, ByVal e As System.Windows.Forms.PopupEventArgs)

        ' The text read back here is the stored form built by FormatTipText.
        LoadBuffer(currentBuffer, DirectCast(sender, System.Windows.Forms.ToolTip).GetToolTip(e.AssociatedControl))
        e.ToolTipSize = currentBuffer.PageSize

    End Sub

    Private Sub LoadBuffer(ByRef buffer As RichTextFormatter.FormatBuffer, ByRef tipText As System.String)

        RichTextFormatter.Reset(buffer)
        ' A numeric tip text is replaced by its AppGlobals.UnitList entry before parsing.
        If IsNumeric(tipText) Then
            buffer.Source = AppGlobals.UnitList(tipText)
        Else
            buffer.Source = tipText
        End If

        RichTextFormatter.ParseSegments(buffer, False)
        MeasureSegments(buffer)

    End Sub

    Private Sub ApplyToChildControls(ByRef toolTip As System.Windows.Forms.ToolTip, ByRef container As System.Windows.Forms.Control)

        For Each c1 As System.Windows.Forms.Control In container.Controls
            ' Nested containers are recursed into and are not given a tip of their own.
            If RichTextFormatter.IsNestedContainer(c1) Then ApplyToChildControls(toolTip, c1) : Continue For
            Dim tx As String = toolTip.GetToolTip(c1)
            If Len(tx) <= 0 Then Continue For
            FormatTipText(tx)
            toolTip.SetToolTip(c1, tx)
        Next

    End Sub

    Friend Sub SetTipTextSafely(ByRef toolTip As System.Windows.Forms.ToolTip, ByRef control As System.Windows.Forms.Control, ByVal tipText As System.String)
        FormatTipText(tipText)
        toolTip.Active = False
        toolTip.SetToolTip(control, tipText)
        toolTip.Active = True
    End Sub

    Public Sub FormatTipText(ByRef tipText As System.String)

        If Len(tipText) <= 0 Then Exit Sub
        Dim buffer As RichTextFormatter.FormatBuffer
        ' The caller's string is cleared and rebuilt from the segments. For example, segments "a "
        ' and "b" become "a", Chr(8), "b", Chr(8), followed by Chr(27).
        buffer.Source = tipText : tipText = ""
        If IsNumeric(buffer.Source) Then buffer.Source = AppGlobals.UnitList(buffer.Source)
        RichTextFormatter.ParseSegments(buffer, True)
        MeasureSegments(buffer)

        For ii As Integer = 1 To buffer.LastSegment
            tipText = tipText & Trim(buffer.Segments(ii).Text) & Chr(8)
        Next
        tipText = tipText & Chr(27)

    End Sub

End Module
End Namespace
