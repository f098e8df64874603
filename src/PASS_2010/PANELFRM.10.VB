Option Strict Off
Option Explicit On

Imports Controls
Imports Charting

Namespace PASS_2010
    Partial Public NotInheritable Class PanelFrm
        Inherits System.Windows.Forms.Form


        Private Sub OnFieldEdit(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Index As Integer
            Dim txtVar As String
            Dim LabelText As String
            Dim CurBox As System.Windows.Forms.ComboBox = TryCast(sender, System.Windows.Forms.ComboBox)
            If CurBox Is Nothing Then
                Index = Array.IndexOf(Me.Textbox1, sender)
            Else
                Index = Array.IndexOf(Me.Combobox1, sender)
            End If

            If AppGlobals.ErrorCount <> 0 Then Exit Sub

            Select Case ProcIdNum
                Case 260
                    Select Case Index
                        Case 2 : txtVar = Records(1).Values(0)
                        Case 4 : txtVar = Records(3).Values(0)
                        Case Else : txtVar = ""
                    End Select

                    Call UpdateFieldText(Index, txtVar)
                    Exit Sub
            End Select

            Select Case Records(Index).ControlKind
                Case 43, 44
                    'These two variables have special validations: the ability to add "%".

                    Dim DefaultSpec As Integer
                    If Records(Index).ControlKind = 43 Then
                        DefaultSpec = 1
                    Else
                        DefaultSpec = 0
                    End If
                    Dim EntryText As String = Trim(Me.Combobox1(Index).Text)

                    If Len(EntryText) <= 0 Then
                        'Nothing needs to be done.
                    ElseIf InStr(EntryText, "%") <= 0 Then
                        'The "%" was not found.
                        Me.Combobox1(Index).Text = ""
                    Else
                        'Remove the "%" as validation.
                        Dim VarText As String = EntryText
                        FormattingHelpers.RemoveFirst(VarText, "%")
                        Me.Combobox1(Index).Text = VarText
                    End If

                    LabelText = Me.Label1(Index).Text
                    VarSelFrm.ShowVarSelDialog(Me.Combobox1(Index).Text, DefaultSpec, LabelText, txtVar, Me)

                    Dim NewText As String = Trim(Me.Combobox1(Index).Text)
                    If Len(NewText) <= 0 Then
                        Me.Combobox1(Index).Text = EntryText
                    Else
                        Me.Combobox1(Index).Text = "%" & NewText
                    End If

                Case Else
                    LabelText = Label1(Index).Text
                    VarSelFrm.ShowVarSelDialog(Me.Textbox1(Index).Text, True, LabelText, "", Me)
            End Select
        End Sub

        Private Sub UpdateFieldText(ByRef Index As Short, ByRef RangeText As String)
            If AppGlobals.ErrorCount <> 0 Then Exit Sub
            VarSelFrm.ShowVarSelDialog(Textbox1(Index).Text, True, Label1(Index).Text, RangeText, Me)
        End Sub

        Private Sub SyncTextBoxValue(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Index As Object
            Index = Array.IndexOf(Me.Textbox1, sender)
            Records(Index).Values(0) = Trim(Textbox1(Index).Text)
        End Sub

        Private Sub OnButton2Click(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Index As Integer = Array.IndexOf(Button2, sender)
        End Sub

        Private Sub OnButton1Click(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim FileName As String
            Dim FilterText As String
            Dim Index As Integer = Array.IndexOf(Button1, sender)
            If AppGlobals.ErrorCount <> 0 Then Exit Sub

            Select Case Records(Index).ControlKind
                Case 0, 30
                    StatTransferBridge.ShowPanel(Me, Records(CurrentIndex).Caption)
                    OnFieldEdit(Textbox1(Index), New System.EventArgs())
                Case 43, 44
                    StatTransferBridge.ShowPanel(Me, Records(CurrentIndex).Caption)
                    OnFieldEdit(Combobox1(Index), New System.EventArgs())
                Case 32
                    StatTransferBridge.ShowPanel(Me, Records(CurrentIndex).Caption)
                    OnTextboxEventIgnored1(Textbox1(Index), New System.EventArgs())
                Case 5, 13, 31
                    StatTransferBridge.ShowPanel(Me, Records(CurrentIndex).Caption)
                    OnTextboxClick(Textbox1(Index), New System.EventArgs())
                Case 49
                    StatTransferBridge.ShowMainForm()
                    OnTextboxClick(Textbox1(Index), New System.EventArgs())
                Case 8 To 12
                    Select Case Records(Index).ControlKind
                        Case 10
                            FilterText = StringTable5.GetResourceId(137495)
                            AppGlobals.DefaultFileName = StringTable5.GetResourceId(137554)
                        Case 12
                            FilterText = StringTable5.GetResourceId(137559)
                            AppGlobals.DefaultFileName = StringTable5.GetResourceId(137620)
                        Case 11
                            FilterText = StringTable5.GetResourceId(137625)
                            AppGlobals.DefaultFileName = StringTable5.GetResourceId(137686)
                        Case 8
                            FilterText = StringTable5.GetResourceId(137691)
                            AppGlobals.DefaultFileName = StringTable5.GetResourceId(137766)
                        Case Else
                            FilterText = StringTable5.GetResourceId(137771)
                            AppGlobals.DefaultFileName = StringTable5.GetResourceId(137838)
                    End Select
                    ScriptRunner.InitializePanel(3, FileName, FilterText, Me)
                    If Len(FileName) > 0 Then Textbox1(Index).Text = FileName
                Case 24
                    Select Case Records(Index).Caption
                        Case StringTable5.GetResourceId(136128), StringTable5.GetResourceId(136133), StringTable5.GetResourceId(15404)
                            PanelModule.OpenSelectedForm(138)
                        Case StringTable5.GetResourceId(136182), StringTable5.GetResourceId(136187), StringTable5.GetResourceId(83512)
                            PanelModule.OpenSelectedForm(144)
                        Case StringTable5.GetResourceId(136190), StringTable5.GetResourceId(136195), StringTable5.GetResourceId(136236)
                            PanelModule.OpenSelectedForm(305)
                        Case StringTable5.GetResourceId(136305)
                            PanelModule.OpenSelectedForm(75)
                        Case StringTable5.GetResourceId(136360), StringTable5.GetResourceId(136365), StringTable5.GetResourceId(136390)
                            PanelModule.OpenSelectedForm(137)
                        Case Else
                            StatTransferBridge.ShowMainForm()
                    End Select
                Case 46, 50
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    My.Forms.ScatterPlotFrm1._plotInput.SPL.GraphicsInitType = 1
                    My.Forms.ScatterPlotFrm1._plotInput.InString = Records(Index).Values(0)
                    Try
                        My.Forms.ScatterPlotFrm1.ShowDialog()
                        If Not My.Forms.ScatterPlotFrm1.Cancelled Then
                            Records(Index).Values(0) = My.Forms.ScatterPlotFrm1._plotInput.InString
                        End If
                    Catch ex As Exception
                    End Try
                    My.Forms.ScatterPlotFrm1.Dispose()
                Case 60
                Case 47
                    My.Forms.HistogramFrm.HistogramId = 1
                    My.Forms.HistogramFrm.ChartData.SPL.GraphicsInitType = 1
                    My.Forms.HistogramFrm.ChartData.InString = Records(Index).Values(0)
                    Try
                        My.Forms.HistogramFrm.ShowDialog()
                        If Not My.Forms.HistogramFrm.ApplyChanges Then
                            Records(Index).Values(0) = My.Forms.HistogramFrm.ChartData.InString
                        End If
                    Catch ex As Exception
                    End Try
                    My.Forms.HistogramFrm.Dispose()
                Case 48
                    Menu_Tools_Spreadsheet.PerformClick()
            End Select
        End Sub

        Private Sub OnButton1Activated(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Index As Integer = Array.IndexOf(Button1, sender)
        End Sub

        Private Sub OnPictureBoxClick(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Index As Integer = Array.IndexOf(Picturebox1, sender)
        End Sub

        Private Sub OnCheckBoxChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Index As Integer = Array.IndexOf(Checkbox1, sender)
            Records(Index).Values(0) = Math.Abs(Checkbox1(Index).CheckState)
            If Records(Index).NumBlocks > 0 Then If Checkbox1(Index).Enabled Then PanelModule.DispatchPanelState(2, Index, Records, Me)
        End Sub

        Private Sub OnComboBoxTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Index As Integer = Array.IndexOf(Combobox1, sender)
            Records(Index).Values(0) = Combobox1(Index).Text
            If Records(Index).NumBlocks > 0 Then If Combobox1(Index).Enabled Then PanelModule.DispatchPanelState(1, Index, Records, Me)
        End Sub

        Private Sub OnComboBoxLeave(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Index As Integer = Array.IndexOf(Combobox1, sender)
            OnComboBoxTextChanged(Combobox1(Index), New System.EventArgs())
        End Sub

        Private Sub OnComboBoxIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Index As Integer = Array.IndexOf(Combobox1, sender)
            Records(Index).Values(0) = Combobox1(Index).SelectedIndex
            If Records(Index).NumBlocks > 0 Then If Combobox1(Index).Enabled Then PanelModule.DispatchPanelState(0, Index, Records, Me)
        End Sub

        Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)

        End Sub
    End Class
End Namespace
