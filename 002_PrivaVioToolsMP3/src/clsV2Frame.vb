' Models ID3 tag frames. A shared base class keeps a frame's ID, text value, description,
' encoding, language and raw bytes, plus its position and size in the tag, and provides helpers
' that decode text bytes and join byte arrays. clsV2Frame reads a frame with a 3-character ID and
' a 3-byte size from a BinaryReader, keeps the payload and parses it into encoding, description
' and value. For output it rebuilds the payload from those strings and puts a 10-byte header with
' a 4-character ID in front. clsV1Tag reads and writes the fixed 128-byte form with its 30-byte
' text fields. Size limits come from the MP3Main instance each frame is given.
Option Strict On

Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.IO

Imports PrivaVio.Tools.MP3.MP3Globals


''' <summary>
''' Subclasses fill the ID and myDataBytes while reading and then parse them in HoleFrameDaten,
''' while GetFrameData works the other way. myMain must be set, because Size and IsLastFrame read
''' its mySoundStart.
''' </summary>
Public MustInherit Class clsBasisV2Frame
    Implements IV2Frame

    Protected myMain As MP3Main
    Protected myID As String
    ''' <summary>
    ''' When False, the frame's bytes are not treated as text and Value returns them as Base64.
    ''' </summary>
    Protected myIsStringValue As Boolean = True
    Protected myValue As String = ""
    Protected myDescription As String = ""
    Protected myTextEncoding As Byte = 0
    Protected myLanguage As String = "xxx"
    ''' <summary>
    ''' Number of ID characters that TAGHasValidChars expects; clsV2Frame sets it to 3 when reading.
    ''' </summary>
    Protected myIDLength As Integer = 4
    ''' <summary>
    ''' Header bytes before the payload; clsV2Frame sets this to 6, which is 3 ID bytes plus 3 size
    ''' bytes.
    ''' </summary>
    Protected myTAGHeadLength As Integer = 10
    Protected myDataBytes() As Byte
    Protected mySize As Integer
    ''' <summary>
    ''' Stream offset where the frame header starts, recorded when the frame is read.
    ''' </summary>
    Protected myStartposition As Integer
    ''' <summary>ISO-8859-1: text of encoding 0 and URL links.</summary>
    Protected Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

    Public MustOverride ReadOnly Property iFrameID() As Integer
    Public MustOverride Function CheckForValidFrame(ByVal br As System.IO.BinaryReader) As Boolean Implements IV2Frame.CheckForValidFrame
    Public MustOverride Function GetFrameData() As Byte() Implements IV2Frame.GetFrameData
    Protected MustOverride Sub HoleFrameDaten()

    Public Sub New(ByVal Main As MP3Main)
        myMain = Main
    End Sub


    Public Property ID() As String
        Get
            ID = myID
        End Get
        Set(ByVal Value As String)
            myID = Value
        End Set
    End Property

    Public Property IsStringValue() As Boolean
        Get
            IsStringValue = myIsStringValue
        End Get
        Set(ByVal Value As Boolean)
            myIsStringValue = Value
        End Set
    End Property

    Public Property Value() As String
        Get
            ' For non-text frames the getter returns the raw bytes as Base64. If there are no
            ' bytes, Convert throws and the text "no value" is returned instead.
            Try
                If myIsStringValue Then
                    Value = myValue
                Else
                    Value = Convert.ToBase64String(myDataBytes)
                End If
            Catch ex As Exception
                Value = "no value"
            End Try
        End Get
        Set(ByVal Value As String)
            ' Null or empty input is ignored, so this property cannot clear an existing value.
            If Not String.IsNullOrEmpty(Value) Then
                myValue = Value
            End If
        End Set
    End Property

    Public Property Description() As String
        Get
            Description = myDescription
        End Get
        Set(ByVal Value As String)
            If Not String.IsNullOrEmpty(Value) Then
                myDescription = Value
            End If
        End Set
    End Property

    Public Property TextEncoding() As Byte
        Get
            TextEncoding = myTextEncoding
        End Get
        Set(ByVal Value As Byte)
            myTextEncoding = Value
        End Set
    End Property

    Public Property Language() As String
        Get
            Language = myLanguage
        End Get
        Set(ByVal Value As String)
            ' Language codes are forced to three characters, so "german" becomes "ger" and "de"
            ' becomes "dex". Null or empty input keeps the old code.
            If Not String.IsNullOrEmpty(Value) Then
                If Value.Length > 3 Then
                    Value = Value.Substring(0, 3)
                Else
                    While Value.Length < 3
                        Value += "x"
                    End While
                End If

                myLanguage = Value
            End If
        End Set
    End Property

    Public Property IDLength() As Integer
        Get
            IDLength = myIDLength
        End Get
        Set(ByVal Value As Integer)
            myIDLength = Value
        End Set
    End Property

    Public Property TAGHeadLength() As Integer
        Get
            TAGHeadLength = myTAGHeadLength
        End Get
        Set(ByVal Value As Integer)
            myTAGHeadLength = Value
        End Set
    End Property

    Public Property DataBytes() As Byte()
        Get
            DataBytes = myDataBytes
        End Get
        Set(ByVal Value() As Byte)
            myDataBytes = Value
        End Set
    End Property

    ' Groesse
    Public Property Size() As Integer
        Get
            Size = mySize
        End Get
        Set(ByVal Value As Integer)
            ' nicht über TAGEnde rausragen!
            mySize = Value
            ' The frame is clamped to end at mySoundStart. For example, start 100, requested 500
            ' and mySoundStart 400 give a size of 300.
            If myStartposition + mySize > myMain.mySoundStart Then
                mySize = myMain.mySoundStart - myStartposition
            End If
        End Set
    End Property

    Public Function IsLastFrame() As Boolean
        ' True when the frame ends at mySoundStart or within 10 bytes before it. For example,
        ' start 380, size 12 and mySoundStart 400 give 392 >= 390.
        Return (myStartposition + mySize >= myMain.mySoundStart - 10)
    End Function

    ' Startposition im TAG
    Public Property Startposition() As Integer
        Get
            Startposition = myStartposition
        End Get
        Set(ByVal Value As Integer)
            myStartposition = Value
        End Set
    End Property

    Protected Function TAGHasValidChars(ByVal Test() As Byte) As Boolean
        Try
            ' For length 3 the pattern is "[A-Z]{3,3}|[A-Z]{2,2}[0-9]", so "COM" and "TT2" pass.
            ' IsMatch searches the whole decoded text, not only its start. If anything throws, the
            ' function falls through and returns False.
            Dim RegExMuster = String.Format("[A-Z]{{{0},{0}}}|[A-Z]{{{1},{1}}}[0-9]", myIDLength, myIDLength - 1)

            Return Regex.IsMatch(Encoding.ASCII.GetString(Test), RegExMuster)
        Catch ex As Exception
        End Try
    End Function

    Private Sub EntferneNullBytesAmEnde(ByRef txtBytes() As Byte)
        ' Trailing zero bytes are removed, but at least one byte is kept. ByRef lets the shortened
        ' array reach the caller.
        While txtBytes.Length > 1
            If txtBytes(txtBytes.Length - 1) = 0 Then
                ReDim Preserve txtBytes(0 To txtBytes.Length - 2)
            Else
                Exit While
            End If
        End While
        ' For encodings 1 and 2, an odd length gets one zero byte back so UTF-16 sees whole code
        ' units. For example, FF FE 41 00 00 00 strips to FF FE 41 and then becomes FF FE 41 00.
        If TextEncoding > 0 AndAlso TextEncoding < 3 AndAlso txtBytes.Length Mod 2 <> 0 Then
            ReDim Preserve txtBytes(0 To txtBytes.Length)
        End If
    End Sub

    Protected Function GibValueString(ByVal txtBytes() As Byte) As String
        GibValueString = ""

        Try
            EntferneNullBytesAmEnde(txtBytes)

            ' A value made only of zero bytes shrinks to a single 0 and yields the empty string.
            If txtBytes.Length = 1 AndAlso txtBytes(0) = 0 Then Exit Function

            ' In encoding 1, FF FE selects little-endian and FE FF big-endian, and the BOM is
            ' skipped. Without a BOM, little-endian is used. Fewer than 2 bytes decode as UTF-8.
            ' Encoding 3 decodes as UTF-8, every other encoding as ISO-8859-1. Errors return "".
            Select Case myTextEncoding
                Case 1
                    If txtBytes.Length >= 2 Then
                        If txtBytes(0) = 255 AndAlso txtBytes(1) = 254 Then
                            GibValueString = Encoding.Unicode.GetString(txtBytes, 2, txtBytes.Length - 2)
                        ElseIf txtBytes(0) = 254 AndAlso txtBytes(1) = 255 Then
                            GibValueString = Encoding.BigEndianUnicode.GetString(txtBytes, 2, txtBytes.Length - 2)
                        Else
                            GibValueString = Encoding.Unicode.GetString(txtBytes)
                        End If
                    Else
                        GibValueString = Encoding.UTF8.GetString(txtBytes)
                    End If
                Case 3
                    GibValueString = Encoding.UTF8.GetString(txtBytes)
                Case Else
                    GibValueString = Latin1.GetString(txtBytes)
            End Select
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the text unchanged; HoleFrameDaten passes every decoded value through it.
    ''' </summary>
    Protected Function NormalisiereValueString(ByVal value As String) As String
        Return value
    End Function

    ''' <summary>
    ''' Concatenates the arrays in argument order, so {1} and {FF, FE, 41, 00} give 01 FF FE 41 00.
    ''' A single argument is returned as that same array. A null argument list gives Nothing, and a
    ''' null element throws inside the Try, which also gives Nothing.
    ''' </summary>
    Protected Function VerbindeByteArrays(ByVal ParamArray BArrs As Byte()()) As Byte()
        VerbindeByteArrays = Nothing
        Try
            If Not BArrs Is Nothing Then
                If BArrs.Length = 1 Then
                    Return BArrs(0)
                Else
                    Dim gesamtL As Integer = 0

                    For Each arr As Byte() In BArrs
                        gesamtL += arr.Length
                    Next

                    Dim gesamt() As Byte = New Byte(0 To gesamtL - 1) {}
                    Dim startpos As Integer = 0
                    For i = 0 To BArrs.Length - 1
                        Array.Copy(BArrs(i), 0, gesamt, startpos, BArrs(i).Length)
                        startpos += BArrs(i).Length
                    Next

                    Return gesamt
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Encodes the text as little-endian UTF-16 behind its FF FE preamble, so "A" gives FF FE 41 00
    ''' and null gives only FF FE. No terminator is appended.
    ''' </summary>
    Protected Function GibUnicodeBytesMitBOM(ByVal Text As String) As Byte()
        If Text Is Nothing Then Text = ""
        Try
            Return VerbindeByteArrays(Encoding.Unicode.GetPreamble, Encoding.Unicode.GetBytes(Text))
        Catch ex As Exception
            Return VerbindeByteArrays(Encoding.Unicode.GetPreamble, Encoding.Unicode.GetBytes(""))
        End Try
    End Function

End Class


''' <summary>
''' Holds the five text fields and the genre byte of the fixed 128-byte tag. The setters cut text to
''' 30 characters (the year to 4) and ignore null or empty input.
''' </summary>
Public Class clsV1Tag
    Implements IV2Frame

    Private myTitel As String = ""
    Private myArtist As String = ""
    Private myAlbum As String = ""
    Private myComment As String = ""
    Private myYear As String = ""
    Private myGenreID As Byte = 12


    Public Property Titel() As String
        Get
            Titel = myTitel
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                If value.Length > 30 Then value = value.Substring(0, 30)
                myTitel = value
            End If
        End Set
    End Property
    Public Property Artist() As String
        Get
            Artist = myArtist
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                If value.Length > 30 Then value = value.Substring(0, 30)
                myArtist = value
            End If
        End Set
    End Property
    Public Property Album() As String
        Get
            Album = myAlbum
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                If value.Length > 30 Then value = value.Substring(0, 30)
                myAlbum = value
            End If
        End Set
    End Property
    Public Property Comment() As String
        Get
            Comment = myComment
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                If value.Length > 30 Then value = value.Substring(0, 30)
                myComment = value
            End If
        End Set
    End Property
    Public Property Year() As String
        Get
            Year = myYear
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                If value.Length > 4 Then value = value.Substring(0, 4)
                myYear = value
            End If
        End Set
    End Property
    Public Property GenreID() As Byte
        Get
            GenreID = myGenreID
        End Get
        Set(ByVal value As Byte)
            myGenreID = value
        End Set
    End Property
    Public ReadOnly Property GenreString() As String
        Get
            Return MachGenreStr(CStr(myGenreID))
        End Get
    End Property
    Private myTagBytes() As Byte
    Property TagBytes() As Byte()
        Get
            TagBytes = myTagBytes
        End Get
        Set(ByVal value As Byte())
            myTagBytes = value
            ' Uebelst viel Fraggen an den TAG hängen!
            Try
                ' Every byte below 32 except the last becomes a space, so HoleTag can trim away
                ' zero padding. The last byte is skipped because it holds the genre number. A null
                ' array throws and is ignored.
                For i = 0 To myTagBytes.Length - 2
                    If myTagBytes(i) < 32 Then myTagBytes(i) = 32
                Next
            Catch ex As Exception
            End Try

        End Set
    End Property

    Public Sub New()

    End Sub


    Sub New(ByVal Titel As String, ByVal Artist As String, ByVal Album As String, ByVal Comment As String, ByVal Year As String)
        With Me
            .Titel = Titel
            .Artist = Artist
            .Album = Album
            .Comment = Comment
            .Year = Year
        End With
    End Sub

    Sub New(ByVal TAG() As Byte)
        TagBytes = TAG
        ' TagBytes is set first so its setter turns control bytes into spaces before the fields
        ' are parsed.
        HoleTag()
    End Sub

    Public Sub HoleTag()
        Try
            Dim br As New BinaryReader(New MemoryStream(myTagBytes))

            ' Skips the 3-byte marker. The fields follow in layout order, so the year is read
            ' before the comment. Because the setters ignore empty strings, a blank field keeps
            ' its earlier value. If the array is short, ReadByte throws at the genre and the
            ' fields read so far are kept.
            br.ReadBytes(3)
            With Me
                .Titel = Encoding.UTF8.GetString(br.ReadBytes(30)).Trim
                .Artist = Encoding.UTF8.GetString(br.ReadBytes(30)).Trim
                .Album = Encoding.UTF8.GetString(br.ReadBytes(30)).Trim
                .Year = Encoding.UTF8.GetString(br.ReadBytes(4)).Trim
                .Comment = Encoding.UTF8.GetString(br.ReadBytes(30)).Trim
                .GenreID = br.ReadByte
            End With
        Catch ex As Exception
        End Try
    End Sub

    Public Function CheckForValidFrame(ByVal br As System.IO.BinaryReader) As Boolean Implements IV2Frame.CheckForValidFrame

    End Function

    Public Function GetFrameData() As Byte() Implements IV2Frame.GetFrameData
        ' Filling with spaces makes every unused field byte a space.
        Dim TAG(0 To 127) As Byte
        For j = 0 To TAG.Length - 1
            TAG(j) = Convert.ToByte(" "c)
        Next j

        Try
            ' The ASCII marker "TAG" goes at offset 0.
            Dim bTitel() As Byte = Encoding.UTF8.GetBytes("TAG")
            Array.Copy(bTitel, TAG, 3)

            With Me
                bTitel = Encoding.UTF8.GetBytes(.Titel)
                ' Offsets follow the layout: title 3, artist 33, album 63, year 93, comment 97,
                ' genre 127.
                ' Each field takes its encoded bytes up to the field width.
                Array.Copy(bTitel, 0, TAG, 3, Math.Min(bTitel.Length, 30))
                Array.Copy(Encoding.UTF8.GetBytes(.Artist), 0, TAG, 33, Math.Min(Encoding.UTF8.GetByteCount(.Artist), 30))
                Array.Copy(Encoding.UTF8.GetBytes(.Album), 0, TAG, 63, Math.Min(Encoding.UTF8.GetByteCount(.Album), 30))
                Array.Copy(Encoding.UTF8.GetBytes(.Year), 0, TAG, 93, Math.Min(Encoding.UTF8.GetByteCount(.Year), 4))
                Array.Copy(Encoding.UTF8.GetBytes(.Comment), 0, TAG, 97, Math.Min(Encoding.UTF8.GetByteCount(.Comment), 30))
                TAG(127) = .GenreID
            End With

        Catch ex As Exception
        End Try

        Return TAG
    End Function

End Class

''' <summary>
''' Frame with a 3-character ID and a 6-byte header. It is read from the tag stream and written out
''' in the 4-character form with a 10-byte header.
''' </summary>
Public Class clsV2Frame
    Inherits clsBasisV2Frame

    ' Konvertieren einer V2-ID in die V3+-ID
    Public ReadOnly Property V3ID() As String
        Get
            V3ID = "TXXX"
            Try
                ' Falls back to "TXXX" when V2ToV34FrID throws.
                V3ID = V2ToV34FrID(ID)
            Catch ex As Exception
            End Try
        End Get
    End Property

    Public Sub New(ByVal Main As MP3Main)
        MyBase.New(Main)
        TAGHeadLength = 6
    End Sub

    Public Overrides Function CheckForValidFrame(ByVal br As BinaryReader) As Boolean

        Try
            ' Returns True only when the ID passes TAGHasValidChars and CheckForSize gives a
            ' positive size; the payload is then read and parsed. Otherwise it returns False and
            ' leaves the reader past the bytes already consumed.
            myStartposition = CInt(br.BaseStream.Position)

            myIDLength = 3
            Dim tByte() As Byte = br.ReadBytes(myIDLength)

            If TAGHasValidChars(tByte) Then
                ' ASCII capitals and digits decode the same way in UTF-7.
                myID = Encoding.UTF7.GetString(tByte)

                If CheckForSize(br) Then
                    ' Seeks past the header before reading the payload.
                    br.BaseStream.Position = myStartposition + myTAGHeadLength
                    myDataBytes = br.ReadBytes(mySize)
                    HoleFrameDaten()
                    Return True
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    Protected Function CheckForSize(ByVal br As System.IO.BinaryReader) As Boolean
        Dim testFrameSize() As Byte = br.ReadBytes(3)
        ' The size is a 24-bit big-endian number, so 00 01 02 gives 258.
        Dim TAGFrameLength As Integer = testFrameSize(0) * 65536 + testFrameSize(1) * 256 + testFrameSize(2)

        ' A frame reaching past TagHead.Size + 10 is cut to end there. With Size 1000 and start
        ' 1000, a 50-byte frame would need 1056 and is cut to 1010 - 1006 = 4 bytes. mySize is set
        ' directly, so the Size setter's mySoundStart limit is not applied.
        If myStartposition + TAGHeadLength + TAGFrameLength >= myMain.TagHead.Size + 10 Then
            mySize = myMain.TagHead.Size + 10 - (myStartposition + TAGHeadLength)
        Else

            mySize = TAGFrameLength

        End If

        Return mySize > 0
    End Function

    Public Overrides Function GetFrameData() As Byte()
        GetFrameData = Nothing
        Try
            Dim ID34 = V2ToV34FrID(myID)
            ' When the ID has no 4-character mapping, Nothing is returned.
            If Not ID34 Is Nothing Then
                Dim datenBytes() As Byte = GibDatenBytes()
                If Not datenBytes Is Nothing Then
                    ' The rebuilt payload replaces the stored bytes.
                    myDataBytes = datenBytes
                    ' Output is 4 ID bytes, 4 size bytes and 2 zero flag bytes, then the payload,
                    ' so a 5-byte payload gives 15 bytes. A mapped ID shorter than 4 bytes makes
                    ' the copy throw, and Nothing is returned.
                    Dim headBytes(0 To 10 + datenBytes.Length - 1) As Byte
                    Array.Copy(Encoding.UTF7.GetBytes(ID34), headBytes, 4)
                    Dim length() As Byte = BitConverter.GetBytes(datenBytes.Length)
                    ' BitConverter's bytes are reversed, so on a little-endian host 300 becomes 00
                    ' 00 01 2C, most significant byte first.
                    Array.Reverse(length)
                    Array.Copy(length, 0, headBytes, 4, 4)
                    headBytes(8) = 0
                    headBytes(9) = 0
                    Array.Copy(datenBytes, 0, headBytes, 10, datenBytes.Length)
                    Return headBytes
                End If
            End If

        Catch ex As Exception
        End Try
    End Function

    Protected Function GibDatenBytes() As Byte()
        ' Frame types not matched below return the stored payload unchanged. A null ID throws and
        ' gives Nothing.
        GibDatenBytes = myDataBytes
        Try
            ' Kodierung und Daten auswählen, entsprechend des Feldtypes

            Select Case True
                ' Cases are tried in order. The EndsWith("XX") tests keep TXX and WXX out of the
                ' generic cases so they reach their own. Text is always written as encoding 1, so
                ' "A" becomes 01 FF FE 41 00.
                Case myID.StartsWith("T") AndAlso Not myID.EndsWith("XX")   'TXX bleibt außen vor, s.u.
                    ' Standard T###-Felder
                    Return VerbindeByteArrays({1}, GibUnicodeBytesMitBOM(myValue))
                Case myID.StartsWith("W") AndAlso Not myID.EndsWith("XX")   'WXX bleibt außen vor, s.u.
                    Return Latin1.GetBytes(myValue)                         ' Standard W###-Felder
                Case myID.Equals("COM")                                     ' COM-Feld
                    ' Layout: encoding byte 1, three ASCII language bytes, the description with
                    ' BOM, a 00 00 terminator, then the value with BOM.
                    Return VerbindeByteArrays({1}, Encoding.ASCII.GetBytes(myLanguage), GibUnicodeBytesMitBOM(myDescription), {0, 0}, GibUnicodeBytesMitBOM(myValue))
                Case myID.Equals("TXX")                                     ' TXX-Feld
                    Return VerbindeByteArrays({1}, GibUnicodeBytesMitBOM(myDescription), {0, 0}, GibUnicodeBytesMitBOM(myValue))
                Case myID.Equals("WXX")                                     ' WXX-Feld
                    Return VerbindeByteArrays({1}, GibUnicodeBytesMitBOM(myDescription), {0, 0}, Latin1.GetBytes(myValue))
                Case Else
            End Select

        Catch ex As Exception
            Return Nothing
        End Try
        Return GibDatenBytes
    End Function

    Protected Overrides Sub HoleFrameDaten()
        ' The type-specific fields consume the start of the stream, and the remaining bytes then
        ' become the value.
        Dim br As New BinaryReader(New MemoryStream(myDataBytes))
        Try
            ' Kodierung und Daten auswählen, entsprechend des Feldtypes

            Try
                Select Case True
                    Case myID.StartsWith("T") AndAlso Not myID.EndsWith("XX")
                        ' Standard T###-Felder
                        myTextEncoding = br.ReadByte
                    ' URL frames have no encoding byte, so myTextEncoding is left as it is.
                    Case myID.StartsWith("W") AndAlso Not myID.EndsWith("XX")
                        ' Standard W###-Felder
                    Case myID.Equals("COM")
                        myTextEncoding = br.ReadByte
                        ' Goes through the Language setter, so the code is padded or cut to three
                        ' characters.
                        Language = Encoding.UTF7.GetString(br.ReadBytes(3))
                        myDescription = GibDescriptionString(br)
                    Case myID.Equals("TXX")
                        myTextEncoding = br.ReadByte
                        myDescription = GibDescriptionString(br)
                    Case myID.Equals("WXX")
                        myTextEncoding = br.ReadByte
                        myDescription = GibDescriptionString(br)
                        ' The description uses the frame's encoding. The URL after it is decoded
                        ' as ISO-8859-1.
                        myTextEncoding = 0
                    Case Else
                        ' Unknown types keep only their raw bytes, which Value then returns as
                        ' Base64.
                        myIsStringValue = False
                End Select

                If myIsStringValue Then
                    ' Everything after the type-specific fields is decoded with the current
                    ' myTextEncoding.
                    myValue = NormalisiereValueString(GibValueString(br.ReadBytes(CInt(br.BaseStream.Length - br.BaseStream.Position))))
                End If
            Catch ex As Exception
            End Try
        Finally
            ' Closing the reader also closes its MemoryStream; myDataBytes itself stays available.
            br.Close()
            br = Nothing
        End Try
    End Sub

    Protected Function GibDescriptionString(ByVal br As BinaryReader) As String
        Dim sIndex As Integer
        ' Finds where the description ends. Encodings other than 1 stop at the first zero byte
        ' from the current position. If there is none, IndexOf gives -1, the description is empty
        ' and one byte is still skipped.
        If myTextEncoding <> 1 Then
            sIndex = Array.IndexOf(Of Byte)(myDataBytes, 0, CInt(br.BaseStream.Position))
        Else
            ' Encoding 1 scans two bytes at a time for a 00 00 pair. Example payload 01 'e' 'n'
            ' 'g' FF FE 41 00 00 00 FF FE 42 00: scanning from 4 finds the pair at 8, bytes 4 to 7
            ' decode to "A", two bytes are skipped and the value starts at 10.
            sIndex = CInt(br.BaseStream.Position)
            While sIndex < myDataBytes.Length - 1
                If myDataBytes(sIndex) = 0 AndAlso myDataBytes(sIndex + 1) = 0 Then
                    Exit While
                End If
                sIndex += 2
            End While
        End If

        Dim aktVal As String = ""
        If sIndex > br.BaseStream.Position Then
            aktVal = GibValueString(br.ReadBytes(CInt(sIndex - br.BaseStream.Position)))
        End If
        ' Skips the terminator so the reader points at the value.
        br.ReadBytes(CInt(IIf(myTextEncoding <> 1, 1, 2)))

        Return aktVal
    End Function

    Public Overrides ReadOnly Property iFrameID() As Integer
        Get
            iFrameID = -1
            Try
                ' Position of the ID in V2FrIDs, or -1 if the ID is absent or an error occurs.
                iFrameID = Array.IndexOf(Of String)(V2FrIDs, ID)
            Catch ex As Exception
            End Try
        End Get
    End Property

End Class
