' Renders gradient-filled background bitmaps sized to a Button, Panel or PictureBox, with the look
' chosen by an integer style. Each Create function sizes a new bitmap and a bounds rectangle from
' the control. It then fills a Brush0Type with 1-based color stops, stop positions and an angle
' for the style, and passes it to BuildGradientBrush, which stores a vertical LinearGradientBrush
' back in the same structure. The function fills an inset rectangle with that brush, may outline
' it with an inner pen, draws a clipped-corner border polygon on top and returns the bitmap.
' BuildGradientBrush must run after the stops are set and before the fill, because the fill reads
' info.Brush.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Namespace Charting
Module GradientImages
''' <summary>
''' Builds a button background from a six-stop gradient, a one-pixel inner outline and an octagonal
''' border with corners cut two pixels deep. Styles 1 and 5 share the same values, as do styles 2
''' and 4. Any value outside 1 to 5, including 0 or a negative, uses the blue-gray Case Else. The
''' Bitmap constructor throws if the button has zero width or height.
''' </summary>
Public Function CreateButtonImage(ByVal target As Button, ByVal style As Integer) As Bitmap
 Dim bmp As Bitmap
 Dim borderColor As Color
 Dim borderPen As Pen
 Dim points As Point()
 Dim bounds As RectangleF
 ' Starts empty, and each style branch sets every field BuildGradientBrush reads: Bounds,
 ' BrushType, N, Color, Position and Angle.
 Dim brushInfo As Charting2.Brush0Type = Nothing
 Dim gfx As Drawing.Graphics
 Dim height As Integer
 Dim innerColor As Color = Nothing

 ' The gradient area is the whole control, so stop positions are fractions of the control height;
 ' 0.35 on a 40-pixel button falls 14 pixels from the top.
 bounds = New RectangleF(0, 0, target.Width, target.Height)

 bmp = New Bitmap(target.Width, target.Height)

 gfx = Graphics.FromImage(bmp)
 borderColor = Nothing
 Select Case style

  Case 1
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 6
   ' ReDim to N gives indices 0..N. Stops live in 1..N and index 0 stays unused, matching the
   ' 1-based loops in BuildGradientBrush.
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(254, 250, 218)
   brushInfo.Color(2) = Drawing.Color.FromArgb(252, 244, 182)
   brushInfo.Color(3) = Drawing.Color.FromArgb(252, 237, 182)
   brushInfo.Color(4) = Drawing.Color.FromArgb(250, 230, 144)
   brushInfo.Color(5) = Drawing.Color.FromArgb(247, 215, 125)
   brushInfo.Color(6) = Drawing.Color.FromArgb(249, 239, 177)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.09
   brushInfo.Position(3) = 0.13
   ' The stops at 0.34 and 0.35 are one hundredth apart, which gives a near-hard line between the
   ' lighter upper part and the darker lower part.
   brushInfo.Position(4) = 0.34
   brushInfo.Position(5) = 0.35
   brushInfo.Position(6) = 1
   ' BuildGradientBrush passes 360 - 270 = 90 degrees, a top-to-bottom gradient, so Position 0 is
   ' the top edge and 1 is the bottom.
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(191, 177, 139)
   ' Equal to the first stop, so the inner outline has the same color as the top of the fill.
   innerColor = Drawing.Color.FromArgb(254, 250, 218)

  Case 2
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 6
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(254, 239, 218)
   brushInfo.Color(2) = Drawing.Color.FromArgb(252, 222, 182)
   brushInfo.Color(3) = Drawing.Color.FromArgb(252, 214, 182)
   brushInfo.Color(4) = Drawing.Color.FromArgb(250, 197, 144)
   brushInfo.Color(5) = Drawing.Color.FromArgb(247, 177, 125)
   brushInfo.Color(6) = Drawing.Color.FromArgb(249, 215, 177)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.09
   brushInfo.Position(3) = 0.13
   brushInfo.Position(4) = 0.34
   brushInfo.Position(5) = 0.35
   brushInfo.Position(6) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(191, 177, 139)
   innerColor = Drawing.Color.FromArgb(254, 239, 218)

  ' Every channel is 10 lower than in style 2, the border included; for example 254 becomes 244
  ' and 191 becomes 181.
  Case 3
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 6
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(244, 229, 208)
   brushInfo.Color(2) = Drawing.Color.FromArgb(242, 212, 172)
   brushInfo.Color(3) = Drawing.Color.FromArgb(242, 204, 172)
   brushInfo.Color(4) = Drawing.Color.FromArgb(240, 187, 134)
   brushInfo.Color(5) = Drawing.Color.FromArgb(237, 167, 115)
   brushInfo.Color(6) = Drawing.Color.FromArgb(239, 205, 167)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.09
   brushInfo.Position(3) = 0.13
   brushInfo.Position(4) = 0.34
   brushInfo.Position(5) = 0.35
   brushInfo.Position(6) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(181, 167, 129)
   innerColor = Drawing.Color.FromArgb(244, 229, 208)

  Case 4
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 6
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(254, 239, 218)
   brushInfo.Color(2) = Drawing.Color.FromArgb(252, 222, 182)
   brushInfo.Color(3) = Drawing.Color.FromArgb(252, 214, 182)
   brushInfo.Color(4) = Drawing.Color.FromArgb(250, 197, 144)
   brushInfo.Color(5) = Drawing.Color.FromArgb(247, 177, 125)
   brushInfo.Color(6) = Drawing.Color.FromArgb(249, 215, 177)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.09
   brushInfo.Position(3) = 0.13
   brushInfo.Position(4) = 0.34
   brushInfo.Position(5) = 0.35
   brushInfo.Position(6) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(191, 177, 139)
   innerColor = Drawing.Color.FromArgb(254, 239, 218)

  Case 5
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 6
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(254, 250, 218)
   brushInfo.Color(2) = Drawing.Color.FromArgb(252, 244, 182)
   brushInfo.Color(3) = Drawing.Color.FromArgb(252, 237, 182)
   brushInfo.Color(4) = Drawing.Color.FromArgb(250, 230, 144)
   brushInfo.Color(5) = Drawing.Color.FromArgb(247, 215, 125)
   brushInfo.Color(6) = Drawing.Color.FromArgb(249, 239, 177)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.09
   brushInfo.Position(3) = 0.13
   brushInfo.Position(4) = 0.34
   brushInfo.Position(5) = 0.35
   brushInfo.Position(6) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(191, 177, 139)
   innerColor = Drawing.Color.FromArgb(254, 250, 218)

  Case Else

   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 6
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(240, 244, 246)
   brushInfo.Color(2) = Drawing.Color.FromArgb(238, 241, 248)
   brushInfo.Color(3) = Drawing.Color.FromArgb(237, 242, 247)
   brushInfo.Color(4) = Drawing.Color.FromArgb(220, 229, 240)
   brushInfo.Color(5) = Drawing.Color.FromArgb(204, 218, 236)
   brushInfo.Color(6) = Drawing.Color.FromArgb(235, 242, 249)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.09
   brushInfo.Position(3) = 0.13
   brushInfo.Position(4) = 0.34
   brushInfo.Position(5) = 0.35
   brushInfo.Position(6) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(177, 199, 225)
   ' Unlike the numbered styles, the inner outline here matches the last stop rather than the
   ' first.
   innerColor = Drawing.Color.FromArgb(235, 242, 249)
 End Select

 borderPen = New Pen(borderColor, 1)
 ' Only the button and picture-box renderers draw this inner outline.
 Dim innerPen As New Pen(innerColor, 1)
 Dim inset As Integer
 Dim width = target.Width
 height = target.Height
 inset = 1
 'Define the polygon points

 ReDim points(7)
 ' Octagon outline with each corner cut by a 2-pixel diagonal. For a 100 x 30 button the points
 ' are (2,0), (97,0), (99,2), (99,27), (97,29), (2,29), (0,27), (0,2), and DrawPolygon closes the
 ' last point back to the first.
 points(0).X = 2
 points(0).Y = 0
 points(1).X = width - 3
 points(1).Y = 0
 points(2).X = width - 1
 points(2).Y = 2
 points(3).X = width - 1
 points(3).Y = height - 3
 points(4).X = width - 3
 points(4).Y = height - 1
 points(5).X = 2
 points(5).Y = height - 1
 points(6).X = 0
 points(6).Y = height - 3
 points(7).X = 0
 points(7).Y = 2
 ' Must run before FillRectangle, which reads the brushInfo.Brush this call sets through its ByRef
 ' parameter.
 BuildGradientBrush(brushInfo)

 ' The fill leaves a 1-pixel margin on every side. On a 100-pixel-wide button it covers x from 1
 ' to 98, which leaves columns 0 and 99 for the border.
 gfx.FillRectangle(brushInfo.Brush, inset, inset, width - 2 * inset, height - 2 * inset)
 ' DrawRectangle covers width + 1 pixels, hence the extra -1. On the same button the outline spans
 ' x 1 to 1 + 97 = 98, the outermost ring of the filled area.
 gfx.DrawRectangle(innerPen, inset, inset, width - 2 * inset - 1, height - 2 * inset - 1)
 'Painting points in the graphic object

 gfx.DrawPolygon(borderPen, points)

 'Release the resources of the graphic object
 gfx.Dispose()

 ' The Graphics is disposed, but the bitmap is returned and the caller becomes responsible for
 ' disposing it.
 Return bmp
