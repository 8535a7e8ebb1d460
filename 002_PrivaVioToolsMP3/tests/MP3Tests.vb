Imports System.IO
Imports PrivaVio.Tools.MP3.MP3Globals
Imports Mode = PrivaVio.Tools.MP3.MP3Main.TagWriteMode

Public Class LesenTests

    <Fact>
    Public Sub ReadsV23TagV1TagAndAudio()
        ' A version 3 tag with three text or comment frames and one binary APIC frame.
        Dim kopf() As Byte = Tag(3, {Frame("TIT2", Text("Titel")), Frame("TPE1", Text("Rock+Roll")),
                                     Frame("COMM", Comm("c1", "Hallo")), Frame("APIC", {1, 2, 3})})
        ' The file is tag, then audio, then a V1 tag with genre byte 13.
        Dim m As MP3Main = Lies(Datei(kopf, Audio, V1("V1 Titel", "V1 Artist", 13)))
        Assert.Equal(3, CInt(m.TagHead.Major))
        Assert.Equal(4, m.Frames.Count)
        Assert.Equal("Titel", m.GetFrameValue(V2TagFields.SongName))
        Assert.Equal("Rock+Roll", m.Frames.FindeFrames("TPE1")(0).Value)
        Dim kommentar = m.Frames.FindeFrames(V2TagFields.COMM_Comments, "c1")(0)
        Assert.Equal("Hallo", kommentar.Value)
        ' The Comm builder always writes the language "eng".
        Assert.Equal("eng", kommentar.Language)
        Assert.False(m.Frames.FindeFrames("APIC")(0).IsStringValue)
        ' The value of a binary frame is the Base64 of its data: bytes 1, 2, 3 give "AQID".
        Assert.Equal("AQID", m.Frames.FindeFrames("APIC")(0).Value)
        Assert.Equal("V1 Titel", m.V1Tag.Titel)
        ' Genre byte 13 is looked up in the genre table and gives "Pop".
        Assert.Equal("Pop", m.V1Tag.GenreString)
        Assert.True(CBool(m.IsValidMPEG))
        ' The audio starts right after the tag, since the tag's first byte is at offset 0.
        Assert.Equal(kopf.Length, m.MPEGInfo.SounddatenStart)
        ' The length leaves out the 128-byte V1 tag at the end of the file.
        Assert.Equal(Audio.Length, m.MPEGInfo.SounddatenLänge)
        Assert.Equal(Audio, m.SoundDaten)
        ' The hash covers the audio only and uses the same Base64 MD5 form as the Md5 helper.
        Assert.Equal(Md5(Audio), m.GetSounddataHash)
    End Sub

    <Fact>
    Public Sub ReadsV24WithExtendedHeaderAndSyncsafeFrameSizes()
        ' A 201-byte frame (encoding byte plus 200 characters) has syncsafe size bytes 00 00 01
        ' 49, while plain big-endian would be 00 00 00 C9, so this value only reads correctly if
        ' 2.4 frame sizes are decoded as syncsafe.
        Dim lang As String = New String("x"c, 200)
        ' A 2.4 extended header: size 6, one flag byte, flags 0.
        Dim ext() As Byte = {0, 0, 0, 6, 1, 0}
        Dim m As MP3Main = Lies(Datei(Tag(4, {Frame("TIT2", Text(lang), 4), Frame("TALB", Text("Album"), 4)}, ext), Audio))
        Assert.True(m.TagHead.ExtendedHeader)
        Assert.Equal(6, m.ExtHeader.Size)
        Assert.Equal(lang, m.GetFrameValue(V2TagFields.SongName))
        Assert.Equal("Album", m.GetFrameValue(V2TagFields.Album))
    End Sub

    <Fact>
    Public Sub ReadsV23ExtendedHeaderAndWritesWithoutIt()
        ' A 2.3 extended header: size 6, two flag bytes of zero and a four-byte padding size of
        ' zero.
        Dim ext() As Byte = {0, 0, 0, 6, 0, 0, 0, 0, 0, 0}
        Dim p As String = Datei(Tag(3, {Frame("TIT2", Text("Titel"))}, ext), Audio)
        Dim m As MP3Main = Lies(p)
        Assert.Equal("Titel", m.GetFrameValue(V2TagFields.SongName))
        ' WriteSF with only a mode rewrites the file it read; the file read back has no extended
        ' header and still has the frame.
        Assert.True(m.WriteSF(Mode.OnlyV2Tag))
        m = Lies(p)
        Assert.False(m.TagHead.ExtendedHeader)
        Assert.Equal("Titel", m.GetFrameValue(V2TagFields.SongName))
    End Sub

    <Fact>
    Public Sub ReadsV22AndWritesItAsV23()
        ' 2.2 frames have 3-character IDs and 3-byte sizes; CRM has no 2.3 counterpart.
        Dim p As String = Datei(Tag(2, {Frame("TT2", Text("Alt"), 2), Frame("COM", Comm("", "Kommentar"), 2),
                                        Frame("CRM", {9, 9}, 2)}), Audio)
        Dim m As MP3Main = Lies(p)
        ' Frames from a 2.2 tag are read as clsV2Frame.
        Assert.IsType(Of clsV2Frame)(m.Frames(0))
        Assert.Equal("Alt", m.GetFrameValue(V2TagFields.TIT2_Title_songname_content_description))
        Assert.Equal("Kommentar", m.GetFrameValue(V2TagFields.COMM_Comments))
        Dim neu As String = p & ".neu.mp3"
        ' Writing to another path leaves the original file as it was.
        Assert.True(m.WriteSF(neu, Mode.OnlyV2Tag))
        Dim n As MP3Main = Lies(neu)
        Assert.Equal(3, CInt(n.TagHead.Major))
        ' CRM has no 2.3 frame and is dropped
        Assert.Equal({"TIT2", "COMM"}, n.Frames.Cast(Of clsBasisV2Frame).Select(Function(f) f.ID).ToArray)
        Assert.Equal("Alt", n.GetFrameValue(V2TagFields.SongName))
        Assert.Equal("Kommentar", n.GetFrameValue(V2TagFields.COMM_Comments))
        Assert.Equal(Md5(Audio), n.GetSounddataHash)
    End Sub

    <Fact>
    Public Sub V1OnlyFallsBackAndUntaggedHasNoEntry()
        Dim m As MP3Main = Lies(Datei(Audio, V1("Nur V1", "Jemand", 12)))
        Assert.False(CBool(m.HasID3V2Tag))
        ' Without a V2 tag, GetFrameValue answers from the V1 fields.
        Assert.Equal("Nur V1", m.GetFrameValue(V2TagFields.SongName))
        ' The V1 genre byte 12 becomes "Other".
        Assert.Equal("Other", m.GetFrameValue(V2TagFields.GenreCode))
        ' The second argument is returned when the field has no value anywhere.
        Assert.Equal("-", m.GetFrameValue(V2TagFields.TBPM_BPM_beats_per_minute, "-"))
        Assert.Equal(Audio, m.SoundDaten)

        ' 100 zero bytes hold neither tag, so the header search places the audio at offset 100.
        Dim leer As MP3Main = Lies(Datei(New Byte(99) {}, Audio))
        Assert.False(CBool(leer.HasID3V1Tag))
        Assert.Equal(100, leer.MPEGInfo.SounddatenStart)
        ' Without any value the default answer is "no entry".
        Assert.Equal("no entry", leer.GetFrameValue(V2TagFields.SongName))
        ' A missing file makes ReadSF return False instead of throwing.
        Assert.False(New MP3Main().ReadSF(Path.Combine(Path.GetTempPath, "fehlt.mp3")))
    End Sub

