' Stand-in for the Winamp player program, a host program that is not rebuilt here. Started as
' "Winamp.exe" or "Winamp.exe /ADD "file"", it marks the player as open and adds the file to the
' playlist in the state file that the user32 stand-in (stubs/win32/user32.c) answers from, then ends.
Module Winamp

    Sub Main(ByVal args As String())
        Dim pfad As String = Path.Combine(Path.GetTempPath, "winamp-standin.state")
        Dim werte As New Dictionary(Of String, String)
        If File.Exists(pfad) Then
            For Each zeile As String In File.ReadAllLines(pfad).Where(Function(z) z.Contains("="))
                werte(zeile.Substring(0, zeile.IndexOf("="c))) = zeile.Substring(zeile.IndexOf("="c) + 1)
            Next
        End If
        werte("open") = "1"
        Dim i As Integer = Array.FindIndex(args, Function(a) a.Equals("/ADD", StringComparison.OrdinalIgnoreCase))
        If i >= 0 AndAlso i + 1 < args.Length AndAlso File.Exists(args(i + 1).Trim(""""c)) Then
            Dim datei As String = args(i + 1).Trim(""""c)
            Dim titel As Integer = 0
            Integer.TryParse(If(werte.ContainsKey("tracks"), werte("tracks"), "0"), titel)
            werte("tracks") = (titel + 1).ToString
            If titel = 0 Then
                ' the first title becomes the current one: its length at 128 kbit/s, in seconds
                werte("file") = datei
                werte("length") = (New FileInfo(datei).Length * 8 \ 128000).ToString
                werte("pos") = "0"
            End If
        End If
        File.WriteAllLines(pfad, werte.Select(Function(w) w.Key & "=" & w.Value))
    End Sub

End Module
