Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextFormatFrm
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
        Me.ColorLabel = New Global.Controls.LabelNC
        Me.SizeLabel = New Global.Controls.LabelNC
        Me.FontComboBox = New System.Windows.Forms.ComboBox
        Me.FontFamilyLabel = New Global.Controls.LabelNC
        Me.ColorButton = New Global.Controls.SplitButton
        Me.PreviewLabel = New Global.Controls.LabelNC
        Me.SizeSpin = New Global.Controls.SpinBoxNC
        Me.OuterPanel = New Global.Controls.PanelFormBack
        Me.BlueBorderPanel1 = New Global.Controls.PanelBlueBorder
        Me.MainBodyPanel = New Global.Controls.PanelNC
        Me.TransparencyPanel = New System.Windows.Forms.Panel
        Me.HeadingUnderline1 = New Global.Controls.HeadingUnderline
        Me.TransparencyLabel = New Global.Controls.LabelNC
        Me.TransparencySpin = New Global.Controls.SpinBoxNC
        Me.FontPanel = New System.Windows.Forms.Panel
        Me.HeadingUnderline50 = New Global.Controls.HeadingUnderline
        Me.BoldCheck = New Global.Controls.CheckBoxNC
        Me.StyleLabel = New Global.Controls.LabelNC
        Me.UnderlineCheck = New Global.Controls.CheckBoxNC
        Me.ItalicCheck = New Global.Controls.CheckBoxNC
        Me.RightPanel = New Global.Controls.PanelNC
        Me.RightNoteLabel1 = New Global.Controls.LabelNC
        Me.RightNoteLabel2 = New Global.Controls.LabelNC
        Me.BlueBorderPanel3 = New Global.Controls.PanelBlueBorder
        Me.InnerPanel3 = New Global.Controls.PanelNC
        Me.ShadowLabel = New Global.Controls.LabelNC
        Me.BlueBorderPanel2 = New Global.Controls.PanelBlueBorder
        Me.InnerPanel2 = New Global.Controls.PanelNC
        Me.BottomPanel = New Global.Controls.PanelFormBack
        Me.CancelButton = New Global.Controls.ButtonNC
        Me.OkButton = New Global.Controls.ButtonNC
        CType(Me.SizeSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OuterPanel.SuspendLayout()
        Me.BlueBorderPanel1.SuspendLayout()
        Me.MainBodyPanel.SuspendLayout()
        Me.TransparencyPanel.SuspendLayout()
        CType(Me.TransparencySpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FontPanel.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.BlueBorderPanel3.SuspendLayout()
        Me.InnerPanel3.SuspendLayout()
        Me.BlueBorderPanel2.SuspendLayout()
        Me.InnerPanel2.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ColorLabel
        '
        Me.ColorLabel.AutoSize = True
        Me.ColorLabel.Location = New System.Drawing.Point(7, 43)
        Me.ColorLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.ColorLabel.Name = "Label1"
        Me.ColorLabel.Size = New System.Drawing.Size(43, 16)
        Me.ColorLabel.TabIndex = 1
        Me.ColorLabel.Text = "Color:"
        '
        'SizeLabel
        '
        Me.SizeLabel.AutoSize = True
        Me.SizeLabel.Location = New System.Drawing.Point(7, 83)
        Me.SizeLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.SizeLabel.Name = "Label2"
        Me.SizeLabel.Size = New System.Drawing.Size(37, 16)
        Me.SizeLabel.TabIndex = 3
        Me.SizeLabel.Text = "Size:"
        '
        'FontComboBox
        '
        Me.FontComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.FontComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.FontComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontComboBox.FormattingEnabled = True
        Me.FontComboBox.Location = New System.Drawing.Point(70, 120)
        Me.FontComboBox.Name = "Combo_FontStyle"
        Me.FontComboBox.Size = New System.Drawing.Size(253, 24)
        Me.FontComboBox.TabIndex = 6
        '
        'FontFamilyLabel
        '
        Me.FontFamilyLabel.AutoSize = True
        Me.FontFamilyLabel.Location = New System.Drawing.Point(7, 123)
        Me.FontFamilyLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.FontFamilyLabel.Name = "Label3"
        Me.FontFamilyLabel.Size = New System.Drawing.Size(46, 16)
        Me.FontFamilyLabel.TabIndex = 5
        Me.FontFamilyLabel.Text = "Style:"
        '
        'ColorButton
        '
        Me.ColorButton.ButtonCount = 36
        Me.ColorButton.ButtonHeight = 30
        Me.ColorButton.ButtonTextColor = System.Drawing.Color.Red
        Me.ColorButton.ButtonTextFont = New System.Drawing.Font("Corbel", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ColorButton.ButtonWidth = 30
        Me.ColorButton.ColumnCount = 9
        Me.ColorButton.CustomButtonHeight = 30
        Me.ColorButton.CustomButtonShow = True
        Me.ColorButton.Location = New System.Drawing.Point(69, 33)
        Me.ColorButton.Margin = New System.Windows.Forms.Padding(5)
        Me.ColorButton.Name = "Btn_Color"
        Me.ColorButton.Padding = New System.Windows.Forms.Padding(4)
        Me.ColorButton.popupHelper = Nothing
        Me.ColorButton.SeparatorColor = System.Drawing.Color.Black
        Me.ColorButton.SeparatorHeight = 2
        Me.ColorButton.Size = New System.Drawing.Size(56, 36)
        Me.ColorButton.TabIndex = 2
        Me.ColorButton.UseVisualStyleBackColor = True
        '
        'PreviewLabel
        '
        Me.PreviewLabel.AutoSize = True
        Me.PreviewLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewLabel.Location = New System.Drawing.Point(33, 30)
        Me.PreviewLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.PreviewLabel.Name = "TextLabel"
        Me.PreviewLabel.Size = New System.Drawing.Size(100, 29)
        Me.PreviewLabel.TabIndex = 261
        Me.PreviewLabel.Text = "Text"
        Me.PreviewLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SizeSpin
        '
        Me.SizeSpin.Location = New System.Drawing.Point(70, 81)
        Me.SizeSpin.Margin = New System.Windows.Forms.Padding(5)
        Me.SizeSpin.Maximum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.SizeSpin.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.SizeSpin.Name = "Spin_FontSize"
        Me.SizeSpin.Size = New System.Drawing.Size(44, 24)
        Me.SizeSpin.TabIndex = 4
        Me.SizeSpin.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'OuterPanel
        '
        Me.OuterPanel.Controls.Add(Me.BlueBorderPanel1)
        Me.OuterPanel.Controls.Add(Me.RightPanel)
        Me.OuterPanel.Controls.Add(Me.BottomPanel)
        Me.OuterPanel.Location = New System.Drawing.Point(0, 0)
        Me.OuterPanel.Name = "PanelFormBack1"
        Me.OuterPanel.Padding = New System.Windows.Forms.Padding(5, 5, 0, 0)
        Me.OuterPanel.Size = New System.Drawing.Size(540, 396)
        Me.OuterPanel.TabIndex = 0
        '
        'BlueBorderPanel1
        '
        Me.BlueBorderPanel1.Controls.Add(Me.MainBodyPanel)
        Me.BlueBorderPanel1.Location = New System.Drawing.Point(5, 5)
        Me.BlueBorderPanel1.Name = "PanelBlueBorder1"
        Me.BlueBorderPanel1.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel1.Size = New System.Drawing.Size(357, 346)
        Me.BlueBorderPanel1.TabIndex = 0
        '
        'MainBodyPanel
        '
        Me.MainBodyPanel.BackColor = System.Drawing.Color.White
        Me.MainBodyPanel.Controls.Add(Me.TransparencyPanel)
        Me.MainBodyPanel.Controls.Add(Me.FontPanel)
        Me.MainBodyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainBodyPanel.Location = New System.Drawing.Point(1, 1)
        Me.MainBodyPanel.Name = "PanelNC1"
        Me.MainBodyPanel.Padding = New System.Windows.Forms.Padding(10)
        Me.MainBodyPanel.Size = New System.Drawing.Size(355, 344)
        Me.MainBodyPanel.TabIndex = 1
        '
        'TransparencyPanel
        '
        Me.TransparencyPanel.Controls.Add(Me.HeadingUnderline1)
        Me.TransparencyPanel.Controls.Add(Me.TransparencyLabel)
        Me.TransparencyPanel.Controls.Add(Me.TransparencySpin)
        Me.TransparencyPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TransparencyPanel.Location = New System.Drawing.Point(10, 261)
        Me.TransparencyPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.TransparencyPanel.Name = "Panel1"
        Me.TransparencyPanel.Size = New System.Drawing.Size(335, 68)
        Me.TransparencyPanel.TabIndex = 2
        '
        'HeadingUnderline1
        '
        Me.HeadingUnderline1.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline1.LabelText = "Text Effects"
        Me.HeadingUnderline1.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline1.Name = "HeadingUnderline1"
        Me.HeadingUnderline1.Size = New System.Drawing.Size(335, 21)
        Me.HeadingUnderline1.TabIndex = 140
        '
        'TransparencyLabel
        '
        Me.TransparencyLabel.AutoSize = True
        Me.TransparencyLabel.Location = New System.Drawing.Point(7, 37)
        Me.TransparencyLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.TransparencyLabel.Name = "LabelNC5"
        Me.TransparencyLabel.Size = New System.Drawing.Size(45, 16)
        Me.TransparencyLabel.TabIndex = 1
        Me.TransparencyLabel.Text = "Fade:"
        '
        'TransparencySpin
        '
        Me.TransparencySpin.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.TransparencySpin.Location = New System.Drawing.Point(70, 35)
        Me.TransparencySpin.Margin = New System.Windows.Forms.Padding(5)
        Me.TransparencySpin.Name = "Spin_Transparency"
        Me.TransparencySpin.Size = New System.Drawing.Size(44, 24)
        Me.TransparencySpin.TabIndex = 2
        Me.TransparencySpin.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'FontPanel
        '
        Me.FontPanel.Controls.Add(Me.HeadingUnderline50)
        Me.FontPanel.Controls.Add(Me.ColorLabel)
        Me.FontPanel.Controls.Add(Me.ColorButton)
        Me.FontPanel.Controls.Add(Me.BoldCheck)
        Me.FontPanel.Controls.Add(Me.FontFamilyLabel)
        Me.FontPanel.Controls.Add(Me.StyleLabel)
        Me.FontPanel.Controls.Add(Me.UnderlineCheck)
        Me.FontPanel.Controls.Add(Me.SizeLabel)
        Me.FontPanel.Controls.Add(Me.SizeSpin)
        Me.FontPanel.Controls.Add(Me.FontComboBox)
        Me.FontPanel.Controls.Add(Me.ItalicCheck)
        Me.FontPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FontPanel.Location = New System.Drawing.Point(10, 10)
        Me.FontPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FontPanel.Name = "Panel7"
        Me.FontPanel.Size = New System.Drawing.Size(335, 251)
        Me.FontPanel.TabIndex = 1
        '
        'HeadingUnderline50
        '
        Me.HeadingUnderline50.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadingUnderline50.LabelText = "Text"
        Me.HeadingUnderline50.Location = New System.Drawing.Point(0, 0)
        Me.HeadingUnderline50.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HeadingUnderline50.Name = "HeadingUnderline50"
        Me.HeadingUnderline50.Size = New System.Drawing.Size(335, 21)
        Me.HeadingUnderline50.TabIndex = 140
        '
        'BoldCheck
        '
        Me.BoldCheck.AutoSize = True
        Me.BoldCheck.Location = New System.Drawing.Point(70, 158)
        Me.BoldCheck.Margin = New System.Windows.Forms.Padding(5)
        Me.BoldCheck.Name = "Check_Underline"
        Me.BoldCheck.Size = New System.Drawing.Size(54, 20)
        Me.BoldCheck.TabIndex = 8
        Me.BoldCheck.Text = "Lines"
        Me.BoldCheck.UseVisualStyleBackColor = True
        '
        'StyleLabel
        '
        Me.StyleLabel.AutoSize = True
        Me.StyleLabel.Location = New System.Drawing.Point(7, 159)
        Me.StyleLabel.Margin = New System.Windows.Forms.Padding(5)
        Me.StyleLabel.Name = "Label4"
        Me.StyleLabel.Size = New System.Drawing.Size(41, 16)
        Me.StyleLabel.TabIndex = 7
        Me.StyleLabel.Text = "Fade:"
        '
        'UnderlineCheck
        '
        Me.UnderlineCheck.AutoSize = True
        Me.UnderlineCheck.Location = New System.Drawing.Point(70, 212)
        Me.UnderlineCheck.Margin = New System.Windows.Forms.Padding(5)
        Me.UnderlineCheck.Name = "Check_Italic"
        Me.UnderlineCheck.Size = New System.Drawing.Size(84, 20)
        Me.UnderlineCheck.TabIndex = 10
        Me.UnderlineCheck.Text = "Underline"
        Me.UnderlineCheck.UseVisualStyleBackColor = True
        '
        'ItalicCheck
        '
        Me.ItalicCheck.AutoSize = True
        Me.ItalicCheck.Location = New System.Drawing.Point(70, 185)
        Me.ItalicCheck.Margin = New System.Windows.Forms.Padding(5)
        Me.ItalicCheck.Name = "Check_Bold"
        Me.ItalicCheck.Size = New System.Drawing.Size(57, 20)
        Me.ItalicCheck.TabIndex = 9
        Me.ItalicCheck.Text = "Bold"
        Me.ItalicCheck.UseVisualStyleBackColor = True
        '
        'RightPanel
        '
        Me.RightPanel.Controls.Add(Me.RightNoteLabel1)
        Me.RightPanel.Controls.Add(Me.RightNoteLabel2)
        Me.RightPanel.Controls.Add(Me.BlueBorderPanel3)
        Me.RightPanel.Controls.Add(Me.BlueBorderPanel2)
        Me.RightPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightPanel.Location = New System.Drawing.Point(362, 5)
        Me.RightPanel.Name = "PanelNC4"
        Me.RightPanel.Size = New System.Drawing.Size(178, 346)
        Me.RightPanel.TabIndex = 0
        '
        'RightNoteLabel1
        '
        Me.RightNoteLabel1.Location = New System.Drawing.Point(6, 222)
        Me.RightNoteLabel1.Margin = New System.Windows.Forms.Padding(5)
        Me.RightNoteLabel1.Name = "LabelNC1"
        Me.RightNoteLabel1.Size = New System.Drawing.Size(167, 16)
        Me.RightNoteLabel1.TabIndex = 549
        Me.RightNoteLabel1.Text = "Click to select Background"
        Me.RightNoteLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RightNoteLabel2
        '
        Me.RightNoteLabel2.Location = New System.Drawing.Point(6, 0)
        Me.RightNoteLabel2.Margin = New System.Windows.Forms.Padding(5)
        Me.RightNoteLabel2.Name = "Label5"
        Me.RightNoteLabel2.Size = New System.Drawing.Size(166, 19)
        Me.RightNoteLabel2.TabIndex = 548
        Me.RightNoteLabel2.Text = "Click to select Text Color"
        Me.RightNoteLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BlueBorderPanel3
        '
        Me.BlueBorderPanel3.Controls.Add(Me.InnerPanel3)
        Me.BlueBorderPanel3.Dock = System.Windows.Forms.DockStyle.None
        Me.BlueBorderPanel3.Location = New System.Drawing.Point(6, 123)
        Me.BlueBorderPanel3.Name = "PanelBlueBorder2"
        Me.BlueBorderPanel3.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel3.Size = New System.Drawing.Size(167, 92)
        Me.BlueBorderPanel3.TabIndex = 533
        '
        'InnerPanel3
        '
        Me.InnerPanel3.BackColor = System.Drawing.Color.White
        Me.InnerPanel3.Controls.Add(Me.ShadowLabel)
        Me.InnerPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InnerPanel3.Location = New System.Drawing.Point(1, 1)
        Me.InnerPanel3.Name = "PanelNC2"
        Me.InnerPanel3.Size = New System.Drawing.Size(165, 90)
        Me.InnerPanel3.TabIndex = 1
        '
        'ShadowLabel
        '
        Me.ShadowLabel.AutoSize = True
        Me.ShadowLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShadowLabel.Location = New System.Drawing.Point(32, 29)
        Me.ShadowLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.ShadowLabel.Name = "LabelNC2"
        Me.ShadowLabel.Size = New System.Drawing.Size(100, 29)
        Me.ShadowLabel.TabIndex = 262
        Me.ShadowLabel.Text = "Text"
        Me.ShadowLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BlueBorderPanel2
        '
        Me.BlueBorderPanel2.Controls.Add(Me.InnerPanel2)
        Me.BlueBorderPanel2.Dock = System.Windows.Forms.DockStyle.None
        Me.BlueBorderPanel2.Location = New System.Drawing.Point(6, 25)
        Me.BlueBorderPanel2.Name = "PanelBlueBorder3"
        Me.BlueBorderPanel2.Padding = New System.Windows.Forms.Padding(1)
        Me.BlueBorderPanel2.Size = New System.Drawing.Size(167, 92)
        Me.BlueBorderPanel2.TabIndex = 532
        '
        'InnerPanel2
        '
        Me.InnerPanel2.BackColor = System.Drawing.Color.White
        Me.InnerPanel2.Controls.Add(Me.PreviewLabel)
        Me.InnerPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InnerPanel2.Location = New System.Drawing.Point(1, 1)
        Me.InnerPanel2.Name = "PanelNC3"
        Me.InnerPanel2.Size = New System.Drawing.Size(165, 90)
        Me.InnerPanel2.TabIndex = 0
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.CancelButton)
        Me.BottomPanel.Controls.Add(Me.OkButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(5, 351)
        Me.BottomPanel.Name = "PanelFormBack2"
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.BottomPanel.Size = New System.Drawing.Size(535, 45)
        Me.BottomPanel.TabIndex = 2
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(430, 5)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(5)
        Me.CancelButton.Name = "Btn_Cancel"
        Me.CancelButton.Size = New System.Drawing.Size(100, 35)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(325, 5)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(5)
        Me.OkButton.Name = "Btn_OK"
        Me.OkButton.Size = New System.Drawing.Size(100, 35)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'TextFormatFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(540, 396)
        Me.Controls.Add(Me.OuterPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TextFormatFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Format Text"
        CType(Me.SizeSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OuterPanel.ResumeLayout(False)
        Me.BlueBorderPanel1.ResumeLayout(False)
        Me.MainBodyPanel.ResumeLayout(False)
        Me.TransparencyPanel.ResumeLayout(False)
        Me.TransparencyPanel.PerformLayout()
        CType(Me.TransparencySpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FontPanel.ResumeLayout(False)
        Me.FontPanel.PerformLayout()
        Me.RightPanel.ResumeLayout(False)
        Me.BlueBorderPanel3.ResumeLayout(False)
        Me.InnerPanel3.ResumeLayout(False)
        Me.InnerPanel3.PerformLayout()
        Me.BlueBorderPanel2.ResumeLayout(False)
        Me.InnerPanel2.ResumeLayout(False)
        Me.InnerPanel2.PerformLayout()
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ColorLabel As Global.Controls.LabelNC
    Friend WithEvents SizeLabel As Global.Controls.LabelNC
    Friend WithEvents FontComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FontFamilyLabel As Global.Controls.LabelNC
    Friend WithEvents PreviewLabel As Global.Controls.LabelNC
    Friend WithEvents SizeSpin As Global.Controls.SpinBoxNC
    Friend WithEvents ColorButton As Global.Controls.SplitButton
    Friend WithEvents OuterPanel As Global.Controls.PanelFormBack
    Friend WithEvents BlueBorderPanel1 As Global.Controls.PanelBlueBorder
    Friend WithEvents BottomPanel As Global.Controls.PanelFormBack
    Friend Shadows WithEvents CancelButton As Global.Controls.ButtonNC
    Friend WithEvents OkButton As Global.Controls.ButtonNC
    Friend WithEvents RightPanel As Global.Controls.PanelNC
    Friend WithEvents RightNoteLabel1 As Global.Controls.LabelNC
    Friend WithEvents RightNoteLabel2 As Global.Controls.LabelNC
    Friend WithEvents BlueBorderPanel3 As Global.Controls.PanelBlueBorder
    Friend WithEvents BlueBorderPanel2 As Global.Controls.PanelBlueBorder
    Friend WithEvents InnerPanel3 As Global.Controls.PanelNC
    Friend WithEvents InnerPanel2 As Global.Controls.PanelNC
    Friend WithEvents ShadowLabel As Global.Controls.LabelNC
    Friend WithEvents ItalicCheck As Global.Controls.CheckBoxNC
    Friend WithEvents UnderlineCheck As Global.Controls.CheckBoxNC
    Friend WithEvents BoldCheck As Global.Controls.CheckBoxNC
    Friend WithEvents StyleLabel As Global.Controls.LabelNC
    Friend WithEvents MainBodyPanel As Global.Controls.PanelNC
    Friend WithEvents TransparencyLabel As Global.Controls.LabelNC
    Friend WithEvents TransparencySpin As Global.Controls.SpinBoxNC
    Friend WithEvents FontPanel As System.Windows.Forms.Panel
    Friend WithEvents HeadingUnderline50 As Global.Controls.HeadingUnderline
    Friend WithEvents TransparencyPanel As System.Windows.Forms.Panel
    Friend WithEvents HeadingUnderline1 As Global.Controls.HeadingUnderline
End Class
End Namespace
