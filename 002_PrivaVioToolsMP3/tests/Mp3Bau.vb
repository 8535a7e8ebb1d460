Imports System.IO
Imports System.Text

''' <summary>Builds small MP3 files for the tests: MPEG frames with valid headers and ID3 tags.</summary>
Public Module Mp3Bau

    ''' <summary>Three MPEG-1 layer III frames (128 kbit/s, 44.1 kHz, 417 bytes each).</summary>
    Public Function Audio() As Byte()
        ' Three frames of 417 bytes each give 1251 bytes.
        Dim a(3 * 417 - 1) As Byte
        For f As Integer = 0 To 2
            ' FF FB 90 64 is MPEG-1 layer III with bitrate index 9 (128 kbit/s), sample rate index
            ' 0 (44.1 kHz) and no padding, so a frame is 144 × 128000 / 44100 = 417.96, truncated
            ' to 417 bytes.
            a(f * 417) = &HFF : a(f * 417 + 1) = &HFB : a(f * 417 + 2) = &H90 : a(f * 417 + 3) = &H64
            For i As Integer = 4 To 416
                ' The filler peaks at 199, so it never contains &HFF and cannot form a false sync
                ' inside a frame.
                a(f * 417 + i) = CByte((i * 7 + f) Mod 200)
            Next
        Next
        Return a
    End Function

    ''' <summary>A frame of the 4-character layout; sizes syncsafe for version 4.</summary>
    Public Function Frame(id As String, data() As Byte, Optional version As Integer = 3) As Byte()
        If version = 2 Then
            ' A 2.2 header is a 3-character ID and a 3-byte big-endian size; the first size byte
            ' is always 0 here, so data up to 65535 bytes fits.
            Return Encoding.ASCII.GetBytes(id).Concat({CByte(0), CByte(data.Length >> 8), CByte(data.Length And 255)}).Concat(data).ToArray
        End If
        ' On a little-endian machine, reversing the BitConverter bytes gives the big-endian order
        ' of a 2.3 frame size, while version 4 uses syncsafe bytes.
        Dim size() As Byte = If(version = 4, MP3Globals.SyncSafeToByte(data.Length, 4), BitConverter.GetBytes(data.Length).Reverse.ToArray)
        ' The two flag bytes stay zero.
        Return Encoding.ASCII.GetBytes(id).Concat(size).Concat({CByte(0), CByte(0)}).Concat(data).ToArray
    End Function

    Public Function Text(value As String) As Byte()
        ' The leading 0 is the ID3 text encoding byte for ISO-8859-1.
        Return {CByte(0)}.Concat(Encoding.ASCII.GetBytes(value)).ToArray
    End Function

    Public Function Comm(descr As String, value As String) As Byte()
        ' After the encoding byte come the language "eng", the description, a zero terminator, and
        ' then the value.
        Return {CByte(0)}.Concat(Encoding.ASCII.GetBytes("eng" & descr)).Concat({CByte(0)}).Concat(Encoding.ASCII.GetBytes(value)).ToArray
    End Function

    ''' <summary>An ID3v2 tag with 20 bytes of padding after the frames and an optional extended header.</summary>
    Public Function Tag(version As Integer, frames As IEnumerable(Of Byte()), Optional ext() As Byte = Nothing) As Byte()
        ' The extended header, if given, sits before the frames and counts toward the tag size.
        Dim body As IEnumerable(Of Byte) = If(ext, New Byte() {})
        For Each f In frames
            body = body.Concat(f)
        Next
        body = body.Concat(New Byte(19) {})
        Dim flags As Byte = CByte(If(ext Is Nothing, 0, &H40))
        ' The header is the identifier, the version, a zero revision, the flags and the syncsafe
        ' size of the body, which leaves out these 10 header bytes.
        Return {CByte(&H49), CByte(&H44), CByte(&H33), CByte(version), CByte(0), flags}.Concat(MP3Globals.SyncSafeToByte(body.Count, 4)).Concat(body).ToArray
    End Function

    Public Function V1(titel As String, artist As String, genre As Byte) As Byte()
        ' A 128-byte V1 tag with fixed offsets: title at 3, artist at 33, album at 63, year at 93,
        ' comment at 97 and the genre in the last byte.
        Dim t(127) As Byte
        Encoding.ASCII.GetBytes("TAG").CopyTo(t, 0)
        Encoding.ASCII.GetBytes(titel).CopyTo(t, 3)
        Encoding.ASCII.GetBytes(artist).CopyTo(t, 33)
        Encoding.ASCII.GetBytes("Alb").CopyTo(t, 63)
        Encoding.ASCII.GetBytes("1999").CopyTo(t, 93)
        Encoding.ASCII.GetBytes("V1 comment").CopyTo(t, 97)
        t(127) = genre
        Return t
    End Function

    Public Function Datei(ParamArray teile As Byte()()) As String
        ' A new GUID per call gives each test file its own name in the temp folder.
        Dim p As String = Path.Combine(Path.GetTempPath, "mp3test_" & Guid.NewGuid.ToString("N") & ".mp3")
        File.WriteAllBytes(p, teile.SelectMany(Function(t) t).ToArray)
        Return p
    End Function

    Public Function Lies(p As String) As MP3Main
        Dim m As New MP3Main
        ' Every helper read must succeed, so a failed read stops the test here.
        Assert.True(m.ReadSF(p))
        Return m
    End Function

    Public Function Md5(b() As Byte) As String
        ' The same Base64 MD5 form that GetSounddataHash is compared against.
        Return Convert.ToBase64String(Security.Cryptography.MD5.Create.ComputeHash(b))
    End Function

End Module
