Imports System.Windows.Forms
Imports System.Drawing

Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MetaDisplayFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MetaDisplayFrm))
        Me.BackPanel = New Global.Controls.PanelFormBack
        Me.ContentPanel = New Global.Controls.PanelNC
        Me.BorderPanel = New Global.Controls.PanelBlueBorder
        Me.ImagePanel = New Global.Controls.PanelNC
        Me.PreviewBox = New Global.Controls.PictureBoxNC
        Me.BottomPanel = New Global.Controls.PanelNC
        Me.CloseButton = New Global.Controls.ButtonNC
        Me.ActualSizeCheckBox = New Global.Controls.CheckBoxNC
        Me.BackPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.BorderPanel.SuspendLayout()
        Me.ImagePanel.SuspendLayout()
        CType(Me.PreviewBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.AutoScroll = True
        Me.BackPanel.Controls.Add(Me.ContentPanel)
        Me.BackPanel.Controls.Add(Me.BottomPanel)
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "PanelFormBack1"
        Me.BackPanel.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.BackPanel.Size = New System.Drawing.Size(551, 500)
        Me.BackPanel.TabIndex = 0
        '
        'ContentPanel
        '
        Me.ContentPanel.AutoScroll = True
        Me.ContentPanel.Controls.Add(Me.BorderPanel)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(5, 5)
        Me.ContentPanel.Name = "PanelNC1"
        Me.ContentPanel.Size = New System.Drawing.Size(541, 450)
        Me.ContentPanel.TabIndex = 2
        '
        'BorderPanel
        '
        Me.BorderPanel.Controls.Add(Me.ImagePanel)
        Me.BorderPanel.Location = New System.Drawing.Point(0, 0)
        Me.BorderPanel.Name = "PanelBlueBorder1"
        Me.BorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BorderPanel.Size = New System.Drawing.Size(541, 450)
        Me.BorderPanel.TabIndex = 2
        '
        'ImagePanel
        '
        Me.ImagePanel.AutoScroll = True
        Me.ImagePanel.BackColor = System.Drawing.Color.White
        Me.ImagePanel.Controls.Add(Me.PreviewBox)
        Me.ImagePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImagePanel.Location = New System.Drawing.Point(1, 1)
        Me.ImagePanel.Name = "PanelNC3"
        Me.ImagePanel.Size = New System.Drawing.Size(539, 448)
        Me.ImagePanel.TabIndex = 2
        '
        'PreviewBox
        '
        Me.PreviewBox.BackColor = System.Drawing.Color.White
        Me.PreviewBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewBox.Location = New System.Drawing.Point(0, 0)
        Me.PreviewBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PreviewBox.Name = "PicBox"
        Me.PreviewBox.Size = New System.Drawing.Size(539, 448)
        Me.PreviewBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PreviewBox.TabIndex = 1
        Me.PreviewBox.TabStop = False
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.CloseButton)
        Me.BottomPanel.Controls.Add(Me.ActualSizeCheckBox)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(5, 455)
        Me.BottomPanel.Name = "PanelNC2"
        Me.BottomPanel.Size = New System.Drawing.Size(541, 45)
        Me.BottomPanel.TabIndex = 0
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(441, 5)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CloseButton.Name = "Btn_Close"
        Me.CloseButton.Size = New System.Drawing.Size(100, 35)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ActualSizeCheckBox
        '
        Me.ActualSizeCheckBox.AutoSize = True
        Me.ActualSizeCheckBox.Location = New System.Drawing.Point(0, 13)
        Me.ActualSizeCheckBox.Margin = New System.Windows.Forms.Padding(5)
        Me.ActualSizeCheckBox.Name = "Check_ExActualSize"
        Me.ActualSizeCheckBox.Size = New System.Drawing.Size(93, 20)
        Me.ActualSizeCheckBox.TabIndex = 2
        Me.ActualSizeCheckBox.Text = "Exact Size"
        Me.ActualSizeCheckBox.UseVisualStyleBackColor = True
        '
        'MetaDisplayFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(551, 500)
        Me.Controls.Add(Me.BackPanel)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MetaDisplayFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "MetafileDisplayFrm"
        Me.BackPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.BorderPanel.ResumeLayout(False)
        Me.ImagePanel.ResumeLayout(False)
        CType(Me.PreviewBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Global.Controls.PanelFormBack
    Friend WithEvents BottomPanel As Global.Controls.PanelNC
    Friend WithEvents PreviewBox As Global.Controls.PictureBoxNC
    Friend WithEvents ActualSizeCheckBox As Global.Controls.CheckBoxNC
    Friend WithEvents CloseButton As Global.Controls.ButtonNC
    Friend WithEvents ContentPanel As Global.Controls.PanelNC
    Friend WithEvents BorderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents ImagePanel As Global.Controls.PanelNC
End Class
End Namespace