End Function
''' <summary>
''' Builds a panel background with two style choices and no inner outline. Any exception while
''' building is swallowed, such as a zero-size panel rejected by the Bitmap constructor, and the
''' function then returns Nothing, so callers must handle a Nothing result.
''' </summary>
Public Function CreateSimplePanelImage(ByVal target As Panel, ByVal style As Integer) As Bitmap
 Try
  Dim bmp As Bitmap
  Dim borderColor As Color
  Dim borderPen As Pen
  Dim points As Point()
  Dim bounds As RectangleF
  Dim brushInfo As Charting2.Brush0Type = Nothing
  Dim gfx As Drawing.Graphics
  Dim height As Integer
  Dim innerColor As Color = Nothing

  bounds = New RectangleF(0, 0, target.Width, target.Height)

  bmp = New Bitmap(target.Width, target.Height)

  gfx = Graphics.FromImage(bmp)
  borderColor = Nothing
  Select Case style

   Case 1
    brushInfo.Bounds = bounds
    brushInfo.BrushType = 1
    ' Five stops; the pair at 0.12 and 0.13 creates a thin step near the top.
    brushInfo.N = 5
    ReDim brushInfo.Color(brushInfo.N)
    brushInfo.Color(1) = Drawing.Color.FromArgb(231, 238, 249)
    brushInfo.Color(2) = Drawing.Color.FromArgb(235, 240, 249)
    brushInfo.Color(3) = Drawing.Color.FromArgb(222, 231, 246)
    brushInfo.Color(4) = Drawing.Color.FromArgb(225, 235, 247)
    brushInfo.Color(5) = Drawing.Color.FromArgb(243, 246, 251)
    ReDim brushInfo.Position(brushInfo.N)
    brushInfo.Position(1) = 0
    brushInfo.Position(2) = 0.12
    brushInfo.Position(3) = 0.13
    brushInfo.Position(4) = 0.8
    brushInfo.Position(5) = 1
    brushInfo.Angle = 270
    borderColor = Drawing.Color.FromArgb(194, 209, 237)

   ' Every style other than 1 gets this plain two-stop fade from near-white at the top to light
   ' gray at the bottom.
   Case Else

    brushInfo.Bounds = bounds
    brushInfo.BrushType = 1
    brushInfo.N = 2
    ReDim brushInfo.Color(brushInfo.N)
    brushInfo.Color(1) = Drawing.Color.FromArgb(247, 247, 247)
    brushInfo.Color(2) = Drawing.Color.FromArgb(220, 220, 220)
    ReDim brushInfo.Position(brushInfo.N)
    brushInfo.Position(1) = 0
    brushInfo.Position(2) = 1
    brushInfo.Angle = 270
    ' The border has the same color as the top stop.
    borderColor = Drawing.Color.FromArgb(247, 247, 247)

  End Select

  borderPen = New Pen(borderColor, 1)

  Dim inset As Integer
  Dim width = target.Width
  height = target.Height
  inset = 1

  ReDim points(7)
  ' Corners are cut one pixel deep instead of two. For a 50 x 20 panel the points are (1,0),
  ' (48,0), (49,1), (49,18), (48,19), (1,19), (0,18), (0,1).
  points(0).X = 1
  points(0).Y = 0
  points(1).X = width - 2
  points(1).Y = 0
  points(2).X = width - 1
  points(2).Y = 1
  points(3).X = width - 1
  points(3).Y = height - 2
  points(4).X = width - 2
  points(4).Y = height - 1
  points(5).X = 1
  points(5).Y = height - 1
  points(6).X = 0
  points(6).Y = height - 2
  points(7).X = 0
  points(7).Y = 1
  BuildGradientBrush(brushInfo)

  gfx.FillRectangle(brushInfo.Brush, inset, inset, width - 2 * inset, height - 2 * inset)
  ' Drawn after the fill so the border lies over it. Corner pixels outside both the polygon and
  ' the fill are left unpainted.
  gfx.DrawPolygon(borderPen, points)
  gfx.Dispose()

  Return bmp

 Catch ex As Exception

 End Try
 ' Reached only when the Try block threw, because the success path returns from inside it.
 Return Nothing
End Function
''' <summary>
''' Builds panel backgrounds from six styles, using the same 1-pixel-cut border as
''' CreateSimplePanelImage and no inner outline. There is no Try block, so an exception, such as one
''' from a zero-size panel, reaches the caller.
''' </summary>
Public Function CreatePanelImage(ByVal target As Panel, ByVal style As Integer) As Bitmap
 Dim bmp As Bitmap
 Dim borderColor As Color
 Dim borderPen As Pen
 Dim points As Point()
 Dim bounds As RectangleF
 Dim brushInfo As Charting2.Brush0Type = Nothing
 Dim gfx As Drawing.Graphics
 Dim height As Integer
 Dim innerColor As Color = Nothing

 bounds = New RectangleF(0, 0, target.Width, target.Height)

 bmp = New Bitmap(target.Width, target.Height)

 gfx = Graphics.FromImage(bmp)
 borderColor = Nothing
 Select Case style

  Case 1
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 5
   ReDim brushInfo.Color(brushInfo.N)
   ' Stops at 0.47 and 0.6 hold the same dark gray, so the darkest color is flat across 13 percent
   ' of the height, with lighter gray above and below.
   brushInfo.Color(1) = Drawing.Color.FromArgb(217, 217, 217)
   brushInfo.Color(2) = Drawing.Color.FromArgb(127, 127, 127)
   brushInfo.Color(3) = Drawing.Color.FromArgb(64, 64, 64)
   brushInfo.Color(4) = Drawing.Color.FromArgb(64, 64, 64)
   brushInfo.Color(5) = Drawing.Color.FromArgb(127, 127, 127)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.4
   brushInfo.Position(3) = 0.47
   brushInfo.Position(4) = 0.6
   brushInfo.Position(5) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(100, 100, 100)

  Case 2
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 2
   ReDim brushInfo.Color(brushInfo.N)
   ' A two-stop fade from white to light gray, with a border equal to the bottom stop.
   brushInfo.Color(1) = Drawing.Color.FromArgb(255, 255, 255)
   brushInfo.Color(2) = Drawing.Color.FromArgb(230, 230, 230)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(230, 230, 230)

  Case 3
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 4
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(158, 165, 172)
   brushInfo.Color(2) = Drawing.Color.FromArgb(158, 165, 172)
   brushInfo.Color(3) = Drawing.Color.FromArgb(220, 220, 220)
   brushInfo.Color(4) = Drawing.Color.FromArgb(255, 255, 255)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   ' Stops 1 and 2 share one color, so the top 5 percent is flat, and the step from 0.05 to 0.06
   ' jumps to light gray. On a 100-pixel panel this gives a flat 5-pixel strip, a 1-pixel edge,
   ' then a fade to white.
   brushInfo.Position(2) = 0.05
   brushInfo.Position(3) = 0.06
   brushInfo.Position(4) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(255, 255, 255)

  Case 4
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 4
   ReDim brushInfo.Color(brushInfo.N)
   ' Reverses style 3's layout toward the bottom: flat white down to 0.9, then a step at 0.91 into
   ' the gray-blue band that fills the bottom 9 percent.
   brushInfo.Color(1) = Drawing.Color.FromArgb(255, 255, 255)
   brushInfo.Color(2) = Drawing.Color.FromArgb(255, 255, 255)
   brushInfo.Color(3) = Drawing.Color.FromArgb(158, 165, 172)
   brushInfo.Color(4) = Drawing.Color.FromArgb(158, 165, 172)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.9
   brushInfo.Position(3) = 0.91
   brushInfo.Position(4) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(255, 255, 255)

  ' Styles 5 and 6 keep style 4's positions and bottom band, and change only the upper color.
  Case 5
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 4
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(233, 239, 247)
   brushInfo.Color(2) = Drawing.Color.FromArgb(233, 239, 247)
   brushInfo.Color(3) = Drawing.Color.FromArgb(158, 165, 172)
   brushInfo.Color(4) = Drawing.Color.FromArgb(158, 165, 172)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.9
   brushInfo.Position(3) = 0.91
   brushInfo.Position(4) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(255, 255, 255)

  Case 6

   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 4
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(235, 235, 235)
   brushInfo.Color(2) = Drawing.Color.FromArgb(235, 235, 235)
   brushInfo.Color(3) = Drawing.Color.FromArgb(158, 165, 172)
   brushInfo.Color(4) = Drawing.Color.FromArgb(158, 165, 172)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.9
   brushInfo.Position(3) = 0.91
   brushInfo.Position(4) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(255, 255, 255)
 End Select

 borderPen = New Pen(borderColor, 1)

 Dim inset As Integer
 Dim width = target.Width
 height = target.Height
 inset = 1

 ReDim points(7)
 points(0).X = 1
 points(0).Y = 0
 points(1).X = width - 2
 points(1).Y = 0
 points(2).X = width - 1
 points(2).Y = 1
 points(3).X = width - 1
 points(3).Y = height - 2
 points(4).X = width - 2
 points(4).Y = height - 1
 points(5).X = 1
 points(5).Y = height - 1
 points(6).X = 0
 points(6).Y = height - 2
 points(7).X = 0
 points(7).Y = 1
 BuildGradientBrush(brushInfo)

 ' Fill and border use the same 1-pixel inset and corner geometry as CreateSimplePanelImage.
 gfx.FillRectangle(brushInfo.Brush, inset, inset, width - 2 * inset, height - 2 * inset)
 gfx.DrawPolygon(borderPen, points)
 gfx.Dispose()

 Return bmp
