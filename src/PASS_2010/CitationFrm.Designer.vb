Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CitationFrm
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
        Me.FormBackPanel = New Controls.PanelFormBack()
        Me.BlueBorderPanel = New Controls.PanelBlueBorder()
        Me.ContentPanel = New Controls.PanelNC()
        Me.CitationTextBox = New Controls.TextBoxNC()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.ButtonPanel = New Controls.PanelNC()
        Me.CloseButton = New Controls.ButtonNC()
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
        Me.FormBackPanel.Size = New System.Drawing.Size(509, 141)
        Me.FormBackPanel.TabIndex = 2
        '
        'BlueBorderPanel
        '
        Me.BlueBorderPanel.Controls.Add(Me.ContentPanel)
        Me.BlueBorderPanel.Location = New System.Drawing.Point(5, 5)
        Me.BlueBorderPanel.Name = "PanelBlueBorder1"
        Me.BlueBorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel.Size = New System.Drawing.Size(499, 91)
        Me.BlueBorderPanel.TabIndex = 1
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.White
        Me.ContentPanel.Controls.Add(Me.CitationTextBox)
        Me.ContentPanel.Controls.Add(Me.MessageLabel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(1, 1)
        Me.ContentPanel.Name = "PanelNC2"
        Me.ContentPanel.Size = New System.Drawing.Size(497, 89)
        Me.ContentPanel.TabIndex = 0
        '
        'CitationTextBox
        '
        Me.CitationTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CitationTextBox.Location = New System.Drawing.Point(25, 46)
        Me.CitationTextBox.Name = "TextBoxNC1"
        Me.CitationTextBox.Size = New System.Drawing.Size(466, 17)
        Me.CitationTextBox.TabIndex = 20
        Me.CitationTextBox.Text = "Someone from Research Solutions has contacted you regarding a PASS 2011 User Manu" & _
            "al Citation."
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = True
        Me.MessageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.MessageLabel.Location = New System.Drawing.Point(22, 21)
        Me.MessageLabel.Name = "Label1"
        Me.MessageLabel.Size = New System.Drawing.Size(140, 18)
        Me.MessageLabel.TabIndex = 18
        Me.MessageLabel.Text = "PASS 2011 User Manual"
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.CloseButton)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonPanel.Location = New System.Drawing.Point(5, 96)
        Me.ButtonPanel.Name = "PanelNC1"
        Me.ButtonPanel.Size = New System.Drawing.Size(499, 45)
        Me.ButtonPanel.TabIndex = 2
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(399, 5)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CloseButton.Name = "Btn_Close"
        Me.CloseButton.Size = New System.Drawing.Size(100, 35)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Tag = ""
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'CitationFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(509, 141)
        Me.Controls.Add(Me.FormBackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CitationFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PASS 2011 User Manual Citation"
        Me.FormBackPanel.ResumeLayout(False)
        Me.BlueBorderPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormBackPanel As Controls.PanelFormBack
    Friend WithEvents BlueBorderPanel As Controls.PanelBlueBorder
    Friend WithEvents ContentPanel As Controls.PanelNC
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonPanel As Controls.PanelNC
    Friend WithEvents CloseButton As Controls.ButtonNC
    Friend WithEvents CitationTextBox As Controls.TextBoxNC
End Class
End Namespace
