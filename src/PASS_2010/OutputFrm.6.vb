Imports Controls
Imports Charting
Imports TXTextControl
Imports System
Imports System.Object
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.ToolBarButton
Imports System.Math
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Constants
Imports Microsoft.VisualBasic.FileSystem
Imports Microsoft.VisualBasic.Interaction
Imports System.Data.OleDb
Imports System.StringComparer
Imports System.StringSplitOptions

Namespace PASS_2010
Partial Public NotInheritable Class OutputFrm
    Inherits System.Windows.Forms.Form 

    Public WithEvents RecentButton As DropDownButtonOrange
    Public WithEvents FavoritesButton As DropDownButtonOrange
    Public WithEvents CurrentButton As DropDownButtonOrange

#Region " Main Form Functions "

    '''<summary>
    ''' Rescales the toolbar images and arranges the toolbar buttons for the current mode
    '''</summary>
    Private Sub ArrangeToolbarButtons() 
        If AppGlobals.AnalysisData.ScalingActive Then
            'Rescale toolbar images
            RecentButton.Image = ScreenLayoutHelper.ResizeImage(RecentButton.Image, 1.0#, True)
            FavoritesButton.Image = ScreenLayoutHelper.ResizeImage(FavoritesButton.Image, 1.0#, True)
            CurrentButton.Image = ScreenLayoutHelper.ResizeImage(CurrentButton.Image, 1.0#, True)
            GetButton().Image = ScreenLayoutHelper.ResizeImage(GetButton().Image, 1.0#, True)
            GetFirstButton().Image = ScreenLayoutHelper.ResizeImage(GetFirstButton().Image, 1.0#, True)
            GetSecondButton2().Image = ScreenLayoutHelper.ResizeImage(GetSecondButton2().Image, 1.0#, True)
            GetSixthButton().Image = ScreenLayoutHelper.ResizeImage(GetSixthButton().Image, 1.0#, True)
            GetFifthButton2().Image = ScreenLayoutHelper.ResizeImage(GetFifthButton2().Image, 1.0#, True)
            GetFourthButton().Image = ScreenLayoutHelper.ResizeImage(GetFourthButton().Image, 1.0#, True)
            GetThirdButton().Image = ScreenLayoutHelper.ResizeImage(GetThirdButton().Image, 1.0#, True)
            GetSeventhButton().Image = ScreenLayoutHelper.ResizeImage(GetSeventhButton().Image, 1.0#, True)
            GetNinthButton().Image = ScreenLayoutHelper.ResizeImage(GetNinthButton().Image, 1.0#, True)
            GetBackButton().Image = ScreenLayoutHelper.ResizeImage(GetBackButton().Image, 1.0#, True)
            GetEighthButton().Image = ScreenLayoutHelper.ResizeImage(GetEighthButton().Image, 1.0#, True)
            GetHomeButton().Image = ScreenLayoutHelper.ResizeImage(GetHomeButton().Image, 1.0#, True)
            GetThirteenthButton().Image = ScreenLayoutHelper.ResizeImage(GetThirteenthButton().Image, 1.0#, True)
            GetTenthButton().Image = ScreenLayoutHelper.ResizeImage(GetTenthButton().Image, 1.0#, True)
            GetFourteenthButton().Image = ScreenLayoutHelper.ResizeImage(GetFourteenthButton().Image, 1.0#, True)
            GetButtonOrange().Image = ScreenLayoutHelper.ResizeImage(GetButtonOrange().Image, 1.0#, True)
            GetFifthButton().Image = ScreenLayoutHelper.ResizeImage(GetFifthButton().Image, 1.0#, True)
            GetSecondButton().Image = ScreenLayoutHelper.ResizeImage(GetSecondButton().Image, 1.0#, True)
            GetThirdButton2().Image = ScreenLayoutHelper.ResizeImage(GetThirdButton2().Image, 1.0#, True)
            get_OutputButton().Image = ScreenLayoutHelper.ResizeImage(get_OutputButton().Image, 1.0#, True)
            GetCloseButton().Image = ScreenLayoutHelper.ResizeImage(GetCloseButton().Image, 1.0#, True)
            GetMinimizeButton().Image = ScreenLayoutHelper.ResizeImage(GetMinimizeButton().Image, 1.0#, True)
            ' These controls carry their picture in BackgroundImage, not Image.
            GetSecondNcButton().BackgroundImage = ScreenLayoutHelper.ResizeImage(GetSecondNcButton().BackgroundImage, 1.0#, True)
            GetFirstNcButton().BackgroundImage = ScreenLayoutHelper.ResizeImage(GetFirstNcButton().BackgroundImage, 1.0#, True)
            GetLogoPictureBox().BackgroundImage = ScreenLayoutHelper.ResizeImage(GetLogoPictureBox().BackgroundImage, 1.0#, True)
            ' This runs after the first button's image is rescaled, so the panel fits the button
            ' height plus 3 pixels.
            GetPrimaryPanel().Height = GetFirstButton().Height + 3
        End If

        ' In Large mode the checkbox is hidden, so only the other modes copy IsLoaded into it.
        If _dataStore = ScreenLayoutHelper.DpiMode.Large Then
            GetCheckBox().Visible = False
            GetSecondButton().Text = StringTable5.GetResourceId(101903)
            GetSecondButton().Height = GetThirdButton().Height
            GetSecondButton().Width += ScreenLayoutHelper.ScaleX(20)
            GetThirdButton2().Visible = True
            get_OutputButton().Visible = True
            ' Each control in the group moves left by half the output button's width. For example,
            ' a width of 80 shifts each one 40 pixels. The output button moves last, so every
            ' shift uses the same width.
            GetSeventhButton().Left = CInt(GetSeventhButton().Left - 0.5 * get_OutputButton().Width)
            FavoritesButton.Left = CInt(FavoritesButton.Left - 0.5 * get_OutputButton().Width)
            RecentButton.Left = CInt(RecentButton.Left - 0.5 * get_OutputButton().Width)
            CurrentButton.Left = CInt(CurrentButton.Left - 0.5 * get_OutputButton().Width)
            GetThirdButton2().Left = CInt(GetThirdButton2().Left - 0.5 * get_OutputButton().Width)
            get_OutputButton().Left = CInt(get_OutputButton().Left - 0.5 * get_OutputButton().Width)
        Else
            If _dataStore = ScreenLayoutHelper.DpiMode.Standard Then
                GetFirstButton().Text = StringTable5.GetResourceId(101954)
                ' The first button grows by ScaleX(14), so every control to its right moves by the
                ' same amount to keep the spacing.
                GetFirstButton().Width += ScreenLayoutHelper.ScaleX(14)
                GetSecondButton2().Left += ScreenLayoutHelper.ScaleX(14)
                GetSixthButton().Left += ScreenLayoutHelper.ScaleX(14)
                GetThirdButton().Left += ScreenLayoutHelper.ScaleX(14)
                GetContentPanel().Left += ScreenLayoutHelper.ScaleX(14)
                GetSecondButton().Left += ScreenLayoutHelper.ScaleX(14)
                GetCheckBox().Left += ScreenLayoutHelper.ScaleX(14)
                GetThirdButton2().Visible = False
                ' The output button takes the place of the hidden third button.
                get_OutputButton().Location = GetThirdButton2().Location
            Else
                ' Modes other than Large and Standard show no output button.
                get_OutputButton().Visible = False
            End If
            GetCheckBox().Checked = AppGlobals.IsLoaded
        End If

        ' The panel is read, given its background and stored back. The CType to PanelNC throws an
        ' InvalidCastException if the panel is not a PanelNC.
        Dim panel As Panel = GetPrimaryPanel()
        ScreenLayoutHelper.ApplyPanelBackground(panel)
        SetPrimaryPanel(CType(panel, PanelNC))

    End Sub
      
    '''<summary>
    ''' Routes the button click to the proper menu item
    '''</summary>
    Private Sub DispatchButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) 
        ' The sender must be a Button, or the CType throws. Buttons are matched by Name, so if two
        ' getters return the same Name, only the first matching Case runs.
        Dim buttonName As String = CType(sender, Button).Name
        Select Case buttonName

            ' The first button's command depends on the mode. In Standard mode it also shows
            ' different text.
            Case (GetFirstButton().Name)
                If _dataStore = ScreenLayoutHelper.DpiMode.Standard Then
                    get_FavoritesMenuItem().PerformClick()
                Else
                    get_RecentFilesClearItem().PerformClick()
                End If

            Case (GetSecondButton2().Name)
                get_CurrentsSaveItem().PerformClick()

            Case (GetSixthButton().Name)
                ' Focus moves to the text control before the export command runs.
                textControl1.Focus()
                get_ExportCsvItem().PerformClick()

            Case (GetFifthButton2().Name)
                GetMenuItem2().PerformClick()

            Case (GetFourthButton().Name)
                GetSecondMenuItem().PerformClick()

            Case (GetThirdButton().Name)
                get_ViewMenuItem().PerformClick()

            Case (GetSeventhButton().Name)
                Menu_Window_PASSHome.PerformClick()

            ' Some commands are reachable from two buttons, and both names route to the same menu
            ' item.
            Case (GetNinthButton().Name), (GetBackButton().Name)
                Menu_Help_OutputHelp.PerformClick()

            Case (GetEighthButton().Name), (GetHomeButton().Name)
                Menu_Help_ViewPDF_Output.PerformClick()

            Case (GetThirteenthButton().Name), (GetTenthButton().Name)
                GetThirdMenuItem().PerformClick()

            Case (GetEleventhButton().Name)
                GetWindowMenuItemC().PerformClick()

            Case (GetTwelfthButton().Name)
                GetWindowMenuItemD().PerformClick()

            Case (GetFourteenthButton().Name)
                GetSaveMenuItem2().PerformClick()

            Case (GetButtonOrange().Name)
                GetPrintMenuItem().PerformClick()

            Case (GetFifthButton().Name)
                GetExitMenuItem().PerformClick()

            Case (GetSecondButton().Name)
                GetWindowMenuItemE().PerformClick()

            Case (GetThirdButton2().Name)
                Menu_Window_Output.PerformClick()

            Case (get_OutputButton().Name)
                Menu_Window_OutputGallery.PerformClick()

            Case (GetCloseButton().Name)
                get_MenuViewPageLayout().PerformClick()

            Case (GetMinimizeButton().Name)
                get_HelpMenu().PerformClick()

        End Select
    End Sub

    ''' <summary>
    ''' The menu command runs first. The icon is then set to the ToggleToolbar3 image whatever state
    ''' the command left.
    ''' </summary>
    Private Sub HandleToolbarThreeToggle(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Toggle option on/off
        GetFileMenuItem().PerformClick()
        GetButton().Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar3, 1.0#, True)
    End Sub
  
    ''' <summary>
    ''' These handlers change only the icon and run no menu command.
    ''' </summary>
    Private Sub SetToolbarThreeIcon(ByVal sender As Object, ByVal e As System.EventArgs) 
        'Change button icon only
        GetButton().Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar3, 1.0#, True)   
    End Sub  
 
    Private Sub SetToolbarOneIcon(ByVal sender As Object, ByVal e As System.EventArgs)
        'Change button icon only
        GetButton().Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar1, 1.0#, True)
    End Sub
  
    Private Sub SetToolbarTwoIcon(ByVal sender As Object, ByVal e As System.EventArgs)
        'Change button icon only
        GetButton().Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar2, 1.0#, True)
    End Sub

    Private Sub OnPrimaryButtonClick(sender As Object, e As EventArgs)
        'Performs the same fn as clicking the menu item
        get_ClickMenuItem2().PerformClick()
    End Sub   

    '''<summary>
    ''' Toggles the shared option and shows its state on both output windows
    '''</summary>
    Private Sub ToggleCheckedState()
        ' IsSaved acts as a guard during the update. While it is True, a nested call that arrives
        ' as the Checked values below change returns without toggling IsLoaded again. It is reset
        ' to False only after all four controls are set.
        If Not AppGlobals.IsSaved Then
            AppGlobals.IsSaved = True
            AppGlobals.IsLoaded = Not AppGlobals.IsLoaded
            ' Both OutputForm and ActiveOutputForm get the same checkbox and menu check state, so
            ' the two windows always show IsLoaded the same way.
            AppGlobals.OutputForm.GetCheckBox().Checked = AppGlobals.IsLoaded
            AppGlobals.OutputForm.get_ClickMenuItem2().Checked = AppGlobals.IsLoaded
            AppGlobals.ActiveOutputForm.GetCheckBox().Checked = AppGlobals.IsLoaded
            AppGlobals.ActiveOutputForm.get_ClickMenuItem2().Checked = AppGlobals.IsLoaded
            AppGlobals.IsSaved = False
        End If
    End Sub
   
    ''' <summary>
    ''' The preview is shown only while layout is not suspended.
    ''' </summary>
    Private Sub SetLayoutSuspended() 
        If _layoutSuspended Then
            SetPreviewVisible(False)
        Else
            SetPreviewVisible(True)
        End If
    End Sub

#End Region '-----Main Form Functions

End Class 'OutputFrm
End Namespace 'PASS_2010
