Imports System.ComponentModel

''' <summary>
''' One frame of a version-3 tag. It has a 10-byte header (4 ID bytes, 4 size bytes, two flag
''' bytes), followed by the frame data.
''' </summary>
Public Class clsV3Frame
    Inherits clsBasisV2Frame
    ''' <summary>
    ''' These are the raw flag bytes, written back unchanged at header offsets 8 and 9. Each Boolean
    ''' property below sets or clears one bit and leaves the other bits alone.
    ''' </summary>
    Protected myFlag1, myFlag2 As Byte
    Public Property Flag1() As Byte
        Get
            Return myFlag1
        End Get
        Set(ByVal Value As Byte)
            myFlag1 = Value
        End Set
    End Property

    Public Property TagAlterPreservation() As Boolean
        ''' <remarks>Konstanter Wert: %0100 0000, ist der Wert zu 1, wird der Frame gelöscht, wenn er vom Tag Alterador erkannt wird</remarks>
        Get
            Return ((myFlag1 And &H40) = &H40)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                myFlag1 = myFlag1 Or &H40
            Else
                myFlag1 = myFlag1 And Not &H40
            End If
        End Set
    End Property
    Public Property FileAlterPreservation() As Boolean
        ''' <remarks>Konstanter Wert: %0010 0000, ist der Wert zu 1, wird der Frame gelöscht, wenn der Verändernde die Datei verändert</remarks>
        Get
            Return ((myFlag1 And &H20) = &H20)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                myFlag1 = myFlag1 Or &H20
            Else
                myFlag1 = myFlag1 And Not &H20
            End If
        End Set
    End Property
    Public Property [ReadOnly]() As Boolean
        ''' <remarks>Konstanter Wert: %0001 0000, ist der Wert zu 1, wird der Frame als lese-geschützt angesehen, d.h. man sollte versuchen, eine Änderung des Frames ohne Userinteraction zu verhindern</remarks>
        Get
            Return ((myFlag1 And &H10) = &H10)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                myFlag1 = myFlag1 Or &H10
            Else
                myFlag1 = myFlag1 And Not &H10
            End If
        End Set
    End Property


    Public Property Flag2() As Byte
        Get
            Return myFlag2
        End Get
        Set(ByVal Value As Byte)
            myFlag2 = Value
        End Set
    End Property
    Public Property GroupingIdentity() As Boolean
        ''' <remarks>Konstanter Wert: %0100 0000, ist der Wert zu 1, bezieht sich der Frame auf einen anderen als angegebenen Frame (z.B. den Urheber, dann sollte bei allen Frames, die vom Urheber handeln, das Bit gesetzt werden, und ein Feld mit dem Wert in das 1. Byte der Daten geschrieben werden</remarks>
        Get
            Return ((myFlag2 And &H40) = &H40)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                myFlag2 = myFlag2 Or &H40
            Else
                myFlag2 = myFlag2 And Not &H40
            End If
        End Set
    End Property
    Public Property Compression() As Boolean
        ''' <remarks>Konstanter Wert: %0000 1000, ist der Wert zu 1, wird der Frame komprimiert. zZt. ist noch kein publiziertes Komprimierungsverfahren verwendet</remarks>
        Get
            Return ((myFlag2 And &H8) = &H8)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                myFlag2 = myFlag2 Or &H8
            Else
                myFlag2 = myFlag2 And Not &H8
            End If
        End Set
    End Property
    Public Property IsEncrypted() As Boolean
        ''' <remarks>Konstanter Wert: %0000 0100, ist der Wert zu 1, ist der Frame verschlüsselt. Ein ausserhalb dieser Spezifikation registriertes Verschlüsselungsverfahren sollte in den Tags in einem Rahmen angegeben werden. Welches das ist, kann durch die Methoden-ID angegeben werden, welche jedoch immer mit einem Symbol angegeben wird. Werden verschiedene Methoden angewandt, so sind die Verschlüsselungen durch Nullbytes zu trennen. Die Frames sollten in endgültiger Weise, wie in ID3-Sollte vor den Verschlüsselungen durchgeführt werden. Schauen Sie dazu auch XBin-Algorithmus und Daten-Längen-Anzeiger. Verschlüsselte Frames sollten die Gruppen-Identität setzen, damit andere Programme die verschlüsselten Frames zusammen scharen können.</remarks>
        Get
            Return ((myFlag2 And &H4) = &H4)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                myFlag2 = myFlag2 Or &H4
            Else
                myFlag2 = myFlag2 And Not &H4
            End If
        End Set
    End Property
    Public Property Unsynchronisation() As Boolean
        ''' <remarks>Konstanter Wert: %0000 0010, ist der Wert zu 1, ist auf jedes Byte zwischen dem Frame-Kopf und seiner Endmarkierung 0xff zu Prüfen gefolgt von einer Null (00)</remarks>
        Get
            Return ((myFlag2 And &H2) = &H2)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                myFlag2 = myFlag2 Or &H2
            Else
                myFlag2 = myFlag2 And Not &H2
            End If
        End Set
    End Property
    Public Property HasDatalengthIndicator() As Boolean
        ''' <remarks>Konstanter Wert: %0000 0001, ist der Wert zu 1, wird 4 Bytes als Datenlängen-Anzeiger an das Ende des Frames-Kopfes angehängt. Die Länge sind 'kompresse' oder 'verschlüsselte' Kopflängen ohne Berücksichtung der Größenänderung des Datenlängenanzeigers. Y.: Es war Absicht, dass diese Größe die Längenänderung nicht beinhaltet, da es Geräte gibt, welche in der Lage sind zu dekomprimieren, aber nicht in der Lage zu verschlüsseln. Für solche Geräte war bisher sonst kein Weg zu sehen, wie die Kopfgröße bestimmt werden kann</remarks>
        Get
            Return ((myFlag2 And &H1) = &H1)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                myFlag2 = myFlag2 Or &H1
            Else
                myFlag2 = myFlag2 And Not &H1
            End If
        End Set
    End Property

    Public Sub New(ByVal Main As MP3Main)
        MyBase.New(Main)
    End Sub

    ''' <summary>
    ''' Reads one frame from the reader's current position. It returns False when the ID is invalid,
    ''' no positive size is found or a read throws. The stream position is not restored in that
    ''' case.
    ''' </summary>
    Public Overrides Function CheckForValidFrame(ByVal br As System.IO.BinaryReader) As Boolean
        Try
            myStartposition = br.BaseStream.Position
            myIDLength = 4
            Dim xBytes() As Byte = br.ReadBytes(myIDLength)
            If TAGHasValidChars(xBytes) Then
                myID = System.Text.Encoding.UTF7.GetString(xBytes)
                If CheckForSize(br) Then
                    ' CheckForSize may have moved the stream to probe the next frame, so seek back
                    ' past the 4 ID and 4 size bytes before reading the flags.
                    br.BaseStream.Position = myStartposition + 8
                    myFlag1 = br.ReadByte()
                    myFlag2 = br.ReadByte()
                    ' If the stream ends early, ReadBytes returns fewer than mySize bytes without
                    ' raising an error.
                    myDataBytes = br.ReadBytes(mySize)
                    Me.HoleFrameDaten()
                    Return True
                End If
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' The 4 size bytes may hold either a syncsafe or a plain big-endian count. This sets mySize
    ''' from them and returns whether it is positive.
    ''' </summary>
    Protected Function CheckForSize(ByVal br As System.IO.BinaryReader) As Boolean
        '** Da ich Probleme hatte, die wahre Größe rauszubekommen, lese ich die Größe 2mal aus und 
        '   schaue, auf welche Art und Weise ich an einen gültigen TagCode komme :-(
        '   Dies getrennt, da bei der syncsafe nur die lower 7bit verwendet werden, und ich @Werte mit vollen Bytes habe, die die syncsafe nicht korrekt erhalten würde!
        Dim lSize, lSizeS As Int32
        Dim xSize() As Byte = br.ReadBytes(4)
        lSizeS = SyncSafeByteToInt(xSize, 0, 4)
        ' Plain reading, e.g. 00 00 01 2C gives 256 + 44 = 300.
        lSize = xSize(0) * 16777216 + xSize(1) * 65536 + xSize(2) * 256 + xSize(3)
        If lSizeS = lSize Then
            mySize = lSize
        Else
            ' The two readings differ, so try each one. A size is accepted when the bytes at its
            ' end look like a frame ID.
            br.BaseStream.Position = myStartposition + lSizeS + myTAGHeadLength
            If TAGHasValidChars(br.ReadBytes(myIDLength)) Then
                mySize = lSizeS
            Else
                br.BaseStream.Position = myStartposition + lSize + myTAGHeadLength
                If TAGHasValidChars(br.ReadBytes(myIDLength)) Then mySize = lSize
            End If
        End If
        ' Bug- oder sonstwie resultierende fehlerhafte Größenangaben mit neuer Größe korrigieren
        If mySize = 0 Then
            ' Reached when no probe matched and mySize held no earlier value. An earlier nonzero
            ' value would be kept instead.
            mySize = lSize
        End If
        ' Cut the size so the frame stops at the tag end, TagHead.Size + 10. A frame starting at
        ' or past that end gets zero or less and fails the check below.
        If myStartposition + TAGHeadLength + mySize >= myMain.TagHead.Size + 10 Then
            mySize = myMain.TagHead.Size + 10 - (myStartposition + TAGHeadLength)
        End If
        Return mySize > 0
    End Function
    ''' <summary>
    ''' Builds the header plus data from the current values. The size is written as a plain
    ''' big-endian count, not syncsafe. Returns Nothing when GibDatenBytes failed.
    ''' </summary>
    Public Overrides Function GetFrameData() As Byte()
        Dim xData() As Byte = GibDatenBytes()
        If Not xData Is Nothing Then
            myDataBytes = xData
            ' An upper bound of Length + 9 gives Length + 10 elements: 10 header bytes plus the
            ' data.
            Dim xRetVal(xData.Length + 9) As Byte
            ' Exactly 4 bytes are copied, so the encoded ID must be at least 4 bytes long.
            Array.Copy(System.Text.Encoding.UTF7.GetBytes(myID), xRetVal, 4)
            Dim xGroesse() As Byte = BitConverter.GetBytes(xData.Length)
            ' BitConverter uses host byte order, and reversing gives big-endian on little-endian
            ' hosts. For example, 300 becomes 00 00 01 2C.
            Array.Reverse(xGroesse)
            Array.Copy(xGroesse, 0, xRetVal, 4, 4)
            xRetVal(8) = myFlag1
            xRetVal(9) = myFlag2
            Array.Copy(xData, 0, xRetVal, 10, xData.Length)
            Return xRetVal
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Encodes myValue, plus the language and description where the frame has them, into frame
    ''' data. Frame types not handled below keep their stored bytes. Returns Nothing if any encoding
    ''' throws.
    ''' </summary>
    Protected Function GibDatenBytes() As Byte()
        Dim xData() As Byte = myDataBytes
        Try
            With Me
                Select Case True
                    ' The XXX checks keep TXXX and WXXX out of these two cases, so they reach
                    ' their own cases below.
                    Case myID.StartsWith("T") AndAlso Not myID.EndsWith("XXX")
                        ' Bei Textframes ist das 1. Byte der Daten das Encoding-Byte, folglich:
                        xData = VerbindeByteArrays(New Byte()() {New Byte() {1}, _
                            GibUnicodeBytesMitBOM(myValue)})
                    Case myID.StartsWith("W") AndAlso Not myID.EndsWith("XXX")
                        ' Bei Weblinks steht in www.. immer die Seite, d.H kein Encoding-Byte
                        xData = Latin1.GetBytes(myValue)
                    Case myID.Equals("COMM")
                        ' The language is written as raw ASCII and the reader takes exactly 3
                        ' bytes, so it must be 3 characters. The 0, 0 pair ends the description,
                        ' as GibDescriptionString expects for encoding 1.
                        xData = VerbindeByteArrays(New Byte()() {New Byte() {1}, _
                            System.Text.Encoding.ASCII.GetBytes(myLanguage), _
                            GibUnicodeBytesMitBOM(myDescription), _
                            New Byte() {0, 0}, GibUnicodeBytesMitBOM(myValue)})
                    Case myID.Equals("TXXX")
                        xData = VerbindeByteArrays(New Byte()() {New Byte() {1}, _
                            GibUnicodeBytesMitBOM(myDescription), _
                            New Byte() {0, 0}, GibUnicodeBytesMitBOM(myValue)})
                    Case myID.Equals("WXXX")
                        xData = VerbindeByteArrays(New Byte()() {New Byte() {1}, _
                            GibUnicodeBytesMitBOM(myDescription), _
                            New Byte() {0, 0}, Latin1.GetBytes(myValue)})
                    Case Else

                End Select
            End With
            Return xData
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Splits myDataBytes by frame ID into encoding byte, language, description and value. Read
    ''' errors are swallowed, and the fields read so far stay set.
    ''' </summary>
    Protected Overrides Sub HoleFrameDaten()
        Dim br As New System.IO.BinaryReader(New System.IO.MemoryStream(myDataBytes))
        Try
            Try
                With Me
                    Select Case True
                        Case myID.StartsWith("T") AndAlso Not myID.EndsWith("XXX")
                            ' Bei Textframes ist das 1. Byte der Daten das Encoding-Byte, folglich:
                            myTextEncoding = br.ReadByte()
                        ' URL frames carry no encoding byte, so all the data is the value.
                        Case myID.StartsWith("W") AndAlso Not myID.EndsWith("XXX")
                            ' Bei Weblinks steht in www.. immer die Seite, d.H kein Encoding-Byte

                        Case myID.Equals("COMM")
                            ' Komment
                            myTextEncoding = br.ReadByte() ' = 1
                            Me.Language = System.Text.Encoding.UTF7.GetString(br.ReadBytes(3))
                            myDescription = GibDescriptionString(br)
                        Case myID.Equals("TXXX")
                            ' Frei definierbare Textinfos
                            myTextEncoding = br.ReadByte() ' = 1
                            myDescription = GibDescriptionString(br)
                        Case myID.Equals("WXXX")
                            ' Frei definierbare Link-Infos
                            myTextEncoding = br.ReadByte() ' = 1
                            myDescription = GibDescriptionString(br)
                            ' The description used the frame's encoding byte, but the link after
                            ' it has none. The value is therefore read with encoding 0.
                            myTextEncoding = 0
                        Case myID.Equals("MCDI")
                            ' bisher nur anhand der Wiener Philharmoniker Tracks untersucht:
                            ' das Problem sind die 4-6ten Bytes mit { 2, 4, 8, 194(!), 132,...}
                            ' 1.) Die "0, 1, 4, 2" deuten auf eine FF-FE-Codierung hin, nicht aber auf die UTF8-FeFF, wie wir es gewohnt sind.
                            ' 2.) und kann in dieser Version kein Ende knacken...
                            '   so bleibt zZt. nix anderes, als es so bestehen zu lassen, wie es ist!
                            If myDataBytes.Length > 4 Then
                                ' Length > 4 guarantees that indexes 1 and 3 exist. Zero bytes at
                                ' both are taken as two-byte text.
                                If myDataBytes(1) = 0 And myDataBytes(3) = 0 Then
                                    myTextEncoding = 1
                                End If
                            End If
                        Case Else
                            ' Unknown frames keep their raw bytes, and no value string is decoded
                            ' for them.
                            myIsStringValue = False
                    End Select
                End With
                If myIsStringValue Then
                    ' Everything still unread is taken as the value.
                    myValue = NormalisiereValueString(GibValueString(br.ReadBytes(br.BaseStream.Length - br.BaseStream.Position)))
                End If
            Catch
                ' übergang....
            End Try
        Finally
            br.Close()
            br = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Reads the description up to its terminator and steps past that terminator. Encoding 1 ends
    ''' with a 00 00 pair; other encodings end with a single 00.
    ''' </summary>
    Protected Function GibDescriptionString(ByVal br As IO.BinaryReader) As String
        Dim index As Integer
        If myTextEncoding <> 1 Then
            ' IndexOf returns -1 when no 00 follows, which yields an empty description.
            index = Array.IndexOf(myDataBytes, Byte.MinValue, CInt(br.BaseStream.Position))
        Else
            index = br.BaseStream.Position
            ' Stepping by 2 from the start keeps the scan on character boundaries. This way, a 00
            ' ending one character and a 00 starting the next are not taken as the end. Example:
            ' from position 4 over FF FE 41 00 00 00, the pair at 8 matches and 4 bytes are read.
            ' With no pair, the scan stops at the last byte.
            Do While index < myDataBytes.Length - 1
                If myDataBytes(index) = 0 AndAlso myDataBytes(index + 1) = 0 Then Exit Do
                index += 2
            Loop
        End If
        Dim retval As String = ""
        If index > br.BaseStream.Position Then
            retval = GibValueString(br.ReadBytes(index - br.BaseStream.Position))
        End If
        ' Skips the terminator. At stream end, ReadBytes returns fewer bytes without error.
        br.ReadBytes(IIf(myTextEncoding <> 1, 1, 2))

        Return retval
    End Function
    ''' <summary>
    ''' Position of ID in V34FrIDs, or -1 when the ID is not listed or the lookup throws.
    ''' </summary>
    Public Overrides ReadOnly Property iFrameID() As Integer
        Get
            Dim retVal As Integer = -1
            Try
                retVal = Array.IndexOf(V34FrIDs, ID)
            Catch ex As Exception

            End Try
            Return retVal
        End Get
    End Property
End Class
