' Declares the form's per-instance state with its starting values, builds the controls in the
' constructor, and on disposal releases the component container before handing off to the base
' form.
Imports Controls
Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Private _components As System.ComponentModel.IContainer
    Private _orangeButton As New ButtonOrange()
    Private SymbolColor As Integer = 14
    Private _maxValue As Integer = 100
    Private _step As Integer = 1
    Private _selectedIndex As Integer = 0
    Private _currentPage As Integer = 0
    ''' <summary>
    ''' Four strings fetched through resource identifiers each time a form instance initializes its
    ''' fields.
    ''' </summary>
    Private _borderNames() As String = New String() {Charting.StringTable5.GetResourceId(57101), Charting.StringTable5.GetResourceId(11367), Charting.StringTable5.GetResourceId(12035), Charting.StringTable5.GetResourceId(57161)}
    Private _isClosing As Boolean = False
    Private _activeTab As Integer = 0
    Private AutoFit As Boolean = False
    ''' <summary>
    ''' A VB upper bound of 11 gives twelve slots, indexes 0 through 11, as in _indexesA below.
    ''' </summary>
    Private _labels(11) As String
    Private _indexesA(11) As Integer
    Private IsUpdatingRefList As Boolean = False
    Private IsUpdatingLineList As Boolean = False
    Private _busyState As Integer = 0
    Private _activeStage As Integer = 0

    Public Sub New()
        MyBase.New()
        ' Field initializers have already run after MyBase.New, so the fields hold their starting
        ' values while controls are built.
        Me.InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            ' Component container is released only on an explicit dispose, not on the finalizer
            ' path.
            If Disposing Then
                If Not _components Is Nothing Then
                    _components.Dispose()
                End If
            End If
        Finally
            ' Sits in Finally so base disposal still runs if releasing components throws.
            MyBase.Dispose(Disposing)
        End Try
    End Sub
#End Region
End Class
End Namespace