End Class

Public Class FindenTests

    <Fact>
    Public Sub SeveralFramesAreJoinedWithDescriptions()
        Dim m As MP3Main = Lies(Datei(Tag(3, {Frame("TPE1", Text("A")), Frame("TPE1", Text("B"))}), Audio))
        ' Each frame gives its description, "[default]", a colon and its value, and the pieces are
        ' joined with "|<>|".
        Assert.Equal("Lead performer(s)/Soloist(s)[default]:A|<>|Lead performer(s)/Soloist(s)[default]:B",
                     m.GetFrameValue(V2TagFields.LeadArtist))
        ' The third argument replaces the "|<>|" separator.
        Assert.EndsWith(":A#Lead performer(s)/Soloist(s)[default]:B", m.GetFrameValue(V2TagFields.LeadArtist, , "#"))
    End Sub

    <Fact>
    Public Sub DescriptionsAndFieldNumbers()
        ' "XYZ1" is in no frame list, which sets up the fallback checks below.
        Dim m As MP3Main = Lies(Datei(Tag(3, {Frame("TYER", Text("2001")), Frame("XYZ1", {1})}), Audio))
        Assert.Equal("Year of publication", GetFrameDescription(m.Frames(0)))
        Assert.Equal(V2TagFields.YearTagReleased, GetFrameV2TagField(m.Frames(0)))
        Assert.Equal("XYZ1", GetFrameDescription(m.Frames(1)))
        ' An unknown ID gives field number -1.
        Assert.Equal(-1, CInt(GetFrameV2TagField(m.Frames(1))))
        ' COMM frames are found by their description only
        Assert.Null(m.Frames.FindeFrames(V2TagFields.COMM_Comments, "x"))
    End Sub

