Namespace PASS_2010
Partial Class OutputFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents viewPanel As Controls.PanelNC
    Friend WithEvents pagePanel As Controls.PanelNC
    Friend WithEvents panelNc4 As Controls.PanelNC
    Friend WithEvents fitPanel As Controls.PanelNC
    Friend WithEvents label1 As Controls.LabelNC
    Public WithEvents Menu_Help As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_OutputHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_MoreHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_MoreHelp_QuickStart As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_MoreHelp_References As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents helpSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents viewPdfMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_ViewPDF_Output As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents helpSeparator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Help_ViewPDF_QuickStart As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_ViewPDF_References As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents helpSeparator3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Help_Support As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_Citation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents helpSeparator4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Help_SerialNumber As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_Updates As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Help_PurchaseInfo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_PASSHome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents windowSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Window_Output As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputGallery As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSpreadsheet As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Separator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Window_OutputSaved1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSaved2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSaved3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSaved4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_OutputSaved5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents windowSeparator3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Window_Favorites As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Recent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Separator As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Menu_Window_Last1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_Window_Last6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contactUsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contactSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents viewSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents expandTreeViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents collapseTreeViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents outputToGalleryMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
