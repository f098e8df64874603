' Builds tab-stop rulers for report output and applies them to the TX Text Control selection, and
' also holds a conditional page break and a few small layout types. The SetRulerLayout variants
' take twelve, thirteen or fourteen tab positions and styles. They shift and scale them into a
' fourteen-slot RulerType starting at index 0. The LoadRulerLayout variants instead copy raw
' values unchanged into slots starting at index 1, after AllocateRulerArrays prepares the arrays.
' ApplyTabStops pushes slots 0 through NumItems onto the current selection as tab types and
' positions and sets TabColumn to -1, one of the two markers FlushPageBreak checks before it emits
' a page break and zeroes the tab cursor.
Option Strict Off
Option Explicit On

Imports TXTextControl
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing


Namespace Charting
Partial Module ReportWriter

    ''' <summary>
    ''' The count argument is ignored and overwritten with 13, so the ruler always gets fourteen
    ''' slots, 0 to 13. The twelve supplied tabs fill slots 0 to 11, and slots 12 and 13 are padded
    ''' with position 0 and style 1.
    ''' </summary>
    Public Sub SetRulerLayout(ByRef ruler As PassStructures.RulerType, ByVal count As Long, ByVal indent As Double, ByVal tab1 As Double, ByVal tab2 As Double, ByVal tab3 As Double, ByVal tab4 As Double, ByVal tab5 As Double, ByVal tab6 As Double, ByVal tab7 As Double, ByVal tab8 As Double, ByVal tab9 As Double, ByVal tab10 As Double, ByVal tab11 As Double, ByVal tab12 As Double, ByVal indentStyle As Integer, ByVal style1 As Integer, ByVal style2 As Integer, ByVal style3 As Integer, ByVal style4 As Integer, ByVal style5 As Integer, ByVal style6 As Integer, ByVal style7 As Integer, ByVal style8 As Integer, ByVal style9 As Integer, ByVal style10 As Integer, ByVal style11 As Integer, ByVal style12 As Integer)

        count = 13
        If indent > 0.5 Then indent -= 0.5
        ' A tab greater than 0.5 is pulled back by 0.5 before scaling, while values at or below
        ' 0.5 pass through unchanged. So 0.6 and 0.1 both end near 0.1 and both scale to 145
        ' below, while exactly 0.5 stays 0.5 and scales to 725.
        If tab1 > 0.5 Then tab1 -= 0.5
        If tab2 > 0.5 Then tab2 -= 0.5
        If tab3 > 0.5 Then tab3 -= 0.5
        If tab4 > 0.5 Then tab4 -= 0.5
        If tab5 > 0.5 Then tab5 -= 0.5
        If tab6 > 0.5 Then tab6 -= 0.5
        If tab7 > 0.5 Then tab7 -= 0.5
        If tab8 > 0.5 Then tab8 -= 0.5
        If tab9 > 0.5 Then tab9 -= 0.5
        If tab10 > 0.5 Then tab10 -= 0.5
        If tab11 > 0.5 Then tab11 -= 0.5
        If tab12 > 0.5 Then tab12 -= 0.5

        ruler.NumItems = count
        ReDim ruler.TB(count)
        ' Positions are multiplied by 1450 and rounded by CInt, which rounds halves to even. For
        ' example, tab1 = 2.0 becomes 1.5 and then 2175, and tab1 = 0.4 is left as is and becomes
        ' 580.
        ruler.TB(0) = CInt(tab1 * 1450)
        ruler.TB(1) = CInt(tab2 * 1450)
        ruler.TB(2) = CInt(tab3 * 1450)
        ruler.TB(3) = CInt(tab4 * 1450)
        ruler.TB(4) = CInt(tab5 * 1450)
        ruler.TB(5) = CInt(tab6 * 1450)
        ruler.TB(6) = CInt(tab7 * 1450)
        ruler.TB(7) = CInt(tab8 * 1450)
        ruler.TB(8) = CInt(tab9 * 1450)
        ruler.TB(9) = CInt(tab10 * 1450)
        ruler.TB(10) = CInt(tab11 * 1450)
        ruler.TB(11) = CInt(tab12 * 1450)
        ' The two unused slots still get explicit values because ApplyTabStops sends every slot up
        ' to NumItems, padding included, to the text control.
        ruler.TB(12) = 0
        ruler.TB(13) = 0

        ReDim ruler.Style(count)
        ' Each style is stored one higher than passed, so a caller's 0 becomes 1; the padding
        ' slots use 1, the same value a style of 0 produces. ApplyTabStops later casts these
        ' numbers straight to TabType.
        ruler.Style(0) = style1 + 1
        ruler.Style(1) = style2 + 1
        ruler.Style(2) = style3 + 1
        ruler.Style(3) = style4 + 1
        ruler.Style(4) = style5 + 1
        ruler.Style(5) = style6 + 1
        ruler.Style(6) = style7 + 1
        ruler.Style(7) = style8 + 1
        ruler.Style(8) = style9 + 1
        ruler.Style(9) = style10 + 1
        ruler.Style(10) = style11 + 1
        ruler.Style(11) = style12 + 1
        ruler.Style(12) = 1
        ruler.Style(13) = 1

    End Sub

    ''' <summary>
    ''' This applies the same shift, scale and style offset as SetRulerLayout, but for thirteen
    ''' tabs. Slots 0 to 12 hold them and only slot 13 is padded with position 0 and style 1. count
    ''' is again overwritten with 13.
    ''' </summary>
    Public Sub SetRulerLayoutWide(ByRef ruler As PassStructures.RulerType, ByVal count As Long, ByVal indent As Double, ByVal tab1 As Double, ByVal tab2 As Double, ByVal tab3 As Double, ByVal tab4 As Double, ByVal tab5 As Double, ByVal tab6 As Double, ByVal tab7 As Double, ByVal tab8 As Double, ByVal tab9 As Double, ByVal tab10 As Double, ByVal tab11 As Double, ByVal tab12 As Double, ByVal tab13 As Double, ByVal indentStyle As Integer, ByVal style1 As Integer, ByVal style2 As Integer, ByVal style3 As Integer, ByVal style4 As Integer, ByVal style5 As Integer, ByVal style6 As Integer, ByVal style7 As Integer, ByVal style8 As Integer, ByVal style9 As Integer, ByVal style10 As Integer, ByVal style11 As Integer, ByVal style12 As Integer, ByVal style13 As Integer)

        count = 13
        If indent > 0.5 Then indent -= 0.5
        If tab1 > 0.5 Then tab1 -= 0.5
        If tab2 > 0.5 Then tab2 -= 0.5
        If tab3 > 0.5 Then tab3 -= 0.5
        If tab4 > 0.5 Then tab4 -= 0.5
        If tab5 > 0.5 Then tab5 -= 0.5
        If tab6 > 0.5 Then tab6 -= 0.5
        If tab7 > 0.5 Then tab7 -= 0.5
        If tab8 > 0.5 Then tab8 -= 0.5
        If tab9 > 0.5 Then tab9 -= 0.5
        If tab10 > 0.5 Then tab10 -= 0.5
        If tab11 > 0.5 Then tab11 -= 0.5
        If tab12 > 0.5 Then tab12 -= 0.5
        If tab13 > 0.5 Then tab13 -= 0.5

        ruler.NumItems = count
        ReDim ruler.TB(count)
        ruler.TB(0) = CInt(tab1 * 1450)
        ruler.TB(1) = CInt(tab2 * 1450)
        ruler.TB(2) = CInt(tab3 * 1450)
        ruler.TB(3) = CInt(tab4 * 1450)
        ruler.TB(4) = CInt(tab5 * 1450)
        ruler.TB(5) = CInt(tab6 * 1450)
        ruler.TB(6) = CInt(tab7 * 1450)
        ruler.TB(7) = CInt(tab8 * 1450)
        ruler.TB(8) = CInt(tab9 * 1450)
        ruler.TB(9) = CInt(tab10 * 1450)
        ruler.TB(10) = CInt(tab11 * 1450)
        ruler.TB(11) = CInt(tab12 * 1450)
        ruler.TB(12) = CInt(tab13 * 1450)
        ruler.TB(13) = 0

        ReDim ruler.Style(count)
        ruler.Style(0) = style1 + 1
        ruler.Style(1) = style2 + 1
        ruler.Style(2) = style3 + 1
        ruler.Style(3) = style4 + 1
        ruler.Style(4) = style5 + 1
        ruler.Style(5) = style6 + 1
        ruler.Style(6) = style7 + 1
        ruler.Style(7) = style8 + 1
        ruler.Style(8) = style9 + 1
        ruler.Style(9) = style10 + 1
        ruler.Style(10) = style11 + 1
        ruler.Style(11) = style12 + 1
        ruler.Style(12) = style13 + 1
        ruler.Style(13) = 1


    End Sub


    ''' <summary>
    ''' This copies values verbatim into slots 1 to 14, with no 0.5 shift, no 1450 scaling and no
    ''' style offset. The arrays AllocateRulerArrays sets up must therefore reach index 14, or the
    ''' writes throw. Slot 0 is not written here and keeps whatever AllocateRulerArrays leaves in
    ''' it. NumItems takes the caller's count unchanged, and ApplyTabStops reads slots 0 through
    ''' that count.
    ''' </summary>
    Public Sub LoadRulerLayoutBasic(ByRef ruler As PassStructures.RulerType, ByRef count As Integer, ByRef tab1 As Single, ByRef tab2 As Single, ByRef tab3 As Single, ByRef tab4 As Single, ByRef tab5 As Single, ByRef tab6 As Single, ByRef tab7 As Single, ByRef tab8 As Single, ByRef tab9 As Single, ByRef tab10 As Single, ByRef tab11 As Single, ByRef tab12 As Single, ByRef tab13 As Single, ByRef tab14 As Single, ByRef style1 As Integer, ByRef style2 As Integer, ByRef style3 As Integer, ByRef style4 As Integer, ByRef style5 As Integer, ByRef style6 As Integer, ByRef style7 As Integer, ByRef style8 As Integer, ByRef style9 As Integer, ByRef style10 As Integer, ByRef style11 As Integer, ByRef style12 As Integer, ByRef style13 As Integer, ByRef style14 As Integer)

        ' This must come before the indexed writes, because they rely on the TB and Style arrays
        ' it provides.
        AllocateRulerArrays(ruler)

        ruler.NumItems = count
        ruler.TB(1) = tab1
        ruler.TB(2) = tab2
        ruler.TB(3) = tab3
        ruler.TB(4) = tab4
        ruler.TB(5) = tab5
        ruler.TB(6) = tab6
        ruler.TB(7) = tab7
        ruler.TB(8) = tab8
        ruler.TB(9) = tab9
        ruler.TB(10) = tab10
        ruler.TB(11) = tab11
        ruler.TB(12) = tab12
        ruler.TB(13) = tab13
        ruler.TB(14) = tab14

        ruler.Style(1) = style1
        ruler.Style(2) = style2
        ruler.Style(3) = style3
        ruler.Style(4) = style4
        ruler.Style(5) = style5
        ruler.Style(6) = style6
        ruler.Style(7) = style7
        ruler.Style(8) = style8
        ruler.Style(9) = style9
        ruler.Style(10) = style10
        ruler.Style(11) = style11
        ruler.Style(12) = style12
        ruler.Style(13) = style13
        ruler.Style(14) = style14

    End Sub

    ''' <summary>
    ''' This is the fourteen-tab form. Every slot from 0 to 13 comes from the arguments, so nothing
    ''' is padded. As in the other SetRulerLayout variants, count is overwritten with 13, each tab
    ''' above 0.5 is reduced by 0.5 and scaled by 1450, and each style is raised by one.
    ''' </summary>
    Public Sub SetRulerLayoutFull(ByRef ruler As PassStructures.RulerType, ByVal count As Long, ByVal indent As Double, ByVal tab1 As Double, ByVal tab2 As Double, ByVal tab3 As Double, ByVal tab4 As Double, ByVal tab5 As Double, ByVal tab6 As Double, ByVal tab7 As Double, ByVal tab8 As Double, ByVal tab9 As Double, ByVal tab10 As Double, ByVal tab11 As Double, ByVal tab12 As Double, ByVal tab13 As Double, ByVal tab14 As Double, ByVal indentStyle As Integer, ByVal style1 As Integer, ByVal style2 As Integer, ByVal style3 As Integer, ByVal style4 As Integer, ByVal style5 As Integer, ByVal style6 As Integer, ByVal style7 As Integer, ByVal style8 As Integer, ByVal style9 As Integer, ByVal style10 As Integer, ByVal style11 As Integer, ByVal style12 As Integer, ByVal style13 As Integer, ByVal style14 As Integer)

        count = 13
        If indent > 0.5 Then indent -= 0.5
        If tab1 > 0.5 Then tab1 -= 0.5
        If tab2 > 0.5 Then tab2 -= 0.5
        If tab3 > 0.5 Then tab3 -= 0.5
        If tab4 > 0.5 Then tab4 -= 0.5
        If tab5 > 0.5 Then tab5 -= 0.5
        If tab6 > 0.5 Then tab6 -= 0.5
        If tab7 > 0.5 Then tab7 -= 0.5
        If tab8 > 0.5 Then tab8 -= 0.5
        If tab9 > 0.5 Then tab9 -= 0.5
        If tab10 > 0.5 Then tab10 -= 0.5
        If tab11 > 0.5 Then tab11 -= 0.5
        If tab12 > 0.5 Then tab12 -= 0.5
        If tab13 > 0.5 Then tab13 -= 0.5
        If tab14 > 0.5 Then tab14 -= 0.5

        ruler.NumItems = count
        ReDim ruler.TB(count)
        ruler.TB(0) = CInt(tab1 * 1450)
        ruler.TB(1) = CInt(tab2 * 1450)
        ruler.TB(2) = CInt(tab3 * 1450)
        ruler.TB(3) = CInt(tab4 * 1450)
        ruler.TB(4) = CInt(tab5 * 1450)
        ruler.TB(5) = CInt(tab6 * 1450)
        ruler.TB(6) = CInt(tab7 * 1450)
        ruler.TB(7) = CInt(tab8 * 1450)
        ruler.TB(8) = CInt(tab9 * 1450)
        ruler.TB(9) = CInt(tab10 * 1450)
        ruler.TB(10) = CInt(tab11 * 1450)
        ruler.TB(11) = CInt(tab12 * 1450)
        ruler.TB(12) = CInt(tab13 * 1450)
        ruler.TB(13) = CInt(tab14 * 1450)

        ReDim ruler.Style(count)
        ruler.Style(0) = style1 + 1
        ruler.Style(1) = style2 + 1
        ruler.Style(2) = style3 + 1
        ruler.Style(3) = style4 + 1
        ruler.Style(4) = style5 + 1
        ruler.Style(5) = style6 + 1
        ruler.Style(6) = style7 + 1
        ruler.Style(7) = style8 + 1
        ruler.Style(8) = style9 + 1
        ruler.Style(9) = style10 + 1
        ruler.Style(10) = style11 + 1
        ruler.Style(11) = style12 + 1
        ruler.Style(12) = style13 + 1
        ruler.Style(13) = style14 + 1

    End Sub

    ''' <summary>
    ''' This is the same verbatim copy as LoadRulerLayoutBasic extended to slots 1 to 15, so the
    ''' allocated arrays must reach index 15. Slot 0 is again not written, and NumItems is the
    ''' caller's count as given.
    ''' </summary>
    Public Sub LoadRulerLayoutWide(ByRef ruler As PassStructures.RulerType, ByRef count As Integer, ByRef tab1 As Single, ByRef tab2 As Single, ByRef tab3 As Single, ByRef tab4 As Single, ByRef tab5 As Single, ByRef tab6 As Single, ByRef tab7 As Single, ByRef tab8 As Single, ByRef tab9 As Single, ByRef tab10 As Single, ByRef tab11 As Single, ByRef tab12 As Single, ByRef tab13 As Single, ByRef tab14 As Single, ByRef tab15 As Single, ByRef style1 As Integer, ByRef style2 As Integer, ByRef style3 As Integer, ByRef style4 As Integer, ByRef style5 As Integer, ByRef style6 As Integer, ByRef style7 As Integer, ByRef style8 As Integer, ByRef style9 As Integer, ByRef style10 As Integer, ByRef style11 As Integer, ByRef style12 As Integer, ByRef style13 As Integer, ByRef style14 As Integer, ByRef style15 As Integer)

        AllocateRulerArrays(ruler)

        ruler.NumItems = count
        ruler.TB(1) = tab1
        ruler.TB(2) = tab2
        ruler.TB(3) = tab3
        ruler.TB(4) = tab4
        ruler.TB(5) = tab5
        ruler.TB(6) = tab6
        ruler.TB(7) = tab7
        ruler.TB(8) = tab8
        ruler.TB(9) = tab9
        ruler.TB(10) = tab10
        ruler.TB(11) = tab11
        ruler.TB(12) = tab12
        ruler.TB(13) = tab13
        ruler.TB(14) = tab14
        ruler.TB(15) = tab15

        ruler.Style(1) = style1
        ruler.Style(2) = style2
        ruler.Style(3) = style3
        ruler.Style(4) = style4
        ruler.Style(5) = style5
        ruler.Style(6) = style6
        ruler.Style(7) = style7
        ruler.Style(8) = style8
        ruler.Style(9) = style9
        ruler.Style(10) = style10
        ruler.Style(11) = style11
        ruler.Style(12) = style12
        ruler.Style(13) = style13
        ruler.Style(14) = style14
        ruler.Style(15) = style15

    End Sub


    ''' <summary>
    ''' The loop reads slots 0 through NumItems inclusive, so TB and Style must each have an upper
    ''' bound of at least NumItems or it throws. After a SetRulerLayout variant, that is fourteen
    ''' stops with any zero-position padding included. Style numbers are cast directly to TabType
    ''' and positions to Integer, then both arrays go to the paragraph format of the active output
    ''' form's current selection.
    ''' </summary>
    Public Sub ApplyTabStops(ByRef ruler As PassStructures.RulerType, ByVal layout As PassStructures.PlotLayout)

        ' This marks the tab column as reset. FlushPageBreak acts only while this is -1 and TabRow
        ' is also -1; this method does not touch TabRow.
        AppGlobals.ProcessData.TabColumn = -1
        ' Both arrays are declared with upper bound NumItems, which gives NumItems + 1 elements to
        ' match the inclusive loop.
        Dim positions(ruler.NumItems) As Integer
        Dim types(ruler.NumItems) As TabType
        For index As Integer = 0 To ruler.NumItems
            ' Index i of types and index i of positions describe the same stop, so the two arrays
            ' must stay the same length and order.
            types(index) = CType(ruler.Style(index), TabType)
            positions(index) = CInt(ruler.TB(index))
        Next
        AppGlobals.ActiveOutputForm.textControl1.Selection.ParagraphFormat.TabTypes = types
        AppGlobals.ActiveOutputForm.textControl1.Selection.ParagraphFormat.TabPositions = positions

    End Sub


    ''' <summary>
    ''' This writes a page break only when TabColumn and TabRow are both -1 and MarginRight is
    ''' nonzero. It then zeroes TabColumn, TabRow and CursorPosition, so a repeated call does
    ''' nothing until both markers are set back to -1. If any condition fails, nothing changes.
    ''' </summary>
    Public Sub FlushPageBreak(ByVal layout As PassStructures.PlotLayout)

        If AppGlobals.ProcessData.TabColumn = -1 Then
            If AppGlobals.ProcessData.TabRow = -1 Then
                If AppGlobals.MarginRight <> 0 Then
                    AppGlobals.ActiveOutputForm.WritePageBreak()
                    AppGlobals.ProcessData.TabColumn = 0
                    AppGlobals.ProcessData.TabRow = 0
                    AppGlobals.ProcessData.CursorPosition = 0
                End If
            End If
        End If


    End Sub

    Public Enum PageSizeKind
        None = 0
        Left = 1
        Right = 2
    End Enum

    Public Enum Orientation2
        Portrait = 0
        Landscape = 1
    End Enum

    ''' <summary>
    ''' ColumnFormat groups a color, a visibility flag and a Long offset. As a Structure it is
    ''' copied on assignment, so changing a copy leaves the original unchanged.
    ''' </summary>
    Public Structure ColumnFormat
        Public Color As System.Drawing.Color
        Public IsVisible As Boolean
        Public Offset As Long
    End Structure

End Module
End Namespace
