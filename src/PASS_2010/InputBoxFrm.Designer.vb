Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputBoxFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents textBox1 As Global.Controls.TextBoxNC
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents CancelBtn As Global.Controls.ButtonNC
    Friend WithEvents OKBtn As Global.Controls.ButtonNC

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.textBox1 = New Global.Controls.TextBoxNC()
        Me.PanelFormBack1 = New Global.Controls.PanelFormBack()
        Me.PanelNC1 = New Global.Controls.PanelNC()
        Me.CancelBtn = New Global.Controls.ButtonNC()
        Me.OKBtn = New Global.Controls.ButtonNC()
        Me.PanelFormBack1.SuspendLayout()
        Me.PanelNC1.SuspendLayout()
        Me.SuspendLayout()
        '
        'textBox1
        '
        Me.textBox1.Location = New System.Drawing.Point(5, 5)
        Me.textBox1.Name = "textBox1"
        Me.textBox1.Size = New System.Drawing.Size(480, 24)
        Me.textBox1.TabIndex = 0
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.PanelNC1)
        Me.PanelFormBack1.Controls.Add(Me.textBox1)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(490, 74)
        Me.PanelFormBack1.TabIndex = 18
        '
        'PanelNC1
        '
        Me.PanelNC1.Controls.Add(Me.CancelBtn)
        Me.PanelNC1.Controls.Add(Me.OKBtn)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC1.Location = New System.Drawing.Point(5, 29)
        Me.PanelNC1.Name = "PanelNC1"
        Me.PanelNC1.Size = New System.Drawing.Size(480, 45)
        Me.PanelNC1.TabIndex = 1
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(380, 5)
        Me.CancelBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(100, 35)
        Me.CancelBtn.TabIndex = 497
        Me.CancelBtn.Text = "取消"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'OKBtn
        '
        Me.OKBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKBtn.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKBtn.Location = New System.Drawing.Point(275, 5)
        Me.OKBtn.Margin = New System.Windows.Forms.Padding(5)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(100, 35)
        Me.OKBtn.TabIndex = 496
        Me.OKBtn.Text = "确定"
        Me.OKBtn.UseVisualStyleBackColor = True
        '
        'InputBoxFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(490, 74)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputBoxFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "确定"
        Me.PanelFormBack1.ResumeLayout(False)
        Me.PanelFormBack1.PerformLayout()
        Me.PanelNC1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
