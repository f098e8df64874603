' Sets field defaults, builds the form via InitializeComponent, and on disposal frees the
' component container before base cleanup.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
    Inherits System.Windows.Forms.Form

    Private _btnOrange1 As Global.Controls.ButtonOrange = New Global.Controls.ButtonOrange()

    Private _digitLimit As Integer = 9
    Private _intField13 As Integer = 100
    Private _intField14 As Integer = 1
    Private _currentIndex As Integer = 0
    Private _intField16 As Integer = 0

    ''' <summary>
    ''' Both strings are looked up once per form instance.
    ''' </summary>
    Private BorderLabels() As String = New String() {Global.Charting.StringTable5.GetResourceId(57101), Global.Charting.StringTable5.GetResourceId(57161)}

    Private IsMetaFileExport As Boolean = False
    Private _binWidth As Integer = 5
    Private ExpressionChanged As Integer = 0
    Private _isReady As Boolean = False
    ''' <summary>
    ''' An upper bound of 4 gives five slots, each Nothing until filled.
    ''' </summary>
    Private _binLabels() As String = New String(4) {}
    ''' <summary>
    ''' Upper bound 11 means twelve slots, all starting at zero.
    ''' </summary>
    Private _tLabIndexes() As Integer = New Integer(11) {}
    Private _boolField4 As Boolean = False
    Private _boolField5 As Boolean = False
    Private WorkerState As Integer = 0
    Private RunPhase As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' A Nothing container, or a call with disposing False, skips this.
            If disposing AndAlso _componentContainer IsNot Nothing Then
                _componentContainer.Dispose()
            End If
        Finally
            ' In Finally, so base cleanup runs even if the container's Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
