Namespace Charting

    Partial Module PlotHelpers

        Public Sub EditBar(ByVal barIndex As Integer, ByRef barButton As Button, ByRef bar As Charting2.BarType, ByVal title As String, ByVal tabIndex As Integer)
            Dim savedBar As Charting2.BarType
            savedBar = CType(AppHelpers.DeepClone(bar), Charting2.BarType)
            Dim barsForm As PASS_2010.BarsFrm
            barsForm = MyServices.Forms.GetBarsForm()
            With barsForm
                ._dialogTitle = StringTable5.GetResourceId(323226) & title
                ._savedIndex = barIndex
                ._editedBar = CType(AppHelpers.DeepClone(bar), Charting2.BarType)
                ._barIndex = tabIndex
                Dim MyDialogResult As DialogResult
                MyDialogResult = .ShowDialog
                If ._dialogCancelled Then
                    bar = CType(AppHelpers.DeepClone(savedBar), Charting2.BarType)
                Else
                    bar = CType(AppHelpers.DeepClone(._editedBar), Charting2.BarType)
                End If
            End With
            barsForm.Dispose()
            barsForm = Nothing
        End Sub

        Public Sub ChooseColor(ByRef colorButton As Button, ByRef selectedColor As Color, ByVal tabIndex As Integer)
            Dim savedColor As Color
            Dim MyColorForm As PASS_2010.ColorChooserFrm
            MyColorForm = MyServices.Forms.GetColorChooserForm()
            With MyColorForm
                savedColor = CType(AppHelpers.DeepClone(selectedColor), Color)
                ._wheelRadius = tabIndex
                .MyColor = CType(AppHelpers.DeepClone(selectedColor), Color)
                Dim MyDialogResult As DialogResult
                MyDialogResult = MyColorForm.ShowDialog

                If .Cancelled Then
                    selectedColor = CType(AppHelpers.DeepClone(savedColor), Color)
                Else
                    selectedColor = .MyColor
                    DrawButtonColor(0, colorButton, selectedColor)
                    RenderHelpers.MoveToFront(selectedColor)
                End If
            End With
            MyColorForm.Dispose()
            MyColorForm = Nothing
        End Sub

        Public Sub ChooseColor(ByRef colorButton As Button, ByRef selectedColor As Integer, ByVal tabIndex As Integer)
            Dim savedColor As Integer
            Dim MyColorForm As PASS_2010.ColorChooserFrm
            MyColorForm = MyServices.Forms.GetColorChooserForm()
            With MyColorForm
                ._wheelRadius = tabIndex
                savedColor = selectedColor
                .MyColor = Color.FromArgb(CInt(selectedColor))
                Dim MyDialogResult As DialogResult
                MyDialogResult = MyColorForm.ShowDialog

                If .Cancelled Then
                    selectedColor = savedColor
                Else
                    selectedColor = .MyColor.ToArgb
                    DrawButtonColor(0, colorButton, .MyColor)
                    RenderHelpers.MoveToFront(selectedColor)
                End If
            End With
            MyColorForm.Dispose()
            MyColorForm = Nothing
        End Sub

        Public Sub EditFill(ByRef fillButton As Button, ByRef fill As Charting2.FillStructure, ByVal tabIndex As Integer)
            Dim savedFill As Charting2.FillStructure
            Dim MyColorForm As PASS_2010.FillColorFrm
            MyColorForm = MyServices.Forms.GetFillColorForm()
            With MyColorForm
                savedFill = CType(AppHelpers.DeepClone(fill), Charting2.FillStructure)
                ._fill = CType(AppHelpers.DeepClone(fill), Charting2.FillStructure)
                ._pickedColorIndex = tabIndex
                Dim MyDialogResult As DialogResult
                MyDialogResult = MyColorForm.ShowDialog

                If .DialogCancelled Then
                    fill = CType(AppHelpers.DeepClone(savedFill), Charting2.FillStructure)
                Else
                    fill = CType(AppHelpers.DeepClone(._fill), Charting2.FillStructure)
                    SetSplitButtonFill(1, 0, fillButton, fill)
                End If
            End With
            MyColorForm.Dispose()
            MyColorForm = Nothing
        End Sub

        Public Sub EditEstimation(ByVal modeCode As Integer, ByRef primaryIndex As Integer, ByRef secondaryIndex As Integer, ByRef tertiaryIndex As Integer, ByRef quaternaryIndex As Integer, ByRef alphaValue As Double, ByVal tabIndex As Integer)
            Dim savedPrimary As Integer
            Dim savedSecondary As Integer
            Dim savedTertiary As Integer
            Dim savedQuaternary As Integer
            Dim savedAlpha As Double
            Dim MyLineEstFrm As New PASS_2010.LineEstimationFrm
            With MyLineEstFrm
                savedPrimary = primaryIndex
                savedSecondary = secondaryIndex
                savedTertiary = tertiaryIndex
                savedQuaternary = quaternaryIndex
                savedAlpha = alphaValue

                ._pendingValue = tabIndex
                ._modeCode = modeCode
                ._primaryIndex = primaryIndex
                ._secondaryIndex = secondaryIndex
                ._tertiaryIndex = tertiaryIndex
                ._quaternaryIndex = quaternaryIndex
                ._alphaValue = alphaValue
                Dim MyDialogResult As DialogResult
                MyDialogResult = .ShowDialog
                If Not (._dialogCancelled) Then
                    modeCode = ._modeCode
                    primaryIndex = ._primaryIndex
                    secondaryIndex = ._secondaryIndex
                    tertiaryIndex = ._tertiaryIndex
                    quaternaryIndex = ._quaternaryIndex
                    alphaValue = ._alphaValue
                Else
                    primaryIndex = savedPrimary
                    secondaryIndex = savedSecondary
                    tertiaryIndex = savedTertiary
                    quaternaryIndex = savedQuaternary
                    alphaValue = savedAlpha
                End If
            End With
            MyLineEstFrm.Dispose()
            MyLineEstFrm = Nothing
        End Sub

        Public Sub EditLineFormat(ByVal notes As String, ByRef lineGroups As Charting2.LineGroupsStructure, ByRef lineAddEnds As Charting2.LineAddEndsType, ByRef symbolGroups As Charting2.SymbolGroupsStructure, ByVal tabIndex As Integer)
            Dim savedAddEnds As Charting2.LineAddEndsType
            Dim savedGroups As Charting2.LineGroupsStructure
            Dim MyLineFrm As PASS_2010.LineFormatFrm
            MyLineFrm = MyServices.Forms.GetLineFormatForm()
            With MyLineFrm
                savedAddEnds = CType(AppHelpers.DeepClone(lineAddEnds), Charting2.LineAddEndsType)
                savedGroups = CType(AppHelpers.DeepClone(lineGroups), Charting2.LineGroupsStructure)
                .NotesText = notes
                .LineGroups = CType(AppHelpers.DeepClone(lineGroups), Charting2.LineGroupsStructure)
                .LineAddEnds = CType(AppHelpers.DeepClone(lineAddEnds), Charting2.LineAddEndsType)
                .SymbolGroups = CType(AppHelpers.DeepClone(symbolGroups), Charting2.SymbolGroupsStructure)
                .ActiveTabIndex = tabIndex
                Dim MyDialogResult As DialogResult
                MyDialogResult = MyLineFrm.ShowDialog
                If .Accepted Then
                    lineGroups = CType(AppHelpers.DeepClone(.LineGroups), Charting2.LineGroupsStructure)
                    lineAddEnds = CType(AppHelpers.DeepClone(.LineAddEnds), Charting2.LineAddEndsType)
                Else
                    lineGroups = CType(AppHelpers.DeepClone(savedGroups), Charting2.LineGroupsStructure)
                    lineAddEnds = CType(AppHelpers.DeepClone(savedAddEnds), Charting2.LineAddEndsType)
                End If
            End With
            MyLineFrm.Dispose()
            MyLineFrm = Nothing
        End Sub

    End Module

End Namespace
