' Writes computed doubles into the form's result text boxes, formatting each with _numberFormat
' and leaving a box empty when its value equals Charting.AppGlobals.MinDoubleLimit. Two private
' integer enums with consecutive values are also declared for the form.
Option Strict Off
Option Explicit On

Imports Controls
Imports System.Math
Namespace PASS_2010
Partial Public NotInheritable Class OddsRatioFrm
	Inherits System.Windows.Forms.Form
    '==============================================================================================================================
    Private Sub ShowFourValues(ByVal firstValue As Double, ByVal secondValue As Double, ByVal thirdValue As Double, ByVal fourthValue As Double)
        ' Values do not follow the box names: the first goes to TextBox2, the second to TextBox1,
        ' the third to DescriptionTextBox and the fourth to TextBox5. IIf evaluates both branches,
        ' so Format runs even when the box is blanked, and Option Strict Off lets its Object
        ' result be assigned to Text.
        TextBox2.Text = IIf(firstValue <> Charting.AppGlobals.MinDoubleLimit, Format(firstValue, _numberFormat), "")
        TextBox1.Text = IIf(secondValue <> Charting.AppGlobals.MinDoubleLimit, Format(secondValue, _numberFormat), "")
        DescriptionTextBox.Text = IIf(thirdValue <> Charting.AppGlobals.MinDoubleLimit, Format(thirdValue, _numberFormat), "")
        TextBox5.Text = IIf(fourthValue <> Charting.AppGlobals.MinDoubleLimit, Format(fourthValue, _numberFormat), "")
    End Sub
    '==============================================================================================================================
    Private Sub ShowTwoValues(ByVal firstValue As Double, ByVal secondValue As Double)
        ' The first value fills TextBox3 and the second fills TextBox4, with the same blanking
        ' rule.
        TextBox3.Text = IIf(firstValue <> Charting.AppGlobals.MinDoubleLimit, Format(firstValue, _numberFormat), "")
        TextBox4.Text = IIf(secondValue <> Charting.AppGlobals.MinDoubleLimit, Format(secondValue, _numberFormat), "")
    End Sub
    '==============================================================================================================================
    Private Enum AnalysisMode As Integer
        ''' <summary>
        ''' Each member's value equals its digit, 0 through 8.
        ''' </summary>
        Column0 = 0
        Column1 = 1
        Column2 = 2
        Column3 = 3
        Column4 = 4
        Column5 = 5
        Column6 = 6
        Column7 = 7
        Column8 = 8
    End Enum
    '==============================================================================================================================
    Private Enum ViewMode2 As Integer
        Option0 = 0
        Option1 = 1
        Option2 = 2
    End Enum
    '==============================================================================================================================
End Class
End Namespace
