' Keeps the form's splitter within a limit once the form is initialized, stores the final distance
' and passes it to a shared helper; the Help button handler calls the label template routine with
' an empty string.
Option Strict Off
Option Explicit On
Imports TXTextControl
Imports FarPoint.Win.Spread
Imports System.Math
Imports Microsoft.VisualBasic
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class BorderDTraceFrm
	Inherits System.Windows.Forms.Form

    Private Sub OnSplitterMoved(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved

        ' Splitter moves raised before initialization are ignored, so they are neither clamped nor
        ' recorded.
        If _isInitialized = True Then

            ' For example, with _dataPercent at 300, dragging to 350 resets the distance to 300.
            If SplitContainer1.SplitterDistance > _dataPercent Then SplitContainer1.SplitterDistance = _dataPercent

            ' Recorded after clamping, so the stored value never exceeds _dataPercent.
            _lastSplitterDistance = SplitContainer1.SplitterDistance

            AppHelpers.SetSplitPanelCollapsed(_lastSplitterDistance, SplitContainer1)

        End If

    End Sub

    Private Sub ValidateTrace(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Dim holdstring As String

        holdstring = ""

        ' The event is never cancelled here.
        LabelFormatter.ApplyLabelTemplate(holdstring, 0)

    End Sub
End Class
End Namespace
