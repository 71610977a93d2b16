' Stands in for Microsoft.VisualBasic.Compatibility.VB6: the twips/pixels conversions, ShowForm with
' FormShowConstants and FixedLengthString the upgraded forms and modMain call.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Enum FormShowConstants
        Modeless = 0
        Modal = 1
    End Enum

    Public Module Support

        Private mTwipsPerPixelX As Single
        Private mTwipsPerPixelY As Single

        ' 1440 twips make an inch; the screen's dots per inch give the pixels.
        Private Sub ReadScreenResolution()
            If mTwipsPerPixelX <> 0 Then Return
            Using g = Graphics.FromHwnd(IntPtr.Zero)
                mTwipsPerPixelX = 1440.0F / g.DpiX
                mTwipsPerPixelY = 1440.0F / g.DpiY
            End Using
        End Sub

        Public Function TwipsPerPixelX() As Single
            ReadScreenResolution()
            Return mTwipsPerPixelX
        End Function

        Public Function TwipsPerPixelY() As Single
            ReadScreenResolution()
            Return mTwipsPerPixelY
        End Function

        Public Function TwipsToPixelsX(x As Double) As Double
            Return x / TwipsPerPixelX()
        End Function

        Public Function TwipsToPixelsY(y As Double) As Double
            Return y / TwipsPerPixelY()
        End Function

        Public Function PixelsToTwipsX(x As Double) As Double
            Return x * TwipsPerPixelX()
        End Function

        Public Function PixelsToTwipsY(y As Double) As Double
            Return y * TwipsPerPixelY()
        End Function

        ''' <summary>Shows frm, as a dialog owned by ownerForm when modal is 1, else modeless.</summary>
        Public Sub ShowForm(frm As Form, Optional modal As Integer = FormShowConstants.Modeless, Optional ownerForm As Form = Nothing)
            If modal = FormShowConstants.Modal Then
                frm.ShowDialog(ownerForm)
            Else
                frm.Show(ownerForm)
            End If
        End Sub

    End Module

    ''' <summary>A string that always holds exactly its length in characters, padded with spaces.</summary>
    Public Class FixedLengthString
        Private ReadOnly mLength As Integer
        Private mValue As String

        Public Sub New(maxChars As Integer)
            mLength = maxChars
            Value = ""
        End Sub

        Public Property Value As String
            Get
                Return mValue
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                mValue = If(value.Length >= mLength, value.Substring(0, mLength), value.PadRight(mLength))
            End Set
        End Property
    End Class

End Namespace