End Class

Public Class AendernTests

    <Fact>
    Public Sub AddOrUpdateAndRemoveFrames()
        Dim m As MP3Main = Lies(Datei(Tag(3, {Frame("TIT2", Text("Alt")), Frame("COMM", Comm("c1", "Eins"))}), Audio))
        ' An existing TIT2 is updated in place, so the frame count stays at 2.
        m.AddOrUpdateFrame(V2TagFields.SongName, "Neu")
        Assert.Equal(2, m.Frames.Count)
        Assert.Equal("Neu", m.GetFrameValue(V2TagFields.SongName))
        ' A COMM with a new description c2 adds a frame with its own language.
        m.AddOrUpdateFrame(V2TagFields.COMM_Comments, "Zwei", "c2", "deu")
        ' A COMM with the existing description c1 updates that frame, so the count only grows to
        ' 3.
        m.AddOrUpdateFrame(V2TagFields.COMM_Comments, "Eins!", "c1")
        Assert.Equal(3, m.Frames.Count)
        Assert.Equal("Eins!", m.Frames.FindeFrames("COMM", "c1")(0).Value)
        Assert.Equal("deu", m.Frames.FindeFrames("COMM", "c2")(0).Language)

        Dim bild = m.AddOrUpdateFrame(V2TagFields.APIC_Attached_picture, New Byte() {1, 2})
        ' APIC data equal to an existing frame's data returns that same frame instead of adding
        ' another.
        Assert.Same(bild, m.AddOrUpdateFrame(V2TagFields.APIC_Attached_picture, New Byte() {1, 2}))
        ' Different data adds a second APIC frame.
        m.AddOrUpdateFrame(V2TagFields.APIC_Attached_picture, New Byte() {3})
        Assert.Equal(2, m.Frames.FindeFrames("APIC").Length)
        ' With the data argument only the APIC whose data is {3} is removed, and the first one
        ' stays.
        Assert.True(m.RemoveFrame(V2TagFields.APIC_Attached_picture, , False, New Byte() {3}))
        Assert.Same(bild, m.Frames.FindeFrames("APIC").Single)

        Assert.True(m.RemoveFrame(V2TagFields.COMM_Comments, "c2"))
        Assert.Null(m.Frames.FindeFrames("COMM", "c2"))
        ' RemoveFrame returns False when no frame matched.
        Assert.False(m.RemoveFrame(V2TagFields.TBPM_BPM_beats_per_minute))
    End Sub

    <Fact>
    Public Sub ConvertsBetweenV1AndV2()
        Dim m As MP3Main = Lies(Datei(Audio, V1("Titel1", "Artist1", 17)))
        ' V1ToV2 turns the V1 fields into frames: year into TYER, genre 17 into "Rock", and the
        ' comment into a COMM with description "from V1Tag".
        m.V1ToV2()
        Assert.Equal("Titel1", m.Frames.FindeFrames("TIT2")(0).Value)
        Assert.Equal("1999", m.Frames.FindeFrames("TYER")(0).Value)
        Assert.Equal("Rock", m.Frames.FindeFrames("TCON")(0).Value)
        Assert.Equal("V1 comment", m.Frames.FindeFrames("COMM", "from V1Tag")(0).Value)

        Dim v2 As MP3Main = Lies(Datei(Tag(3, {Frame("TIT2", Text("Nur V2")), Frame("TALB", Text("Platte"))}), Audio))
        ' V2ToV1 copies title and album from the frames into the V1 tag.
        v2.V2ToV1()
        Assert.Equal("Nur V2", v2.V1Tag.Titel)
        Assert.Equal("Platte", v2.V1Tag.Album)
    End Sub

