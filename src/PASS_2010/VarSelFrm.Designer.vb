Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VarSelFrm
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
        Me.LabelNC3 = New Global.Controls.LabelNC
        Me.CheckBox_Sorted = New Global.Controls.CheckBoxNC
        Me.RB_9 = New Global.Controls.RadioButtonNC
        Me.RB_8 = New Global.Controls.RadioButtonNC
        Me.RB_7 = New Global.Controls.RadioButtonNC
        Me.RB_6 = New Global.Controls.RadioButtonNC
        Me.RB_5 = New Global.Controls.RadioButtonNC
        Me.RB_4 = New Global.Controls.RadioButtonNC
        Me.RB_3 = New Global.Controls.RadioButtonNC
        Me.RB_2 = New Global.Controls.RadioButtonNC
        Me.RB_1 = New Global.Controls.RadioButtonNC
        Me.ListBox_Vars = New Global.Controls.ListBoxNC
        Me.TextBox_SelVars = New Global.Controls.TextBoxNC
        Me.CheckBox_StoreNumbers = New Global.Controls.CheckBoxNC
        Me.Btn_Clear = New Global.Controls.ButtonNC
        Me.Btn_SelectAll = New Global.Controls.ButtonNC
        Me.PanelFormBack1 = New Global.Controls.PanelFormBack
        Me.PanelBlueBorder1 = New Global.Controls.PanelBlueBorder
        Me.PanelNC1 = New Global.Controls.PanelNC
        Me.HeadingUnderline2 = New Global.Controls.HeadingUnderline
        Me.HeadingUnderline1 = New Global.Controls.HeadingUnderline
        Me.Panel_Buttons = New Global.Controls.PanelNC
        Me.Btn_Cancel = New Global.Controls.ButtonNC
        Me.Btn_OK = New Global.Controls.ButtonNC
        Me.PanelFormBack1.SuspendLayout()
        Me.PanelBlueBorder1.SuspendLayout()
        Me.PanelNC1.SuspendLayout()
        Me.Panel_Buttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelNC3
        '
        Me.LabelNC3.AutoSize = True
        Me.LabelNC3.Location = New System.Drawing.Point(303, 324)
        Me.LabelNC3.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelNC3.Name = "LabelNC3"
        Me.LabelNC3.Size = New System.Drawing.Size(119, 16)
        Me.LabelNC3.TabIndex = 45
        Me.LabelNC3.Text = "Numbers Only"
        '
        'CheckBox_Sorted
        '
        Me.CheckBox_Sorted.AutoSize = True
        Me.CheckBox_Sorted.Location = New System.Drawing.Point(432, 323)
        Me.CheckBox_Sorted.Margin = New System.Windows.Forms.Padding(5)
        Me.CheckBox_Sorted.Name = "CheckBox_Sorted"
        Me.CheckBox_Sorted.Size = New System.Drawing.Size(68, 20)
        Me.CheckBox_Sorted.TabIndex = 10
        Me.CheckBox_Sorted.Text = "Sorted"
        Me.CheckBox_Sorted.UseVisualStyleBackColor = True
        '
        'RB_9
        '
        Me.RB_9.AutoSize = True
        Me.RB_9.Location = New System.Drawing.Point(191, 324)
        Me.RB_9.Name = "RB_9"
        Me.RB_9.Size = New System.Drawing.Size(17, 16)
        Me.RB_9.TabIndex = 9
        Me.RB_9.TabStop = True
        Me.RB_9.Tag = "9"
        Me.RB_9.UseVisualStyleBackColor = True
        '
        'RB_8
        '
        Me.RB_8.AutoSize = True
        Me.RB_8.Location = New System.Drawing.Point(169, 324)
        Me.RB_8.Name = "RB_8"
        Me.RB_8.Size = New System.Drawing.Size(17, 16)
        Me.RB_8.TabIndex = 8
        Me.RB_8.TabStop = True
        Me.RB_8.Tag = "9"
        Me.RB_8.UseVisualStyleBackColor = True
        '
        'RB_7
        '
        Me.RB_7.AutoSize = True
        Me.RB_7.Location = New System.Drawing.Point(147, 324)
        Me.RB_7.Name = "RB_7"
        Me.RB_7.Size = New System.Drawing.Size(17, 16)
        Me.RB_7.TabIndex = 7
        Me.RB_7.TabStop = True
        Me.RB_7.Tag = "9"
        Me.RB_7.UseVisualStyleBackColor = True
        '
        'RB_6
        '
        Me.RB_6.AutoSize = True
        Me.RB_6.Location = New System.Drawing.Point(125, 324)
        Me.RB_6.Name = "RB_6"
        Me.RB_6.Size = New System.Drawing.Size(17, 16)
        Me.RB_6.TabIndex = 6
        Me.RB_6.TabStop = True
        Me.RB_6.Tag = "9"
        Me.RB_6.UseVisualStyleBackColor = True
        '
        'RB_5
        '
        Me.RB_5.AutoSize = True
        Me.RB_5.Location = New System.Drawing.Point(103, 324)
        Me.RB_5.Name = "RB_5"
        Me.RB_5.Size = New System.Drawing.Size(17, 16)
        Me.RB_5.TabIndex = 5
        Me.RB_5.TabStop = True
        Me.RB_5.Tag = "9"
        Me.RB_5.UseVisualStyleBackColor = True
        '
        'RB_4
        '
        Me.RB_4.AutoSize = True
        Me.RB_4.Location = New System.Drawing.Point(81, 324)
        Me.RB_4.Name = "RB_4"
        Me.RB_4.Size = New System.Drawing.Size(17, 16)
        Me.RB_4.TabIndex = 4
        Me.RB_4.TabStop = True
        Me.RB_4.Tag = "9"
        Me.RB_4.UseVisualStyleBackColor = True
        '
        'RB_3
        '
        Me.RB_3.AutoSize = True
        Me.RB_3.Location = New System.Drawing.Point(59, 324)
        Me.RB_3.Name = "RB_3"
        Me.RB_3.Size = New System.Drawing.Size(17, 16)
        Me.RB_3.TabIndex = 3
        Me.RB_3.TabStop = True
        Me.RB_3.Tag = "9"
        Me.RB_3.UseVisualStyleBackColor = True
        '
        'RB_2
        '
        Me.RB_2.AutoSize = True
        Me.RB_2.Location = New System.Drawing.Point(37, 324)
        Me.RB_2.Name = "RB_2"
        Me.RB_2.Size = New System.Drawing.Size(17, 16)
        Me.RB_2.TabIndex = 2
        Me.RB_2.TabStop = True
        Me.RB_2.Tag = "9"
        Me.RB_2.UseVisualStyleBackColor = True
        '
        'RB_1
        '
        Me.RB_1.AutoSize = True
        Me.RB_1.Location = New System.Drawing.Point(15, 324)
        Me.RB_1.Name = "RB_1"
        Me.RB_1.Size = New System.Drawing.Size(17, 16)
        Me.RB_1.TabIndex = 1
        Me.RB_1.TabStop = True
        Me.RB_1.Tag = "9"
        Me.RB_1.UseVisualStyleBackColor = True
        '
        'ListBox_Vars
        '
        Me.ListBox_Vars.FormattingEnabled = True
        Me.ListBox_Vars.ItemHeight = 16
        Me.ListBox_Vars.Location = New System.Drawing.Point(15, 42)
        Me.ListBox_Vars.MultiColumn = True
        Me.ListBox_Vars.Name = "ListBox_Vars"
        Me.ListBox_Vars.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox_Vars.Size = New System.Drawing.Size(478, 276)
        Me.ListBox_Vars.TabIndex = 0
        Me.ListBox_Vars.Tag = "A"
        '
        'TextBox_SelVars
        '
        Me.TextBox_SelVars.Location = New System.Drawing.Point(15, 385)
        Me.TextBox_SelVars.Multiline = True
        Me.TextBox_SelVars.Name = "TextBox_SelVars"
        Me.TextBox_SelVars.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_SelVars.Size = New System.Drawing.Size(478, 68)
        Me.TextBox_SelVars.TabIndex = 11
        Me.TextBox_SelVars.Tag = "B"
        '
        'CheckBox_StoreNumbers
        '
        Me.CheckBox_StoreNumbers.AutoSize = True
        Me.CheckBox_StoreNumbers.Location = New System.Drawing.Point(367, 459)
        Me.CheckBox_StoreNumbers.Name = "CheckBox_StoreNumbers"
        Me.CheckBox_StoreNumbers.Size = New System.Drawing.Size(133, 20)
        Me.CheckBox_StoreNumbers.TabIndex = 14
        Me.CheckBox_StoreNumbers.Tag = "G"
        Me.CheckBox_StoreNumbers.Text = "Store Numbers"
        Me.CheckBox_StoreNumbers.UseVisualStyleBackColor = True
        '
        'Btn_Clear
        '
        Me.Btn_Clear.Location = New System.Drawing.Point(120, 459)
        Me.Btn_Clear.Name = "Btn_Clear"
        Me.Btn_Clear.Size = New System.Drawing.Size(100, 35)
        Me.Btn_Clear.TabIndex = 13
        Me.Btn_Clear.Tag = "2"
        Me.Btn_Clear.Text = "Clear Textbox"
        Me.Btn_Clear.UseVisualStyleBackColor = True
        '
        'Btn_SelectAll
        '
        Me.Btn_SelectAll.Location = New System.Drawing.Point(14, 459)
        Me.Btn_SelectAll.Name = "Btn_SelectAll"
        Me.Btn_SelectAll.Size = New System.Drawing.Size(100, 35)
        Me.Btn_SelectAll.TabIndex = 12
        Me.Btn_SelectAll.Tag = "1"
        Me.Btn_SelectAll.Text = "Select All"
        Me.Btn_SelectAll.UseVisualStyleBackColor = True
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.PanelBlueBorder1)
        Me.PanelFormBack1.Controls.Add(Me.Panel_Buttons)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(520, 562)
        Me.PanelFormBack1.TabIndex = 16
        '
        'PanelBlueBorder1
        '
        Me.PanelBlueBorder1.Controls.Add(Me.PanelNC1)
        Me.PanelBlueBorder1.Location = New System.Drawing.Point(5, 5)
        Me.PanelBlueBorder1.Name = "PanelBlueBorder1"
        Me.PanelBlueBorder1.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder1.Size = New System.Drawing.Size(510, 512)
        Me.PanelBlueBorder1.TabIndex = 123
        '
        'PanelNC1
        '
        Me.PanelNC1.BackColor = System.Drawing.Color.White
        Me.PanelNC1.Controls.Add(Me.TextBox_SelVars)
        Me.PanelNC1.Controls.Add(Me.CheckBox_StoreNumbers)
        Me.PanelNC1.Controls.Add(Me.HeadingUnderline2)
        Me.PanelNC1.Controls.Add(Me.Btn_Clear)
        Me.PanelNC1.Controls.Add(Me.Btn_SelectAll)
        Me.PanelNC1.Controls.Add(Me.LabelNC3)
        Me.PanelNC1.Controls.Add(Me.HeadingUnderline1)
        Me.PanelNC1.Controls.Add(Me.CheckBox_Sorted)
        Me.PanelNC1.Controls.Add(Me.RB_9)
        Me.PanelNC1.Controls.Add(Me.RB_8)
        Me.PanelNC1.Controls.Add(Me.RB_7)
        Me.PanelNC1.Controls.Add(Me.RB_1)
        Me.PanelNC1.Controls.Add(Me.RB_6)
        Me.PanelNC1.Controls.Add(Me.RB_2)
        Me.PanelNC1.Controls.Add(Me.RB_5)
        Me.PanelNC1.Controls.Add(Me.RB_3)
        Me.PanelNC1.Controls.Add(Me.RB_4)
        Me.PanelNC1.Controls.Add(Me.ListBox_Vars)
        Me.PanelNC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC1.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC1.Name = "PanelNC1"
        Me.PanelNC1.Size = New System.Drawing.Size(508, 510)
        Me.PanelNC1.TabIndex = 0
        '
        'HeadingUnderline2
        '
        Me.HeadingUnderline2.LabelText = "Selected Variables:"
        Me.HeadingUnderline2.Location = New System.Drawing.Point(15, 358)
        Me.HeadingUnderline2.Name = "HeadingUnderline2"
        Me.HeadingUnderline2.Size = New System.Drawing.Size(478, 21)
        Me.HeadingUnderline2.TabIndex = 46
        '
        'HeadingUnderline1
        '
        Me.HeadingUnderline1.LabelText = "Available Variables:"
        Me.HeadingUnderline1.Location = New System.Drawing.Point(15, 15)
        Me.HeadingUnderline1.Name = "HeadingUnderline1"
        Me.HeadingUnderline1.Size = New System.Drawing.Size(478, 21)
        Me.HeadingUnderline1.TabIndex = 60
        '
        'Panel_Buttons
        '
        Me.Panel_Buttons.Controls.Add(Me.Btn_Cancel)
        Me.Panel_Buttons.Controls.Add(Me.Btn_OK)
        Me.Panel_Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Buttons.Location = New System.Drawing.Point(5, 517)
        Me.Panel_Buttons.Name = "Panel_Buttons"
        Me.Panel_Buttons.Size = New System.Drawing.Size(510, 45)
        Me.Panel_Buttons.TabIndex = 122
        '
        'Btn_Cancel
        '
        Me.Btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Cancel.Location = New System.Drawing.Point(410, 5)
        Me.Btn_Cancel.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_Cancel.Name = "Btn_Cancel"
        Me.Btn_Cancel.Size = New System.Drawing.Size(100, 35)
        Me.Btn_Cancel.TabIndex = 28
        Me.Btn_Cancel.Text = "Cancel"
        Me.Btn_Cancel.UseVisualStyleBackColor = True
        '
        'Btn_OK
        '
        Me.Btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Btn_OK.Location = New System.Drawing.Point(304, 5)
        Me.Btn_OK.Margin = New System.Windows.Forms.Padding(5)
        Me.Btn_OK.Name = "Btn_OK"
        Me.Btn_OK.Size = New System.Drawing.Size(100, 35)
        Me.Btn_OK.TabIndex = 27
        Me.Btn_OK.Text = "OK"
        Me.Btn_OK.UseVisualStyleBackColor = True
        '
        'VarSelFrm
        '
        Me.AcceptButton = Me.Btn_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Btn_Cancel
        Me.ClientSize = New System.Drawing.Size(520, 562)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VarSelFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Select Variables Form"
        Me.PanelFormBack1.ResumeLayout(False)
        Me.PanelBlueBorder1.ResumeLayout(False)
        Me.PanelNC1.ResumeLayout(False)
        Me.PanelNC1.PerformLayout()
        Me.Panel_Buttons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RB_1 As Global.Controls.RadioButtonNC
    Friend WithEvents ListBox_Vars As Global.Controls.ListBoxNC
    Friend WithEvents RB_2 As Global.Controls.RadioButtonNC
    Friend WithEvents RB_9 As Global.Controls.RadioButtonNC
    Friend WithEvents RB_8 As Global.Controls.RadioButtonNC
    Friend WithEvents RB_7 As Global.Controls.RadioButtonNC
    Friend WithEvents RB_6 As Global.Controls.RadioButtonNC
    Friend WithEvents RB_5 As Global.Controls.RadioButtonNC
    Friend WithEvents RB_4 As Global.Controls.RadioButtonNC
    Friend WithEvents RB_3 As Global.Controls.RadioButtonNC
    Friend WithEvents Btn_SelectAll As Global.Controls.ButtonNC
    Friend WithEvents Btn_Clear As Global.Controls.ButtonNC
    Friend WithEvents CheckBox_StoreNumbers As Global.Controls.CheckBoxNC
    Public WithEvents TextBox_SelVars As Global.Controls.TextBoxNC
    Friend WithEvents LabelNC3 As Global.Controls.LabelNC
    Friend WithEvents CheckBox_Sorted As Global.Controls.CheckBoxNC
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents Panel_Buttons As Global.Controls.PanelNC
    Friend WithEvents Btn_Cancel As Global.Controls.ButtonNC
    Friend WithEvents Btn_OK As Global.Controls.ButtonNC
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents HeadingUnderline1 As Global.Controls.HeadingUnderline
    Friend WithEvents HeadingUnderline2 As Global.Controls.HeadingUnderline

End Class
End Namespace
