' Reads and writes string values in the current-user or local-machine registry hive, chosen by an
' integer code. Most key paths join AppGlobals.SelectedName, a StringTable5 resource string and
' the caller's subkey name. SetRegistryValue creates a missing key before writing, and
' GetRegistryValue returns a trimmed value.
Namespace Charting
    Module RegistryHelpers
        Public Sub SetRegistryValue(ByRef hive As Integer, ByRef subKeyName As String, ByRef valueName As String, ByRef value As String)
            Dim rootKey As Microsoft.Win32.RegistryKey
            ' Only codes 0 (current user) and 1 (local machine) select a root here.
            Select Case hive
                Case 0
                    rootKey = My.Computer.Registry.CurrentUser
                Case 1
                    rootKey = My.Computer.Registry.LocalMachine
            End Select
            Dim keyPath As String = AppGlobals.SelectedName & StringTable5.GetResourceId(21941) & subKeyName
            Dim regKey As Microsoft.Win32.RegistryKey
            Dim existingKey As Microsoft.Win32.RegistryKey
            ' The key is opened writable because SetValue needs write access.
            regKey = rootKey.OpenSubKey(keyPath, True)
            existingKey = regKey
            If existingKey Is Nothing Then
                ' The created handle is closed and the key reopened, so regKey always comes from
                ' the writable OpenSubKey call.
                Dim createdKey As Microsoft.Win32.RegistryKey = rootKey.CreateSubKey(keyPath)
                If createdKey IsNot Nothing Then createdKey.Close()
                regKey = rootKey.OpenSubKey(keyPath, True)
            End If
            Try
                regKey.SetValue(valueName, value, Microsoft.Win32.RegistryValueKind.String)
            Finally
                ' Closing in Finally releases the handle even when SetValue throws.
                If regKey IsNot Nothing Then regKey.Close()
            End Try
        End Sub
        Public Function GetRegistryValue(ByRef hive As Integer, ByRef subKeyName As String, ByRef valueName As String, ByRef defaultValue As String) As String
            Dim keyPath As String
            Dim regKey As Microsoft.Win32.RegistryKey
            Select Case hive
                Case 0, 2
                    ' Unlike the write path, the resource string is also appended after
                    ' subKeyName.
                    keyPath = AppGlobals.SelectedName & StringTable5.GetResourceId(21941) & subKeyName & StringTable5.GetResourceId(21941)
                    regKey = My.Computer.Registry.CurrentUser.OpenSubKey(keyPath)
                Case 1, 3
                    keyPath = AppGlobals.SelectedName & StringTable5.GetResourceId(21941) & subKeyName & StringTable5.GetResourceId(21941)
                    regKey = My.Computer.Registry.LocalMachine.OpenSubKey(keyPath)
                Case 4
                    ' Codes 4 and 5 ignore subKeyName; note 4 is local machine and 5 current user.
                    keyPath = StringTable5.GetResourceId(319600)
                    regKey = My.Computer.Registry.LocalMachine.OpenSubKey(keyPath)
                Case 5
                    keyPath = StringTable5.GetResourceId(319600)
                    regKey = My.Computer.Registry.CurrentUser.OpenSubKey(keyPath)
            End Select
            If regKey IsNot Nothing Then
                Try
                    ' A missing value yields defaultValue, then Trim strips spaces, so "  abc "
                    ' becomes "abc".
                    Return Trim(CStr(regKey.GetValue(valueName, defaultValue)))
                Finally
                    regKey.Close()
                End Try
            Else
                ' A key that cannot be opened gives an empty string, not defaultValue.
                Return ""
            End If
        End Function
    End Module
End Namespace
