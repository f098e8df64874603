Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegistrationFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RegistrationFrm))
        Me.FormBackPanel = New Global.Controls.PanelFormBack
        Me.BlueBorderPanel1 = New Global.Controls.PanelBlueBorder
        Me.NcPanel1 = New Global.Controls.PanelNC
        Me.BlueBorderPanel2 = New Global.Controls.PanelBlueBorder
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.NcPanel2 = New Global.Controls.PanelNC
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.SnStatusLabel = New Global.Controls.LabelNC
        Me.LicenseStatusPictureBox = New Global.Controls.PictureBoxNC
        Me.LicenseStatusLabel = New Global.Controls.LabelNC
        Me.Label2 = New Global.Controls.LabelNC
        Me.Label1 = New Global.Controls.LabelNC
        Me.SerialNumberTextBox = New Global.Controls.TextBoxNC
        Me.ButtonsPanel = New System.Windows.Forms.Panel
        Me.CloseButton = New Global.Controls.ButtonNC
        Me.FormBackPanel.SuspendLayout()
        Me.BlueBorderPanel1.SuspendLayout()
        Me.NcPanel1.SuspendLayout()
        Me.BlueBorderPanel2.SuspendLayout()
        Me.NcPanel2.SuspendLayout()
        CType(Me.LicenseStatusPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormBackPanel
        '
        Me.FormBackPanel.Controls.Add(Me.BlueBorderPanel1)
        Me.FormBackPanel.Controls.Add(Me.ButtonsPanel)
        Me.FormBackPanel.Location = New System.Drawing.Point(0, 0)
        Me.FormBackPanel.Name = "PanelFormBack1"
        Me.FormBackPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.FormBackPanel.Size = New System.Drawing.Size(745, 453)
        Me.FormBackPanel.TabIndex = 5
        '
        'BlueBorderPanel1
        '
        Me.BlueBorderPanel1.Controls.Add(Me.NcPanel1)
        Me.BlueBorderPanel1.Location = New System.Drawing.Point(5, 5)
        Me.BlueBorderPanel1.Name = "PanelBlueBorder1"
        Me.BlueBorderPanel1.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel1.Size = New System.Drawing.Size(735, 403)
        Me.BlueBorderPanel1.TabIndex = 122
        '
        'NcPanel1
        '
        Me.NcPanel1.BackColor = System.Drawing.Color.White
        Me.NcPanel1.Controls.Add(Me.BlueBorderPanel2)
        Me.NcPanel1.Controls.Add(Me.NcPanel2)
        Me.NcPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NcPanel1.Location = New System.Drawing.Point(1, 1)
        Me.NcPanel1.Name = "PanelNC1"
        Me.NcPanel1.Padding = New System.Windows.Forms.Padding(10)
        Me.NcPanel1.Size = New System.Drawing.Size(733, 401)
        Me.NcPanel1.TabIndex = 0
        '
        'BlueBorderPanel2
        '
        Me.BlueBorderPanel2.Controls.Add(Me.RichTextBox1)
        Me.BlueBorderPanel2.Location = New System.Drawing.Point(10, 10)
        Me.BlueBorderPanel2.Name = "PanelBlueBorder2"
        Me.BlueBorderPanel2.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel2.Size = New System.Drawing.Size(713, 287)
        Me.BlueBorderPanel2.TabIndex = 3
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Location = New System.Drawing.Point(1, 1)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(711, 285)
        Me.RichTextBox1.TabIndex = 2
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'NcPanel2
        '
        Me.NcPanel2.Controls.Add(Me.LinkLabel1)
        Me.NcPanel2.Controls.Add(Me.SnStatusLabel)
        Me.NcPanel2.Controls.Add(Me.LicenseStatusPictureBox)
        Me.NcPanel2.Controls.Add(Me.LicenseStatusLabel)
        Me.NcPanel2.Controls.Add(Me.Label2)
        Me.NcPanel2.Controls.Add(Me.Label1)
        Me.NcPanel2.Controls.Add(Me.SerialNumberTextBox)
        Me.NcPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.NcPanel2.Location = New System.Drawing.Point(10, 297)
        Me.NcPanel2.Name = "PanelNC2"
        Me.NcPanel2.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.NcPanel2.Size = New System.Drawing.Size(713, 94)
        Me.NcPanel2.TabIndex = 1
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.LinkLabel1.Location = New System.Drawing.Point(540, 3)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(173, 16)
        Me.LinkLabel1.TabIndex = 6
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Why can't I see my license?"
        '
        'SnStatusLabel
        '
        Me.SnStatusLabel.AutoSize = True
        Me.SnStatusLabel.Location = New System.Drawing.Point(418, 35)
        Me.SnStatusLabel.Name = "Label_SNStatus"
        Me.SnStatusLabel.Size = New System.Drawing.Size(224, 16)
        Me.SnStatusLabel.TabIndex = 5
        Me.SnStatusLabel.Text = "نسخه آزمایشی"
        '
        'LicenseStatusPictureBox
        '
        Me.LicenseStatusPictureBox.Image = Global.Charting.ImageResources.License_NotAccepted
        Me.LicenseStatusPictureBox.Location = New System.Drawing.Point(391, 29)
        Me.LicenseStatusPictureBox.Name = "PictureBox_LicenseStatus"
        Me.LicenseStatusPictureBox.Size = New System.Drawing.Size(24, 24)
        Me.LicenseStatusPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LicenseStatusPictureBox.TabIndex = 4
        Me.LicenseStatusPictureBox.TabStop = False
        '
        'LicenseStatusLabel
        '
        Me.LicenseStatusLabel.AutoSize = True
        Me.LicenseStatusLabel.Font = New System.Drawing.Font("Traditional Arabic", 7.6!, System.Drawing.FontStyle.Bold)
        Me.LicenseStatusLabel.Location = New System.Drawing.Point(154, 69)
        Me.LicenseStatusLabel.Name = "Label_LicenseStatus"
        Me.LicenseStatusLabel.Size = New System.Drawing.Size(141, 16)
        Me.LicenseStatusLabel.TabIndex = 3
        Me.LicenseStatusLabel.Text = "Label_LicenseStatus"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(-3, 69)
        Me.Label2.Name = "LabelNC2"
        Me.Label2.Size = New System.Drawing.Size(151, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "وضعیت اعتبار لایسنس"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-3, 35)
        Me.Label1.Name = "LabelNC1"
        Me.Label1.Size = New System.Drawing.Size(148, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "شماره سریال نرم افزار"
        '
        'SerialNumberTextBox
        '
        Me.SerialNumberTextBox.Location = New System.Drawing.Point(157, 29)
        Me.SerialNumberTextBox.Name = "TextBox_SerialNumber"
        Me.SerialNumberTextBox.Size = New System.Drawing.Size(228, 24)
        Me.SerialNumberTextBox.TabIndex = 0
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.Controls.Add(Me.CloseButton)
        Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonsPanel.Location = New System.Drawing.Point(5, 408)
        Me.ButtonsPanel.Name = "Panel_Buttons"
        Me.ButtonsPanel.Size = New System.Drawing.Size(735, 45)
        Me.ButtonsPanel.TabIndex = 121
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CloseButton.Location = New System.Drawing.Point(635, 5)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CloseButton.Name = "Btn_Close"
        Me.CloseButton.Size = New System.Drawing.Size(100, 35)
        Me.CloseButton.TabIndex = 27
        Me.CloseButton.Text = "بستن"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'RegistrationFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(745, 453)
        Me.Controls.Add(Me.FormBackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RegistrationFrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "مجوز دسترسی"
        Me.FormBackPanel.ResumeLayout(False)
        Me.BlueBorderPanel1.ResumeLayout(False)
        Me.NcPanel1.ResumeLayout(False)
        Me.BlueBorderPanel2.ResumeLayout(False)
        Me.NcPanel2.ResumeLayout(False)
        Me.NcPanel2.PerformLayout()
        CType(Me.LicenseStatusPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonsPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormBackPanel As Global.Controls.PanelFormBack
    Friend WithEvents BlueBorderPanel1 As Global.Controls.PanelBlueBorder
    Friend WithEvents NcPanel1 As Global.Controls.PanelNC
    Friend WithEvents ButtonsPanel As System.Windows.Forms.Panel
    Friend WithEvents CloseButton As Global.Controls.ButtonNC
    Friend WithEvents NcPanel2 As Global.Controls.PanelNC
    Friend WithEvents SerialNumberTextBox As Global.Controls.TextBoxNC
    Friend WithEvents Label1 As Global.Controls.LabelNC
    Friend WithEvents LicenseStatusLabel As Global.Controls.LabelNC
    Friend WithEvents Label2 As Global.Controls.LabelNC
    Friend WithEvents LicenseStatusPictureBox As Global.Controls.PictureBoxNC
    Friend WithEvents BlueBorderPanel2 As Global.Controls.PanelBlueBorder
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents SnStatusLabel As Global.Controls.LabelNC
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

End Class
End Namespace
