' Charting helpers that work on the app's default form instances and on fixed-bound arrays. Values
' pass to and from forms through AppHelpers.DeepClone, and each form's fields are set before it is
' shown, reset or ghost-reset. Other helpers remove an element from several array types, render
' symbols into images, load or draw metafiles, and build a resource path.
Option Strict Off
Option Explicit On

Imports System.Drawing.Imaging
Imports PASS_2010

Namespace Charting
Partial Module AxisTextDrawing

    Public Sub EditSymbol(ByRef Parms As SymbolStructure, ByVal InString As String, ByVal NofResponses As Integer)
        Dim OrigParms As SymbolStructure
        ' The snapshot taken before the dialog opens is what Cancel restores, and the form edits
        ' its own clone, so Parms is changed only after the dialog closes.
        OrigParms = AppHelpers.DeepClone(Parms)
        SymbolFrm.Text = InString
        SymbolFrm._symbol = AppHelpers.DeepClone(Parms)
        SymbolFrm._historyIndex = NofResponses
        ' ShowDialog blocks until the form closes, so _cancelled and _symbol below hold their
        ' final values.
        SymbolFrm.ShowDialog()

        If SymbolFrm._cancelled Then
            Parms = AppHelpers.DeepClone(OrigParms)
        Else
            Parms = AppHelpers.DeepClone(SymbolFrm._symbol)
        End If
        ' The result is cloned out of the form before Dispose, so the form can be released safely.
        SymbolFrm.Dispose()
    End Sub

    Public Sub DrawMarkerMetafile(ByRef M As System.Drawing.Imaging.Metafile)

        Dim G As Graphics
        ' The Graphics draws into M, so the three shapes below are recorded in the caller's
        ' metafile.
        G = Graphics.FromImage(M)
        Try
            G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            Using P As New System.Drawing.Pen(System.Drawing.Color.Green, 1), Px As New System.Drawing.Pen(System.Drawing.Color.Blue, 1)

            G.DrawEllipse(P, 0, 0, 100, 100) 'Top circle

            ' The blue ring (25 to 75) and the red fill (27 to 74) are both centred near (50,50)
            ' inside the 100-unit green circle.
            G.DrawEllipse(Px, 25, 25, 50, 50)
            G.FillEllipse(System.Drawing.Brushes.Red, 27, 27, 47, 47)
            End Using
        Finally
            ' The Finally block disposes the Graphics even if a pen or draw call throws.
            If Not G Is Nothing Then
                G.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Removes index LastItem from an array whose upper bound is L by shifting later items down
    ''' one. For example, L=3 and LastItem=1 copies items 2 and 3 into 1 and 2, then sets L to 2. If
    ''' LastItem equals L, the loop is empty and only the last slot is cut off. L=0 exits at once,
    ''' so a one-element array is never emptied.
    ''' </summary>
    Public Sub RemoveAt(ByRef L As Integer, ByVal LastItem As Integer, ByRef List() As ActiveLineStructure)
        Dim x As Integer
        If L <= 0 Then Exit Sub
        If LastItem < 0 Then Exit Sub
        If LastItem > L Then Exit Sub

        For x = LastItem To (L - 1)
            List(x) = AppHelpers.DeepClone(List(x + 1))
        Next x
        L = L - 1
        ReDim Preserve List(L)
    End Sub

    ''' <summary>
    ''' This overload has the same shift, bounds checks and ReDim as the one above, here for
    ''' LegendGroupType.
    ''' </summary>
    Public Sub RemoveAt(ByRef L As Integer, ByVal LastItem As Integer, ByRef List() As LegendGroupType)
        Dim x As Integer
        If L <= 0 Then Exit Sub
        If LastItem < 0 Then Exit Sub
        If LastItem > L Then Exit Sub

        For x = LastItem To L - 1
            List(x) = AppHelpers.DeepClone(List(x + 1))
        Next x

        L = L - 1
        ReDim Preserve List(L)
    End Sub

    ''' <summary>
    ''' This overload has the same shift and shrink for SymbolRefStructure, with N as the upper
    ''' bound and Lip as the index removed.
    ''' </summary>
    Public Sub RemoveAt(ByRef N As Integer, ByVal Lip As Integer, ByRef LA() As SymbolRefStructure)
        Dim p, pm1 As Integer
        If N <= 0 Then Exit Sub
        If Lip < 0 Then Exit Sub
        If Lip > N Then Exit Sub

        For p = Lip To N - 1
            pm1 = p + 1
            LA(p) = AppHelpers.DeepClone(LA(pm1))
        Next p
        N = N - 1
        ReDim Preserve LA(N)
    End Sub

    ''' <summary>
    ''' This overload has the same shift and shrink for SymbolStructure arrays.
    ''' </summary>
    Public Sub RemoveAt(ByRef N As Integer, ByVal Lip As Integer, ByRef LA() As SymbolStructure)
        Dim p, pm1 As Integer
        If N <= 0 Then Exit Sub
        If Lip < 0 Then Exit Sub
        If Lip > N Then Exit Sub

        For p = Lip To N - 1
            pm1 = p + 1
            LA(p) = AppHelpers.DeepClone(LA(pm1))
        Next p
        N = N - 1
        ReDim Preserve LA(N)
    End Sub

    Public Sub RemoveAt(ByRef N As Integer, ByVal Lip As Integer, ByRef LA() As String)
        Dim p, pm1 As Integer
        If N <= 0 Then Exit Sub
        If Lip < 0 Then Exit Sub
        If Lip > N Then Exit Sub

        For p = Lip To N - 1
            pm1 = p + 1
            ' A Nothing entry that moves down is stored as "", so a shifted slot never holds
            ' Nothing.
            If IsNothing(LA(pm1)) Then
                LA(p) = ""
            Else
                LA(p) = LA(pm1)
            End If
        Next p
        N = N - 1
        ReDim Preserve LA(N)
    End Sub

    ''' <summary>
    ''' This overload has the same shift and shrink for TextLineStructure arrays.
    ''' </summary>
    Public Sub RemoveAt(ByRef N As Integer, ByVal Lip As Integer, ByRef LA() As TextLineStructure)
        Dim p, pm1 As Integer
        If N <= 0 Then Exit Sub
        If Lip < 0 Then Exit Sub
        If Lip > N Then Exit Sub

        For p = Lip To N - 1
            pm1 = p + 1
            LA(p) = AppHelpers.DeepClone(LA(pm1))
        Next p
        N = N - 1
        ReDim Preserve LA(N)
    End Sub

    Public Sub DrawSymbolByShape(ByVal SymClass As Integer, ByRef Parms As SymbolStructure, ByRef GA3 As Image)
        ' SymClass picks the position and size passed to the renderer; any value other than 0 to 3
        ' draws nothing.
        Select Case SymClass
            Case 0
                PlotHelpers.RenderSymbolImage(Parms, 17, 17, 36, 36, GA3)
            Case 1
                PlotHelpers.RenderSymbolImage(Parms, 8, 18, 36, 16, GA3)
            Case 2
                PlotHelpers.RenderSymbolImage(Parms, 17, 18, 36, 36, GA3)
            Case 3
                PlotHelpers.RenderSymbolImage(Parms, 14, 13, 28, 30, GA3)
        End Select
    End Sub

    Public Sub ShowSymbolPreview(ByRef SymParms As SymbolStructure, ByRef PB As PictureBox)
        Dim YSz As Integer = PB.Height
        Dim XSz As Integer = PB.Width
        Dim PIn As Point
        Dim GIn As Graphics
        Dim BMtoFile As Bitmap
        ' The bitmap matches the PictureBox size. For a 40x30 box, the symbol is drawn at (18,13),
        ' two pixels up and left of centre.
        BMtoFile = New Bitmap(XSz, YSz)
        GIn = Graphics.FromImage(BMtoFile)

        PIn.X = CInt(XSz / 2 - 2)
        PIn.Y = CInt(YSz / 2 - 2)

        PlotHelpers.DrawSymbolAt(PIn, SymParms, GIn)

        ' The bitmap stays in use as the displayed image, so only the Graphics is disposed.
        PB.Image = BMtoFile
        GIn.Dispose()

    End Sub
    Sub ShowMetaDisplay(ByVal Parms As SpInParmsType)
        Dim CDF As MetaDisplayFrm
        CDF = MetaDisplayFrm
        With CDF
            ' If the form is already loaded, the new parameters take effect through ResetDisplay
            ' instead of Show.
            .Parameters = AppHelpers.DeepClone(Parms)
            If Not .IsLoaded Then
                .Show()
            Else
                .ResetDisplay()
            End If
        End With
        CDF = Nothing
    End Sub
    Public Function GetResourcePath(ByVal FName As String) As String
        Dim Path3 As String
        Path3 = AppGlobals.InputPath
        ' For example, FName "a.txt" gives InputPath\TXFiles\a.txt. The backslash is added before
        ' TXFiles, so InputPath should not end with one.
        GetResourcePath = Path3 + "\TXFiles\" + FName
    End Function
    ' Written through the caller's stream, as libgdiplus opens a file by its own name, without Mono's mapping of "\".
    Function LoadMetafile(ByVal PicFile As IO.Stream) As Metafile

        ' The form's device context is the reference for the metafile. It is released in Finally
        ' even if the constructor throws, and the exception still reaches the caller.
        Dim g As Graphics = MetaDisplayFrm.CreateGraphics
        Dim HD As IntPtr = g.GetHdc

        Dim WithinMeta As Metafile
        Try
            WithinMeta = New Metafile(PicFile, HD)
        Finally
            g.ReleaseHdc(HD)

            g.Dispose()
        End Try
        LoadMetafile = WithinMeta
    End Function
    Sub ApplyAxisSettings(ByVal CalledGhost As Boolean, ByVal what01x As Integer, ByVal what02ax As AxisParmsType, ByVal WHAT02DX As AxisParmsType)

        ' This does anything only in ghost mode. A what01x of 14 goes to the scatter form and 9
        ' goes to the histogram form, with what02ax as the X axis and WHAT02DX as the Y axis;
        ' other values are ignored.
        If CalledGhost Then
            Select Case what01x

                Case 14
                    Dim ScaFrm1 As ScatterPlotFrm1
                    ScaFrm1 = ScatterPlotFrm1
                    ScaFrm1._borderWidth = 0

                    ScaFrm1._xAxisParams = AppHelpers.DeepClone(what02ax)
                    ScaFrm1._yAxisParams = AppHelpers.DeepClone(WHAT02DX)
                    ScaFrm1.GhostReset()
                    ScaFrm1 = Nothing
                    Exit Sub


                Case 9
                    Dim HistFrm1 As HistogramFrm
                    HistFrm1 = HistogramFrm
                    HistFrm1._intField11 = 0

                    HistFrm1._axisParmsX = AppHelpers.DeepClone(what02ax)
                    HistFrm1._axisParmsY = AppHelpers.DeepClone(WHAT02DX)
                    HistFrm1.GhostReset()
                    HistFrm1 = Nothing
                    Exit Sub

            End Select
        End If
    End Sub

End Module
End Namespace
