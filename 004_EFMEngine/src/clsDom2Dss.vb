''' <summary>
''' Holds the pathname of a DSS record, parts A to F, as the flow regime specifications and the
''' DSS files use them.
''' </summary>
Public Class clsDom2Dss

    Public Structure typPathname
        Public A As String
        Public B As String
        Public C As String
        Public D As String
        Public E As String
        Public F As String

        ''' <summary>A pathname with every part empty.</summary>
        Public Shared Function CreateInstance() As typPathname
            Return New typPathname With {.A = "", .B = "", .C = "", .D = "", .E = "", .F = ""}
        End Function

        Public Function Clone() As typPathname
            Return Me
        End Function

        ''' <summary>The pathname as /A/B/C/D/E/F/.</summary>
        Public Overrides Function ToString() As String
            Return "/" & A & "/" & B & "/" & C & "/" & D & "/" & E & "/" & F & "/"
        End Function
    End Structure
End Class
