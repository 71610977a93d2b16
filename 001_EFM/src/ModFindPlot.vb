Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Collections.Specialized
Imports UpgradeSupport.SafeNative

Module ModFindPlot
    ' Various constants used within the module.
    ' FindEFMPlotter searches the windows registry
    ' for the program uninstaller which contains the
    ' install location for the GARNEMEX-EFM Plotter
    Public Const UNINSTALL_ROOT As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
    Public Const DISPLAY_SEARCH As String = "GARNEMEX-EFM Plotter"
    Private Const DISPLAY_NAME As String = "DisplayName"
    Private Const LOCATION_NAME As String = "InstallLocation"

    Private Const READ_CONTROL As Integer = &H20000
    Private Const SYNCHRONIZE As Integer = &H100000
    Private Const STANDARD_RIGHTS_READ As Integer = &H20000
    Private Const KEY_QUERY_VALUE As Integer = &H1
    Private Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Private Const KEY_NOTIFY As Integer = &H10
    ''' <summary>
    ''' This evaluates to &amp;H20019 (&amp;H20000 Or &amp;H1 Or &amp;H8 Or &amp;H10). Masking
    ''' out SYNCHRONIZE changes nothing because no part sets that bit.
    ''' </summary>
    Private Const KEY_READ As Integer = (STANDARD_RIGHTS_READ Or KEY_QUERY_VALUE Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY) And (Not SYNCHRONIZE)

    Private Const HKEY_LOCAL_MACHINE As Integer = &H80000002

    Private Const ERROR_SUCCESS As Integer = 0
    Private Const ERROR_MORE_DATA As Integer = 234

    Private Const REG_NONE As Integer = (0)
    Private Const REG_SZ As Integer = (1)
    Private Const REG_EXPAND_SZ As Integer = (2)
    Private Const REG_BINARY As Integer = (3)
    Private Const REG_DWORD As Integer = (4)
    Private Const REG_LINK As Integer = (6)
    Private Const REG_MULTI_SZ As Integer = (7)

    Private Function GetInstallLocationValue(ByRef colin As Object) As String
        ' Loop over values to find the install location from the uninstaller.
        Dim colentry As DictionaryEntry
        For Each colentry In colin
            If String.Equals(LOCATION_NAME, CStr(colentry.Key), StringComparison.OrdinalIgnoreCase) Then
                ' Each value is the DataInfo array built in EnumRegistryValuesEx: (0) name,
                ' (1) data, (2) type, so index 1 is the path text. If no InstallLocation entry
                ' exists, the function falls through and returns Nothing.
                Return CStr(colentry.Value(1))
            End If
        Next colentry
    End Function

    Public Function FindEFMPlotter(ByRef strPath As String, ByRef strSearch As String) As Boolean
        ' Loop over keys, values in the uninstaller list looking for
        ' the EFM Plotter program installer key, and install location.
        ' Sets strPath to the install location if found; returns whether it was found.
        Dim bFound As Boolean

        ' strPath is left untouched when no entry matches.
        bFound = False
        Dim colUninstaller As IDictionary = GetSubkeys(UNINSTALL_ROOT)
        Dim colValue As Object
        ' The first matching uninstaller entry wins, in the dictionary's enumeration order.
        For Each colValue In colUninstaller.Values
            If (IsKeyFromDisplay(colValue, strSearch)) Then
                ' A match with no InstallLocation value still returns True, with strPath set
                ' to Nothing.
                strPath = GetInstallLocationValue(colValue)
                bFound = True
                Exit For
            End If
        Next colValue
        Return bFound
    End Function

    Private Function IsKeyFromDisplay(ByRef colin As Object, ByRef strSearchString As String) As Boolean
        ' Loops over a property object for the Display Name.
        ' If found, then checks if it contains strSearchString.
        Dim colentry As DictionaryEntry
        For Each colentry In colin
            If String.Equals(DISPLAY_NAME, CStr(colentry.Key), StringComparison.OrdinalIgnoreCase) Then
                ' This is a late-bound, case-sensitive substring test, so the search text may
                ' be any part of DisplayName.
                Dim i As Object = colentry.Value(1).IndexOf(strSearchString)
                If i >= 0 Then
                    Return True
                End If
            End If
        Next colentry
    End Function

    Private Function GetSubkeys(ByRef key_name As String) As IDictionary
        ' Returns the registry values for each of the Uninstaller registry key in a dictionary.
        Dim colout As IDictionary = Nothing
        ' After any runtime error, execution resumes at the next statement, so one unreadable
        ' subkey does not end the enumeration.
        On Error Resume Next
        Dim subkey_name As String
        Dim subkey_name_len, subkey_handle, lRetVal As Integer
        Dim index As Integer
        Dim displayName As String = ""

        colout = New EFMEngine.SortedDictionary

        ' Remove a trailing backslash if it's there.
        If key_name.Substring(Math.Max(key_name.Length - 1, 0)) = "\" Then _
            key_name = key_name.Substring(0, Math.Min(key_name.Length - 1, key_name.Length))

        ' Open the key.
        lRetVal = advapi32.RegOpenKeyEx(HKEY_LOCAL_MACHINE, key_name, 0, KEY_READ, subkey_handle)

        ' If the root key cannot be opened, an empty dictionary comes back, and the search
        ' simply reports not found.
        If Not lRetVal = 0 Then
            MessageBox.Show("Error opening key.", Application.ProductName)
            Return colout
        End If

        ' Get subkeys names.
        index = 0
        Do
            ' RegEnumKey overwrites the length, so the buffer and its size are reset on every
            ' pass.
            subkey_name_len = 256
            subkey_name = New String(" "c, subkey_name_len)
            lRetVal = advapi32.RegEnumKey(subkey_handle, index, subkey_name, subkey_name_len)
            ' Any non-success result stops the loop, including the normal end of the subkey
            ' list.
            If lRetVal <> ERROR_SUCCESS Then Exit Do
            index = index + 1

            ' Convert to Visual Basic string.
            subkey_name = subkey_name.Substring(0, Math.Min(subkey_name.IndexOf(Chr(0).ToString), subkey_name.Length))

            ' Each subkey name maps to the ordered dictionary of its values.
            Dim colUninstaller As OrderedDictionary = Nothing
            colUninstaller = EnumRegistryValuesEx(HKEY_LOCAL_MACHINE, key_name & "\" & subkey_name)
            If colUninstaller IsNot Nothing Then colout.Add(subkey_name, colUninstaller)
        Loop

        ' Close the key.
        lRetVal = advapi32.RegCloseKey(subkey_handle)
        If Not lRetVal = 0 Then MessageBox.Show("Error closing key.", Application.ProductName)
        Return colout
    End Function

    Private Function EnumRegistryValuesEx(ByVal hKey As Integer, ByVal KeyName As String) As OrderedDictionary

        Dim retval As Collections.Specialized.OrderedDictionary = Nothing

        Dim hSubKey As Integer          'handle of opened key
        Dim Ret As Integer              'holds return status for enumeration function
        Dim Index As Integer            'row Index of key to enumerate
        Dim ValueName As String = ""    'holds next value name

        ' NOTE: if the ValueName of RegEnumValues is too small, then the ERROR_MORE_DATA
        '   constant is returned for Ret until we move on to an Index with a value name
        '   that fits in the array
        '
        Dim ValueNameLen As Integer     'size of value name buffer
        Const ValueNameMaxLen As Integer = 260  'maximum length of any value name
        Dim DataLen As Integer          'size of value data buffer
        Const DataMaxLen As Integer = 4096      'maximum length of any value data
        Dim DataType As Integer         'type of data stored in value data buffer
        Dim DataVal As Integer          'contains any DWORD retrieved
        Dim DataVals As String = ""     'contains any binary data retrieved
        Dim DataBuff() As Byte          'data buffer
        Dim DataInfo(2) As Object       'holds returned data array

        retval = New Collections.Specialized.OrderedDictionary


        ' An empty KeyName enumerates the values of hKey itself without opening anything.
        If KeyName.Length Then
            ' Open a subkey.
            If Not advapi32.RegOpenKeyEx(hKey, KeyName, 0, KEY_READ, hSubKey) = 0 Then
                Return retval
            End If

            ' Redirect hKey to subkey.
            hKey = hSubKey
        End If

        Index = 0

        Try
            'loop through enumeration
            Do
                ' Set sizes to maximum allowable values
                ValueNameLen = ValueNameMaxLen

                'setup data and value name buffers
                ValueName = New String(" "c, ValueNameLen)
                ' RegEnumValue replaces both lengths with the sizes it actually used, so they are
                ' restored before each index.
                DataLen = DataMaxLen
                ReDim DataBuff(DataLen - 1)
                Ret = advapi32.RegEnumValue(hKey, Index, ValueName, ValueNameLen, 0, DataType, DataBuff(0), DataLen)

                ' On ERROR_MORE_DATA, DataLen holds the required size, so the buffer is grown and
                ' the same index is read once more.
                If Ret = ERROR_MORE_DATA Then
                    'resize buffer and repeat
                    ReDim DataBuff(DataLen - 1)
                    Ret = advapi32.RegEnumValue(hKey, Index, ValueName, ValueNameLen, 0, DataType, DataBuff(0), DataLen)
                End If
                ' Any nonzero result, including the end of the value list, ends enumeration.
                If Ret Then Exit Do

                'setup value name return array
                ReDim DataInfo(2)
                ' ValueNameLen now holds the characters written, without the null terminator.
                DataInfo(0) = ValueName.Substring(0, Math.Min(ValueNameLen, ValueName.Length))

                Select Case DataType
                    Case REG_DWORD ' If the data is a DWORD.
                        kernel32.CopyMemory(DataVal, DataBuff(0), 4) ' Convert the binary to a DWORD value.
                        DataInfo(1) = DataVal                       ' Return it.
                        DataInfo(2) = VariantType.Integer
                    Case REG_SZ, REG_EXPAND_SZ ' If the data is a REG_SZ (String).
                        ' DataLen counts the terminating null, so one less keeps it out of the
                        ' string.
                        DataVals = New String(" "c, Math.Max(DataLen - 1, 0))       ' Set string equal to the true length minus the Null terminator.
                        kernel32.CopyMemory(DataVals, DataBuff, Math.Max(DataLen - 1, 0))
                        DataInfo(1) = DataVals
                        DataInfo(2) = VariantType.String
                    Case REG_BINARY
                        ' Trims the buffer to the bytes actually returned.
                        If DataLen < DataBuff.GetUpperBound(0) + 1 Then ReDim Preserve DataBuff(0 To DataLen - 1)
                        DataInfo(1) = DataBuff
                        DataInfo(2) = CInt(VariantType.Array Or VariantType.Byte)
                    Case REG_MULTI_SZ
                        If DataLen Then
                            ' A multi-string ends in two nulls, and both are dropped. The nulls
                            ' between the strings stay in the text.
                            DataVals = New String(" "c, DataLen - 2)
                            kernel32.CopyMemory(DataVals, DataBuff, DataLen - 2)
                            DataInfo(1) = DataVals
                            DataInfo(2) = VariantType.String
                        Else
                            ' An empty multi-string value is returned as empty text, and
                            ' enumeration continues with the later values of this key.
                            DataInfo(1) = ""
                            DataInfo(2) = VariantType.String
                        End If
                End Select

                ' Keys are stored lowercased, and each maps to the three-element DataInfo array.
                retval.Add(CStr(DataInfo(0)).ToLower, DataInfo)
                Index = Index + 1
            Loop

        Finally
            ' Only a subkey opened here is closed. The caller's hKey is left open.
            If hSubKey Then advapi32.RegCloseKey(hSubKey)
        End Try

        Return retval
    End Function


    Public Function GetPlotterDialog(ByVal frmMainIn As frmMain) As String
        ' Gets a file dialog from the user for the EFM Plotter.
        ' By default, the dialog file is the stored plotter path, else in the
        ' same directory as the frmMain EFM results file. Returns the chosen file.
        GetPlotterDialog = ""
        Dim strDefault As String = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "GARNEMEX-EFMPlotter.exe")
        'make dialog
        Try
            Dim objOpenFileBox As OpenFileDialog
            objOpenFileBox = New OpenFileDialog
            objOpenFileBox.Title = modMain.EFM_RM.GetString("01423")
            ' The saved path is used only when it is non-empty and the file exists. Otherwise
            ' the results file's folder is used if it exists, and failing both, My Documents.
            If (RegistryAccess.GetPlotterRegistry("Default").Length > 0 AndAlso System.IO.File.Exists(RegistryAccess.GetPlotterRegistry("Default"))) Then
                strDefault = RegistryAccess.GetPlotterRegistry("Default")
            ElseIf (Not frmMainIn.mobjEFM.SourcePathname = "" AndAlso System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(frmMainIn.mobjEFM.SourcePathname))) Then
                strDefault = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(frmMainIn.mobjEFM.SourcePathname), "GARNEMEX-EFMPlotter.exe")
            End If
            objOpenFileBox.InitialDirectory = System.IO.Path.GetDirectoryName(strDefault)
            objOpenFileBox.FileName = System.IO.Path.GetFileName(strDefault)
            objOpenFileBox.DefaultExt = ".exe"
            objOpenFileBox.Filter = String.Format("{0} {1}|{2} {3}", modMain.EFM_RM.GetString("01424"), "(*.exe)|*.exe", modMain.EFM_RM.GetString("01425"), "(*.*)|*.*")
            objOpenFileBox.ShowReadOnly = False
            ' With this check, the returned name always refers to an existing file.
            objOpenFileBox.CheckFileExists = True
            objOpenFileBox.CheckPathExists = True

            ' show the dialog and keep the chosen file
            ' unless the user cancels out.
            Dim intCancel As System.Windows.Forms.DialogResult = objOpenFileBox.ShowDialog()
            ' Any result other than Cancel keeps the chosen name. On Cancel the function
            ' returns "".
            If (Not intCancel = System.Windows.Forms.DialogResult.Cancel) Then
                GetPlotterDialog = objOpenFileBox.FileName
            End If

            objOpenFileBox = Nothing
        Catch ex As Exception
            ' Any exception is shown to the user, and the function returns "".
            System.Windows.Forms.MessageBox.Show(ex.Message, modMain.EFM_RM.GetString("00029"), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
End Module
