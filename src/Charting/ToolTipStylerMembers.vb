Namespace Charting
Partial Module ToolTipStyler

    ''' <summary>
    ''' Places the tip's segments one below the other, each at its indent inside the margin that
    ''' textAreaWidth leaves, and sets the tip's size to hold them all. OnDrawToolTip draws each
    ''' segment at the X and Y set here.
    ''' </summary>
    Private Sub MeasureSegments(ByRef buffer As RichTextFormatter.FormatBuffer)
        Dim margin As Integer = (maxTipWidth - textAreaWidth) \ 2
        Dim y As Single = margin
        Dim width As Single = 0
        Using canvas As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(canvas)
            For i As Integer = 1 To buffer.LastSegment
                With buffer.Segments(i)
                    If .TextFont Is Nothing Then .TextFont = SystemFonts.DefaultFont
                    Dim size As SizeF = g.MeasureString(.Text, .TextFont)
                    .X = margin + .Indent
                    .Y = y
                    y += size.Height
                    If .X + size.Width > width Then width = .X + size.Width
                End With
            Next
        End Using
        buffer.PageSize = New Size(CInt(Math.Min(width + margin, maxTipWidth)), CInt(y + margin))
    End Sub

End Module
End Namespace
