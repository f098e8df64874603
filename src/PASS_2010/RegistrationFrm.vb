' A modal license dialog that shows the stored serial, lets the user edit it, and shows whether
' the license is accepted. Each edit after loading trims the serial, parses it into a number,
' reruns the license check and redraws the status labels from the shared page-layout settings.
' Closing the dialog saves the configuration and rebuilds the titles of the main window, the open
' procedure windows and the active output window.
Imports Charting

Namespace PASS_2010
Public NotInheritable Class RegistrationFrm
    Private FormLoadCompleted As Boolean

    Private Sub RegistrationFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Scaling runs only while the flag is still false, so it happens at most once.
        If FormLoadCompleted = False Then
            ScreenLayoutHelper.ScaleForm(Me)
        End If

        ' The "Not Found" value leaves the box as designed rather than filling it.
        If AppGlobals.PageLayoutSettings.SerialText <> "Not Found" Then
            SerialNumberTextBox.Text = AppGlobals.PageLayoutSettings.SerialText
        End If

        SetLicenseStatusText()
        Label1.Text = AppGlobals.LastMessage & vbCrLf & "جهت ارتباط با مراکز خدمات پس از فروش لطفا شماره سریال فوق را یادداشت نمایید"
        ' The two-line text runs over the serial number box, so the label stays behind the box.
        Label1.SendToBack()

        ' The flag is set only after the box has been filled, so the TextChanged fired by that
        ' assignment skips the license check.
        FormLoadCompleted = True

    End Sub

    Private Sub TextBox_SerialNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SerialNumberTextBox.TextChanged

        If FormLoadCompleted = True Then
            ' The settings are written before the check runs, and the labels are redrawn last from
            ' what the check leaves in the settings.
            AppGlobals.PageLayoutSettings.SerialText = Trim(SerialNumberTextBox.Text)
            AppGlobals.PageLayoutSettings.SerialNumber = ScreenLayoutHelper.ParseNumericString(AppGlobals.PageLayoutSettings.SerialText)

            LicenseChecker.CheckLicense()
            SetLicenseStatusText()

        End If

    End Sub

    Sub SetLicenseStatusText()
        ' Either condition gives the accepted state. Every other stage is drawn in red, with its
        ' own text for Trial and for the rest.
        If AppGlobals.PageLayoutSettings.IsUnLimited = True Or AppGlobals.PageLayoutSettings.LicenseStage = ProcessStates.ViewMode2.Valid Then
            SnStatusLabel.Text = "لایسنس نامحدود"
            SnStatusLabel.ForeColor = Color.Green
            LicenseStatusPictureBox.Image = ImageResources.License_Accepted
        Else
            Select Case AppGlobals.PageLayoutSettings.LicenseStage
                Case ProcessStates.ViewMode2.Trial
                    SnStatusLabel.Text = "نسخه آزمایشی"
                Case Else
                    ' LastDateValidation holds an OLE Automation date, a day count as a Double,
                    ' which is turned into a date here.
                    SnStatusLabel.Text = "لایسنس شما به مدت " & Date.FromOADate(AppGlobals.PageLayoutSettings.LastDateValidation).ToShortDateString()
            End Select
            SnStatusLabel.ForeColor = Color.Red
            LicenseStatusPictureBox.Image = ImageResources.License_NotAccepted
        End If

        LicenseStatusLabel.Text = AppGlobals.PageLayoutSettings.SNConfig
        ' This label takes the colour just chosen above, so it must come after the branch.
        LicenseStatusLabel.ForeColor = SnStatusLabel.ForeColor

    End Sub

    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()

    End Sub

    Private Sub RegistrationFrm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        LicenseChecker.UpdateConfig(1)

        ' Trim removes the joining space when one of the two parts is empty.
        MyServices.Forms.MainFrm.Text = Trim(AppGlobals.LastMessage & " " & AppGlobals.PageLayoutSettings.ConfigName)

        Dim ModuleCnt As Integer

        ' Slots run from 1 to MaxRecords. Slots with no open procedure window keep their title.
        For ModuleCnt = 1 To AppGlobals.MaxRecords
            If AppGlobals.RegionRecords(ModuleCnt).InUse <> 0 Then
                AppGlobals.PanelForms(ModuleCnt).Text = Trim(AppGlobals.RegionRecords(ModuleCnt).ProcName & " " & AppGlobals.PageLayoutSettings.ConfigName)
            End If
        Next

        ' Only runs when an output window is active.
        If Not AppGlobals.ActiveOutputForm Is Nothing Then
            AppGlobals.ActiveOutputForm.UpdateWindowTitle()

        End If

    End Sub

    Private Sub RegistrationFrm_HelpButtonClicked(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        LabelFormatter.ApplyLabelTemplate("", 0)
    End Sub

    Private Sub RichTextBox1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        ' Process.Start hands the link text to the shell, which opens it with its default handler.
        Process.Start(e.LinkText)
    End Sub

    Friend Sub ShowDialogAndDispose()
        ' ShowDialog blocks until the form closes, and the form is then disposed, so this instance
        ' can't be shown again.
        ShowDialog()
        Me.Dispose()

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ShellHelper.OpenPath(0, "بررسی عدم دسترسی به لایسنس")
        LinkLabel1.LinkVisited = True
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged

    End Sub

End Class
End Namespace
