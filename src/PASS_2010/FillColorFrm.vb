' Declares the fields of a designer-generated form: control references, context menus with their
' items, a timer, PowerPacks shapes, and private state for colors, indices, dragging and centre
' values. The constructor builds the controls by calling InitializeComponent. Dispose releases the
' component container before the base form tears itself down. Each control field is declared
' WithEvents, so any handler tied to it by a Handles clause is attached when the field is assigned
' and detached when it is reassigned. Several state fields start with explicit values, and these
' are in place before InitializeComponent runs.
Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class FillColorFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every WithEvents field below is an assignable reference. Setting one to a new control moves
    ''' any Handles-clause handlers from the old instance to the new one, and setting it to Nothing
    ''' detaches them.
    ''' </summary>
    Friend WithEvents ColorBarPB As Controls.PictureBoxNC
    Friend WithEvents Panel1 As Controls.PanelNC
    ''' <summary>
    ''' CMS1 holds six items: CMS1_Color, CMS1_Delete, CMS1_Equal, CMS1_Reverse, CMS1_Left and
    ''' CMS1_Right.
    ''' </summary>
    Friend WithEvents CMS1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMS1_Color As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_Add As Controls.ButtonNC
    Friend WithEvents Btn_Remove As Controls.ButtonNC
    Friend WithEvents Spin_Angle As Controls.SpinBoxNC
    Friend WithEvents Label1 As Controls.LabelNC
    Friend WithEvents Btn_OK As Controls.ButtonNC
    Friend WithEvents Btn_Cancel As Controls.ButtonNC
    Friend WithEvents NewFillBox As Controls.PictureBoxNC
    ''' <summary>
    ''' The PowerPacks shapes FocusBtn, LineShape5 and LineShape6 are lightweight shapes, not
    ''' windowed controls. They can only be shown through a ShapeContainer such as this one.
    ''' </summary>
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents FocusBtn As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents StopList As Controls.ComboBoxNC
    Friend WithEvents Spin_Position As Controls.SpinBoxNC
    Friend WithEvents AddPositionTB As Controls.ComboBoxNC
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As Controls.LabelNC
    Friend WithEvents Label5 As Controls.LabelNC
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly without marshalling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Radio_GradientFill As Controls.RadioButtonNC
    Friend WithEvents Radio_SolidFill As Controls.RadioButtonNC
    Friend WithEvents GradientTypeListBox As Controls.ComboBoxNC
    Friend WithEvents LineShape6 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape5 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Radio_NoFill As Controls.RadioButtonNC
    Friend WithEvents Spin_CenterX As Controls.SpinBoxNC
    Friend WithEvents Spin_CenterY As Controls.SpinBoxNC
    Friend WithEvents CenterLab As Controls.LabelNC
    Friend WithEvents DirectionPicBox As Controls.PictureBoxNC
    Friend WithEvents Panel3 As Controls.PanelNC
    Friend WithEvents CenterYLab As Controls.LabelNC
    Friend WithEvents CenterXLab As Controls.LabelNC
    Friend WithEvents Btn_StopColor As Controls.SplitButton
    Friend WithEvents Btn_PresetStops As Controls.DropDownButton
    Friend WithEvents Btn_SaveStops As Controls.ButtonNC
    Friend WithEvents Btn_SaveFill As Controls.ButtonNC
    Friend WithEvents Btn_PresetFills As Controls.DropDownButton
    Friend WithEvents NewPicBox As Controls.PictureBoxNC
    Friend WithEvents CurrentPicBox As Controls.PictureBoxNC
    Friend WithEvents Btn_CenterReset As Controls.ButtonNC
    Friend WithEvents PanelBlueBorder1 As Controls.PanelBlueBorder
    Friend WithEvents PanelFormBack1 As Controls.PanelFormBack
    Friend WithEvents Btn_SolidColor As Controls.SplitButton
    Friend WithEvents CMS1_Equal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_Reverse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_Left As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_Right As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As Controls.LabelNC
    ''' <summary>
    ''' Each item in CMS2, CMS3, CMS4 and CMS5 has its own field. The menus differ only in the
    ''' numeric suffixes of their item names, so code that handles an item refers to that field by
    ''' name.
    ''' </summary>
    Friend WithEvents CMS2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TMSI3_M50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMSI3_M40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMSI3_M30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMSI3_M20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMSI3_M10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMSI3_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMSI3_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMSI3_20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMSI3_30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMSI3_40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMSI3_50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMSI3_100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMSI3_M100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TMS4_M100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS4_M50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS4_M40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS4_M30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS4_M20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS4_M10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS4_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS4_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS4_20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS4_30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS4_40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS4_50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS4_100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS5 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TMS5_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_45 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_60 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_90 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_120 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_135 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_180 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_210 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_225 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_240 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_270 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_300 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_315 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TMS5_330 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PanelNC6 As Controls.PanelNC
    Friend WithEvents SecondLabel2 As Controls.LabelNC
    Friend WithEvents PanelNC7 As Controls.PanelNC
    Friend WithEvents LabelNC2 As Controls.LabelNC
    Friend WithEvents Panel_Type As Controls.PanelNC
    Friend WithEvents HeadingLine1 As Controls.HeadingUnderline
    Friend WithEvents TitleLabel As Controls.LabelNC
    Friend WithEvents Panel_Gradient As Controls.PanelHeadingUnderlineTop
    Friend WithEvents Panel_SolidFill As Controls.PanelNC
    Friend WithEvents ValueLabel As Controls.LabelNC

    ''' <summary>
    ''' This starts True, so any path that closes the form without assigning it reports the dialog
    ''' as cancelled.
    ''' </summary>
    Friend DialogCancelled As Boolean = True
    ''' <summary>
    ''' None of these three arrays has a declared size, so each is Nothing until it is assigned.
    ''' Indexing one before then throws a NullReferenceException.
    ''' </summary>
    Private _colorButtons() As Controls.ButtonNC
    Private _sortedIndices() As Integer
    Private _stopValues() As Integer
    Private _selectedIndex As Integer
    ''' <summary>
    ''' Friend, so other code in the assembly can read or replace this fill value directly rather
    ''' than through a property.
    ''' </summary>
    Friend _fill As Charting.Charting2.FillStructure
    Friend _fillIndex As Integer
    Private _gradientAngle As Single
    ''' <summary>
    ''' Public and without an initializer, so it starts at 0 until it is set.
    ''' </summary>
    Public ColorCount As Integer
    Private _dragStartX As Integer
    ''' <summary>
    ''' Like the other Integer fields without an initializer, this starts at 0.
    ''' </summary>
    Private _dragState As Integer
    Private _buttonStartLeft As Integer
    ''' <summary>
    ''' Declared as Integer, not Boolean, so it can hold more than two values. Its default is 0.
    ''' </summary>
    Private _isDirty As Integer
    Private _lastIndex As Integer
    ''' <summary>
    ''' Explicit initializers from here down run as part of construction, after the base Form
    ''' constructor and before InitializeComponent. Handlers fired while the controls are being
    ''' built therefore already see these values.
    ''' </summary>
    Private _dragState2 As Integer = 0
    Private _dragIndex As Integer = 0
    Private _isDragging As Boolean = False
    Private _isAddingStop As Boolean = False
    Private _positionState As Integer = 0
    ''' <summary>
    ''' Starts at 3, an Integer step. It is separate from the Single fields that follow.
    ''' </summary>
    Private _angleStep As Integer = 3
    ''' <summary>
    ''' _barWidth and _positionScale are Singles starting at 300 and 100, so their ratio starts at
    ''' 3.
    ''' </summary>
    Private _barWidth As Single = 300
    Private _positionScale As Single = 100
    Private _hasChanges As Boolean = False
    ''' <summary>
    ''' Starts at 16, in the same integer units as the other Integer offsets declared here.
    ''' </summary>
    Private _handleSize As Integer = 16
    ''' <summary>
    ''' The upper bound of 200 and lower bound of -100 give a span of 300. Any value clamped between
    ''' them stays in that band only while the minimum stays below the maximum.
    ''' </summary>
    Private _maxCenterOffset As Single = 200
    Private _minCenterOffset As Single = -100
    Private _cursorOffset As Integer = 0
    ''' <summary>
    ''' _centerXUpdating and _centerYUpdating are Integers with no initializer, so both start at 0.
    ''' _centerDragging and _angleDragging start as False.
    ''' </summary>
    Private _centerXUpdating As Integer
    Private _centerYUpdating As Integer
    Private _centerDragging As Boolean
    Private _angleDragging As Boolean
    ''' <summary>
    ''' Friend, so code outside this class in the same assembly can read which index was chosen. It
    ''' starts at 0 until assigned.
    ''' </summary>
    Friend _pickedColorIndex As Integer
    ''' <summary>
    ''' Starts at 7. It is kept apart from ColorCount, which starts at 0.
    ''' </summary>
    Private _defaultStopCount As Integer = 7

    ''' <summary>
    ''' The designer needs this parameterless constructor. Field initializers have already run when
    ''' InitializeComponent creates and wires the controls.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed even if disposing the
        ' component container throws.
        Try
            ' When disposing is False, the call comes from finalization, so the managed container
            ' is left alone. It is also skipped when no container was ever created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The base call releases the window handle and disposes the child controls that the
            ' form owns.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
