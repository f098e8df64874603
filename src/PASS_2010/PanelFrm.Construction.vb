Namespace PASS_2010
Partial Public NotInheritable Class PanelFrm
    Inherits System.Windows.Forms.Form

    Private _activeTabButton As Controls.ButtonNC = New Controls.ButtonNC()

    Public Property RecentList As System.Windows.Forms.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip()
    Public Property FavoritesList As System.Windows.Forms.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip()
    Public Property CurrentsList As System.Windows.Forms.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip()

#Region " Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        StartPosition = Windows.Forms.FormStartPosition.Manual
        ' The recent and favourites lists take the help menu item's font, read once when the form
        ' is built.
        RecentList.Font = Menu_Help.Font
        FavoritesList.Font = Menu_Help.Font
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Exit Sub inside the Try still runs the Finally block, so the base Dispose always
            ' runs; only the owned components are skipped when called from the finalizer.
            If Not disposing Then Exit Sub
            'http://msdn.microsoft.com/en-us/library/vstudio/aa289501(v=vs.71).aspx
            If _components IsNot Nothing Then _components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region
End Class
End Namespace
