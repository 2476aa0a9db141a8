' Wraps Microsoft.Win32 registry work (reading a value, creating, writing and deleting values and
' subkeys) around a caller-supplied root key and a subkey path relative to it. Every method except
' isSubKey catches any exception, shows it in a modal error MessageBox and returns a fallback (an
' empty string or False) instead of rethrowing, so callers must check the result. The caller keeps
' ownership of MainKey; only subkeys opened here are closed.
Imports System.Windows.Forms
Imports Microsoft.Win32

Module WinRegFuncs
#Region " Registry constants "
    Public Const mainReg As String = "HKEY_LOCAL_MACHINE"
    Public Const subReg1 As String = "Software\QuickDOC\Initialization"
    ''' <summary>
    ''' Yields "HKEY_LOCAL_MACHINE\Software\QuickDOC\Initialization", the full-path form used by the
    ''' static Registry.GetValue/SetValue, not the RegistryKey-plus-relative-path form these methods
    ''' take.
    ''' </summary>
    Public Const fullKeySet As String = mainReg & "\" & subReg1
    Public Const sKeyValName1 As String = "LicenseID"
#End Region

    Public Function ReadRegistryValue(ByVal MainKey As RegistryKey, ByVal sKey As String, _
        ByVal sKeyName As String) As String

        Dim oNameValue As Object
        Dim sKeyValue As String = ""
        Dim oRegSubKey As RegistryKey

        Try
            oRegSubKey = MainKey.OpenSubKey(sKey)

            If oRegSubKey Is Nothing Then
                ' Throwing sends a missing subkey through the same catch, so the user sees the
                ' dialog and an empty string is returned.
                Throw New Exception("The Registry SubKey provided doesnt exist!")
            End If

            oNameValue = oRegSubKey.GetValue(sKeyName)
            ' Closing before conversion releases the handle even if ToString below fails.
            oRegSubKey.Close()
            ' A missing value name makes GetValue return Nothing, so ToString throws and the
            ' result is again "".
            sKeyValue = oNameValue.ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error: Reading Registry Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sKeyValue
    End Function

    Public Function CreateRegistrySubKey(ByVal MainKey As RegistryKey, ByVal sKey As String, ByVal KeyPermissions As RegistryKeyPermissionCheck) As Boolean

        Try
            ' CreateSubKey also opens an existing subkey, so this returns True when the key is
            ' already there.
            MainKey.CreateSubKey(sKey, KeyPermissions).Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error: Creating SubKey", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    Public Function WriteSubKeyValue(ByVal MainKey As RegistryKey, ByVal sKey As String, ByVal sKeyName As String, _
            ByVal oNameValue As Object, ByVal RegType As RegistryValueKind) As Boolean

        Dim oRegSubKey As RegistryKey

        Try
            oRegSubKey = MainKey.OpenSubKey(sKey, True)
            If oRegSubKey Is Nothing Then
                ' Creating on demand means callers need not call CreateRegistrySubKey before
                ' writing.
                oRegSubKey = MainKey.CreateSubKey(sKey, RegistryKeyPermissionCheck.Default)
            End If
            oRegSubKey.SetValue(sKeyName, oNameValue, RegType)
            oRegSubKey.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error: Writing Registry Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    Public Function DeleteSubKeyValue(ByVal MainKey As RegistryKey, ByVal sKey As String, ByVal sKeyName As String) As Boolean

        Dim oRegSubKey As RegistryKey = Nothing

        Try
            oRegSubKey = MainKey.OpenSubKey(sKey, True)
            If Not oRegSubKey Is Nothing Then
                ' Passing True makes a missing value name throw, so False covers both a missing
                ' key and a missing value.
                oRegSubKey.DeleteValue(sKeyName, True)
                Return True
            Else
                Throw New Exception("The SubKey provided doesnt " & _
                    "exist! Please check your entry and try again")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error: Deleting SubKey Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' Runs on success and failure alike, after the return value is set.
            If Not oRegSubKey Is Nothing Then oRegSubKey.Close()
        End Try

    End Function

    Public Function DeleteRegistrySubKey(ByVal MainKey As RegistryKey, ByVal sKey As String) As Boolean

        Try
            Dim oRegSubKey As RegistryKey = MainKey.OpenSubKey(sKey, True)
            If (Not oRegSubKey Is Nothing) Then
                ' The handle only served as an existence check, so it is closed before the delete.
                oRegSubKey.Close()
                ' Throws if the subkey has child subkeys, which shows the dialog.
                MainKey.DeleteSubKey(sKey, True)
                Return True
            Else
                Throw New Exception("The SubKey provided doesn't exist. Please check your entry and try again.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error: Deleting SubKey", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    Public Function isSubKey(ByVal MainKey As RegistryKey, ByVal sKey As String) As Boolean

        ' With no Try here, errors such as denied access reach the caller instead of a dialog.
        Dim oRegSubKey As RegistryKey = MainKey.OpenSubKey(sKey)
        If Not oRegSubKey Is Nothing Then
            oRegSubKey.Close()
            Return True
        Else
            Return False
        End If

    End Function

End Module
