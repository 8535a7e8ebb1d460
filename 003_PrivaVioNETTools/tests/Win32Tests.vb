Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class IniTests

    Private Shared Function Datei() As String
        ' Returns a unique path with no file there yet, so each test starts without an INI file.
        Return Path.Combine(Path.GetTempPath, "ini_" & Guid.NewGuid.ToString("N") & ".ini")
    End Function

    <Fact>
    Public Sub ReadsWritesAndWritesTheDefaultBack()
        Dim ini As String = Datei()
        Assert.Equal("Vorgabe", clsINI_RW.GetFromINI("Teil", "Schluessel", "Vorgabe", ini))
        ' With an empty default this still returns "Vorgabe". The previous call wrote its default
        ' back into the file.
        Assert.Equal("Vorgabe", clsINI_RW.GetFromINI("Teil", "Schluessel", "", ini))
        Assert.True(clsINI_RW.AddToINI("Teil", "Schluessel", "Wert", ini))
        Assert.True(clsINI_RW.AddToINI("Zwei", "a", "1", ini))
        ' Section and key names are matched regardless of case.
        Assert.Equal("Wert", clsINI_RW.GetFromINI("teil", "schluessel", "Vorgabe", ini))
        Assert.Equal("", clsINI_RW.GetFromINI("Teil", "fehlt", "", ini))
        ' The written-back "Vorgabe" was later replaced by "Wert". The missing key "fehlt", read
        ' with an empty default, left no line behind.
        Assert.Equal({"[Teil]", "Schluessel=Wert", "[Zwei]", "a=1"}, File.ReadAllLines(ini, Text.Encoding.Default))
    End Sub

    <Fact>
    Public Sub SectionsAreListedReadAndReplaced()
        Dim ini As String = Datei()
        File.WriteAllLines(ini, {"[Eins]", "a=1", "b = 2", "", "[Zwei]", "c=3"})
        ' Section names come back in file order. A file that does not exist gives Nothing, as an
        ' unknown section does.
        Assert.Equal({"Eins", "Zwei"}, clsINI_RW.GetSectionNames(ini))
        ' Entries are returned exactly as stored, spaces around "=" included. The blank line
        ' between sections is dropped.
        Assert.Equal({"a=1", "b = 2"}, clsINI_RW.GetSection("Eins", ini))
        Assert.Null(clsINI_RW.GetSection("Drei", ini))
        Assert.Null(clsINI_RW.GetSectionNames(Datei()))
        ' WriteSection replaces the whole section, so a and b disappear, while the Zwei section is
        ' left unchanged.
        Assert.True(clsINI_RW.WriteSection("Eins", {"x=9"}, ini))
        Assert.Equal({"x=9"}, clsINI_RW.GetSection("Eins", ini))
        Assert.Equal("3", clsINI_RW.GetFromINI("Zwei", "c", "", ini))
        ' a section longer than the first 1024-character buffer
        Dim viele = Enumerable.Range(0, 200).Select(Function(i) "Schluessel" & i & "=Wert" & i).ToArray
        Assert.True(clsINI_RW.WriteSection("Viele", viele, ini))
        Assert.Equal(viele, clsINI_RW.GetSection("Viele", ini))
    End Sub

End Class

Public Class FormHelperTests

    <Fact>
    Public Sub CollectsControlsSetsTheListViewStyleAndReadsAPixel()
        Using f As New Form With {.BackColor = Color.FromArgb(200, 100, 50), .FormBorderStyle = FormBorderStyle.None}
            Dim p As New Panel With {.Name = "p"}
            Dim lv As New ListView With {.Name = "lv"}
            p.Controls.Add(New TextBox With {.Name = "t1"})
            p.Controls.Add(lv)
            f.Controls.Add(p)
            f.Controls.Add(New TextBox With {.Name = "t2"})
            ' The search goes into child containers: t1 sits inside the panel, t2 directly on the
            ' form.
            Assert.Equal(2, clsFormHelper.GibAlleControlsVomTyp(GetType(TextBox), f).Count)
            ' Counts p, t1, lv and t2 but not the form itself.
            Assert.Equal(4, clsFormHelper.GibAlleVorhandenenControls(f).Count)

            clsFormHelper.ListViewDoubleBuffer(lv, True)
            ' After enabling, reading the list view's style back gives the expected flags. After
            ' disabling, it gives zero.
            Assert.Equal(New IntPtr(&H18000), clsFormHelper.SendMessage(lv.Handle, &H1037, 0, IntPtr.Zero))
            clsFormHelper.ListViewDoubleBuffer(lv, False)
            Assert.Equal(IntPtr.Zero, clsFormHelper.SendMessage(lv.Handle, &H1037, 0, IntPtr.Zero))

            ' The panel is hidden so the pixel at (100, 100) shows the form's own background
            ' colour.
            p.Visible = False
            f.Show()
            Dim bis As Date = Now.AddSeconds(5)
            Dim farbe As Color
            ' Messages are pumped until the form has painted, with a limit of 5 s.
            Do
                Application.DoEvents()
                farbe = clsFormHelper.GibFarbeUnterMaus(f.Handle, 100, 100)
            Loop Until farbe.R = 200 OrElse Now > bis
            Assert.Equal({200, 100, 50}, {CInt(farbe.R), CInt(farbe.G), CInt(farbe.B)})
        End Using
    End Sub

