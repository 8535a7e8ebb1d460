Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Imports PrivaVio.Tools.MP3.MP3Globals
''' <summary>
''' Main class to read and write MPEG1-3 layer 3 files, view and modify its tags
''' </summary>
Public NotInheritable Class MP3Main

    Private myTagHead As ID3Header
    Private myExtHeader As New ExtHeader
    Private myMPEGInfo As New clsMPEGHeader
    Private myFrames As New clsV2Frames
    Private myV1Tag As clsV1Tag
    Private myIsValidMPEG As Boolean
    Private myHasID3V2Tag As Boolean
    Private myHasID3V1Tag As Boolean
    Private mySoundFile As String = "no file"
    Private mySoundDaten As Byte()
    ''' <summary>
    ''' Inclusive byte offsets of the audio within the sound file.
    ''' </summary>
    Friend mySoundStart, mySoundEnd As Integer
    ''' <summary>
    ''' Open only while ReadSF runs; Nothing otherwise.
    ''' </summary>
    Friend BR As BinaryReader

    ''' <summary>
    ''' Fileheader information of a ID3 V2 tag
    ''' </summary>
    Public ReadOnly Property TagHead() As ID3Header
        Get
            Return myTagHead
        End Get
    End Property
    ''' <summary>
    ''' Fileheader information of a extended header of a tag (ID3 V2)
    ''' </summary>
    Public ReadOnly Property ExtHeader() As ExtHeader
        Get
            Return myExtHeader
        End Get
    End Property
    ''' <summary>
    ''' MPEG Informatinen
    ''' </summary>
    Public ReadOnly Property MPEGInfo() As MPEGInfo
        Get
            If Not (myMPEGInfo Is Nothing) Then
                Return myMPEGInfo.Minfo
            End If
        End Get
    End Property
    ''' <summary>
    ''' Die Liste der Tag Frames (ID3 V2)
    ''' </summary>
    ''' <returns>clsV2Frames Object</returns>
    ''' <remarks>Liste der vorhandenen V2 Tag Frames</remarks>
    Public ReadOnly Property Frames() As clsV2Frames
        Get
            Return myFrames
        End Get
    End Property
    ''' <summary>
    ''' ID3 V1 Tag
    ''' </summary>
    ''' <returns>The information of the V1 tag. Reading and Writing.</returns>
    ''' <remarks>Related data (Title, Artist aso) will be adapted for V2 frames too.</remarks>
    Public ReadOnly Property V1Tag() As clsV1Tag
        Get
            Return myV1Tag
        End Get
    End Property
    ''' <summary>
    ''' Identifies the MPEG data wether present or not.
    ''' </summary>
    ''' <returns>True if MPEG data found.</returns>
    Public ReadOnly Property IsValidMPEG()
        Get
            Return myIsValidMPEG
        End Get
    End Property
    ''' <summary>
    ''' Identifies the ID3 V2 tag present or not.
    ''' </summary>
    ''' <returns>True if at least one V2 tag frame found.</returns>
    Public ReadOnly Property HasID3V2Tag()
        Get
            ' Based on the frame count, not on a header being present. After all frames are
            ' removed this is False, and writing will rebuild frames from the V1 tag.
            Return myFrames.Count > 0
        End Get
    End Property
    ''' <summary>
    ''' Identifies the ID3 V1 tag present or not.
    ''' </summary>
    ''' <returns>True if ID3 V1 tag found.</returns>
    Public ReadOnly Property HasID3V1Tag()
        Get
            Return Not (myV1Tag Is Nothing)
        End Get
    End Property
    ''' <summary>
    ''' Points to the sound file path and name
    ''' </summary>
    ''' <value>The path and file name</value>
    ''' <returns>Full path and name of the file or 'no file' if not set.</returns>
    Public Property SoundFile() As String
        Get
            Return mySoundFile
        End Get
        Set(ByVal value As String)
            ' Does not re-read tags. SoundDaten and WriteSF take the sound bytes from this
            ' path at the offsets found by ReadSF.
            mySoundFile = value
        End Set
    End Property
    ''' <summary>
    ''' A copy of the binary sound data.
    ''' </summary>
    ''' <returns>Byte() of the sound data without any tag data.</returns>
    Public ReadOnly Property SoundDaten() As Byte()
        Get
            ' Read once and cached. Later calls return the same array. If the read fails it
            ' stays Nothing and the next call tries again.
            If mySoundDaten Is Nothing AndAlso Not (mySoundFile Is Nothing) AndAlso (mySoundStart < mySoundEnd) Then
                Dim binR As BinaryReader = Nothing
                Try
                    binR = New BinaryReader(New FileStream(mySoundFile, FileMode.Open, FileAccess.Read))
                    binR.BaseStream.Position = mySoundStart
                    ' +1 because mySoundEnd is inclusive.
                    mySoundDaten = binR.ReadBytes(mySoundEnd - mySoundStart + 1)
                Catch ex As Exception
                Finally
                    If Not (binR Is Nothing) Then
                        binR.Close()
                    End If
                End Try
            End If
            Return mySoundDaten
        End Get
    End Property

    ''' <summary>
    ''' Gets a MD5 hash from the sound data. Is valid to check for corrupted data after saving a mp3 file 
    ''' </summary>
    ''' <returns>The MD5 hash as Base64 encoded string</returns>
    ''' <remarks>To check corrupted data you must read a copy of the file before modifying.</remarks>
    Public Function GetSounddataHash() As String
        Dim SDHash As String = "no data"
        Dim dm As New MD5CryptoServiceProvider
        ' If SoundDaten is Nothing, ComputeHash throws ArgumentNullException.
        SDHash = Convert.ToBase64String(dm.ComputeHash(SoundDaten))
        Return SDHash
    End Function

    ''' <summary>
    ''' Opens a file for reading the MP3 data
    ''' </summary>
    ''' <param name="SF">File path and name to open</param>
    ''' <returns>True on success. Otherwise an error has occured.</returns>
    ''' <remarks>Only one file will be handled here.</remarks>
    Public Function ReadSF(ByVal SF As String) As Boolean
        ' Every error is swallowed. The function returns False for a missing file or any
        ' failure.
        Try
            If File.Exists(SF) Then
                mySoundFile = SF
                ' BR is closed and set to Nothing in Finally. Later reads of sound data reopen
                ' the file by name.
                BR = New BinaryReader(New FileStream(SF, FileMode.Open, FileAccess.Read))
                ' Index of the last byte. A file over Integer.MaxValue bytes makes CInt throw,
                ' and ReadSF returns False.
                mySoundEnd = CInt(BR.BaseStream.Length - 1)

                If CheckForID3V2() Then
                    If myTagHead.ExtendedHeader Then
                        CheckExtHeader()
                    End If
                    ' Provisional start of the audio: 10 header bytes plus the tag size from
                    ' the header, which includes any extended header. HoleHeader below
                    ' replaces it when it finds an MPEG header.
                    mySoundStart = 10 + myTagHead.Size
                    ' The frames follow the extended header, whose size counts itself in 2.4
                    ' and leaves out its 4 size bytes in 2.3.
                    If myTagHead.ExtendedHeader Then BR.BaseStream.Position = 10 + myExtHeader.Size + CInt(IIf(myTagHead.Major = 3, 4, 0))

                    Dim aFrame As clsBasisV2Frame

                    Do
                        aFrame = Nothing
                        ' Major 2 uses the short frame layout, 3 and 4 the long one. Any other
                        ' major version yields no frame, so the loop ends at once with no
                        ' frames read.
                        Select Case myTagHead.Major
                            Case 2
                                aFrame = New clsV2Frame(Me)
                            Case 3, 4
                                aFrame = New clsV3Frame(Me)
                        End Select

                        If Not (aFrame Is Nothing) AndAlso aFrame.CheckForValidFrame(BR) Then
                            myFrames.Add(aFrame)
                            ' Jumps past the frame from its own start, header length and
                            ' payload size, so the position does not depend on where
                            ' CheckForValidFrame left the stream.
                            BR.BaseStream.Position = aFrame.Startposition + aFrame.Size + aFrame.TAGHeadLength
                            ' The tag ends at 10 + Size. The loop also ends when a frame fails
                            ' validation, which is how padding after the last frame stops it.
                            If BR.BaseStream.Position >= myTagHead.Size + 10 Then
                                Exit Do
                            End If
                        Else
                            aFrame = Nothing
                            Exit Do
                        End If
                    Loop
                Else
                    mySoundStart = 0
                End If

                ' HoleHeader searches from here. Only a valid result moves mySoundStart to the
                ' real first frame.
                BR.BaseStream.Position = mySoundStart
                myIsValidMPEG = myMPEGInfo.HoleHeader(BR)
                If myIsValidMPEG Then
                    mySoundStart = myMPEGInfo.Minfo.SounddatenStart
                End If

                CheckForID3V1()
                If CBool(HasID3V1Tag) Then
                    ' Keeps the trailing 128-byte V1 tag out of the sound range.
                    mySoundEnd -= 128
                End If
                ' Start and end are both inclusive byte offsets. Example: start 4096,
                ' 1,000,000-byte file with a V1 tag gives end 999,871 and length 995,776.
                myMPEGInfo.Minfo.SounddatenLänge = mySoundEnd - mySoundStart + 1

                Return True
            End If

        Catch ex As Exception
        Finally
            Try
                If Not (BR Is Nothing) Then
                    BR.Close()
                End If
            Catch ex2 As Exception
            End Try
            BR = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Converts ID3 V2 data to V1 tags.
    ''' </summary>
    Public Sub V2ToV1()
        If CBool(HasID3V2Tag) Then
            If Not CBool(HasID3V1Tag) Then
                ' An existing V1 tag keeps any field with no matching V2 frame. Only the first
                ' frame of each ID is used, and the genre is not copied.
                myV1Tag = New clsV1Tag
            End If

            Dim aFT() As clsBasisV2Frame
            aFT = myFrames.FindeFrames(V2TagFields.TIT2_Title_songname_content_description)
            If Not (aFT Is Nothing) Then
                myV1Tag.Titel = aFT(0).Value
            End If
            aFT = myFrames.FindeFrames(V2TagFields.TPE1_Lead_performer_s_Soloist_s)
            If Not (aFT Is Nothing) Then
                myV1Tag.Artist = aFT(0).Value
            End If
            aFT = myFrames.FindeFrames(V2TagFields.TALB_Album_Movie_Show_title)
            If Not (aFT Is Nothing) Then
                myV1Tag.Album = aFT(0).Value
            End If
            aFT = myFrames.FindeFrames(V2TagFields.COMM_Comments)
            If Not (aFT Is Nothing) Then
                myV1Tag.Comment = aFT(0).Value
            End If
            aFT = myFrames.FindeFrames(V2TagFields.TYER_Year_of_publication)
            If Not (aFT Is Nothing) Then
                myV1Tag.Year = aFT(0).Value
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds ID3 V1 tagging data to V2 frames.
    ''' </summary>
    Public Sub V1ToV2()
        Dim aFT() As clsBasisV2Frame

        If CBool(HasID3V1Tag) Then
            ' Only fills fields missing in V2. Existing V2 frames are never overwritten.
            aFT = myFrames.FindeFrames(V2TagFields.TIT2_Title_songname_content_description)
            If (aFT Is Nothing) Then
                AddOrUpdateFrame(V2TagFields.TIT2_Title_songname_content_description, myV1Tag.Titel, , "xxx")
            End If
            aFT = myFrames.FindeFrames(V2TagFields.TPE1_Lead_performer_s_Soloist_s)
            If (aFT Is Nothing) Then
                AddOrUpdateFrame(V2TagFields.TPE1_Lead_performer_s_Soloist_s, myV1Tag.Artist, , "xxx")
            End If
            aFT = myFrames.FindeFrames(V2TagFields.TALB_Album_Movie_Show_title)
            If (aFT Is Nothing) Then
                AddOrUpdateFrame(V2TagFields.TALB_Album_Movie_Show_title, myV1Tag.Album, , "xxx")
            End If
            aFT = myFrames.FindeFrames(V2TagFields.COMM_Comments)
            If (aFT Is Nothing) Then
                ' The check above matches any COMM frame regardless of description, so an
                ' existing comment blocks this one.
                AddOrUpdateFrame(V2TagFields.COMM_Comments, myV1Tag.Comment, "from V1Tag", "eng")
            End If
            aFT = myFrames.FindeFrames(V2TagFields.TYER_Year_of_publication)
            If (aFT Is Nothing) Then
                ' Non-numeric or empty years become "0000"; "1999" stays "1999".
                AddOrUpdateFrame(V2TagFields.TYER_Year_of_publication, Format(Val(myV1Tag.Year), "0000"), , "xxx")
            End If
            aFT = myFrames.FindeFrames(V2TagFields.TCON_Content_type)
            If (aFT Is Nothing) Then
                AddOrUpdateFrame(V2TagFields.TCON_Content_type, myV1Tag.GenreString, , "xxx")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes one or more V2 tag frames.
    ''' </summary>
    ''' <param name="ID">ID or type of the v2 frames</param>
    ''' <param name="Description">Optional searchstring for a unique description</param>
    ''' <param name="IsString">If the frame contents a string or raw bytes</param>
    ''' <param name="Data">Optional data array to identify frames with binary data</param>
    ''' <returns>True if one or more frames removed</returns>
    Public Function RemoveFrame(ByVal ID As V2TagFields, _
        Optional ByVal Description As String = "", _
        Optional ByVal IsString As Boolean = True, _
        Optional ByVal Data As Byte() = Nothing) As Boolean

        Try
            Dim aftA() As clsBasisV2Frame = Nothing
            Select Case ID
                Case V2TagFields.COMM_Comments, V2TagFields.TXXX_User_defined_text_information_frame, V2TagFields.WXXX_User_defined_URL_link_frame
                    aftA = myFrames.FindeFrames(ID, Description)
                Case Else
                    aftA = myFrames.FindeFrames(ID)
            End Select
            If Not (aftA Is Nothing) Then
                ' String frames remove only the first match. Binary frames remove every match
                ' when Data is Nothing, otherwise only those whose bytes equal Data.
                If IsString Then
                    myFrames.Remove(aftA(0))
                    aftA(0) = Nothing
                Else
                    ' Iterates the array returned by FindeFrames, not myFrames, so removing
                    ' from myFrames inside the loop is allowed.
                    For Each aft2 As clsBasisV2Frame In aftA
                        If Not (IsString) AndAlso Data Is Nothing Then
                            myFrames.Remove(aft2)
                            aft2 = Nothing
                        ElseIf Not (Data Is Nothing) Then
                            ' Equal Base64 strings mean equal byte arrays.
                            If Convert.ToBase64String(aft2.DataBytes).Equals(Convert.ToBase64String(Data)) Then
                                myFrames.Remove(aft2)
                                aft2 = Nothing
                            End If
                        End If
                    Next
                End If

                Return True
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Add a new or updates an existing frame.
    ''' </summary>
    ''' <param name="ID">The V2TagFields ID of the new or existing frame</param>
    ''' <param name="Value">The String value for the frame</param>
    ''' <param name="Description">Optional: a unique description in case of COMM, TXXX or WXXX frames</param>
    ''' <param name="Language">Optional language specifier for the values.</param>
    ''' <returns>Reference to the frame for advanced operations</returns>
    ''' <remarks>Use AddOrUpdateFrame(ID as V2TagFields, Value as Byte(),...) for advanced operations with binary data.</remarks>
    Public Function AddOrUpdateFrame(ByVal ID As V2TagFields, _
                                 ByVal Value As String, _
                                 Optional ByVal Description As String = "", _
                                 Optional ByVal Language As String = "xxx") As clsBasisV2Frame
        Return AddOrUpdateFrame(ID, Value, True, Description, Language)
    End Function
    ''' <summary>
    ''' Add a new or updates an existing frame.
    ''' </summary>
    ''' <param name="ID">Identifier of the subtype or type of the new or existing frame</param>
    ''' <param name="Value">Byte array of the new values</param>
    ''' <param name="Description">Optional: A unique description in case of COMM, TXXX or WXXX frames</param>
    ''' <param name="Language">Optional language specifier for the values.</param>
    ''' <returns>Reference to the frame for advanced operations</returns>
    Public Function AddOrUpdateFrame(ByVal ID As V2TagFields, _
                                 ByVal Value As Byte(), _
                                 Optional ByVal Description As String = "", _
                                 Optional ByVal Language As String = "xxx") As clsBasisV2Frame
        Return AddOrUpdateFrame(ID, Value, False, Description, Language)
    End Function
    ''' <summary>
    ''' Add a new or updates an existing frame.
    ''' </summary>
    ''' <param name="ID">The V2TagFields ID of the new or existing V2 frame</param>
    ''' <param name="Value">The String or Byte array value for the frame</param>
    ''' <param name="Description">Optional: a unique description in case of COMM, TXXX or WXXX frames</param>
    ''' <param name="Language">Optional language specifier for the values.</param>
    ''' <returns>Reference to the frame for advanced operations</returns>
    ''' <remarks>Private function, identifying the Value by IsString</remarks>
    Private Function AddOrUpdateFrame(ByVal ID As V2TagFields, _
                                      ByVal Value As Object, _
                                      ByVal IsString As Boolean, _
                                      Optional ByVal Description As String = "", _
                                      Optional ByVal Language As String = "xxx") As clsBasisV2Frame
        Try

            Dim af As clsBasisV2Frame = Nothing
            Dim afA() As clsBasisV2Frame = Nothing
            Select Case ID
                ' COMM, TXXX and WXXX frames are matched by description too. Only the first
                ' match is updated.
                Case V2TagFields.COMM_Comments, V2TagFields.TXXX_User_defined_text_information_frame, V2TagFields.WXXX_User_defined_URL_link_frame
                    afA = myFrames.FindeFrames(ID, Description)
                Case Else
                    afA = myFrames.FindeFrames(ID)
                    ' For other IDs with a binary value, an existing frame with identical
                    ' bytes is returned unchanged. Otherwise afA is cleared, so a new frame is
                    ' added beside any existing ones of the same ID.
                    If Not (afA Is Nothing) And Not IsString Then
                        For Each afT As clsBasisV2Frame In afA
                            If Convert.ToBase64String(afT.DataBytes).Equals(Convert.ToBase64String(CType(Value, Byte()))) Then
                                Return afT
                            End If
                        Next
                        afA = Nothing
                    End If
            End Select

            If (afA Is Nothing) Then
                ' New frames are always created in the long frame layout, whatever version the
                ' file's tag had.
                af = New clsV3Frame(Me)
                af.ID = V34FrIDs(ID)
                af.Description = Description
                af.Language = Language
                myFrames.Add(af)
            Else
                af = afA(0)
            End If

            If IsString Then
                ' Appending "" turns a Nothing value into an empty string.
                af.Value = CType(Value, String) & ""
            Else
                ' Stores a copy, so later changes to the caller's array do not reach the
                ' frame.
                af.DataBytes = CType(CType(Value, Byte()).Clone, Byte())
            End If

            af.IsStringValue = IsString

            Return af
        Catch ex As Exception
            ' Any error returns Nothing instead of a frame.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Searchs the ID3V2 or ID3V1 tag data for the specified field ID.
    ''' </summary>
    ''' <param name="ID">Identifier of the field</param>
    ''' <returns>A string containing the content of the field or NoEntryString if no entry was found.</returns>
    Public Function GetFrameValue(ByVal ID As V2TagFields, Optional ByVal NoEntryString As String = "no entry", Optional ByVal Trenner As String = "|<>|") As String
        Dim strV As String = Nothing
        Try
            Dim afT As clsBasisV2Frame() = myFrames.FindeFrames(ID)
            ' Falls back to V1 only when no V2 frame of that ID exists. IDs without a V1
            ' counterpart then give NoEntryString.
            If afT Is Nothing AndAlso CBool(HasID3V1Tag) Then
                Select Case ID
                    Case V2TagFields.COMM_Comments
                        strV = myV1Tag.Comment
                    Case V2TagFields.TALB_Album_Movie_Show_title
                        strV = myV1Tag.Album
                    Case V2TagFields.TIT2_Title_songname_content_description
                        strV = myV1Tag.Titel
                    Case V2TagFields.TPE1_Lead_performer_s_Soloist_s
                        strV = myV1Tag.Artist
                    Case V2TagFields.TYER_Year_of_publication
                        strV = myV1Tag.Year
                    Case V2TagFields.TCON_Content_type
                        strV = myV1Tag.GenreString
                End Select
            Else
                If Not (afT Is Nothing) Then
                    If afT.Length = 1 Then
                        strV = afT(0).Value
                    Else
                        For Each aft2 As clsBasisV2Frame In afT
                            If Not String.IsNullOrEmpty(strV) Then
                                strV &= Trenner
                            End If
                            ' Multiple frames are joined with Trenner as
                            ' "name[description]:value", using "default" for an empty
                            ' description.
                            strV &= String.Format("{0}[{1}]:{2}", FrameDescription(ID), IIf(String.IsNullOrEmpty(aft2.Description), "default", aft2.Description), aft2.Value)
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        ' An empty value cannot be told apart from a missing one.
        If String.IsNullOrEmpty(strV) Then
            Return NoEntryString
        Else
            Return strV
        End If
    End Function


#Region "Private and Public File Reading"
    Private Function CheckForID3V2() As Boolean
        Try
            If Encoding.UTF7.GetString(BR.ReadBytes(3)).Equals("ID3") Then
                myTagHead = New ID3Header
                myTagHead.ID = "ID3"
                myTagHead.Major = BR.ReadByte
                myTagHead.Minor = BR.ReadByte
                myTagHead.Flags = BR.ReadByte
                ' The four size bytes are syncsafe: seven bits per byte, 28 bits in all.
                myTagHead.Size = SyncSafeByteToInt(BR.ReadBytes(4), 0, 4)
                ' A size of 0 is treated as no V2 tag, and the sound is then searched from
                ' offset 0.
                Return myTagHead.Size > 0
            End If
        Catch ex As Exception
        End Try
    End Function

    Private Sub CheckForID3V1()
        Try
            ' For files shorter than 128 bytes the seek throws, which is caught and leaves no
            ' V1 tag.
            BR.BaseStream.Position = BR.BaseStream.Length - 128
            If Encoding.UTF7.GetString(BR.ReadBytes(3)).Equals("TAG") Then
                ' Steps back so clsV1Tag receives all 128 bytes, including "TAG".
                BR.BaseStream.Position -= 3
                myV1Tag = New clsV1Tag(BR.ReadBytes(128))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckExtHeader()
        ' Reads 6 bytes: a 4-byte syncsafe size, the number of flag bytes and one flag byte.
        myExtHeader.Size = SyncSafeByteToInt(BR.ReadBytes(4), 0, 4)
        myExtHeader.NumberOfFlagBytes = BR.ReadByte
        myExtHeader.ExtendedFlags = BR.ReadByte
    End Sub

#End Region

#Region "Private and Public File Writing"
    ''' <summary>
    ''' Storing the mp3 file under the original name.
    ''' </summary>
    ''' <returns>True on success. If something went wrong, False will be returned with some error messages.</returns>
    ''' <remarks>File name will be the name, passed to ReadSF</remarks>
    Public Function WriteSF() As Boolean
        ' Writes both tags. A missing one is derived from the other.
        Return WriteSF(mySoundFile, TagWriteMode.BothTags)
    End Function

    ''' <param name="WriteMode">Controls the Tag write behavior (default is BothTags)</param>
    ''' <returns>True on success. If something went wrong, False will be returned with some error messages.</returns>
    Public Function WriteSF(ByVal WriteMode As TagWriteMode) As Boolean
        Return WriteSF(mySoundFile, WriteMode)
    End Function
    ''' <summary>
    ''' Stores the file as new file name
    ''' </summary>
    ''' <param name="FNam">New file name to store</param>
    ''' <returns>True on success. If something went wrong, False will be returned with some error messages.</returns>
    Public Function WriteSF(ByVal FNam As String) As Boolean
        Return WriteSF(FNam, TagWriteMode.BothTags)
    End Function

    ''' <summary>
    ''' Stores the file as new file name and removes unneeded tags
    ''' </summary>
    ''' <param name="FNam">New file name to store</param>
    ''' <param name="WriteMode">Controls the Tag write behavior (default is BothTags)</param>
    ''' <returns>True on success. If something went wrong, False will be returned with some error messages.</returns>
    Public Function WriteSF(ByVal FNam As String, ByVal WriteMode As TagWriteMode) As Boolean
        Dim tmpBuf() As Byte

        ' Without sound data nothing is written. The message box shows and the result is
        ' False.
        If MPEGInfo.SounddatenLänge > 0 Then
            Dim binW As BinaryWriter = Nothing
            Try
                ' Writing goes to a ".tmp" file first, because the sound bytes are read from
                ' mySoundFile while writing. This also lets FNam be the source file itself.
                binW = New BinaryWriter(New FileStream(FNam & ".tmp", FileMode.Create))

                tmpBuf = GibV2TagBytes(WriteMode)
                If Not (tmpBuf Is Nothing) Then
                    binW.Write(tmpBuf)
                End If

                Dim neuStart As Integer = CInt(binW.BaseStream.Position)
                SchreibeSoundDaten(binW)

                ' The V1 tag goes last because it is recognised only in the final 128 bytes of
                ' a file.
                tmpBuf = GibV1TagBytes(WriteMode)
                If Not (tmpBuf Is Nothing) Then
                    binW.Write(tmpBuf)
                End If

                binW.Close()
                ' Overwrites the target only after the writer is closed and the sound file
                ' reader has closed.
                File.Copy((FNam & ".tmp"), FNam, True)
                File.Delete(FNam & ".tmp")
                ' The sound file now holds the audio behind the new tag, where the next write
                ' reads it.
                If FNam = mySoundFile Then mySoundStart = neuStart : mySoundEnd = neuStart + MPEGInfo.SounddatenLänge - 1
                Return True

            Catch ex As Exception
                ' Errors are shown in a message box, the temporary file is closed and deleted,
                ' and False is returned.
                If Not (binW Is Nothing) Then binW.Close() : File.Delete(FNam & ".tmp")
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        Else
            MsgBox("No sounddata present!", MsgBoxStyle.Exclamation)
        End If
    End Function

    Private Function GibV2TagBytes(ByVal Mode As TagWriteMode) As Byte()
        Dim data2() As Byte = Nothing
        Try
            If (Mode = TagWriteMode.BothTags Or Mode = TagWriteMode.OnlyV2Tag) Then
                ' If there are no V2 frames, V1 data is first copied into new frames. This
                ' changes the in-memory frame list as a side effect of writing.
                If Not (HasID3V2Tag) Then
                    V1ToV2()
                End If
                If CBool(HasID3V2Tag) Then
                    Dim data3() As Byte = myFrames.GibFramesData
                    Dim tagl As Integer = 512
                    ' Rounds the tag up to a multiple of 512 bytes that leaves room for the
                    ' 10-byte header. Example: 502 frame bytes give 512; 600 give 1024.
                    Do While data3.Length > tagl - 10
                        tagl += 512
                    Loop

                    ' ReDim fills the array with zeros, so the bytes after the frames become
                    ' padding.
                    ReDim data2(tagl - 1)
                    ' Header "ID3", version 3.0. The flags are taken from the tag header read
                    ' by ReadSF, less the extended header flag, as none is written.
                    Dim d As Byte() = {&H49, &H44, &H33, 3, 0, CByte(myTagHead.Flags And &HBF)}
                    Array.Copy(d, data2, 6)

                    ' The size field excludes the 10-byte header. Example: a 1024-byte tag
                    ' stores 1014.
                    Array.Copy(SyncSafeToByte(tagl - 10, 4), 0, data2, 6, 4)

                    Array.Copy(data3, 0, data2, 10, data3.Length)
                End If
            End If
        Catch ex As Exception
            ' A half-built tag is not written: WriteSF shows the error and returns False.
            Throw
        End Try

        Return data2
    End Function

    ''' <summary>
    ''' Copies exactly SounddatenLänge bytes from mySoundStart in 2048-byte chunks and trims the
    ''' last chunk. Example: length 5000 writes 2048, 2048, then 904.
    ''' </summary>
    Private Function SchreibeSoundDaten(ByRef bw As BinaryWriter) As Boolean
        ' Reads from mySoundFile, not from FNam. The file read by ReadSF must still hold the
        ' same audio at the same offsets.
        Dim br As New BinaryReader(New FileStream(mySoundFile, FileMode.Open, FileAccess.Read))

        Try
            br.BaseStream.Position = mySoundStart
            Dim dat(2047) As Byte
            Dim ldat As Integer
            Dim gesLes As Integer = 0

            Do
                ldat = br.Read(dat, 0, dat.Length)
                gesLes += ldat
                If gesLes > MPEGInfo.SounddatenLänge Then
                    bw.Write(dat, 0, ldat - (gesLes - MPEGInfo.SounddatenLänge))
                    Exit Do
                End If
                bw.Write(dat, 0, ldat)
            Loop While ldat <> 0
        Finally
            br.Close()
        End Try
        Return True
    End Function

    Private Function GibV1TagBytes(ByVal Mode As TagWriteMode) As Byte()
        Dim data() As Byte = Nothing
        Try
            If (Mode = TagWriteMode.BothTags Or Mode = TagWriteMode.OnlyV1Tag) Then
                ' Likewise builds a V1 tag from the V2 frames when none exists, which changes
                ' myV1Tag.
                If Not (HasID3V1Tag) Then
                    V2ToV1()
                End If
                If CBool(HasID3V1Tag) Then
                    data = myV1Tag.GetFrameData()
                End If
            End If
        Catch ex As Exception
        End Try

        Return data
    End Function
#End Region

    ''' <summary>
    ''' None writes only the sound data, dropping both tags. Modes are compared for equality,
    ''' not as bit flags.
    ''' </summary>
    Public Enum TagWriteMode
        None = 0
        OnlyV1Tag = 1
        OnlyV2Tag = 2
        BothTags = 3
    End Enum
End Class
