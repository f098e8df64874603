Imports System.IO
Imports Charting

' Tools > Options: a value changed in OptionsFrm is written to the Main settings file as the dialog
' closes with OK (OptionsFrm.SaveSettings), and LicenseChecker.LoadSettings reads it back at the next
' start.
Public Class OptionsTests

    <Fact>
    Public Sub OptionSavedOnOkIsReadAtTheNextStart()
        Dim settingsFile As String = Path.Combine(Path.GetTempPath(), "options-" & Guid.NewGuid().ToString("N") & ".ini")
        Try
            AppGlobals.SourceName = settingsFile
            AppGlobals.TargetName = settingsFile
            StatTransferBridge.InitialColumnCapacity = 12
            Using options As New PASS_2010.OptionsFrm
                Try
                    options.Show()
                Catch ex As NullReferenceException
                    ' The first control's help text is looked up in AppGlobals.NameList, which nothing loads.
                End Try
                options.SpinBox4.Value = 37
                Try
                    options.Button2.PerformClick()
                Catch ex As NullReferenceException
                    ' Closing re-applies page settings to the output windows, which no test opens.
                End Try
            End Using

            StatTransferBridge.InitialColumnCapacity = 0
            LicenseChecker.LoadSettings()
            Assert.Equal(37, StatTransferBridge.InitialColumnCapacity)
        Finally
            File.Delete(settingsFile)
        End Try
    End Sub

    ' The output window's File-menu toggle of the same setting as the options dialog's LogCheckBox
    ' (AppGlobals.MarginRight) is read back at the next start.
    <Fact>
    Public Sub OutputWindowToggleIsReadAtTheNextStart()
        Dim settingsFile As String = Path.Combine(Path.GetTempPath(), "options-" & Guid.NewGuid().ToString("N") & ".ini")
        Try
            AppGlobals.SourceName = settingsFile
            AppGlobals.TargetName = settingsFile
            AppGlobals.MarginRight = 0
            Using output As New PASS_2010.OutputFrm(ScreenLayoutHelper.DpiMode.Unaware, 0)
                output.openMenuItem.PerformClick()
            End Using

            AppGlobals.MarginRight = 0
            LicenseChecker.LoadSettings()
            Assert.Equal(1, AppGlobals.MarginRight)
        Finally
            File.Delete(settingsFile)
        End Try
    End Sub

    ' Help > View PDF: the main window's item opens its document in the documents folder through
    ' ShellHelper.OpenPath; the document here is a script that leaves a mark when it is opened.
    <Fact>
    Public Sub HelpItemOpensItsDocument()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "help-" & Guid.NewGuid().ToString("N"))
        Dim mark As String = Path.Combine(folder, "opened")
        Directory.CreateDirectory(folder)
        Try
            AppGlobals.ReportSubtitle = Path.Combine(folder, "docs")
            Dim document As String = AppGlobals.ReportSubtitle & StringTable5.GetResourceId(21941) & StringTable5.GetResourceId(327897) & StringTable5.GetResourceId(310787)
            File.WriteAllText(document, "#!/bin/sh" & vbLf & "touch '" & mark & "'" & vbLf)
            Process.Start("chmod", "+x " & document).WaitForExit()

            MenuCommands.HelpMenuClicked(MyServices.Forms.GetPassForm().Menu_Help_ViewPDF_QuickStart, EventArgs.Empty)
            For wait As Integer = 1 To 50
                If File.Exists(mark) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.True(File.Exists(mark))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