End Class

Public Class SchreibenTests

    <Fact>
    Public Sub WritesEachModeAndKeepsTheAudio()
        ' The source file has a V2 tag, audio and a V1 tag; each mode below writes a fresh read of
        ' it to its own file.
        Dim p As String = Datei(Tag(3, {Frame("TIT2", Text("Titel")), Frame("APIC", {5, 6, 7})}), Audio, V1("V1", "A", 1))
        For Each wm As Mode In {Mode.BothTags, Mode.OnlyV1Tag, Mode.OnlyV2Tag, Mode.None}
            Dim ziel As String = p & wm.ToString & ".mp3"
            Assert.True(Lies(p).WriteSF(ziel, wm))
            Dim n As MP3Main = Lies(ziel)
            ' Only BothTags and OnlyV2Tag write a V2 tag.
            Assert.Equal(wm = Mode.BothTags Or wm = Mode.OnlyV2Tag, CBool(n.HasID3V2Tag))
            ' Only BothTags and OnlyV1Tag write a V1 tag.
            Assert.Equal(wm = Mode.BothTags Or wm = Mode.OnlyV1Tag, CBool(n.HasID3V1Tag))
            Assert.Equal(Md5(Audio), n.GetSounddataHash)
        Next
        ' Mode None leaves exactly the audio bytes.
        Assert.Equal(Audio, File.ReadAllBytes(p & "None.mp3"))
        Dim beide As MP3Main = Lies(p & "BothTags.mp3")
        Assert.Equal("Titel", beide.GetFrameValue(V2TagFields.SongName))
        ' The APIC data 5, 6, 7 survives the write and reads back as the Base64 "BQYH".
        Assert.Equal("BQYH", beide.Frames.FindeFrames("APIC")(0).Value)
        ' the tag is padded to a multiple of 512 bytes
        Assert.Equal(512, beide.MPEGInfo.SounddatenStart)
    End Sub

    <Fact>
    Public Sub WritesAChangedTagToTheSameFileAndToAnUntaggedFile()
        Dim p As String = Datei(Tag(3, {Frame("TIT2", Text("Alt"))}), Audio)
        Dim m As MP3Main = Lies(p)
        ' A non-ASCII title checks that the text encoding survives writing and reading.
        m.AddOrUpdateFrame(V2TagFields.SongName, "Neü")
        m.AddOrUpdateFrame(V2TagFields.TXXX_User_defined_text_information_frame, "Wert", "Feld")
        ' A URL with &, ?, _ and # must come back unchanged.
        Dim link As String = "http://x.de/?a=1&b=2_3#c"
        m.AddOrUpdateFrame(V2TagFields.WXXX_User_defined_URL_link_frame, link, "Seite")
        ' WriteSF without arguments rewrites the same file, and it also writes a V1 tag whose
        ' title comes from the V2 title (see the check further down).
        Assert.True(m.WriteSF())
        ' the second write reads the audio behind the first write's larger tag
        Assert.True(m.WriteSF())
        Dim n As MP3Main = Lies(p)
        Assert.Equal("Neü", n.GetFrameValue(V2TagFields.SongName))
        Assert.Equal("Wert", n.Frames.FindeFrames("TXXX", "Feld")(0).Value)
        Assert.Equal("Neü", n.V1Tag.Titel)
        Assert.Equal(link, n.Frames.FindeFrames("WXXX", "Seite")(0).Value)
        ' The URL has to appear as plain single-byte text in the file.
        Assert.Contains(link, System.Text.Encoding.ASCII.GetString(File.ReadAllBytes(p)))
        Assert.Equal(Audio, n.SoundDaten)

        ' A file that holds only audio: adding a frame and writing OnlyV2Tag must put a new 2.3
        ' tag in front of the audio.
        Dim roh As String = Datei(Audio)
        Dim u As MP3Main = Lies(roh)
        u.AddOrUpdateFrame(V2TagFields.TALB_Album_Movie_Show_title, "Album")
        Assert.True(u.WriteSF(Mode.OnlyV2Tag))
        Dim r As MP3Main = Lies(roh)
        Assert.Equal(3, CInt(r.TagHead.Major))
        Assert.Equal("Album", r.GetFrameValue(V2TagFields.Album))
        Assert.Equal(Audio, r.SoundDaten)
    End Sub

