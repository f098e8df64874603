Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.PowerPacks

Namespace Charting
Partial Module PlotHelpers

	Public Sub ApplyDashPattern(ByVal iDash As Integer, ByRef pbPen As Pen)

        '------------------------------------------------------------------------------------
        ' NO DASHED LINES
        '------------------------------------------------------------------------------------
        If iDash <= 1 Then Exit Sub

        'DASH LINE ==========================================================================
        pbPen.DashStyle = Drawing2D.DashStyle.Custom

        'dash line
        pbPen.DashPattern = DeepClone(ExportSettings.DashPatterns(iDash).X)

	End Sub

	Public Sub DrawBorderImage(ByRef cdColor As Color, ByRef intWidth As Integer, ByRef pbImageBox As PictureBox)

        Dim bmImage As Bitmap
        Dim iHeight As Integer
        Dim iWidth As Integer

        iWidth = pbImageBox.Width
        iHeight = pbImageBox.Height

        bmImage = New Bitmap(iWidth, iWidth)

        'border
        If intWidth > 0 Then

            Using gr As Graphics = Graphics.FromImage(bmImage)
                Using pnShape As New Pen(cdColor, intWidth)
                    gr.DrawRectangle(pnShape, 0, 0, iWidth - 1, iWidth - 1)
                End Using
            End Using

        End If

        'add image back to button
        pbImageBox.Image = bmImage

	End Sub

	Public Sub SelectRadioPair(ByVal iFirst As Integer, ByVal iSecond As Integer, ByRef BUTTON_OPTION_01 As Windows.Forms.RadioButton, ByRef BUTTON_OPTION_02 As Windows.Forms.RadioButton)

        If iFirst = iSecond Then
            BUTTON_OPTION_01.Checked = True
            BUTTON_OPTION_02.Checked = False
        Else
            BUTTON_OPTION_01.Checked = False
            BUTTON_OPTION_02.Checked = True
        End If

	End Sub

	Public Sub SelectRadioOfThree(ByVal iFirst As Integer, ByRef BUTTON_OPTION_01 As Windows.Forms.RadioButton, ByRef BUTTON_OPTION_02 As Windows.Forms.RadioButton, ByRef BUTTON_OPTION_03 As Windows.Forms.RadioButton)

        Select Case iFirst
            Case 0
                BUTTON_OPTION_01.Checked = True
                BUTTON_OPTION_02.Checked = False
                BUTTON_OPTION_03.Checked = False
            Case 1
                BUTTON_OPTION_01.Checked = False
                BUTTON_OPTION_02.Checked = True
                BUTTON_OPTION_03.Checked = False
            Case 2
                BUTTON_OPTION_01.Checked = False
                BUTTON_OPTION_02.Checked = False
                BUTTON_OPTION_03.Checked = True
        End Select

	End Sub


	Public Sub ConfigureSymbolButton(ByRef pbButton As Windows.Forms.Button, ByVal rtSymbol As Charting2.SymbolStructure)

        With rtSymbol

            'default symbol
            .Radius = SingleScale

            .PcntSize = 100.0

            .Fill.Initialized = False
            SetColorToWhiteGradient(.Fill, Color.Black)

        End With

        DrawSymbolByShape(1, rtSymbol, pbButton.Image)

    End Sub

	Public Sub UpdateDropDownIcon(ByVal iButtonSize As Integer, ByRef cmButton As Controls.DropDownButton)

		'pass the button to be resized
		'pass the new (resized) button size
		RenderLineBitmap(iButtonSize, True, cmButton.Width, cmButton.Height, cmButton.Image)

	End Sub

	Public Function MeasureSymbolHeight(ByVal rtSymbol As Charting2.SymbolStructure, ByVal rGraphics As System.Drawing.Graphics) As Single

		Dim rtTextLine As Charting2.TextLineStructure
		Dim fWidth As Single
		Dim fHeight As Single
		Dim sngSize As Single
		Dim lngIncrement As Decimal

		Select Case rtSymbol.Shape.Value

		Case Is <> -999

            MeasureSymbolHeight = rtSymbol.Radius * 2.0!

		Case Else

			If rtSymbol.Shape.Text.Length > 0 Then

				'calculate the font size
                lngIncrement = 9.0! * rtSymbol.Radius / SingleScale

                If lngIncrement = 0 Then lngIncrement = 9.0!

                If rtSymbol.PcntSize > 0 Then

                    sngSize = rtSymbol.Radius * rtSymbol.PcntSize * 0.034
                    lngIncrement = lngIncrement * rtSymbol.PcntSize * 0.01

                Else

                    sngSize = rtSymbol.Radius * 2.0!

                End If

                If sngSize <= 0 Then sngSize = 1.0

                'get a pointer to a text font
                rtTextLine.Font.FontName = rtSymbol.Shape.FontName
                rtTextLine.Font.Size = lngIncrement

				rtTextLine.Text = rtSymbol.Shape.Text

                MeasureTextLine(rtTextLine, fHeight, fWidth, rGraphics)

                MeasureSymbolHeight = fHeight

            Else

                MeasureSymbolHeight = 0.0!

			End If

		End Select

	End Function

End Module
End Namespace
