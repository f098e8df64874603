' Partial form class for the line detail dialog. The constructor builds its controls, and Dispose
' releases the designer's component container before the base form cleans up. The Friend fields
' hold charting line, fill, symbol and point structures, caption text, a current group index and a
' cancelled flag, all reachable from other code in the assembly.
Option Explicit On

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class LineDetailFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first so that the WithEvents controls exist before anything
    ''' touches the form.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on an explicit Dispose (disposing is True), and only
            ' if it was ever created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is still disposed even if disposing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents TransparencyLineDefaultRadio As Global.Controls.RadioButtonNC
    Friend WithEvents TransparencyCustomRadio As Global.Controls.RadioButtonNC
    Friend WithEvents TransparencyHintLabel As Global.Controls.LabelNC
    Friend WithEvents StartCapsButton As Global.Controls.DropDownButton
    Friend WithEvents EndCapsButton As Global.Controls.DropDownButton
    Friend WithEvents PatternLabel As Global.Controls.LabelNC
    Friend WithEvents PatternButton As Global.Controls.DropDownButton
    Friend WithEvents ThirdHeadingUnderline As Global.Controls.HeadingUnderline
    Friend WithEvents FirstHeadingUnderline As Global.Controls.HeadingUnderline
    Friend WithEvents SecondHeadingUnderline As Global.Controls.HeadingUnderline
    Friend WithEvents FourthHeadingUnderline As Global.Controls.HeadingUnderline
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents FourthPanel As Global.Controls.PanelNC
    Friend WithEvents FirstLabel As Global.Controls.LabelNC
    Friend WithEvents FifthPanel As Global.Controls.PanelNC
    Friend WithEvents EleventhLabel As Global.Controls.LabelNC

    ''' <summary>
    ''' Starts as True, so the form counts as cancelled unless other code sets this to False.
    ''' </summary>
    Friend _cancelled As Boolean = True

    Friend _lineGroups As Charting.Charting2.LineGroupsStructure
    Friend _fill As Charting.Charting2.FillStructure
    Friend _symbolGroups As Charting.Charting2.SymbolGroupsStructure
    Friend _captionText As String

    Friend _currentGroup As Integer

    Dim _defaultStep As Integer = 10

    Dim _isChanging As Boolean = False

    Private _linePoints As Charting.Charting2.LinePointsStructure

End Class
End Namespace
