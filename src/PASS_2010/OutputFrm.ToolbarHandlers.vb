' Lays out and wires the toolbar of the output window. ArrangeToolbarButtons resizes the button
' images when scaling is active, then shows, hides, relabels and shifts buttons according to the
' DPI mode held in _dataStore. DispatchButtonClick turns a toolbar click into a PerformClick on a
' menu item, so the toolbar and the menus run the same code. Small handlers swap the icon on the
' toggle button. ToggleCheckedState flips the shared AppGlobals.IsLoaded flag and copies it to
' both output forms, using AppGlobals.IsSaved as a guard. SetLayoutSuspended shows or hides the
' preview according to _layoutSuspended.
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

    ''' <summary>
    ''' Declared WithEvents so Handles clauses can attach to them; all three are rescaled with the
    ''' other buttons and, in PerMonitorAware mode, shifted left.
    ''' </summary>
    Public WithEvents RecentButton As DropDownButtonOrange
    Public WithEvents FavoritesButton As DropDownButtonOrange
    Public WithEvents CurrentButton As DropDownButtonOrange

#Region " Main Form Functions "

    '''<summary>
    ''' Rescales the toolbar images and arranges the toolbar buttons for the current mode
    '''</summary>
    Private Sub ArrangeToolbarButtons() 
        ' Each image goes through ResizeImage with the same arguments, and the result replaces the
        ' button's image; nothing is resized when scaling is inactive.
        If AppGlobals.AnalysisData.ScalingActive Then
            'Rescale toolbar images
            RecentButton.Image = ScreenLayoutHelper.ResizeImage(RecentButton.Image, 1.0#, True)
            FavoritesButton.Image = ScreenLayoutHelper.ResizeImage(FavoritesButton.Image, 1.0#, True)
            CurrentButton.Image = ScreenLayoutHelper.ResizeImage(CurrentButton.Image, 1.0#, True)
            Button.Image = ScreenLayoutHelper.ResizeImage(Button.Image, 1.0#, True)
            FirstButton.Image = ScreenLayoutHelper.ResizeImage(FirstButton.Image, 1.0#, True)
            SecondButton2.Image = ScreenLayoutHelper.ResizeImage(SecondButton2.Image, 1.0#, True)
            SixthButton.Image = ScreenLayoutHelper.ResizeImage(SixthButton.Image, 1.0#, True)
            FifthButton2.Image = ScreenLayoutHelper.ResizeImage(FifthButton2.Image, 1.0#, True)
            FourthButton.Image = ScreenLayoutHelper.ResizeImage(FourthButton.Image, 1.0#, True)
            ThirdButton.Image = ScreenLayoutHelper.ResizeImage(ThirdButton.Image, 1.0#, True)
            SeventhButton.Image = ScreenLayoutHelper.ResizeImage(SeventhButton.Image, 1.0#, True)
            NinthButton.Image = ScreenLayoutHelper.ResizeImage(NinthButton.Image, 1.0#, True)
            BackButton.Image = ScreenLayoutHelper.ResizeImage(BackButton.Image, 1.0#, True)
            EighthButton.Image = ScreenLayoutHelper.ResizeImage(EighthButton.Image, 1.0#, True)
            HomeButton.Image = ScreenLayoutHelper.ResizeImage(HomeButton.Image, 1.0#, True)
            ThirteenthButton.Image = ScreenLayoutHelper.ResizeImage(ThirteenthButton.Image, 1.0#, True)
            TenthButton.Image = ScreenLayoutHelper.ResizeImage(TenthButton.Image, 1.0#, True)
            FourteenthButton.Image = ScreenLayoutHelper.ResizeImage(FourteenthButton.Image, 1.0#, True)
            ButtonOrange.Image = ScreenLayoutHelper.ResizeImage(ButtonOrange.Image, 1.0#, True)
            FifthButton.Image = ScreenLayoutHelper.ResizeImage(FifthButton.Image, 1.0#, True)
            SecondButton.Image = ScreenLayoutHelper.ResizeImage(SecondButton.Image, 1.0#, True)
            ThirdButton2.Image = ScreenLayoutHelper.ResizeImage(ThirdButton2.Image, 1.0#, True)
            OutputButton.Image = ScreenLayoutHelper.ResizeImage(OutputButton.Image, 1.0#, True)
            CloseButton.Image = ScreenLayoutHelper.ResizeImage(CloseButton.Image, 1.0#, True)
            MinimizeButton.Image = ScreenLayoutHelper.ResizeImage(MinimizeButton.Image, 1.0#, True)
            SecondNcButton.BackgroundImage = ScreenLayoutHelper.ResizeImage(SecondNcButton.BackgroundImage, 1.0#, True)
            FirstNcButton.BackgroundImage = ScreenLayoutHelper.ResizeImage(FirstNcButton.BackgroundImage, 1.0#, True)
            LogoPictureBox.BackgroundImage = ScreenLayoutHelper.ResizeImage(LogoPictureBox.BackgroundImage, 1.0#, True)
            ' The strip follows the rescaled button height plus 3 pixels, so a 40-pixel button
            ' gives a 43-pixel panel.
            PrimaryPanel.Height = FirstButton.Height + 3
        End If

        ' In PerMonitorAware mode the checkbox is hidden, so only the other modes copy IsLoaded into it.
        If _dataStore = ScreenLayoutHelper.DpiMode.PerMonitorAware Then
            CheckBox.Visible = False
            ' The label comes from the string table, the height matches ThirdButton, and the width
            ' grows by a DPI-scaled 20 so the longer label fits.
            SecondButton.Text = StringTable5.GetResourceId(101903)
            SecondButton.Height = ThirdButton.Height
            SecondButton.Width += ScreenLayoutHelper.ScaleX(20)
            ThirdButton2.Visible = True
            OutputButton.Visible = True
            ' Each control moves left by half the output button's width, so a width of 90 moves a
            ' Left of 300 to 255. CInt rounds halves to even, so 154.5 becomes 154. OutputButton's
            ' own width never changes, so moving it last does not alter the amount.
            SeventhButton.Left = CInt(SeventhButton.Left - 0.5 * OutputButton.Width)
            FavoritesButton.Left = CInt(FavoritesButton.Left - 0.5 * OutputButton.Width)
            RecentButton.Left = CInt(RecentButton.Left - 0.5 * OutputButton.Width)
            CurrentButton.Left = CInt(CurrentButton.Left - 0.5 * OutputButton.Width)
            ThirdButton2.Left = CInt(ThirdButton2.Left - 0.5 * OutputButton.Width)
            OutputButton.Left = CInt(OutputButton.Left - 0.5 * OutputButton.Width)
        Else
            If _dataStore = ScreenLayoutHelper.DpiMode.Unaware Then
                ' FirstButton grows by a scaled 14. Every control to its right moves right by the
                ' same amount, so the gaps between them stay the same.
                FirstButton.Text = StringTable5.GetResourceId(101954)
                FirstButton.Width += ScreenLayoutHelper.ScaleX(14)
                SecondButton2.Left += ScreenLayoutHelper.ScaleX(14)
                SixthButton.Left += ScreenLayoutHelper.ScaleX(14)
                ThirdButton.Left += ScreenLayoutHelper.ScaleX(14)
                ContentPanel.Left += ScreenLayoutHelper.ScaleX(14)
                SecondButton.Left += ScreenLayoutHelper.ScaleX(14)
                CheckBox.Left += ScreenLayoutHelper.ScaleX(14)
                ThirdButton2.Visible = False
                ' ThirdButton2 is hidden and OutputButton takes its place in the row.
                OutputButton.Location = ThirdButton2.Location
            Else
                ' Modes other than PerMonitorAware and Unaware show no output button.
                OutputButton.Visible = False
            End If
            CheckBox.Checked = AppGlobals.IsLoaded
        End If

        ' PrimaryPanel goes through a local of base type Panel and is cast back. Whatever object
        ' the helper leaves in that variable becomes the form's panel, and CType throws if that
        ' object is not a PanelNC.
        Dim panel As Panel = PrimaryPanel
        ScreenLayoutHelper.ApplyPanelBackground(panel)
        PrimaryPanel = CType(panel, PanelNC)

    End Sub
      
    '''<summary>
    ''' Routes the button click to the proper menu item
    '''</summary>
    Private Sub DispatchButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) 
        ' CType throws if the sender is not a Button, so every control wired to this handler must
        ' be one. A name that matches no Case does nothing. If two buttons shared a name, the
        ' first matching Case would win.
        Dim buttonName As String = CType(sender, Button).Name
        Select Case buttonName

            ' The first button's command depends on the mode. In Unaware mode it also shows
            ' different text.
            Case (FirstButton.Name)
                If _dataStore = ScreenLayoutHelper.DpiMode.Unaware Then
                    FavoritesMenuItem.PerformClick()
                Else
                    RecentFilesClearItem.PerformClick()
                End If

            Case (SecondButton2.Name)
                CurrentsSaveItem.PerformClick()

            Case (SixthButton.Name)
                textControl1.Focus()
                ' Focus moves to textControl1, then the export item's Enabled is refreshed from
                ' CanCopy just before the click, so the item matches the text control at that
                ' moment.
                ExportCsvItem.Enabled = textControl1.CanCopy
                ExportCsvItem.PerformClick()

            Case (FifthButton2.Name)
                MenuItem2.PerformClick()

            Case (FourthButton.Name)
                SecondMenuItem.PerformClick()

            Case (ThirdButton.Name)
                ViewMenuItem.PerformClick()

            Case (SeventhButton.Name)
                Menu_Window_PASSHome.PerformClick()

            ' Several pairs of buttons run the same menu command, so either button in a pair gives
            ' the same result.
            Case (NinthButton.Name), (BackButton.Name)
                Menu_Help_OutputHelp.PerformClick()

            Case (EighthButton.Name), (HomeButton.Name)
                Menu_Help_ViewPDF_Output.PerformClick()

            Case (ThirteenthButton.Name), (TenthButton.Name)
                ThirdMenuItem.PerformClick()

            Case (EleventhButton.Name)
                WindowMenuItemC.PerformClick()

            Case (TwelfthButton.Name)
                WindowMenuItemD.PerformClick()

            Case (FourteenthButton.Name)
                SaveMenuItem2.PerformClick()

            Case (ButtonOrange.Name)
                PrintMenuItem.PerformClick()

            Case (FifthButton.Name)
                ExitMenuItem.PerformClick()

            Case (SecondButton.Name)
                WindowMenuItemE.PerformClick()

            Case (ThirdButton2.Name)
                Menu_Window_Output.PerformClick()

            Case (OutputButton.Name)
                Menu_Window_OutputGallery.PerformClick()

            Case (CloseButton.Name)
                MenuViewPageLayout.PerformClick()

            Case (MinimizeButton.Name)
                HelpMenu.PerformClick()

        End Select
    End Sub

    ''' <summary>
    ''' The menu command runs first; the icon is then set to the ToggleToolbar3 image whatever state
    ''' the command left behind.
    ''' </summary>
    Private Sub HandleToolbarThreeToggle(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Toggle option on/off
        FileMenuItem.PerformClick()
        Button.Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar3, 1.0#, True)
    End Sub
  
    ''' <summary>
    ''' These three handlers change only the picture. Unlike ArrangeToolbarButtons, they call
    ''' ResizeImage every time, even when scaling is inactive.
    ''' </summary>
    Private Sub SetToolbarThreeIcon(ByVal sender As Object, ByVal e As System.EventArgs) 
        'Change button icon only
        Button.Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar3, 1.0#, True)   
    End Sub  
 
    Private Sub SetToolbarOneIcon(ByVal sender As Object, ByVal e As System.EventArgs)
        'Change button icon only
        Button.Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar1, 1.0#, True)
    End Sub
  
    Private Sub SetToolbarTwoIcon(ByVal sender As Object, ByVal e As System.EventArgs)
        'Change button icon only
        Button.Image = ScreenLayoutHelper.ResizeImage(ImageResources.ToggleToolbar2, 1.0#, True)
    End Sub

    ''' <summary>
    ''' Routing through ClickMenuItem2 keeps the button and the menu item on one code path.
    ''' </summary>
    Private Sub OnPrimaryButtonClick(sender As Object, e As EventArgs)
        'Performs the same fn as clicking the menu item
        ClickMenuItem2.PerformClick()
    End Sub   

    '''<summary>
    ''' Toggles the shared option and shows its state on both output windows
    '''</summary>
    Private Sub ToggleCheckedState()
        ' IsSaved works as a re-entry guard. If setting a Checked value below leads back into this
        ' method, the nested call sees True and returns, so IsLoaded is flipped only once per
        ' toggle.
        If Not AppGlobals.IsSaved Then
            AppGlobals.IsSaved = True
            ' With IsLoaded False, one call sets it True and checks the check box and menu item on
            ' both forms. A second call clears all four again.
            AppGlobals.IsLoaded = Not AppGlobals.IsLoaded
            AppGlobals.OutputForm.CheckBox.Checked = AppGlobals.IsLoaded
            AppGlobals.OutputForm.ClickMenuItem2.Checked = AppGlobals.IsLoaded
            ' OutputForm and ActiveOutputForm are both updated, so the two windows show the same
            ' state. If they are the same form, the repeated assignments have no further effect.
            AppGlobals.ActiveOutputForm.CheckBox.Checked = AppGlobals.IsLoaded
            AppGlobals.ActiveOutputForm.ClickMenuItem2.Checked = AppGlobals.IsLoaded
            AppGlobals.IsSaved = False
        End If
    End Sub
   
    ''' <summary>
    ''' The effect is SetPreviewVisible(Not _layoutSuspended): the preview is hidden while the
    ''' layout is suspended and shown otherwise.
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
