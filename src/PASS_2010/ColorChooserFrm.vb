' Declares the controls and state fields of a form class that is split into parts with Partial and
' marked as designer-generated. No statements run here. Every control field is declared
' WithEvents, so Handles clauses anywhere in the class attach to that field's current instance,
' and assigning a new control to the field moves those handlers to it. Fields without an
' initializer start at the language defaults: Nothing for arrays, False for Boolean and 0 for
' Integer.
Imports Controls

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class ColorChooserFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CrossHairLeftPB As PictureBoxNC
    Friend WithEvents CrossHairRightPB As PictureBoxNC
    Friend WithEvents Panel1 As PanelNC
    Friend WithEvents AddtoSavedBtn As ButtonNC
    Friend WithEvents ColorWheelPB As PictureBoxNC
    Friend WithEvents SendColorWheelColorBtn As ButtonNC
    Friend WithEvents ColorWheelUpDown As SpinBoxNC
    Friend WithEvents Label4 As LabelNC
    Friend WithEvents AddSlicestoSaved As ButtonNC
    ''' <summary>
    ''' The basic swatches are BasicColor1 through BasicColor64 and then BasicColor86 to
    ''' BasicColor88, 67 fields in all. Any lookup that builds these names from a running index must
    ''' allow for the jump from 64 to 86.
    ''' </summary>
    Friend WithEvents BasicColor1 As PictureBoxNC
    Friend WithEvents BasicColor2 As PictureBoxNC
    Friend WithEvents BasicColor4 As PictureBoxNC
    Friend WithEvents BasicColor3 As PictureBoxNC
    Friend WithEvents BasicColor8 As PictureBoxNC
    Friend WithEvents BasicColor7 As PictureBoxNC
    Friend WithEvents BasicColor6 As PictureBoxNC
    Friend WithEvents BasicColor5 As PictureBoxNC
    Friend WithEvents BasicColor16 As PictureBoxNC
    Friend WithEvents BasicColor15 As PictureBoxNC
    Friend WithEvents BasicColor14 As PictureBoxNC
    Friend WithEvents BasicColor13 As PictureBoxNC
    Friend WithEvents BasicColor12 As PictureBoxNC
    Friend WithEvents BasicColor11 As PictureBoxNC
    Friend WithEvents BasicColor10 As PictureBoxNC
    Friend WithEvents BasicColor9 As PictureBoxNC
    Friend WithEvents BasicColor32 As PictureBoxNC
    Friend WithEvents BasicColor31 As PictureBoxNC
    Friend WithEvents BasicColor30 As PictureBoxNC
    Friend WithEvents BasicColor29 As PictureBoxNC
    Friend WithEvents BasicColor28 As PictureBoxNC
    Friend WithEvents BasicColor27 As PictureBoxNC
    Friend WithEvents BasicColor26 As PictureBoxNC
    Friend WithEvents BasicColor25 As PictureBoxNC
    Friend WithEvents BasicColor24 As PictureBoxNC
    Friend WithEvents BasicColor23 As PictureBoxNC
    Friend WithEvents BasicColor22 As PictureBoxNC
    Friend WithEvents BasicColor21 As PictureBoxNC
    Friend WithEvents BasicColor20 As PictureBoxNC
    Friend WithEvents BasicColor19 As PictureBoxNC
    Friend WithEvents BasicColor18 As PictureBoxNC
    Friend WithEvents BasicColor17 As PictureBoxNC
    Friend WithEvents BasicColor64 As PictureBoxNC
    Friend WithEvents BasicColor63 As PictureBoxNC
    Friend WithEvents BasicColor62 As PictureBoxNC
    Friend WithEvents BasicColor61 As PictureBoxNC
    Friend WithEvents BasicColor60 As PictureBoxNC
    Friend WithEvents BasicColor59 As PictureBoxNC
    Friend WithEvents BasicColor58 As PictureBoxNC
    Friend WithEvents BasicColor57 As PictureBoxNC
    Friend WithEvents BasicColor56 As PictureBoxNC
    Friend WithEvents BasicColor55 As PictureBoxNC
    Friend WithEvents BasicColor54 As PictureBoxNC
    Friend WithEvents BasicColor53 As PictureBoxNC
    Friend WithEvents BasicColor52 As PictureBoxNC
    Friend WithEvents BasicColor51 As PictureBoxNC
    Friend WithEvents BasicColor50 As PictureBoxNC
    Friend WithEvents BasicColor49 As PictureBoxNC
    Friend WithEvents BasicColor48 As PictureBoxNC
    Friend WithEvents BasicColor47 As PictureBoxNC
    Friend WithEvents BasicColor46 As PictureBoxNC
    Friend WithEvents BasicColor45 As PictureBoxNC
    Friend WithEvents BasicColor44 As PictureBoxNC
    Friend WithEvents BasicColor43 As PictureBoxNC
    Friend WithEvents BasicColor42 As PictureBoxNC
    Friend WithEvents BasicColor41 As PictureBoxNC
    Friend WithEvents BasicColor40 As PictureBoxNC
    Friend WithEvents BasicColor39 As PictureBoxNC
    Friend WithEvents BasicColor38 As PictureBoxNC
    Friend WithEvents BasicColor37 As PictureBoxNC
    Friend WithEvents BasicColor36 As PictureBoxNC
    Friend WithEvents BasicColor35 As PictureBoxNC
    Friend WithEvents BasicColor34 As PictureBoxNC
    Friend WithEvents BasicColor33 As PictureBoxNC
    Friend WithEvents BasicColor88 As PictureBoxNC
    Friend WithEvents BasicColor87 As PictureBoxNC
    Friend WithEvents BasicColor86 As PictureBoxNC
    ''' <summary>
    ''' Sixteen swatch fields, RecentColor1 to RecentColor16, declared here in descending order. The
    ''' order of field declarations sets neither their place on the form nor the order of any array
    ''' built from them.
    ''' </summary>
    Friend WithEvents RecentColor16 As PictureBoxNC
    Friend WithEvents RecentColor15 As PictureBoxNC
    Friend WithEvents RecentColor14 As PictureBoxNC
    Friend WithEvents RecentColor13 As PictureBoxNC
    Friend WithEvents RecentColor12 As PictureBoxNC
    Friend WithEvents RecentColor11 As PictureBoxNC
    Friend WithEvents RecentColor10 As PictureBoxNC
    Friend WithEvents RecentColor9 As PictureBoxNC
    Friend WithEvents RecentColor8 As PictureBoxNC
    Friend WithEvents RecentColor7 As PictureBoxNC
    Friend WithEvents RecentColor6 As PictureBoxNC
    Friend WithEvents RecentColor5 As PictureBoxNC
    Friend WithEvents RecentColor4 As PictureBoxNC
    Friend WithEvents RecentColor3 As PictureBoxNC
    Friend WithEvents RecentColor2 As PictureBoxNC
    Friend WithEvents RecentColor1 As PictureBoxNC
    Friend WithEvents Label6 As LabelNC
    Friend WithEvents Label7 As LabelNC
    Friend WithEvents Label8 As LabelNC
    ''' <summary>
    ''' The tab control's pages are held in four separate fields: StandardTabPage, CustomTabPage and
    ''' ColorWheelTabPage here, and NamedColorsTabPage further down.
    ''' </summary>
    Friend WithEvents TabControl1 As TabControlNC
    Friend WithEvents StandardTabPage As System.Windows.Forms.TabPage
    Friend WithEvents CustomTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ColorWheelTabPage As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As LabelNC
    Friend WithEvents Label11 As LabelNC
    Friend WithEvents Label12 As LabelNC
    ''' <summary>
    ''' These three spin boxes are separate fields from ColorWheelUpDown declared above. Code that
    ''' keeps the wheel inputs in step has to update each of them.
    ''' </summary>
    Friend WithEvents ColorWheelLumUpDown As SpinBoxNC
    Friend WithEvents ColorWheelSatUpDown As SpinBoxNC
    Friend WithEvents ColorWheelHueUpDown As SpinBoxNC
    Friend WithEvents Label9 As LabelNC
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel2 As PanelNC
    Friend WithEvents PanelBlueBorder1 As PanelBlueBorder
    Friend WithEvents PanelNC1 As PanelNC
    Friend WithEvents PanelFormBack1 As PanelFormBack
    Friend WithEvents PanelNC2 As PanelNC
    Friend WithEvents PanelBlueBorder2 As PanelBlueBorder
    Friend WithEvents PanelNC3 As PanelNC
    Friend WithEvents PanelNC4 As PanelNC
    Friend WithEvents NamedColorsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents LabelNC1 As LabelNC
    Friend WithEvents ListBoxNamedColors As ListBoxColors

    ''' <summary>
    ''' Both arrays are declared with no size and no initializer, so each stays Nothing until code
    ''' assigns it. Indexing either one before that throws a NullReferenceException.
    ''' </summary>
    Public RecentColorsPB() As PictureBox
    Public PicBox() As PictureBox
    Public MyColor As Color   'value for output color
    Private _isBusy As Boolean
    ''' <summary>
    ''' MouseIsDown, MouseIsDownQuad, ColorWheelLoadFlag, bHandled and Cancelled are public
    ''' Booleans, so any code holding the form can read or set them directly. Each starts as False
    ''' on a new instance.
    ''' </summary>
    Public MouseIsDown As Boolean
    Public MouseIsDownQuad As Boolean
    ''' <summary>
    ''' The cursor coordinates are public Integers that start at 0 until code assigns them.
    ''' </summary>
    Public CursorY As Integer
    Public CursorXYX As Integer
    Public CursorXYY As Integer
    Public ColorWheelLoadFlag As Boolean
    ''' <summary>
    ''' Two values of type Charting.ColorConversion.ColorInfo are kept side by side. They start at
    ''' that type's default until assigned.
    ''' </summary>
    Private _selectedColor As Charting.ColorConversion.ColorInfo
    Private _secondaryColorState As Charting.ColorConversion.ColorInfo
    Public bHandled As Boolean
    Private _activeArea As Integer
    ''' <summary>
    ''' _columnCount is the only field here with an explicit initializer. It starts at 1, while
    ''' every other Integer field in the class starts at 0.
    ''' </summary>
    Private _columnCount As Integer = 1
    Private _luminanceValue As Integer
    Private _selectedIndex As Integer
    Private _greenValue As Integer
    Private _blueValue As Integer
    ''' <summary>
    ''' Cancelled is a public field rather than a property, so no code runs when it is read or
    ''' written from outside the form.
    ''' </summary>
    Public Cancelled As Boolean
    ''' <summary>
    ''' _wheelRadius has Friend access rather than Private, so other code in the same assembly can
    ''' read or change it without going through this form's members.
    ''' </summary>
    Friend _wheelRadius As Integer
    Private _lastCursorPosition As Integer
End Class
End Namespace