End Function
''' <summary>
''' Follows the same drawing steps as CreateButtonImage, including the inner outline and 2-pixel
''' corner cuts, for a PictureBox. Styles 1 and 2 repeat the button's stops. Styles 3, 4 and the
''' Case Else use stronger orange and yellow stops, and in each of them the border color equals the
''' third stop.
''' </summary>
Public Function CreatePictureBoxImage(ByVal target As PictureBox, ByVal style As Integer) As Bitmap
 Dim bmp As Bitmap
 Dim borderColor As Color
 Dim borderPen As Pen
 Dim points As Point()
 Dim bounds As RectangleF
 Dim brushInfo As Charting2.Brush0Type = Nothing
 Dim gfx As Drawing.Graphics
 Dim height As Integer
 Dim innerColor As Color = Nothing

 bounds = New RectangleF(0, 0, target.Width, target.Height)

 bmp = New Bitmap(target.Width, target.Height)

 gfx = Graphics.FromImage(bmp)
 borderColor = Nothing
 Select Case style

  Case 1
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 6
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(254, 250, 218)
   brushInfo.Color(2) = Drawing.Color.FromArgb(252, 244, 182)
   brushInfo.Color(3) = Drawing.Color.FromArgb(252, 237, 182)
   brushInfo.Color(4) = Drawing.Color.FromArgb(250, 230, 144)
   brushInfo.Color(5) = Drawing.Color.FromArgb(247, 215, 125)
   brushInfo.Color(6) = Drawing.Color.FromArgb(249, 239, 177)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.09
   brushInfo.Position(3) = 0.13
   brushInfo.Position(4) = 0.34
   brushInfo.Position(5) = 0.35
   brushInfo.Position(6) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(191, 177, 139)
   innerColor = Drawing.Color.FromArgb(254, 250, 218)

  Case 2
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 6
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(254, 239, 218)
   brushInfo.Color(2) = Drawing.Color.FromArgb(252, 222, 182)
   brushInfo.Color(3) = Drawing.Color.FromArgb(252, 214, 182)
   brushInfo.Color(4) = Drawing.Color.FromArgb(250, 197, 144)
   brushInfo.Color(5) = Drawing.Color.FromArgb(247, 177, 125)
   brushInfo.Color(6) = Drawing.Color.FromArgb(249, 215, 177)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.09
   brushInfo.Position(3) = 0.13
   brushInfo.Position(4) = 0.34
   brushInfo.Position(5) = 0.35
   brushInfo.Position(6) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(191, 177, 139)
   innerColor = Drawing.Color.FromArgb(254, 239, 218)

  Case 3
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 6
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(254, 234, 218)
   brushInfo.Color(2) = Drawing.Color.FromArgb(252, 213, 181)
   brushInfo.Color(3) = Drawing.Color.FromArgb(249, 180, 123)
   brushInfo.Color(4) = Drawing.Color.FromArgb(248, 161, 90)
   brushInfo.Color(5) = Drawing.Color.FromArgb(250, 205, 144)
   brushInfo.Color(6) = Drawing.Color.FromArgb(250, 238, 188)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   ' These positions differ from the button layout: a fast change by 0.05, then stops at 0.35,
   ' 0.45 and 0.6, easing to a pale color at the bottom.
   brushInfo.Position(2) = 0.05
   brushInfo.Position(3) = 0.35
   brushInfo.Position(4) = 0.45
   brushInfo.Position(5) = 0.6
   brushInfo.Position(6) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(249, 180, 123)
   innerColor = Drawing.Color.FromArgb(254, 234, 218)
  Case 4
   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 5
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(251, 192, 143)
   brushInfo.Color(2) = Drawing.Color.FromArgb(248, 167, 100)
   brushInfo.Color(3) = Drawing.Color.FromArgb(247, 144, 59)
   brushInfo.Color(4) = Drawing.Color.FromArgb(248, 180, 90)
   brushInfo.Color(5) = Drawing.Color.FromArgb(245, 222, 123)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.35
   brushInfo.Position(3) = 0.45
   brushInfo.Position(4) = 0.6
   brushInfo.Position(5) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(247, 144, 59)
   ' Equal to the first stop, as in the other numbered styles, so the inner outline matches the
   ' top of the fill.
   innerColor = Drawing.Color.FromArgb(251, 192, 143)

  Case Else

   brushInfo.Bounds = bounds
   brushInfo.BrushType = 1
   brushInfo.N = 5
   ReDim brushInfo.Color(brushInfo.N)
   brushInfo.Color(1) = Drawing.Color.FromArgb(254, 239, 226)
   brushInfo.Color(2) = Drawing.Color.FromArgb(252, 220, 162)
   brushInfo.Color(3) = Drawing.Color.FromArgb(247, 206, 91)
   brushInfo.Color(4) = Drawing.Color.FromArgb(250, 235, 144)
   brushInfo.Color(5) = Drawing.Color.FromArgb(250, 234, 188)
   ReDim brushInfo.Position(brushInfo.N)
   brushInfo.Position(1) = 0
   brushInfo.Position(2) = 0.35
   brushInfo.Position(3) = 0.45
   brushInfo.Position(4) = 0.6
   brushInfo.Position(5) = 1
   brushInfo.Angle = 270
   borderColor = Drawing.Color.FromArgb(247, 206, 91)
   innerColor = Drawing.Color.FromArgb(254, 239, 226)
 End Select

 borderPen = New Pen(borderColor, 1)
 Dim innerPen As New Pen(innerColor, 1)
 Dim inset As Integer
 Dim width = target.Width
 height = target.Height
 inset = 1
 'Define the polygon points

 ReDim points(7)
 points(0).X = 2
 points(0).Y = 0
 points(1).X = width - 3
 points(1).Y = 0
 points(2).X = width - 1
 points(2).Y = 2
 points(3).X = width - 1
 points(3).Y = height - 3
 points(4).X = width - 3
 points(4).Y = height - 1
 points(5).X = 2
 points(5).Y = height - 1
 points(6).X = 0
 points(6).Y = height - 3
 points(7).X = 0
 points(7).Y = 2
 ' Sets brushInfo.Brush, which the fill below needs.
 BuildGradientBrush(brushInfo)

 gfx.FillRectangle(brushInfo.Brush, inset, inset, width - 2 * inset, height - 2 * inset)
 gfx.DrawRectangle(innerPen, inset, inset, width - 2 * inset - 1, height - 2 * inset - 1)
 'Painting points in the graphic object

 gfx.DrawPolygon(borderPen, points)

 'Release the resources of the graphic object
 gfx.Dispose()

 Return bmp
