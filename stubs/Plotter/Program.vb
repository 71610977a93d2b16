' Stands in for the external plotter program: started with a .plt file, it shows the file's lines
' and, below them, the files those lines name (looked for beside the .plt file).
Module Program

    ' A quoted text, or a run without spaces, = , or ;.
    Private ReadOnly Token As New Regex("""([^""]+)""|([^\s=,;""]+)")
    ' A file name ends in a dot and one to five letters or digits, the first a letter.
    Private ReadOnly FileName As New Regex("\.[A-Za-z][A-Za-z0-9]{0,4}$")

    <STAThread>
    Sub Main(args As String())
        Application.EnableVisualStyles()
        Dim plotFile = If(args.Length > 0, args(0), "")
        Dim listing As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False, .HorizontalScrollbar = True}
        listing.Items.AddRange(Describe(plotFile).ToArray())
        Dim frm As New Form With {.Text = If(plotFile = "", "Plotter", Path.GetFileName(plotFile)), .Size = New Size(640, 480)}
        frm.Controls.Add(listing)
        Application.Run(frm)
    End Sub

    ''' <summary>The lines of the plot file, then each file they name and whether it is there.</summary>
    Function Describe(plotFile As String) As List(Of String)
        Dim result As New List(Of String)
        If plotFile = "" Then
            result.Add("No plot file was given.")
            Return result
        End If
        Dim folder = Path.GetDirectoryName(Path.GetFullPath(plotFile))
        If Not File.Exists(plotFile) Then
            ' A new plot: the files it can plot are those beside it, such as the arrays.
            result.Add("New plot file " & plotFile & "; the files beside it:")
            If Directory.Exists(folder) Then result.AddRange(Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)))
            Return result
        End If

        Dim lines = File.ReadAllLines(plotFile)
        result.Add(plotFile & " (" & lines.Length & " lines)")
        result.AddRange(lines)

        Dim named As New List(Of String)
        For Each line In lines
            For Each m As Match In Token.Matches(line)
                Dim name = If(m.Groups(1).Success, m.Groups(1).Value, m.Groups(2).Value)
                If FileName.IsMatch(name) AndAlso Not named.Contains(name) Then named.Add(name)
            Next
        Next
        If named.Count > 0 Then
            result.Add("")
            result.Add("Files named:")
            For Each name In named
                Dim found = File.Exists(Path.Combine(folder, name))
                result.Add(name & If(found, "  (found)", "  (not found)"))
            Next
        End If
        Return result
    End Function

End Module
