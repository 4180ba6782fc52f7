Imports Microsoft.Win32

Public Class WinRegistry
    ''' <summary>
    ''' Returns Nothing when the key or the value is missing, or when opening or reading fails; a
    ''' failure is handed back in err.
    ''' </summary>
    Public Shared Function GetValue(ByVal root As RegistryKey, ByVal keyName As String, ByVal valueName As String, Optional ByRef err As Exception = Nothing) As Object
        Dim sub_key As RegistryKey
        Dim val_value As Object = Nothing

        sub_key = Nothing
        Try
            sub_key = root.OpenSubKey(keyName)
            If Not IsNothing(sub_key) Then
                val_value = sub_key.GetValue(valueName)
            End If
        Catch ex As Exception
            err = ex
        Finally
            ' The key is closed on every path, including after an exception, so no registry handle
            ' stays open.
            If Not IsNothing(sub_key) Then
                sub_key.Close()
            End If
        End Try

        Return val_value
    End Function

    Public Shared Sub SetValue(ByVal root As RegistryKey, ByVal keyName As String, ByVal ValueName As String, ByVal ValueSetting As Object, Optional ByRef err As Exception = Nothing)
        Dim sub_key As RegistryKey
        sub_key = Nothing
        Try

            'First try to open key with write access.
            sub_key = root.OpenSubKey(keyName, True)
            'If not there, try to create it.

            If IsNothing(sub_key) Then
                ' CreateSubKey opens the new key with write access, so the SetValue below works on
                ' either path.
                sub_key = root.CreateSubKey(keyName)
            End If

            'Then set value
            sub_key.SetValue(ValueName, ValueSetting)
        Catch ex As Exception
            err = ex
        Finally
            If Not IsNothing(sub_key) Then
                sub_key.Close()
            End If
        End Try
    End Sub

    'Returns true if successful
    Public Shared Function DeleteValue(ByVal root As RegistryKey, ByVal keyName As String, ByVal valueName As String, Optional ByRef err As Exception = Nothing) As Boolean
        Dim sub_key As RegistryKey
        Dim Success As Boolean = True

        sub_key = Nothing
        Try
            'First try to open key with write access.
            sub_key = root.OpenSubKey(keyName, True)

            ' A missing key counts as success, but a missing value makes DeleteValue throw, so the
            ' function returns False.
            If Not IsNothing(sub_key) Then
                'If it's there, try to delete it.
                sub_key.DeleteValue(valueName)
            End If
        Catch ex As Exception
            err = ex
            Success = False
        Finally
            If Not IsNothing(sub_key) Then
                sub_key.Close()
            End If
        End Try

        Return Success
    End Function
End Class
