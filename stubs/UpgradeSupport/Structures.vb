' Stands in for UpgradeSupport.UnsafeNative.Structures: the RECT and WINDOWPLACEMENT structures
' modCenterMsgbox and modMain pass to the user32 stand-ins.
Namespace UpgradeSupport.UnsafeNative

    Public NotInheritable Class Structures
        Private Sub New()
        End Sub

        <StructLayout(LayoutKind.Sequential)>
        Public Structure RECT
            Public Left As Integer
            Public Top As Integer
            Public Right As Integer
            Public Bottom As Integer
        End Structure

        ''' <summary>The placement fields the callers use: length, flags and showCmd (SW_ values).</summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure WINDOWPLACEMENT
            Public length As Integer
            Public flags As Integer
            Public showCmd As Integer

            ''' <summary>A placement with length already set, as the API asks.</summary>
            Public Shared Function CreateInstance() As WINDOWPLACEMENT
                Dim wp As New WINDOWPLACEMENT
                wp.length = Marshal.SizeOf(GetType(WINDOWPLACEMENT))
                Return wp
            End Function
        End Structure
    End Class

End Namespace
