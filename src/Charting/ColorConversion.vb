Namespace Charting
Module ColorConversion

    ''' <summary>
    ''' Represents a color in terms of hue, saturation and luminosity.
    ''' </summary>
    Public Structure HslValue
        Public Hue As Integer
        Public Saturation As Integer
        Public Luminosity As Integer
    End Structure

    ''' <summary>
    ''' Describes a palette color by its index and its HSL and RGB components.
    ''' </summary>
    Public Structure ColorInfo
        Public Index As Integer
        Public Hue As Integer
        Public Saturation As Integer
        Public Luminosity As Integer
        Public Red As Integer
        Public Green As Integer
        Public Blue As Integer
    End Structure

    Public DefaultAlpha As Integer

    Public Palette() As Color

    Public FallbackColor As Color

    Public HighlightColor As Color = Color.Coral

    Public Function HslToColor(hue As Double, saturation As Double, luminosity As Double) As Color

        ' Inputs are on the 0–255 scale, and the formula works on 0–1.
        hue /= 255
        saturation /= 255
        luminosity /= 255

        Dim low As Double = 0
        Dim high As Double = 0
        Select Case luminosity
            Case Is <= 0.5
                high = luminosity * (saturation + 1)
            Case Else
                high = luminosity + saturation - luminosity * saturation
        End Select
        ' Low and high bound every channel. For example, luminosity 0.5 with saturation 1 gives
        ' high 1 and low 0.
        low = luminosity * 2 - high

        ' Red and blue sample the hue a third of a turn either side of green.
        Dim red = HueToChannel(low, high, hue + 1 / 3)
        Dim green = HueToChannel(low, high, hue)
        Dim blue = HueToChannel(low, high, hue - 1 / 3)

        Return Color.FromArgb(red, green, blue)

    End Function

    Public Function HueToChannel(low As Double, high As Double, hueShift As Double) As Long

        ' One wrap is enough because hueShift stays within -1/3 to 4/3 for a hue in 0–1.
        If hueShift < 0 Then
            hueShift += 1
        End If
        If hueShift > 1 Then
            hueShift -= 1
        End If

        Dim result As Long
        Dim channel As Integer
        Dim value As Double
        If hueShift * 6 < 1 Then
            value = low + (high - low) * hueShift * 6

        ElseIf hueShift * 2 < 1 Then
            value = high

        ElseIf hueShift * 3 < 2 Then
            value = low + (high - low) * (2 / 3 - hueShift) * 6

        Else
            value = low

        End If
        channel = CInt(value * 255)

        ' Clamped so the result is always a valid byte for Color.FromArgb.
        Select Case channel
            Case Is >= 255
                channel = 255
            Case Is <= 0
                channel = 0
        End Select

        result = channel

        Return result

    End Function

    ''' <summary>
    ''' Returns the hue, saturation and luminosity of the input color, each scaled to [0;255].
    ''' </summary>
    ''' <param name="red">Red component of the color, defined in [0;255].</param>
    ''' <param name="green">Green component of the color, defined in [0;255].</param>
    ''' <param name="blue">Blue component of the color, defined in [0;255].</param>
    Public Function RgbToHsl(red As Double, green As Double, blue As Double) As HslValue

        Dim hue As Double

        red /= 255
        green /= 255
        blue /= 255

        'Find the low and high chroma of the color
        Dim maxChroma As Double
        If red > green Then
            If red > blue Then
                maxChroma = red
            Else
                maxChroma = blue
            End If
        ElseIf green > blue Then
            maxChroma = green
        Else
            maxChroma = blue
        End If

        Dim minChroma As Double
        If red < green Then
            If red < blue Then
                minChroma = red
            Else
                minChroma = blue
            End If
        ElseIf green < blue Then
            minChroma = green
        Else
            minChroma = blue
        End If

        'Lightness: the sum of high and low chroma over 2.
        Dim lightness As Double
        lightness = (minChroma + maxChroma) / 2


        Dim hueValue As Long
        Dim saturationValue As Long
        Dim lightnessValue As Long

        Dim saturation As Double = 0
        'If High = Low, the color is a gray: hue and saturation are 0.
        If maxChroma = minChroma Then
            saturation = 0
            hue = 0
        Else
            'Prepare the Saturation tuple element.
            Select Case lightness
                Case Is < 0.5
                    saturation = (maxChroma - minChroma) / (maxChroma + minChroma)
                Case Else
                    saturation = (maxChroma - minChroma) / (2 - maxChroma - minChroma)
            End Select

            ' Case order decides ties: when red equals the maximum, red's formula is used even if
            ' green equals it too.
            Select Case maxChroma
                Case red
                    hue = (green - blue) / (maxChroma - minChroma)
                Case green
                    hue = 2 + (blue - red) / (maxChroma - minChroma)
                Case blue
                    hue = 4 + (red - green) / (maxChroma - minChroma)
            End Select
        End If
        ' From here maxChroma holds the scaled hue. Hue is in sixths of a turn (-1 to 5), so
        ' multiplying by 255 and dividing by 6 maps it onto 0–255. For example, pure green gives
        ' 2, then 510 / 6 = 85.
        maxChroma = hue * 255

        maxChroma = maxChroma / 6
        Select Case maxChroma
            ' A negative hue (red is the maximum and blue is above green) wraps by a full turn of
            ' 255.
            Case Is < 0
                maxChroma += 255
        End Select

        'Store in variables the values contained in the tuple.
        hueValue = CInt(maxChroma) Mod 255
        saturationValue = CInt(saturation * 255)
        lightnessValue = CInt(lightness * 255)

        Dim hsl As HslValue
        hsl.Hue = hueValue
        hsl.Saturation = saturationValue
        hsl.Luminosity = lightnessValue

        Return hsl

    End Function 'rgbToHsl

    Public Function PackRgb(red As Long, green As Long, blue As Long) As Long
        packedColor = Nothing
        ' Any component outside 0–255 returns 0, the same value as black.
        If red >= 0 AndAlso green >= 0 AndAlso blue >= 0 Then
            If red <= 255 AndAlso green <= 255 AndAlso blue <= 255 Then
                ' RGB puts red in the low byte, so 255, 0, 0 packs to 255.
                packedColor = RGB(red, green, blue)
            End If
        End If
        Return packedColor
    End Function
    Dim packedColor As Long

    Public Function ByteToPercent(value As Integer) As Integer
        Dim percent As Integer
        ' The Double result is rounded to Integer on assignment, so 128 gives 50.
        percent = (100 * value) / 255
        Return percent
    End Function

    Public Function PercentToByte(percent As Integer) As Integer
        Dim value As Integer
        ' A percent of 50 gives 127.5, which rounds to even: 128.
        value = (255 * percent) / 100
        Return value
    End Function

    Public HueSectors As Integer = 6

End Module
End Namespace
