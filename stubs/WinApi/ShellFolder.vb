' Stand-in for the Windows shfolder function SHGetFolderPath, which the program declared from that
' DLL: it gives the path of a special folder by its CSIDL number, through the framework.
Public Module ShellFolder

    ''' <summary>
    ''' Puts the path of special folder nFolder, ended by a null character, into pszPath and
    ''' returns 0 (S_OK); returns 1 (S_FALSE) when the folder has no path here.
    ''' </summary>
    Public Function GetFolderPath(ByVal hwndOwner As Integer, ByVal nFolder As Integer, ByVal hToken As Integer, ByVal dwFlags As Integer, ByRef pszPath As String) As Integer
        Dim path As String = Environment.GetFolderPath(CType(nFolder, Environment.SpecialFolder))
        If path = "" Then Return 1
        pszPath = path & ChrW(0)
        Return 0
    End Function

End Module
