' Opens files with their associated program, and sets text in other applications' windows through
' user32. OpenPath builds a path from the report subtitle, resource strings and a name, and starts
' it only when the file exists. SetWindowText finds a top-level window by its title, takes that
' window's first child, and sends the child WM_SETTEXT through SendMessageText.
Namespace Charting
Module ShellHelper
    Private Const WM_SETTEXT As Integer = 12
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As String) As Integer
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByRef className As String, ByRef windowName As String) As Integer
    Private Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" (ByVal parentHandle As Integer, ByVal childAfter As Integer, ByRef className As String, ByRef windowName As String) As Integer
    Public Declare Function SetForegroundWindow Lib "user32" Alias "SetForegroundWindow" (ByVal hWnd As Integer) As Integer
    Public Sub OpenPath(ByRef index As Integer, ByRef name As String)
        Dim path As String
        ' Index 0 uses the caller's name, trimmed; any other index uses that region record's
        ' document name.
        If index = 0 Then
            path = AppGlobals.ReportSubtitle & StringTable5.GetResourceId(21941) & Trim(name) & StringTable5.GetResourceId(310787)
        Else
            path = AppGlobals.ReportSubtitle & StringTable5.GetResourceId(21941) & AppGlobals.RegionRecords(index).DocumentName & StringTable5.GetResourceId(310787)
        End If
        ' A missing file is reported with its quoted path and is not started.
        If (Not FileUtilities.FileExists(path)) <> 0 Then
            MsgBox(StringTable5.GetResourceId(310796) & FormattingHelpers.QuoteText(path, False) & StringTable5.GetResourceId(306233), MsgBoxStyle.OkOnly, AppGlobals.TitleList(486))
        Else
            Process.Start(path)
        End If
    End Sub
    Public Function StartProcess(ByRef fileName As String, ByRef arguments As String) As Integer
        ' Any exception from starting the process is caught and shown in a message box, so callers
        ' see no error.
        Try
            Process.Start(fileName, arguments)
        Catch ex As Exception
            MsgBox(StringTable5.GetResourceId(310815) & fileName & StringTable5.GetResourceId(136506), MsgBoxStyle.OkOnly, StringTable5.GetResourceId(310854))
        End Try
    End Function
    Public Sub SetWindowText(ByRef windowTitle As String, ByRef text As String)
        Dim handle As Integer
        handle = FindChildWindow(windowTitle)
        If handle <> 0 Then SendMessageText(handle, WM_SETTEXT, 0, text)
    End Sub
    Public Function FindChildWindow(ByRef windowTitle As String) As Integer
        Dim parentHandle As Integer
        Dim className As String = Nothing
        ' A null class name matches any class, so the title alone selects the window; when none is
        ' found, the function keeps its default of 0.
        parentHandle = FindWindow(className, windowTitle)
        If parentHandle <> 0 Then
            ' With childAfter set to 0 and null names, this returns the parent's first child
            ' window.
            FindChildWindow = FindWindowEx(parentHandle, 0&, Nothing, Nothing)
        End If
    End Function
    Public Function SendMessageText(ByVal hWnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByRef text As String) As Integer
        SendMessageText = SendMessage(hWnd, msg, wParam, text)
    End Function
    Public Function SendMessageValue(ByVal hWnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByRef value As Integer) As Integer
        ' The integer is sent as its decimal text.
        SendMessageValue = SendMessage(hWnd, msg, wParam, CStr(value))
    End Function
End Module
End Namespace
