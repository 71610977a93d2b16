' Stands in for UpgradeSupport.SafeNative.advapi32: the registry calls ModFindPlot makes, done with
' Microsoft.Win32. An opened key gets an integer handle from a small table.
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32

Namespace UpgradeSupport.SafeNative

    Public NotInheritable Class advapi32
        Private Sub New()
        End Sub

        Private Const HKEY_LOCAL_MACHINE As Integer = &H80000002
        Private Const ERROR_SUCCESS As Integer = 0
        Private Const ERROR_FILE_NOT_FOUND As Integer = 2
        Private Const ERROR_ACCESS_DENIED As Integer = 5
        Private Const ERROR_INVALID_HANDLE As Integer = 6
        Private Const ERROR_MORE_DATA As Integer = 234
        Private Const ERROR_NO_MORE_ITEMS As Integer = 259
        Private Const REG_NONE As Integer = 0
        Private Const REG_SZ As Integer = 1
        Private Const REG_EXPAND_SZ As Integer = 2
        Private Const REG_BINARY As Integer = 3
        Private Const REG_DWORD As Integer = 4
        Private Const REG_MULTI_SZ As Integer = 7
        Private Const REG_QWORD As Integer = 11

        Private Shared ReadOnly mKeys As New Dictionary(Of Integer, RegistryKey)
        Private Shared mLastHandle As Integer

        Private Shared Function KeyOf(hKey As Integer) As RegistryKey
            If hKey = HKEY_LOCAL_MACHINE Then Return Registry.LocalMachine
            Dim key As RegistryKey = Nothing
            mKeys.TryGetValue(hKey, key)
            Return key
        End Function

        ''' <summary>Opens lpSubKey of hKey for reading; its handle goes in phkResult.</summary>
        Public Shared Function RegOpenKeyEx(hKey As Integer, lpSubKey As String, ulOptions As Integer, samDesired As Integer, ByRef phkResult As Integer) As Integer
            Dim parent = KeyOf(hKey)
            If parent Is Nothing Then Return ERROR_INVALID_HANDLE
            Dim key As RegistryKey
            Try
                key = parent.OpenSubKey(lpSubKey)
            Catch ex As Security.SecurityException
                Return ERROR_ACCESS_DENIED
            End Try
            If key Is Nothing Then Return ERROR_FILE_NOT_FOUND
            mLastHandle += 1
            mKeys.Add(mLastHandle, key)
            phkResult = mLastHandle
            Return ERROR_SUCCESS
        End Function

        Public Shared Function RegCloseKey(hKey As Integer) As Integer
            If hKey = HKEY_LOCAL_MACHINE Then Return ERROR_SUCCESS
            Dim key = KeyOf(hKey)
            If key Is Nothing Then Return ERROR_INVALID_HANDLE
            mKeys.Remove(hKey)
            key.Close()
            Return ERROR_SUCCESS
        End Function

        ''' <summary>The name of subkey dwIndex, ended by a null, in lpName (cchName characters at most).</summary>
        Public Shared Function RegEnumKey(hKey As Integer, dwIndex As Integer, ByRef lpName As String, cchName As Integer) As Integer
            Dim key = KeyOf(hKey)
            If key Is Nothing Then Return ERROR_INVALID_HANDLE
            Dim names = key.GetSubKeyNames()
            If dwIndex < 0 OrElse dwIndex >= names.Length Then Return ERROR_NO_MORE_ITEMS
            If names(dwIndex).Length + 1 > cchName Then Return ERROR_MORE_DATA
            lpName = names(dwIndex) & ChrW(0)
            Return ERROR_SUCCESS
        End Function

        ''' <summary>
        ''' Value dwIndex of hKey: its name and name length, its REG_ type, and its data written from
        ''' lpData on (the first element of the caller's buffer, lpcbData bytes long). Text is in the
        ''' system's default encoding with its terminating null(s). When the data does not fit,
        ''' lpcbData is set to the size needed and ERROR_MORE_DATA returned.
        ''' </summary>
        Public Shared Function RegEnumValue(hKey As Integer, dwIndex As Integer, ByRef lpValueName As String, ByRef lpcchValueName As Integer, lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Byte, ByRef lpcbData As Integer) As Integer
            Dim key = KeyOf(hKey)
            If key Is Nothing Then Return ERROR_INVALID_HANDLE
            Dim names = key.GetValueNames()
            If dwIndex < 0 OrElse dwIndex >= names.Length Then Return ERROR_NO_MORE_ITEMS
            Dim name = names(dwIndex)
            If name.Length + 1 > lpcchValueName Then Return ERROR_MORE_DATA

            Dim type As Integer
            Dim data As Byte()
            Dim value = key.GetValue(name, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames)
            Select Case key.GetValueKind(name)
                Case RegistryValueKind.String
                    type = REG_SZ
                    data = Text.Encoding.Default.GetBytes(CStr(value) & ChrW(0))
                Case RegistryValueKind.ExpandString
                    type = REG_EXPAND_SZ
                    data = Text.Encoding.Default.GetBytes(CStr(value) & ChrW(0))
                Case RegistryValueKind.MultiString
                    type = REG_MULTI_SZ
                    data = Text.Encoding.Default.GetBytes(String.Join(ChrW(0), DirectCast(value, String())) & ChrW(0) & ChrW(0))
                Case RegistryValueKind.DWord
                    type = REG_DWORD
                    data = BitConverter.GetBytes(CInt(value))
                Case RegistryValueKind.QWord
                    type = REG_QWORD
                    data = BitConverter.GetBytes(CLng(value))
                Case RegistryValueKind.Binary
                    type = REG_BINARY
                    data = DirectCast(value, Byte())
                Case Else
                    type = REG_NONE
                    data = If(TryCast(value, Byte()), New Byte() {})
            End Select

            lpValueName = name & ChrW(0)
            lpcchValueName = name.Length
            lpType = type
            If data.Length > lpcbData Then
                lpcbData = data.Length
                Return ERROR_MORE_DATA
            End If
            If data.Length > 0 Then Unsafe.CopyBlock(lpData, data(0), CUInt(data.Length))
            lpcbData = data.Length
            Return ERROR_SUCCESS
        End Function

    End Class

End Namespace
