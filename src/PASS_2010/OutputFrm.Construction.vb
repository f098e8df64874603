' Constructor and disposal for the output window form. The constructor creates its context menus,
' file handler, embedder helper and stopwatch before InitializeComponent builds the designer
' controls. It then links those controls to the new objects, stores the window number and layout
' mode, and finishes setup through InitializeWindow. Dispose frees the designer component
' container before disposing the base form.
Imports System.Drawing.Printing
Imports NCSS1
Imports TXTextControl


Namespace PASS_2010
Partial Public NotInheritable Class OutputFrm
    Inherits System.Windows.Forms.Form

#Region "Unitialized Variables"
    ''' <summary>
    ''' These menu items are declared WithEvents so handler methods can attach to them through
    ''' Handles clauses. Each holds Nothing until it is assigned.
    ''' </summary>
    Private WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Private WithEvents RecentFilesMenu As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents RecentFilesClearItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents FavoritesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents FavoritesClearItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents RecentSeparator As System.Windows.Forms.ToolStripSeparator
    Private WithEvents CurrentsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents CurrentsClearItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents CurrentsSaveItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents FavoritesSeparator As System.Windows.Forms.ToolStripSeparator
    Private WithEvents FavoritesMenu As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents FavoritesAddItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents FavoritesRemoveItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents CurrentsSeparator As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ExportCsvItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ExportPdfItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ExportSeparator As System.Windows.Forms.ToolStripSeparator
    Private WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents PrintPreviewItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents PrintSeparator As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ViewZoomItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents WindowMenu As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
#End Region

#Region "Unitialized Constructor"

    ''' <summary>
    ''' The window number is stored in _pageNumber, and the DPI layout mode is stored in _dataStore.
    ''' </summary>
    Friend Sub New(layoutMode As Charting.ScreenLayoutHelper.DpiMode, WinNumber As Integer)
        MyBase.New()
        RecentList = New System.Windows.Forms.ContextMenuStrip()
        FavoritesList = New System.Windows.Forms.ContextMenuStrip()
        CurrentsList = New System.Windows.Forms.ContextMenuStrip()
        ' The handler receives this form, so it is created before any of its properties are set
        ' after InitializeComponent.
        _fileHandler = New OutputFileHandler(Me)
        _currentPageIndex = 60
        _embedderHelper = New EmbedderUtilities_PN()
        NodeBackColor = System.Drawing.Color.LightGray
        StopWatch = New System.Diagnostics.Stopwatch()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' These steps come after InitializeComponent so that the controls they read already exist.
        _fileHandler.RecentFilesMenuItem = MenuItem
        _pageNumber = WinNumber
        textControl1.RulerBar = TextRuler
        ' Only the recent and favorites menus take the window menu's font. CurrentsList keeps its
        ' default font.
        Me.RecentList.Font = WindowMenuItemA.Font
        FavoritesList.Font = WindowMenuItemA.Font

        ' The layout mode is stored before InitializeWindow runs.
        _dataStore = layoutMode
        InitializeWindow()
        ShowInTaskbar = True
    End Sub


#End Region

    ''' <summary>
    ''' This attribute lets the debugger step over the method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        ' Components are freed only on an explicit Dispose, not on the finalizer path.
        ' MyBase.Dispose runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
