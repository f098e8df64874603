Namespace Charting
''' <summary>
''' Macros: recording what a user does (WriteLogEntry) as the steps MacroFrm saves, and playing a saved macro file
''' step by step through MacroExecutor.ExecuteCommand.
''' A macro file holds one step a line: the command number that ExecuteCommand runs, then its arguments separated
''' by commas. An argument is a number, a "quoted text", a numeric variable (a name) or a text variable (a name
''' ending in $); anything else, such as an operator, is kept as written. A line that does not start with a command
''' number (a comment, the header written when recording starts) runs nothing. Command 1 "name" marks a label for
''' the jumps.
''' </summary>
Friend Module MacroRunner

    ''' <summary>
    ''' One argument of a step. TokenType: 1 number, 2 text, 3 numeric variable, 4 text variable. Name is the
    ''' argument as written; a variable's value lives in ActionList, under the same name.
    ''' </summary>
    Public Structure MacroToken
        Public Name As String
        Public TokenType As Integer
        Public Value As Double
        Public Text As String
    End Structure

    ''' <summary>
    ''' One line of a macro: its command number, the line as written (Value, shown in error messages) and its
    ''' arguments, 1 to ArgCount. In ActionList an entry is a variable, held in Args(1).
    ''' </summary>
    Public Structure MacroStep
        Public Command As Integer
        Public Value As String
        Public ArgCount As Integer
        Public Args() As MacroToken
    End Structure

    ''' <summary>
    ''' The macro state of the session (AppGlobals.ColorSettings): the recording, the steps being played, their
    ''' variables, and the values the steps hand to the panels and the report.
    ''' </summary>
    Public Structure SessionState
        Public Macros() As MacroStep
        Public ActionList() As MacroStep
        Public CurrentIndex As Integer
        Public MacroFolder As String
        ''' <summary>
        ''' The folder MacroFrm keeps the macro files in: the user's data folder, also after the options dialog moves it.
        ''' </summary>
        Public ReadOnly Property Macro_Path As String
            Get
                Return MacroFolder
            End Get
        End Property
        Public Macro_Name As String
        Public Macro_MenuAnnotation As String
        Public Macro_Mode As Integer
        Public Macro_Recording As Integer
        Public Macro_Steps() As String
        Public Macro_StepCount As Integer
        Public Macro_MaxSteps As Integer
        Public Macro_StartTime As String
        Public SelectedProcId As Integer
        Public ErrorCode As Integer
        Public RefreshNeeded As Integer
        Public ProjectName As String
        Public OpenPath As String
        Public LogStatus As String
        Public TempFilename As String
        Public TempID As String
        Public Full As String
        Public CurrentField As Integer
        Public NumOptions As Integer
        Public OptionButton() As String
        Public TemplateFooter As String
        Public FooterText As String
        Public Spacing As Integer
        Public Mode As Integer
        Public LastMessage As String
        Public PageNumber As Integer
        Public NumberingMode As Integer
        Public ViewState As Integer
        Public ViewChanged As Integer
    End Structure

    ''' <summary>
    ''' Sets up the macro state at start: nothing is recorded yet.
    ''' </summary>
    Public Sub InitializeCounters()
        With AppGlobals.ColorSettings
            .Macro_Mode = 0
            .Macro_Recording = 0
            .Macro_StepCount = 0
            .Macro_MaxSteps = 100
            .SelectedProcId = 0
            .ErrorCode = 0
            .OpenPath = ""
        End With
        ReDim AppGlobals.ColorSettings.Macro_Steps(AppGlobals.ColorSettings.Macro_MaxSteps)
    End Sub

    ''' <summary>
    ''' Called whenever recording starts or stops; nothing more is done at that point.
    ''' </summary>
    Public Sub ReservedHook()
    End Sub

    ''' <summary>
    ''' While recording, appends the step that repeats what a panel just did. code: -1000 recording started (a
    ''' header line), -id a procedure window opened, id a procedure run, 6000 + id closed, 7000 + id its template
    ''' saved to TempFilename. A template opened (8000 + id) has no command that repeats it and is not recorded.
    ''' </summary>
    Public Sub WriteLogEntry(ByVal code As Integer)
        Dim stepText As String

        If AppGlobals.ColorSettings.Macro_Mode <> 1 Then Exit Sub

        Select Case code
            Case -1000
                stepText = "'" & AppGlobals.ColorSettings.Macro_StartTime
            Case Is < 0
                stepText = "2 " & CStr(-code)
            Case 1 To 999
                stepText = "3 " & CStr(code)
            Case 6001 To 6999
                stepText = "15 " & CStr(code - 6000)
            Case 7001 To 7999
                stepText = "36 " & CStr(code - 7000) & ", " & QuoteArgument(AppGlobals.ColorSettings.TempFilename) & ", " & QuoteArgument(AppGlobals.ColorSettings.TempID)
            Case Else
                Exit Sub
        End Select

        If AppGlobals.ColorSettings.Macro_StepCount >= AppGlobals.ColorSettings.Macro_MaxSteps Then
            AppGlobals.ColorSettings.Macro_MaxSteps = AppGlobals.ColorSettings.Macro_MaxSteps + 100
            ReDim Preserve AppGlobals.ColorSettings.Macro_Steps(AppGlobals.ColorSettings.Macro_MaxSteps)
        End If
        AppGlobals.ColorSettings.Macro_StepCount = AppGlobals.ColorSettings.Macro_StepCount + 1
        AppGlobals.ColorSettings.Macro_Steps(AppGlobals.ColorSettings.Macro_StepCount) = stepText
    End Sub

    Private Function QuoteArgument(ByVal text As String) As String
        Return AppGlobals.Quote & Replace(text & "", AppGlobals.Quote, AppGlobals.Quote & AppGlobals.Quote) & AppGlobals.Quote
    End Function

    ''' <summary>
    ''' Tools > Macros > Play: plays the macro that the menu annotation names, when its file is there.
    ''' </summary>
    Public Sub CheckMacroFile()
        Dim macroName As String = Trim(AppGlobals.ColorSettings.Macro_MenuAnnotation)
        If Len(macroName) = 0 Then Exit Sub
        Dim fileName As String = AppGlobals.ColorSettings.Macro_Path & StringTable5.GetResourceId(21941) & macroName & StringTable5.GetResourceId(78242)
        If FileUtilities.FileExists(fileName) <> 0 Then
            PlayMacro(fileName)
        End If
    End Sub

    ''' <summary>
    ''' The Play item is enabled only while a macro is set for it, and names that macro in its tooltip. Given a
    ''' menu, the Play items inside it are updated.
    ''' </summary>
    Public Sub UpdateMenuItem(ByVal item As ToolStripMenuItem)
        If item.DropDownItems.Count = 0 Then
            item.Enabled = Len(Trim(AppGlobals.ColorSettings.Macro_MenuAnnotation)) > 0
            item.ToolTipText = AppGlobals.ColorSettings.Macro_MenuAnnotation
            Exit Sub
        End If
        For Each child As ToolStripItem In item.DropDownItems
            Dim menuItem As ToolStripMenuItem = TryCast(child, ToolStripMenuItem)
            If menuItem IsNot Nothing Then
                If menuItem.Name = "Menu_Tools_Macros_Play" Or menuItem.DropDownItems.Count > 0 Then UpdateMenuItem(menuItem)
            End If
        Next
    End Sub

    Private _playing As Boolean

    ''' <summary>
    ''' Reads the macro file, then runs its steps in order through ExecuteCommand; a jump moves CurrentIndex to its
    ''' label. An error stops the macro with its message. A Play that comes while a macro plays (its steps let
    ''' pending clicks through) is ignored, as the main window ignores a second button click.
    ''' </summary>
    Public Sub PlayMacro(ByVal fileName As String)
        If _playing Then Exit Sub
        Dim layout As PassStructures.PlotLayout
        Dim ruler As PassStructures.RulerType
        Dim macroFile As New DataFile
        Dim count As Integer

        ReDim AppGlobals.ColorSettings.Macros(0)
        ' Entry 0 of ActionList is no variable; a step that names none writes its result there.
        ReDim AppGlobals.ColorSettings.ActionList(0)
        ReDim AppGlobals.ColorSettings.ActionList(0).Args(1)
        macroFile.Open(FileUtilities.CopyStatus.Skipped, fileName)
        Do Until macroFile.IsEndOfText()
            count = count + 1
            ReDim Preserve AppGlobals.ColorSettings.Macros(count)
            AppGlobals.ColorSettings.Macros(count) = ParseStep(macroFile.ReadLine())
        Loop
        macroFile.Close()

        AppGlobals.ColorSettings.ErrorCode = 0
        AppGlobals.ColorSettings.RefreshNeeded = 0
        AppGlobals.ColorSettings.SelectedProcId = 0
        AppGlobals.ColorSettings.CurrentIndex = 1
        _playing = True
        Try
            Do While AppGlobals.ColorSettings.CurrentIndex <= count
                MacroExecutor.ExecuteCommand(layout, ruler)
                AppGlobals.ColorSettings.CurrentIndex = AppGlobals.ColorSettings.CurrentIndex + 1
            Loop
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
            _playing = False
        End Try

        If AppGlobals.ColorSettings.RefreshNeeded = 1 Then
            If AppGlobals.ColorSettings.Mode = 1 Then ReportWriter.RestoreFramesAfterUpdate()
            AppGlobals.ActiveOutputForm.ShowOutputFrm()
        End If
    End Sub

    ''' <summary>
    ''' Splits a line into its command number and arguments, and registers its variables in ActionList.
    ''' </summary>
    Private Function ParseStep(ByVal lineText As String) As MacroStep
        Dim result As MacroStep
        Dim text As String = Trim(lineText)
        Dim head As String
        Dim pos As Integer = InStr(text, " ")
        Dim parts As New List(Of String)
        Dim part As String = ""
        Dim inQuote As Boolean

        result.Value = lineText
        ReDim result.Args(0)
        head = If(pos > 0, Left(text, pos - 1), text)
        If Not Integer.TryParse(head, result.Command) Then
            result.Command = 0
            Return result
        End If
        text = If(pos > 0, Trim(Mid(text, pos + 1)), "")
        If Len(text) = 0 Then Return result

        For Each c As Char In text
            If c = AppGlobals.Quote Then inQuote = Not inQuote
            If c = "," And Not inQuote Then
                parts.Add(part)
                part = ""
            Else
                part &= c
            End If
        Next
        parts.Add(part)

        result.ArgCount = parts.Count
        ReDim result.Args(result.ArgCount)
        For k As Integer = 1 To result.ArgCount
            result.Args(k) = ParseToken(parts(k - 1).Trim())
            If result.Args(k).TokenType >= 3 AndAlso FindActionIndex(result.Args(k).Name) = 0 Then
                Dim count As Integer = UBound(AppGlobals.ColorSettings.ActionList) + 1
                ReDim Preserve AppGlobals.ColorSettings.ActionList(count)
                ReDim AppGlobals.ColorSettings.ActionList(count).Args(1)
                AppGlobals.ColorSettings.ActionList(count).ArgCount = 1
                AppGlobals.ColorSettings.ActionList(count).Args(1).Name = result.Args(k).Name
                AppGlobals.ColorSettings.ActionList(count).Args(1).TokenType = result.Args(k).TokenType
                AppGlobals.ColorSettings.ActionList(count).Args(1).Text = ""
            End If
        Next
        Return result
    End Function

    Private Function ParseToken(ByVal text As String) As MacroToken
        Dim token As MacroToken
        token.Name = text
        token.Text = text
        If Len(text) >= 2 AndAlso Left(text, 1) = AppGlobals.Quote AndAlso Right(text, 1) = AppGlobals.Quote Then
            token.TokenType = 2
            token.Text = Replace(Mid(text, 2, Len(text) - 2), AppGlobals.Quote & AppGlobals.Quote, AppGlobals.Quote)
            token.Name = token.Text
        ElseIf Len(text) > 0 AndAlso Char.IsLetter(text, 0) AndAlso Mid(text, 2).All(Function(c) Char.IsLetterOrDigit(c) Or c = "_"c Or c = "$"c) Then
            ' A word is a variable, also one the number parser takes (NaN, Infinity) or one with letters outside ASCII.
            token.TokenType = If(Right(text, 1) = "$", 4, 3)
        ElseIf Double.TryParse(text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, token.Value) Then
            ' A number in the file has a decimal point under every culture, as a comma separates the arguments.
            token.TokenType = 1
        End If
        Return token
    End Function

    ''' <summary>
    ''' The variable of this name in ActionList (names compare without case), or 0.
    ''' </summary>
    Public Function FindActionIndex(ByVal name As String) As Integer
        If AppGlobals.ColorSettings.ActionList Is Nothing Then Return 0
        For k As Integer = 1 To UBound(AppGlobals.ColorSettings.ActionList)
            If SameName(AppGlobals.ColorSettings.ActionList(k).Args(1).Name, name) Then Return k
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The step that marks the label of this name (command 1), or 0.
    ''' </summary>
    Public Function FindStepIndex(ByVal name As String) As Integer
        For k As Integer = 1 To UBound(AppGlobals.ColorSettings.Macros)
            If AppGlobals.ColorSettings.Macros(k).Command = 1 AndAlso AppGlobals.ColorSettings.Macros(k).ArgCount >= 1 Then
                If SameName(GetTokenText(AppGlobals.ColorSettings.Macros(k).Args(1)), name) Then Return k
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Names in a macro file (variables, labels, procedures) match without case by one rule on every machine; UCase
    ''' follows the user's culture, under which Turkish "Visits" becomes "VİSİTS" and misses "VISITS".
    ''' </summary>
    Private Function SameName(ByVal first As String, ByVal second As String) As Boolean
        Return String.Equals(first & "", second & "", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' An argument's text: a text as written; a number, or a variable's current value, in the user's culture.
    ''' </summary>
    Public Function GetTokenText(ByVal token As MacroToken) As String
        Select Case token.TokenType
            Case 1
                ' The sheet reads it in that culture: under de-DE 7.5 goes on as 7,5, where "7.5" read as 75.
                Return CStr(token.Value)
            Case 3
                Return Trim(CStr(AppGlobals.ColorSettings.ActionList(FindActionIndex(token.Name)).Args(1).Value))
            Case 4
                Return AppGlobals.ColorSettings.ActionList(FindActionIndex(token.Name)).Args(1).Text
            Case Else
                Return token.Text
        End Select
    End Function

    ''' <summary>
    ''' An argument's number; text that is not a number counts as 0.
    ''' </summary>
    Public Function GetTokenNumber(ByVal token As MacroToken) As Double
        Dim text As String
        Select Case token.TokenType
            Case 1
                Return token.Value
            Case 3
                Return AppGlobals.ColorSettings.ActionList(FindActionIndex(token.Name)).Args(1).Value
            Case Else
                text = GetTokenText(token)
                If IsNumeric(text) Then Return CDbl(text)
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Reads the procedure that argument argIndex of the current step names: its number, or, for a text argument
    ''' (token type nameKind or its variable), its catalogue name. argFlag is 1 when that procedure's window is
    ''' open. A number outside 1 to MaxRecords gives procId 0.
    ''' </summary>
    Public Sub EvaluateArgument(ByVal argIndex As Integer, ByVal nameKind As Integer, ByRef procId As Integer, ByRef argFlag As Integer)
        Dim token As MacroToken = AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Args(argIndex)
        Dim text As String = Trim(GetTokenText(token))

        procId = 0
        argFlag = 0
        If (token.TokenType = nameKind Or token.TokenType = nameKind + 2) And Not IsNumeric(text) Then
            For k As Integer = 1 To AppGlobals.MaxRecords
                If SameName(Trim(AppGlobals.RegionRecords(k).Name), text) Then
                    procId = k
                    Exit For
                End If
            Next
        Else
            procId = CInt(GetTokenNumber(token))
        End If
        If procId < 1 Or procId > AppGlobals.MaxRecords Then
            procId = 0
            Exit Sub
        End If
        If AppGlobals.RegionRecords(procId).Entered = 1 Then argFlag = 1
    End Sub

    ''' <summary>
    ''' Opens the window of the procedure (or brings it forward) as the main window's procedure list does: 73 is
    ''' the spreadsheet, 62 the procedure window. A step that names no procedure is an error.
    ''' </summary>
    Public Sub SelectProcess(ByVal procId As Integer)
        If procId < 1 Or procId > AppGlobals.MaxRecords Then
            Err.Description = StringTable5.GetResourceId(324127) & AppGlobals.ColorSettings.Macros(AppGlobals.ColorSettings.CurrentIndex).Value
            Err.Raise(33000)
        End If
        Select Case procId
            Case 62 : My.Forms.ProcedureWindow.ShowWindow()
            Case 73 : StatTransferBridge.ShowMainForm()
            Case Else : PanelModule.OpenSelectedForm(procId)
        End Select
    End Sub

    ''' <summary>
    ''' After a step opened a procedure: the later steps address it, once its window has drawn.
    ''' </summary>
    Public Sub RunMacroStep(ByVal procId As Integer)
        AppGlobals.ColorSettings.SelectedProcId = procId
        Application.DoEvents()
    End Sub

End Module
End Namespace