End Function
''' <summary>
''' Turns a Brush0Type description into a GDI+ brush and stores it in info.Brush; because info is
''' ByRef, the caller's variable receives it. It acts only when BrushType equals
''' BrushGradType.g_Linear, and any other type leaves info unchanged. Color and Position must be
''' filled at indices 1..N, with positions from 0 to 1 in increasing order, as every caller here
''' supplies.
''' </summary>
Public Sub BuildGradientBrush(ByRef info As Charting2.Brush0Type)
 Dim index As Integer
 Dim positions() As Double
 Dim brush As LinearGradientBrush
 Dim blend As ColorBlend
 Select Case info.BrushType
  Case Charting2.BrushGradType.g_Linear
   ' With the callers' Angle of 270 the brush angle is 90, so colors vary only along the vertical
   ' axis of info.Bounds.
   brush = New LinearGradientBrush(info.Bounds, Color.Blue, Color.Yellow, 360 - info.Angle)  'Like in CorelDraw we should subtrack the angle
   ReDim positions(info.N)
   For index = 1 To info.N          'Copy the positions array into a zero base array
    positions(index) = info.Position(index) 'this is required by the ColorBlend object
   Next index
   blend = New ColorBlend(info.N + 2) 'Creates a new ColorBlend object with n+2 elements
   For index = 1 To info.N                     'Copy the colors
    blend.Colors(index) = info.Color(index)          'and the positions into the ColorBlend object
    blend.Positions(index) = info.Position(index) '(this is only to make it easier to see the code)
   Next index
   ' The two extra slots pad the ends. For N = 6 the blend has 8 entries: index 0 repeats Color(1)
   ' at 0 and index 7 repeats Color(6) at 1, which meets the GDI+ rule that blend positions start
   ' at 0 and end at 1.
   blend.Colors(0) = info.Color(1)              'Add the first/last colors at position 0/1
   blend.Positions(0) = 0
   blend.Colors(info.N + 1) = info.Color(info.N)
   blend.Positions(info.N + 1) = 1
   brush.InterpolationColors = blend               'Assign the ColorBlend object to the LinearGradientBrush
   ' The clone survives the Dispose on the next line, and it is the brush the Create functions
   ' fill with.
   info.Brush = brush.Clone()                         'Save the brush
   brush.Dispose()
 End Select
End Sub
End Module
End Namespace
