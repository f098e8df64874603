Imports System.IO
Imports Charting

' Tools > Macros > Play: MacroRunner.PlayMacro reads a macro file as MacroFrm saves it (one step a line: command
' number, then its arguments) and runs each step through MacroExecutor.ExecuteCommand.
Public Class MacroTests

    <Fact>
    Public Sub JumpToALabelSkipsTheStepsBetween()
        Dim macroFile As String = Path.Combine(Path.GetTempPath(), "macro-" & Guid.NewGuid().ToString("N") & ".txt")
        Try
            File.WriteAllLines(macroFile, {"8 count, 5", "4 ""done""", "8 count, 99", "1 ""done"""})
            MacroRunner.PlayMacro(macroFile)
            Dim index As Integer = MacroRunner.FindActionIndex("COUNT")
            Assert.True(index > 0)
            Assert.Equal(5.0, AppGlobals.ColorSettings.ActionList(index).Args(1).Value)
        Finally
            File.Delete(macroFile)
        End Try
    End Sub

End Class
