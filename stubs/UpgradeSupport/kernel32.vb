' Stands in for UpgradeSupport.SafeNative.kernel32: thread id, drive type, full path name and
' CopyMemory as modMain, modCenterMsgbox and ModFindPlot call them, through .NET and System.IO.
Imports System.Runtime.CompilerServices

Namespace UpgradeSupport.SafeNative

    Public NotInheritable Class kernel32
        Private Sub New()
        End Sub

        Private Const DRIVE_NO_ROOT_DIR As Integer = 1

        Public Shared Function GetCurrentThreadId() As Integer
            Return AppDomain.GetCurrentThreadId()
        End Function

        ''' <summary>
        ''' The type (DRIVE_ values, which DriveType shares) of the drive whose root begins the
        ''' path, the longest such root; DRIVE_NO_ROOT_DIR when none does.
        ''' </summary>
        Public Shared Function GetDriveType(lpRootPathName As String) As Integer
            Dim withSeparator = lpRootPathName & Path.DirectorySeparatorChar
            Dim found As DriveInfo = Nothing
            For Each drive In DriveInfo.GetDrives()
                If withSeparator.StartsWith(drive.Name, StringComparison.OrdinalIgnoreCase) OrElse
                   lpRootPathName.StartsWith(drive.Name & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
                    If found Is Nothing OrElse drive.Name.Length > found.Name.Length Then found = drive
                End If
            Next
            If found Is Nothing Then Return DRIVE_NO_ROOT_DIR
            Return CInt(found.DriveType)
        End Function

        ''' <summary>
        ''' Puts the full path of lpFileName in lpBuffer and its file name in lpFilePart and returns
        ''' the path's length; when the path and its terminating null do not fit nBufferLength,
        ''' returns the length needed and leaves both as they were.
        ''' </summary>
        Public Shared Function GetFullPathName(lpFileName As String, nBufferLength As Integer, ByRef lpBuffer As String, ByRef lpFilePart As String) As Integer
            Dim fullPath = Path.GetFullPath(lpFileName.TrimEnd(ChrW(0)))
            If fullPath.Length + 1 > nBufferLength Then Return fullPath.Length + 1
            lpBuffer = fullPath
            lpFilePart = Path.GetFileName(fullPath)
            Return fullPath.Length
        End Function

        ''' <summary>Copies Length (at most 4) bytes starting at Source into the integer.</summary>
        Public Shared Sub CopyMemory(ByRef Destination As Integer, ByRef Source As Byte, Length As Integer)
            Dim bytes = BitConverter.GetBytes(Destination)
            Unsafe.CopyBlock(bytes(0), Source, CUInt(Math.Max(0, Math.Min(Length, bytes.Length))))
            Destination = BitConverter.ToInt32(bytes, 0)
        End Sub

        ''' <summary>The first Length bytes of Source as text in the system's default encoding.</summary>
        Public Shared Sub CopyMemory(ByRef Destination As String, Source As Byte(), Length As Integer)
            Destination = Text.Encoding.Default.GetString(Source, 0, Length)
        End Sub

    End Class

End Namespace
