' Stand-in for the Windows user32 function ShowWindow, which the program declared from that DLL and
' which fails under Mono: it restores one of the program's own windows, found by its handle.
Imports System.Windows.Forms

Public Module WindowShow

    ''' <summary>
    ''' With nCmdShow 9 (SW_RESTORE) a minimized or maximized window of this program gets its normal
    ''' size and place back, and is shown. Returns 1 when the window was visible before, else 0.
    ''' </summary>
    Public Function ShowWindow(ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer
        Dim frm As Form = TryCast(Control.FromHandle(New IntPtr(hWnd)), Form)
        If frm Is Nothing Then Return 0
        Dim wasVisible As Integer = If(frm.Visible, 1, 0)
        If nCmdShow = 9 Then
            frm.WindowState = FormWindowState.Normal
            frm.Show()
        End If
        Return wasVisible
    End Function

End Module
