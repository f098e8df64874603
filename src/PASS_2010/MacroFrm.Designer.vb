Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MacroFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MacroFrm))
        Me.FormBackPanel = New Controls.PanelFormBack
        Me.BlueBorderPanel = New Controls.PanelBlueBorder
        Me.MainPanel = New Controls.PanelNC
        Me.HeadingUnderlinePanel2 = New Controls.PanelHeadingUnderlineTop
        Me.List2Box = New Controls.ListBoxNC
        Me.PreviewBox = New Controls.TextBoxNC
        Me.TemplateNameBox = New Controls.TextBoxNC
        Me.Label2 = New Controls.LabelNC
        Me.Label3 = New Controls.LabelNC
        Me.Label1 = New Controls.LabelNC
        Me.SeparatorPanel = New Controls.PanelNC
        Me.BorderPanel = New Controls.PanelBlueBorder
        Me.InnerPanel = New Controls.PanelNC
        Me.HeadingUnderlinePanel1 = New Controls.PanelHeadingUnderlineTop
        Me.MenuMacroSetButton = New Controls.ButtonNC
        Me.MenuMacroLabel = New Controls.LabelNC
        Me.RightButtonsPanel = New Controls.PanelNC
        Me.RecordButton = New Controls.ButtonNC
        Me.DeleteButton = New Controls.ButtonNC
        Me.EditButton = New Controls.ButtonNC
        Me.PlayButton = New Controls.ButtonNC
        Me.ButtonsPanel = New System.Windows.Forms.Panel
        Me.CancelRecordingButton = New Controls.ButtonNC
        Me.SaveRecordingButton = New Controls.ButtonNC
        Me.CloseButton = New Controls.ButtonNC
        Me.HelpPanel = New Controls.PanelNC
        Me.PdfButton = New Controls.ButtonOrange
        Me.HelpButton = New Controls.ButtonOrange
        Me.ToolTip = New Controls.ToolTipNC
        Me.FormBackPanel.SuspendLayout()
        Me.BlueBorderPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.HeadingUnderlinePanel2.SuspendLayout()
        Me.BorderPanel.SuspendLayout()
        Me.InnerPanel.SuspendLayout()
        Me.HeadingUnderlinePanel1.SuspendLayout()
        Me.RightButtonsPanel.SuspendLayout()
        Me.ButtonsPanel.SuspendLayout()
        Me.HelpPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormBackPanel
        '
        Me.FormBackPanel.Controls.Add(Me.BlueBorderPanel)
        Me.FormBackPanel.Controls.Add(Me.SeparatorPanel)
        Me.FormBackPanel.Controls.Add(Me.BorderPanel)
        Me.FormBackPanel.Controls.Add(Me.RightButtonsPanel)
        Me.FormBackPanel.Controls.Add(Me.ButtonsPanel)
        Me.FormBackPanel.Controls.Add(Me.HelpPanel)
        Me.FormBackPanel.Location = New System.Drawing.Point(0, 0)
        Me.FormBackPanel.Name = "PanelFormBack1"
        Me.FormBackPanel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.FormBackPanel.Size = New System.Drawing.Size(790, 594)
        Me.FormBackPanel.TabIndex = 0
        '
        'BlueBorderPanel
        '
        Me.BlueBorderPanel.Controls.Add(Me.MainPanel)
        Me.BlueBorderPanel.Location = New System.Drawing.Point(5, 28)
        Me.BlueBorderPanel.Name = "PanelBlueBorder1"
        Me.BlueBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel.Size = New System.Drawing.Size(655, 411)
        Me.BlueBorderPanel.TabIndex = 1
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.White
        Me.MainPanel.Controls.Add(Me.HeadingUnderlinePanel2)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(1, 1)
        Me.MainPanel.Name = "PanelNC1"
        Me.MainPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.MainPanel.Size = New System.Drawing.Size(653, 409)
        Me.MainPanel.TabIndex = 0
        '
        'HeadingUnderlinePanel2
        '
        Me.HeadingUnderlinePanel2.Controls.Add(Me.List2Box)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.PreviewBox)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.TemplateNameBox)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.Label2)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.Label3)
        Me.HeadingUnderlinePanel2.Controls.Add(Me.Label1)
        Me.HeadingUnderlinePanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeadingUnderlinePanel2.LabelText = "Macros in this Session"
        Me.HeadingUnderlinePanel2.Location = New System.Drawing.Point(10, 10)
        Me.HeadingUnderlinePanel2.Name = "PanelHeadingUnderlineTop2"
        Me.HeadingUnderlinePanel2.Size = New System.Drawing.Size(633, 389)
        Me.HeadingUnderlinePanel2.TabIndex = 6
        '
        'List2Box
        '
        Me.List2Box.FormattingEnabled = True
        Me.List2Box.ItemHeight = 16
        Me.List2Box.Location = New System.Drawing.Point(12, 109)
        Me.List2Box.Name = "List2"
        Me.List2Box.Size = New System.Drawing.Size(212, 260)
        Me.List2Box.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.List2Box, resources.GetString("List2.ToolTip"))
        '
        'PreviewBox
        '
        Me.PreviewBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PreviewBox.Location = New System.Drawing.Point(241, 109)
        Me.PreviewBox.Multiline = True
        Me.PreviewBox.Name = "Preview1"
        Me.PreviewBox.ReadOnly = True
        Me.PreviewBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.PreviewBox.Size = New System.Drawing.Size(364, 260)
        Me.PreviewBox.TabIndex = 15
        Me.PreviewBox.TabStop = False
        Me.ToolTip.SetToolTip(Me.PreviewBox, "Annotations for the selected Macro.  Annotations may be edited from the Edit butt" & _
                "on menu on the right until the Macro has been successfully saved.")
        '
        'TemplateNameBox
        '
        Me.TemplateNameBox.Location = New System.Drawing.Point(12, 49)
        Me.TemplateNameBox.Name = "TemplateName1"
        Me.TemplateNameBox.Size = New System.Drawing.Size(425, 24)
        Me.TemplateNameBox.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.TemplateNameBox, resources.GetString("TemplateName1.ToolTip"))
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 90)
        Me.Label2.Name = "LabelNC2"
        Me.Label2.Size = New System.Drawing.Size(101, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Macro Annotation"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(238, 90)
        Me.Label3.Name = "LabelNC3"
        Me.Label3.Size = New System.Drawing.Size(150, 16)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Macro Annotation Preview"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 30)
        Me.Label1.Name = "LabelNC1"
        Me.Label1.Size = New System.Drawing.Size(86, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Macro Preview"
        '
        'SeparatorPanel
        '
        Me.SeparatorPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SeparatorPanel.Location = New System.Drawing.Point(5, 439)
        Me.SeparatorPanel.Name = "Panel_Separator"
        Me.SeparatorPanel.Size = New System.Drawing.Size(655, 5)
        Me.SeparatorPanel.TabIndex = 505
        '
        'BorderPanel
        '
        Me.BorderPanel.Controls.Add(Me.InnerPanel)
        Me.BorderPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BorderPanel.Location = New System.Drawing.Point(5, 444)
        Me.BorderPanel.Name = "PanelBlueBorder2"
        Me.BorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BorderPanel.Size = New System.Drawing.Size(655, 105)
        Me.BorderPanel.TabIndex = 2
        '
        'InnerPanel
        '
        Me.InnerPanel.BackColor = System.Drawing.Color.White
        Me.InnerPanel.Controls.Add(Me.HeadingUnderlinePanel1)
        Me.InnerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InnerPanel.Location = New System.Drawing.Point(1, 1)
        Me.InnerPanel.Name = "PanelNC2"
        Me.InnerPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.InnerPanel.Size = New System.Drawing.Size(653, 103)
        Me.InnerPanel.TabIndex = 0
        '
        'HeadingUnderlinePanel1
        '
        Me.HeadingUnderlinePanel1.Controls.Add(Me.MenuMacroSetButton)
        Me.HeadingUnderlinePanel1.Controls.Add(Me.MenuMacroLabel)
        Me.HeadingUnderlinePanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeadingUnderlinePanel1.LabelText = "Macro Set Menu Annotation"
        Me.HeadingUnderlinePanel1.Location = New System.Drawing.Point(10, 10)
        Me.HeadingUnderlinePanel1.Name = "PanelHeadingUnderlineTop1"
        Me.HeadingUnderlinePanel1.Size = New System.Drawing.Size(633, 83)
        Me.HeadingUnderlinePanel1.TabIndex = 5
        '
        'MenuMacroSetButton
        '
        Me.MenuMacroSetButton.Location = New System.Drawing.Point(12, 34)
        Me.MenuMacroSetButton.Name = "Btn_MenuMacroSet"
        Me.MenuMacroSetButton.Size = New System.Drawing.Size(120, 35)
        Me.MenuMacroSetButton.TabIndex = 1
        Me.MenuMacroSetButton.Text = "Save Macro Set"
        Me.ToolTip.SetToolTip(Me.MenuMacroSetButton, "Macro Sets may have a Menu Annotation that is shown in a submenu just above the S" & _
                "ave Macro Set button on the Tools Menu.  While browsing Macro Sets, hover over " & _
                "the Macro Set here to see the Menu Annotation, if any.")
        Me.MenuMacroSetButton.UseVisualStyleBackColor = True
        '
        'MenuMacroLabel
        '
        Me.MenuMacroLabel.AutoSize = True
        Me.MenuMacroLabel.Location = New System.Drawing.Point(138, 43)
        Me.MenuMacroLabel.Name = "Label_MenuMacro"
        Me.MenuMacroLabel.Size = New System.Drawing.Size(17, 16)
        Me.MenuMacroLabel.TabIndex = 18
        Me.MenuMacroLabel.Text = "X"
        '
        'RightButtonsPanel
        '
        Me.RightButtonsPanel.Controls.Add(Me.RecordButton)
        Me.RightButtonsPanel.Controls.Add(Me.DeleteButton)
        Me.RightButtonsPanel.Controls.Add(Me.EditButton)
        Me.RightButtonsPanel.Controls.Add(Me.PlayButton)
        Me.RightButtonsPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightButtonsPanel.Location = New System.Drawing.Point(660, 28)
        Me.RightButtonsPanel.Name = "Panel_RightButtons"
        Me.RightButtonsPanel.Size = New System.Drawing.Size(125, 521)
        Me.RightButtonsPanel.TabIndex = 3
        '
        'RecordButton
        '
        Me.RecordButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RecordButton.Location = New System.Drawing.Point(5, 0)
        Me.RecordButton.Name = "Btn_Record"
        Me.RecordButton.Size = New System.Drawing.Size(120, 35)
        Me.RecordButton.TabIndex = 1
        Me.RecordButton.Text = "Record Macro"
        Me.ToolTip.SetToolTip(Me.RecordButton, resources.GetString("Btn_Record.ToolTip"))
        Me.RecordButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.Location = New System.Drawing.Point(5, 123)
        Me.DeleteButton.Name = "Btn_Delete"
        Me.DeleteButton.Size = New System.Drawing.Size(120, 35)
        Me.DeleteButton.TabIndex = 4
        Me.DeleteButton.Text = "Delete Macro"
        Me.ToolTip.SetToolTip(Me.DeleteButton, "Deletes the Macro from the current Macro Set (all macros marked in red, below, wi" & _
                "ll be deleted from the current Macro Set.")
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'EditButton
        '
        Me.EditButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditButton.Location = New System.Drawing.Point(5, 41)
        Me.EditButton.Name = "Btn_Edit"
        Me.EditButton.Size = New System.Drawing.Size(120, 35)
        Me.EditButton.TabIndex = 2
        Me.EditButton.Text = "Edit Macro"
        Me.ToolTip.SetToolTip(Me.EditButton, "Edits the Text Annotations of the selected Macro.  This may be done only for a M" & _
                "acro which has just been recorded and has not been successfully saved or played." & _
                "  After playback or after saving, no edits can be made.")
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'PlayButton
        '
        Me.PlayButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlayButton.Location = New System.Drawing.Point(5, 82)
        Me.PlayButton.Name = "Btn_Play"
        Me.PlayButton.Size = New System.Drawing.Size(120, 35)
        Me.PlayButton.TabIndex = 3
        Me.PlayButton.Text = "Play Macro"
        Me.ToolTip.SetToolTip(Me.PlayButton, "Plays the highlighted Macro.")
        Me.PlayButton.UseVisualStyleBackColor = True
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.Controls.Add(Me.CancelRecordingButton)
        Me.ButtonsPanel.Controls.Add(Me.SaveRecordingButton)
        Me.ButtonsPanel.Controls.Add(Me.CloseButton)
        Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonsPanel.Location = New System.Drawing.Point(5, 549)
        Me.ButtonsPanel.Name = "Panel_Buttons"
        Me.ButtonsPanel.Size = New System.Drawing.Size(780, 45)
        Me.ButtonsPanel.TabIndex = 4
        '
        'CancelRecordingButton
        '
        Me.CancelRecordingButton.Location = New System.Drawing.Point(239, 5)
        Me.CancelRecordingButton.Name = "Btn_CancelRecording"
        Me.CancelRecordingButton.Size = New System.Drawing.Size(158, 35)
        Me.CancelRecordingButton.TabIndex = 4
        Me.CancelRecordingButton.Text = "Save Macro w/o Closing PASS"
        Me.ToolTip.SetToolTip(Me.CancelRecordingButton, Global.Charting.StringTable5.GetResourceId(77700))
        Me.CancelRecordingButton.UseVisualStyleBackColor = True
        '
        'SaveRecordingButton
        '
        Me.SaveRecordingButton.Location = New System.Drawing.Point(0, 5)
        Me.SaveRecordingButton.Name = "Btn_SaveRecording"
        Me.SaveRecordingButton.Size = New System.Drawing.Size(233, 35)
        Me.SaveRecordingButton.TabIndex = 5
        Me.SaveRecordingButton.Text = "Save Macro, Close PASS and Play Macro"
        Me.ToolTip.SetToolTip(Me.SaveRecordingButton, "Saves the current Macro, then starts loading the Macro at the earliest state in t" & _
                "he current PASS session from which the data were imported, and then plays the Ma" & _
                "cro.")
        Me.SaveRecordingButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(680, 5)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CloseButton.Name = "Btn_Close"
        Me.CloseButton.Size = New System.Drawing.Size(100, 35)
        Me.CloseButton.TabIndex = 28
        Me.CloseButton.Text = "Done"
        Me.ToolTip.SetToolTip(Me.CloseButton, "Clicking this button will close this dialog.")
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'HelpPanel
        '
        Me.HelpPanel.Controls.Add(Me.PdfButton)
        Me.HelpPanel.Controls.Add(Me.HelpButton)
        Me.HelpPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HelpPanel.Location = New System.Drawing.Point(5, 0)
        Me.HelpPanel.Name = "Panel_Help"
        Me.HelpPanel.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.HelpPanel.Size = New System.Drawing.Size(780, 28)
        Me.HelpPanel.TabIndex = 5
        '
        'PdfButton
        '
        Me.PdfButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PdfButton.BackColor = System.Drawing.Color.Transparent
        Me.PdfButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PdfButton.FlatAppearance.BorderSize = 0
        Me.PdfButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.PdfButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PdfButton.Image = Global.Charting.ImageResources.HelpPDF_Small
        Me.PdfButton.Location = New System.Drawing.Point(728, 1)
        Me.PdfButton.Name = "Btn_PDF"
        Me.PdfButton.Size = New System.Drawing.Size(26, 26)
        Me.PdfButton.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.PdfButton, "Open Printable Guide (PDF)")
        Me.PdfButton.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.BackColor = System.Drawing.Color.Transparent
        Me.HelpButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HelpButton.FlatAppearance.BorderSize = 0
        Me.HelpButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.HelpButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.HelpButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HelpButton.Image = Global.Charting.ImageResources.Help_Small
        Me.HelpButton.Location = New System.Drawing.Point(754, 1)
        Me.HelpButton.Name = "Btn_Help"
        Me.HelpButton.Size = New System.Drawing.Size(26, 26)
        Me.HelpButton.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.HelpButton, "Open Instant Help Screen")
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'MacroFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(790, 594)
        Me.Controls.Add(Me.FormBackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MacroFrm"
        Me.Text = "MacroFrm"
        Me.FormBackPanel.ResumeLayout(False)
        Me.BlueBorderPanel.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.HeadingUnderlinePanel2.ResumeLayout(False)
        Me.HeadingUnderlinePanel2.PerformLayout()
        Me.BorderPanel.ResumeLayout(False)
        Me.InnerPanel.ResumeLayout(False)
        Me.HeadingUnderlinePanel1.ResumeLayout(False)
        Me.HeadingUnderlinePanel1.PerformLayout()
        Me.RightButtonsPanel.ResumeLayout(False)
        Me.ButtonsPanel.ResumeLayout(False)
        Me.HelpPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormBackPanel As Controls.PanelFormBack
    Friend WithEvents ButtonsPanel As System.Windows.Forms.Panel
    Friend WithEvents CloseButton As Controls.ButtonNC
    Friend WithEvents BlueBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents MainPanel As Controls.PanelNC
    Friend WithEvents HelpPanel As Controls.PanelNC
    Friend WithEvents PdfButton As Controls.ButtonOrange
    Friend WithEvents HelpButton As Controls.ButtonOrange
    Friend WithEvents RecordButton As Controls.ButtonNC
    Friend WithEvents DeleteButton As Controls.ButtonNC
    Friend WithEvents PlayButton As Controls.ButtonNC
    Friend WithEvents EditButton As Controls.ButtonNC
    Friend WithEvents BorderPanel As Controls.PanelBlueBorder
    Friend WithEvents InnerPanel As Controls.PanelNC
    Friend WithEvents HeadingUnderlinePanel1 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents MenuMacroSetButton As Controls.ButtonNC
    Friend WithEvents HeadingUnderlinePanel2 As Controls.PanelHeadingUnderlineTop
    Friend WithEvents SeparatorPanel As Controls.PanelNC
    Friend WithEvents RightButtonsPanel As Controls.PanelNC
    Friend WithEvents List2Box As Controls.ListBoxNC
    Friend WithEvents TemplateNameBox As Controls.TextBoxNC
    Friend WithEvents Label2 As Controls.LabelNC
    Friend WithEvents Label3 As Controls.LabelNC
    Friend WithEvents Label1 As Controls.LabelNC
    Friend WithEvents PreviewBox As Controls.TextBoxNC
    Friend WithEvents MenuMacroLabel As Controls.LabelNC
    Friend WithEvents SaveRecordingButton As Controls.ButtonNC
    Friend WithEvents CancelRecordingButton As Controls.ButtonNC
    Friend WithEvents ToolTip As Controls.ToolTipNC
End Class
End Namespace
