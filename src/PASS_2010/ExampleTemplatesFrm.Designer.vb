Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExampleTemplatesFrm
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
        Me.FormBackPanel = New Global.Controls.PanelFormBack
        Me.BlueBorderPanel = New Global.Controls.PanelBlueBorder
        Me.ContentPanel = New Global.Controls.PanelNC
        Me.TemplatesListBox = New Global.Controls.ListBoxNC
        Me.QuestionCaption = New Global.Controls.LabelNC
        Me.ButtonPanel = New System.Windows.Forms.Panel
        Me.CancelButton = New Global.Controls.ButtonNC
        Me.OkButton = New Global.Controls.ButtonNC
        Me.FormBackPanel.SuspendLayout()
        Me.BlueBorderPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormBackPanel
        '
        Me.FormBackPanel.Controls.Add(Me.BlueBorderPanel)
        Me.FormBackPanel.Controls.Add(Me.ButtonPanel)
        Me.FormBackPanel.Location = New System.Drawing.Point(0, 0)
        Me.FormBackPanel.Name = "PanelFormBack1"
        Me.FormBackPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.FormBackPanel.Size = New System.Drawing.Size(648, 317)
        Me.FormBackPanel.TabIndex = 4
        '
        'BlueBorderPanel
        '
        Me.BlueBorderPanel.Controls.Add(Me.ContentPanel)
        Me.BlueBorderPanel.Location = New System.Drawing.Point(5, 5)
        Me.BlueBorderPanel.Name = "PanelBlueBorder1"
        Me.BlueBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel.Size = New System.Drawing.Size(638, 267)
        Me.BlueBorderPanel.TabIndex = 0
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.White
        Me.ContentPanel.Controls.Add(Me.TemplatesListBox)
        Me.ContentPanel.Controls.Add(Me.QuestionCaption)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(1, 1)
        Me.ContentPanel.Name = "PanelNC1"
        Me.ContentPanel.Padding = New System.Windows.Forms.Padding(10, 5, 10, 10)
        Me.ContentPanel.Size = New System.Drawing.Size(636, 265)
        Me.ContentPanel.TabIndex = 0
        '
        'TemplatesListBox
        '
        Me.TemplatesListBox.FormattingEnabled = True
        Me.TemplatesListBox.ItemHeight = 16
        Me.TemplatesListBox.Location = New System.Drawing.Point(15, 33)
        Me.TemplatesListBox.Name = "ListBox_Templates"
        Me.TemplatesListBox.Size = New System.Drawing.Size(607, 212)
        Me.TemplatesListBox.TabIndex = 1
        '
        'QuestionCaption
        '
        Me.QuestionCaption.AutoSize = True
        Me.QuestionCaption.Location = New System.Drawing.Point(12, 12)
        Me.QuestionCaption.Margin = New System.Windows.Forms.Padding(5)
        Me.QuestionCaption.Name = "Label_Question"
        Me.QuestionCaption.Size = New System.Drawing.Size(222, 16)
        Me.QuestionCaption.TabIndex = 2
        Me.QuestionCaption.Text = "Which Example would you like to see?"
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.CancelButton)
        Me.ButtonPanel.Controls.Add(Me.OkButton)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonPanel.Location = New System.Drawing.Point(5, 272)
        Me.ButtonPanel.Name = "Panel_Buttons"
        Me.ButtonPanel.Size = New System.Drawing.Size(638, 45)
        Me.ButtonPanel.TabIndex = 1
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(538, 5)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelButton.Name = "Btn_Cancel"
        Me.CancelButton.Size = New System.Drawing.Size(100, 35)
        Me.CancelButton.TabIndex = 3
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(433, 5)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(5)
        Me.OkButton.Name = "Btn_OK"
        Me.OkButton.Size = New System.Drawing.Size(100, 35)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'ExampleTemplatesFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(648, 317)
        Me.Controls.Add(Me.FormBackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExampleTemplatesFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Select an Example Template"
        Me.FormBackPanel.ResumeLayout(False)
        Me.BlueBorderPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormBackPanel As Global.Controls.PanelFormBack
    Friend WithEvents BlueBorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents ContentPanel As Global.Controls.PanelNC
    Friend WithEvents QuestionCaption As Global.Controls.LabelNC
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend Shadows WithEvents CancelButton As Global.Controls.ButtonNC
    Friend WithEvents OkButton As Global.Controls.ButtonNC
    Friend WithEvents TemplatesListBox As Global.Controls.ListBoxNC
End Class
End Namespace