End Class

Public Class RegelnTests

    <Fact>
    Public Sub SyncSafeSizes()
        Assert.Equal(New Byte() {0, 0, 2, 1}, SyncSafeToByte(257, 4))
        ' The start of 1 skips the leading 9.
        Assert.Equal(257, SyncSafeByteToInt({9, 0, 0, 2, 1}, 1, 4))
        ' The largest 28-bit value must survive a round trip.
        Assert.Equal(&HFFFFFFF, SyncSafeByteToInt(SyncSafeToByte(&HFFFFFFF, 4), 0, 4))
    End Sub

    <Fact>
    Public Sub GenreNamesAndFrameIDs()
        Assert.Equal("Blues", MachGenreStr("0"))
        Assert.Equal("Other", MachGenreStr("12"))
        ' 255 is beyond the 126 genre names, so the text comes back unchanged.
        Assert.Equal("255", MachGenreStr("255"))
        Assert.Equal("TIT2", V2ToV34FrID("TT2"))
        Assert.Null(V2ToV34FrID("CRM"))
        ' The three frame arrays must have equal lengths, because a V2TagFields value indexes all
        ' of them.
        Assert.Equal(V34FrIDs.Length, V2FrIDs.Length)
        Assert.Equal(V34FrIDs.Length, FrameDescription.Length)
        Assert.Equal("WXXX", V34FrIDs(V2TagFields.WXXX_User_defined_URL_link_frame))
    End Sub

    <Fact>
    Public Sub FrameSizeIsClampedToTheTagEnd()
        Dim kopf() As Byte = Tag(3, {Frame("TIT2", Text("Titel"))})
        ' the size field claims 1000 bytes, more than the tag holds
        kopf(14) = 0 : kopf(15) = 0 : kopf(16) = 3 : kopf(17) = &HE8
        Dim m As MP3Main = Lies(Datei(kopf, Audio))
        ' The expected size runs to the tag end: the tag length minus the 10-byte tag header and
        ' the 10-byte frame header, which includes the 20 padding bytes.
        Assert.Equal(kopf.Length - 20, m.Frames(0).Size)
        Assert.Equal("Titel", m.Frames(0).Value)
    End Sub

    <Fact>
    Public Sub MPEGHeaderSearchSkipsInvalidHeaders()
        Dim h As New clsMPEGHeader
        ' The candidates at offsets 0 and 4 fail on the bitrate and version fields, and the one at
        ' offset 8 is valid.
        Dim data() As Byte = {&HFF, &HFB, &HF0, 0, &HFF, &HEB, &H90, 0, &HFF, &HFB, &H90, &H64, 0}
        Using br As New BinaryReader(New MemoryStream(data))
            Assert.True(h.HoleHeader(br))
        End Using
        Assert.Equal(8, h.Minfo.SounddatenStart)
        ' 21 zero bytes contain no sync, so the search returns False.
        Using br As New BinaryReader(New MemoryStream(New Byte(20) {}))
            Assert.False(h.HoleHeader(br))
        End Using
    End Sub

End Class