End Class

Public Class WinampTests

    ''' <summary>
    ''' Polls the condition for up to 20 s, then asserts it, so a timeout fails the test.
    ''' </summary>
    Private Shared Sub Warte(bedingung As Func(Of Boolean))
        Dim bis As Date = Now.AddSeconds(20)
        Do Until bedingung() OrElse Now > bis
            Thread.Sleep(50)
        Loop
        Assert.True(bedingung())
    End Sub

    <Fact>
    Public Sub FindsStartsAndControlsThePlayer()
        File.Delete(Path.Combine(Path.GetTempPath, "winamp-standin.state"))
        Dim ordner As String = Path.GetDirectoryName(GetType(WinampTests).Assembly.Location)
        ' The default value of this registry key points at the test assembly's folder. WA_INIT
        ' finds the executable there, as the next assertion checks.
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Winamp")
            k.SetValue("", ordner)
        End Using
        Dim lied As String = Path.Combine(Path.GetTempPath, "lied.mp3")
        File.WriteAllBytes(lied, New Byte(160000 * 3 - 1) {})

        Assert.True(WinAmpRemote.WA_INIT())
        Assert.Equal(Path.Combine(ordner, "Winamp.exe"), WinAmpRemote.WinampExe.Replace("\", "/"))
        ' The player is not running yet, so no window is found.
        Assert.False(WinAmpRemote.WinAMP_FindWindow())
        ' the player is not running: WAPlaySong starts it and waits for its window; on its own
        ' thread, so that a not-found message fails the test instead of blocking it
        Dim spielen As New Thread(Sub() WinAmpRemote.WAPlaySong(lied)) With {.IsBackground = True}
        spielen.Start()
        Assert.True(spielen.Join(20000))
        Assert.True(WinAmpRemote.WinAMP_FindWindow())
        Warte(Function() WinAmpRemote.WinAMP_GetTrackLength() = 30)
        WinAmpRemote.WinAMP_SendCommandMessage(WinAmpRemote.WA_PLAY)
        Assert.Equal("PLAYING", WinAmpRemote.WinAMP_GetStatus())
        WinAmpRemote.WinAMP_SeekToPosition(10)
        ' Playback moves on after the seek, so the position may be a little past 10. The remaining
        ' time is the length of 30 minus that position.
        Assert.InRange(WinAmpRemote.WinAMP_GetTrackPosition(), 10, 12)
        Assert.InRange(WinAmpRemote.WinAMP_Restzeit(), 18, 20)
        ' Seeking past the 30-second length has no effect; the position stays where it was.
        WinAmpRemote.WinAMP_SeekToPosition(31)
        Assert.InRange(WinAmpRemote.WinAMP_GetTrackPosition(), 10, 12)
        WinAmpRemote.WinAMP_SendCommandMessage(WinAmpRemote.WA_PAUSE)
        Assert.Equal("PAUSED", WinAmpRemote.WinAMP_GetStatus())
        WinAmpRemote.WinAMP_SendCommandMessage(WinAmpRemote.WA_STOP)
        Assert.Equal("STOPPED", WinAmpRemote.WinAMP_GetStatus())

        WinAmpRemote.WinAMP_SetVolume(200)
        ' A volume of 300 is not applied, so the value read back is still 200.
        WinAmpRemote.WinAMP_SetVolume(300)
        Assert.Equal(200, WinAmpRemote.SendMessage(&H57A, WinAmpRemote.WM_USER, -666, WinAmpRemote.WA_SETVOLUME))
        WinAmpRemote.WinAMP_SetBalance(-1)
        ' A balance of -1 reads back as 254 through this message.
        Assert.Equal(254, WinAmpRemote.SendMessage(&H57A, WinAmpRemote.WM_USER, -666, WinAmpRemote.WA_SETBALANCE))
        WinAmpRemote.WinAMP_SetEQValue(3, 40)
        WinAmpRemote.WinAMP_SetPreAmpValue(20)
        ' Band 3 holds the value set above and the untouched band 4 reads 0. Band 10 gives -1.
        Assert.Equal(40, WinAmpRemote.WinAMP_GetEQValue(3))
        Assert.Equal(0, WinAmpRemote.WinAMP_GetEQValue(4))
        Assert.Equal(-1, WinAmpRemote.WinAMP_GetEQValue(10))
        Assert.Equal(20, WinAmpRemote.WinAMP_GetPreAmpValue())
        Assert.Equal("2.01", WinAmpRemote.WinAMP_GetVersion())

        WinAmpRemote.WinAMP_ClearPlaylist()
        ' After the playlist is cleared, the track length reads -1.
        Assert.Equal(-1, WinAmpRemote.WinAMP_GetTrackLength())
        WinAmpRemote.WinAMP_SendCommandMessage(WinAmpRemote.WA_CLOSE)
        Assert.False(WinAmpRemote.WinAMP_FindWindow())
        ' Opening a file that does not exist returns False.
        Assert.False(WinAmpRemote.WinAMP_OpenFile(Path.Combine(Path.GetTempPath, "fehlt.mp3")))
    End Sub

End Class
