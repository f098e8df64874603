' Defines the designer half of an options dialog: fields for two identical edit context menus,
' report layout controls, numeric spin boxes, directory labels with change buttons, and OK and
' Cancel buttons. The constructor builds these controls through InitializeComponent and then
' switches to manual positioning. A region of private and Friend fields holds settings and dialog
' state beside the controls. Dispose releases the designer's component container before the base
' form cleans up.
Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class OptionsFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Context_Edit_ChiSquare As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ChiSquare_Menu_Undo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChiSquare_Menu_Redo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChiSquare_Menu_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChiSquare_Menu_Cut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChiSquare_Menu_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChiSquare_Menu_Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChiSquare_Menu_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChiSquare_Menu_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChiSquare_Menu_Reset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Context_Edit_Mult As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Mult_Menu_Undo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mult_Menu_Redo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mult_Menu_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Mult_Menu_Cut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mult_Menu_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mult_Menu_Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mult_Menu_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Mult_Menu_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mult_Menu_Reset As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The report controls are the library's NC variants. Three radio buttons pick a page size (A4,
    ''' Letter or Legal), and two more pick portrait or landscape.
    ''' </summary>
    Friend WithEvents Btn_ReportFont As Controls.ButtonNC
    Friend WithEvents Check_PageNumbers As Controls.CheckBoxNC
    Friend WithEvents TextBox_Title As Controls.TextBoxNC
    Friend WithEvents Check_Title As Controls.CheckBoxNC
    Friend WithEvents Check_CenterTitle As Controls.CheckBoxNC
    Friend WithEvents Check_PageBreaks As Controls.CheckBoxNC
    Friend WithEvents Check_TimeDate As Controls.CheckBoxNC
    Friend WithEvents Radio_PageSizeA4 As Controls.RadioButtonNC
    Friend WithEvents Radio_PageSizeLetter As Controls.RadioButtonNC
    ''' <summary>
    ''' Each spin box holds one numeric setting, such as precision, a maximum N, the input sheet's
    ''' rows and columns, or the output sheet's rows and columns.
    ''' </summary>
    Friend WithEvents Spin_Prec As Controls.SpinBoxNC
    Friend WithEvents Spin_MaxN As Controls.SpinBoxNC
    Friend WithEvents Spin_Azero As Controls.SpinBoxNC
    Friend WithEvents Spin_NumInputSSRows As Controls.SpinBoxNC
    Friend WithEvents Check_ExitWindow As Controls.CheckBoxNC
    Friend WithEvents DropDown_EnterPower As Controls.ComboBoxNC
    Friend WithEvents Spin_NumInputSSCols As Controls.SpinBoxNC
    ''' <summary>
    ''' Btn_Cancel and Btn_OK are plain WinForms buttons, unlike the NC controls around them.
    ''' </summary>
    Friend WithEvents Btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents Btn_OK As System.Windows.Forms.Button
    Friend WithEvents RichTextBox_Notes As System.Windows.Forms.RichTextBox
    Friend WithEvents Spin_NumOutputSSCols As Controls.SpinBoxNC
    Friend WithEvents Spin_NumOutputSSRows As Controls.SpinBoxNC
    Friend WithEvents Label_Azero As Controls.LabelNC
    Friend WithEvents Label_Prec As Controls.LabelNC
    Friend WithEvents Check_ProcInfo As Controls.CheckBoxNC
    Friend WithEvents Radio_PageSizeLegal As Controls.RadioButtonNC
    Friend WithEvents Radio_OrientLandscape As Controls.RadioButtonNC
    Friend WithEvents Radio_OrientPortrait As Controls.RadioButtonNC
    Friend WithEvents LabelNC16 As Controls.LabelNC
    Friend WithEvents LabelNC15 As Controls.LabelNC
    ''' <summary>
    ''' Three labels show the temp, user data and install directories. Only the temp and user data
    ''' directories have change buttons.
    ''' </summary>
    Friend WithEvents Label_TempDirectory As Controls.LabelNC
    Friend WithEvents Label_UserDataDirectory As Controls.LabelNC
    Friend WithEvents Label_InstallDirectory As Controls.LabelNC
    Friend WithEvents Btn_ChangeTempDataDir As Controls.ButtonNC
    Friend WithEvents Btn_ChangeUserDataDir As Controls.ButtonNC
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

#Region "Variables"
    ''' <summary>
    ''' Settings and dialog state live in these fields. Nothing in this class reads or writes them,
    ''' apart from the initializer on _dialogCancelled.
    ''' </summary>
    Private _pendingIndex As Integer
    Private _hasPendingChanges As Boolean
    Private LogLevel As Integer
    Private RetryLimit As Integer
    Private TimeoutSeconds As Integer
    Private _scaleFactorX As Single
    Private _scaleFactorY As Single
    Private BufferSize As Integer
    Private CachePath As String
    Private MaxConnections As Integer
    Private IdleTimeout As Integer
    Private RefreshInterval As Integer
    Private ExpiryDays As Integer
    Private ScaleFactor As Double
    Private Precision As Integer
    Private DecimalDigits As Integer
    Private WindowWidth As Integer
    Private WindowHeight As Integer
    Private EnableCache As Integer
    Private ThumbnailSize As Integer
    Private DefaultPath As String
    ''' <summary>
    ''' FontChoice is typed as ReportWriter.PageSizeKind and ColorChoice as
    ''' ReportWriter.Orientation2, whatever their names suggest.
    ''' </summary>
    Private FontChoice As Charting.ReportWriter.PageSizeKind
    Private ColorChoice As Charting.ReportWriter.Orientation2
    Private ExportPath As String
    Private BackupPath As String
    ''' <summary>
    ''' Declaring these as Friend lets other code in the same assembly read them after the dialog
    ''' closes.
    ''' </summary>
    Friend _isFormReady As Boolean
    ''' <summary>
    ''' The field starts as True, so the dialog reports as cancelled until other code sets it to
    ''' False.
    ''' </summary>
    Friend _dialogCancelled As Boolean = True
#End Region

    Public Sub New()
        InitializeComponent()
        ' With Manual, Windows places the form at its Location property instead of a default spot,
        ' so a caller wanting a particular position must set Location before showing the form.
        StartPosition = System.Windows.Forms.FormStartPosition.Manual
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The components container can be Nothing when the designer added nothing that needs
            ' it, so it is disposed only when present and only on an explicit Dispose, not during
            ' finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this runs in Finally, the base form still releases its window and child
            ' controls even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
