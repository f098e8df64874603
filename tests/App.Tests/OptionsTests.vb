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

End Class
