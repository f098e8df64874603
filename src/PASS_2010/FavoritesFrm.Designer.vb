Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FavoritesFrm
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
        Me.FavoritesListBox = New System.Windows.Forms.ListBox()
        Me.MoveUpButton = New System.Windows.Forms.Button()
        Me.MoveDownButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PanelBlueBorder2 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC7 = New Global.Controls.PanelNC()
        Me.PanelNC8 = New Global.Controls.PanelNC()
        Me.LabelNC1 = New Global.Controls.LabelNC()
        Me.PanelNC4 = New Global.Controls.PanelNC()
        Me.PanelBlueBorder3 = New Global.Controls.PanelBlueBorder()
        Me.PanelNC5 = New Global.Controls.PanelNC()
        Me.ProcedureListBox = New System.Windows.Forms.ListBox()
        Me.PanelNC9 = New Global.Controls.PanelNC()
        Me.AddtoFavsBtn = New System.Windows.Forms.Button()
        Me.LabelNC2 = New Global.Controls.LabelNC()
        Me.PanelFormBack1 = New Global.Controls.PanelFormBack()
        Me.PanelNC2 = New Global.Controls.PanelNC()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.PanelBlueBorder2.SuspendLayout()
        Me.PanelNC7.SuspendLayout()
        Me.PanelNC8.SuspendLayout()
        Me.PanelNC4.SuspendLayout()
        Me.PanelBlueBorder3.SuspendLayout()
        Me.PanelNC5.SuspendLayout()
        Me.PanelNC9.SuspendLayout()
        Me.PanelFormBack1.SuspendLayout()
        Me.PanelNC2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FavoritesListBox
        '
        Me.FavoritesListBox.BackColor = System.Drawing.Color.White
        Me.FavoritesListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FavoritesListBox.Font = New System.Drawing.Font("Arial", 7.6!)
        Me.FavoritesListBox.ForeColor = System.Drawing.Color.Black
        Me.FavoritesListBox.FormattingEnabled = True
        Me.FavoritesListBox.HorizontalScrollbar = True
        Me.FavoritesListBox.IntegralHeight = False
        Me.FavoritesListBox.ItemHeight = 16
        Me.FavoritesListBox.Location = New System.Drawing.Point(10, 29)
        Me.FavoritesListBox.Margin = New System.Windows.Forms.Padding(0)
        Me.FavoritesListBox.Name = "FavoritesListBox"
        Me.FavoritesListBox.Size = New System.Drawing.Size(555, 181)
        Me.FavoritesListBox.TabIndex = 0
        '
        'MoveUpButton
        '
        Me.MoveUpButton.Location = New System.Drawing.Point(5, 29)
        Me.MoveUpButton.Name = "MoveUpButton"
        Me.MoveUpButton.Size = New System.Drawing.Size(100, 35)
        Me.MoveUpButton.TabIndex = 6
        Me.MoveUpButton.Text = "Move &Up"
        Me.MoveUpButton.UseVisualStyleBackColor = True
        '
        'MoveDownButton
        '
        Me.MoveDownButton.Location = New System.Drawing.Point(5, 66)
        Me.MoveDownButton.Name = "MoveDownButton"
        Me.MoveDownButton.Size = New System.Drawing.Size(100, 35)
        Me.MoveDownButton.TabIndex = 8
        Me.MoveDownButton.Text = "Move &Down"
        Me.MoveDownButton.UseVisualStyleBackColor = True
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(5, 117)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Size = New System.Drawing.Size(100, 35)
        Me.RemoveButton.TabIndex = 9
        Me.RemoveButton.Text = "&Remove"
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(477, 5)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(100, 35)
        Me.OKButton.TabIndex = 11
        Me.OKButton.Text = "&OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(582, 5)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(100, 35)
        Me.CancelButton.TabIndex = 10
        Me.CancelButton.Text = "&Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(5, 5)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.PanelBlueBorder2)
        Me.SplitContainer1.Panel1MinSize = 160
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelBlueBorder3)
        Me.SplitContainer1.Size = New System.Drawing.Size(577, 458)
        Me.SplitContainer1.SplitterDistance = 222
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 1
        '
        'PanelBlueBorder2
        '
        Me.PanelBlueBorder2.Controls.Add(Me.PanelNC7)
        Me.PanelBlueBorder2.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueBorder2.Name = "PanelBlueBorder2"
        Me.PanelBlueBorder2.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder2.Size = New System.Drawing.Size(577, 222)
        Me.PanelBlueBorder2.TabIndex = 3
        '
        'PanelNC7
        '
        Me.PanelNC7.BackColor = System.Drawing.Color.White
        Me.PanelNC7.Controls.Add(Me.FavoritesListBox)
        Me.PanelNC7.Controls.Add(Me.PanelNC8)
        Me.PanelNC7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC7.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC7.Name = "PanelNC7"
        Me.PanelNC7.Padding = New System.Windows.Forms.Padding(10, 5, 10, 10)
        Me.PanelNC7.Size = New System.Drawing.Size(575, 220)
        Me.PanelNC7.TabIndex = 0
        '
        'PanelNC8
        '
        Me.PanelNC8.Controls.Add(Me.LabelNC1)
        Me.PanelNC8.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC8.Location = New System.Drawing.Point(10, 5)
        Me.PanelNC8.Name = "PanelNC8"
        Me.PanelNC8.Size = New System.Drawing.Size(555, 24)
        Me.PanelNC8.TabIndex = 4
        '
        'LabelNC1
        '
        Me.LabelNC1.AutoSize = True
        Me.LabelNC1.Font = New System.Drawing.Font("Arial", 7.6!, System.Drawing.FontStyle.Bold)
        Me.LabelNC1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.LabelNC1.Location = New System.Drawing.Point(-3, 4)
        Me.LabelNC1.Name = "LabelNC1"
        Me.LabelNC1.Size = New System.Drawing.Size(73, 16)
        Me.LabelNC1.TabIndex = 1
        Me.LabelNC1.Text = "Favorites:"
        '
        'PanelNC4
        '
        Me.PanelNC4.Controls.Add(Me.RemoveButton)
        Me.PanelNC4.Controls.Add(Me.MoveUpButton)
        Me.PanelNC4.Controls.Add(Me.MoveDownButton)
        Me.PanelNC4.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelNC4.Location = New System.Drawing.Point(582, 5)
        Me.PanelNC4.Name = "PanelNC4"
        Me.PanelNC4.Size = New System.Drawing.Size(105, 458)
        Me.PanelNC4.TabIndex = 2
        '
        'PanelBlueBorder3
        '
        Me.PanelBlueBorder3.Controls.Add(Me.PanelNC5)
        Me.PanelBlueBorder3.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueBorder3.Name = "PanelBlueBorder3"
        Me.PanelBlueBorder3.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelBlueBorder3.Size = New System.Drawing.Size(577, 231)
        Me.PanelBlueBorder3.TabIndex = 4
        '
        'PanelNC5
        '
        Me.PanelNC5.BackColor = System.Drawing.Color.White
        Me.PanelNC5.Controls.Add(Me.ProcedureListBox)
        Me.PanelNC5.Controls.Add(Me.PanelNC9)
        Me.PanelNC5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNC5.Location = New System.Drawing.Point(1, 1)
        Me.PanelNC5.Name = "PanelNC5"
        Me.PanelNC5.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.PanelNC5.Size = New System.Drawing.Size(575, 229)
        Me.PanelNC5.TabIndex = 0
        '
        'ProcedureListBox
        '
        Me.ProcedureListBox.BackColor = System.Drawing.Color.White
        Me.ProcedureListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProcedureListBox.Font = New System.Drawing.Font("Arial", 7.6!)
        Me.ProcedureListBox.ForeColor = System.Drawing.Color.Black
        Me.ProcedureListBox.FormattingEnabled = True
        Me.ProcedureListBox.HorizontalScrollbar = True
        Me.ProcedureListBox.IntegralHeight = False
        Me.ProcedureListBox.ItemHeight = 16
        Me.ProcedureListBox.Location = New System.Drawing.Point(10, 36)
        Me.ProcedureListBox.Name = "ProcedureListBox"
        Me.ProcedureListBox.Size = New System.Drawing.Size(555, 183)
        Me.ProcedureListBox.TabIndex = 1
        '
        'PanelNC9
        '
        Me.PanelNC9.Controls.Add(Me.AddtoFavsBtn)
        Me.PanelNC9.Controls.Add(Me.LabelNC2)
        Me.PanelNC9.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelNC9.Location = New System.Drawing.Point(10, 0)
        Me.PanelNC9.Name = "PanelNC9"
        Me.PanelNC9.Size = New System.Drawing.Size(555, 36)
        Me.PanelNC9.TabIndex = 3
        '
        'AddtoFavsBtn
        '
        Me.AddtoFavsBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.AddtoFavsBtn.Image = CType(Global.Charting.ImageResources.Procs_Favorites_SendtoFavorites, System.Drawing.Image)
        Me.AddtoFavsBtn.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.AddtoFavsBtn.Location = New System.Drawing.Point(250, 2)
        Me.AddtoFavsBtn.Name = "AddtoFavsBtn"
        Me.AddtoFavsBtn.Padding = New System.Windows.Forms.Padding(3, 4, 0, 3)
        Me.AddtoFavsBtn.Size = New System.Drawing.Size(55, 32)
        Me.AddtoFavsBtn.TabIndex = 10
        Me.AddtoFavsBtn.Text = "Add"
        Me.AddtoFavsBtn.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.AddtoFavsBtn.UseVisualStyleBackColor = True
        '
        'LabelNC2
        '
        Me.LabelNC2.AutoSize = True
        Me.LabelNC2.Font = New System.Drawing.Font("Arial", 7.6!, System.Drawing.FontStyle.Bold)
        Me.LabelNC2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.LabelNC2.Location = New System.Drawing.Point(-3, 16)
        Me.LabelNC2.Name = "LabelNC2"
        Me.LabelNC2.Size = New System.Drawing.Size(107, 16)
        Me.LabelNC2.TabIndex = 1
        Me.LabelNC2.Text = "All Procedures:"
        '
        'PanelFormBack1
        '
        Me.PanelFormBack1.Controls.Add(Me.SplitContainer1)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC4)
        Me.PanelFormBack1.Controls.Add(Me.PanelNC2)
        Me.PanelFormBack1.Location = New System.Drawing.Point(0, 0)
        Me.PanelFormBack1.Name = "PanelFormBack1"
        Me.PanelFormBack1.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.PanelFormBack1.Size = New System.Drawing.Size(692, 508)
        Me.PanelFormBack1.TabIndex = 15
        '
        'PanelNC2
        '
        Me.PanelNC2.Controls.Add(Me.CancelButton)
        Me.PanelNC2.Controls.Add(Me.OKButton)
        Me.PanelNC2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNC2.Location = New System.Drawing.Point(5, 463)
        Me.PanelNC2.Name = "PanelNC2"
        Me.PanelNC2.Size = New System.Drawing.Size(682, 45)
        Me.PanelNC2.TabIndex = 12
        '
        'FavoritesFrm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(692, 508)
        Me.Controls.Add(Me.PanelFormBack1)
        Me.MinimumSize = New System.Drawing.Size(500, 522)
        Me.Name = "FavoritesFrm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Favorites"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.PanelBlueBorder2.ResumeLayout(False)
        Me.PanelNC7.ResumeLayout(False)
        Me.PanelNC8.ResumeLayout(False)
        Me.PanelNC8.PerformLayout()
        Me.PanelNC4.ResumeLayout(False)
        Me.PanelBlueBorder3.ResumeLayout(False)
        Me.PanelNC5.ResumeLayout(False)
        Me.PanelNC9.ResumeLayout(False)
        Me.PanelNC9.PerformLayout()
        Me.PanelFormBack1.ResumeLayout(False)
        Me.PanelNC2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FavoritesListBox As System.Windows.Forms.ListBox
    Friend WithEvents MoveUpButton As System.Windows.Forms.Button
    Friend WithEvents MoveDownButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ProcedureListBox As System.Windows.Forms.ListBox
    Friend WithEvents AddtoFavsBtn As System.Windows.Forms.Button
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
    Friend WithEvents PanelBlueBorder2 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC7 As Global.Controls.PanelNC
    Friend WithEvents PanelBlueBorder3 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC5 As Global.Controls.PanelNC
    Friend WithEvents PanelNC9 As Global.Controls.PanelNC
    Friend WithEvents LabelNC2 As Global.Controls.LabelNC
    Friend WithEvents PanelNC8 As Global.Controls.PanelNC
    Friend WithEvents LabelNC1 As Global.Controls.LabelNC
    Friend WithEvents PanelNC4 As Global.Controls.PanelNC
End Class
End Namespace
