Imports System.IO

''' <summary>
''' Frame tables, header types and helpers shared by the tag classes and their callers. The
''' arrays V34FrIDs, V2FrIDs and FrameDescription run in parallel: a V2TagFields value is the
''' index of its frame in each of them.
''' </summary>
Public Module MP3Globals

    ''' <summary>
    ''' Each value is the index of its frame in V34FrIDs, V2FrIDs and FrameDescription, so adding a
    ''' frame means adding it at the same position in all three arrays.
    ''' </summary>
    Public Enum V2TagFields
        AENC_Audio_encryption = 0
        APIC_Attached_picture = 1
        ASPI_Audio_seek_point_index = 2
        COMM_Comments = 3
        COMR_Commercial_frame = 4
        ENCR_Encryption_method_registration = 5
        EQUA_Equalization = 6
        EQU2_Equalisation_2 = 7
        ETCO_Event_timing_codes = 8
        GEOB_General_encapsulated_object = 9
        GRID_Group_identification_registration = 10
        IPLS_Involved_people_list = 11
        LINK_Linked_information = 12
        MCDI_Music_CD_identifier = 13
        MLLT_MPEG_location_lookup_table = 14
        OWNE_Ownership_frame = 15
        PRIV_Private_frame = 16
        PCNT_Play_counter = 17
        POPM_Popularimeter = 18
        POSS_Position_synchronisation_frame = 19
        RBUF_Recommended_buffer_size = 20
        RVAD_Relative_volume_adjustment = 21
        RVA2_Relative_volume_adjustment_2 = 22
        RVRB_Reverb = 23
        SEEK_Seek_frame = 24
        SIGN_Signature_frame = 25
        SYLT_Synchronized_lyric_text = 26
        SYTC_Synchronized_tempo_codes = 27
        TALB_Album_Movie_Show_title = 28
        TBPM_BPM_beats_per_minute = 29
        TCOM_Composer = 30
        TCON_Content_type = 31
        TCOP_Copyright_message = 32
        TDAT_Date = 33
        TDEN_Encoding_time = 34
        TDLY_Playlist_delay = 35
        TDOR_Original_release_time = 36
        TDRC_Recording_time = 37
        TDRL_Release_time = 38
        TDTG_Tagging_time = 39
        TENC_Encoded_by = 40
        TEXT_Lyricist_Text_writer = 41
        TFLT_File_type = 42
        TIME_Time = 43
        TIPL_Involved_people_list_2 = 44
        TIT1_Content_group_description = 45
        TIT2_Title_songname_content_description = 46
        TIT3_Subtitle_Description_refinement = 47
        TKEY_Initial_key = 48
        TLAN_Language_s = 49
        TLEN_Length = 50
        TMCL_Musician_credits_list = 51
        TMED_Media_type = 52
        TMOO_Mood = 53
        TOAL_Original_album_movie_show_title = 54
        TOFN_Original_filename = 55
        TOLY_Original_lyricist_s_text_writer_s = 56
        TOPE_Original_artist_s_performer_s = 57
        TORY_Original_release_year = 58
        TOWN_File_owner_licensee = 59
        TPE1_Lead_performer_s_Soloist_s = 60
        TPE2_Band_orchestra_accompaniment = 61
        TPE3_Conductor_performer_refinement = 62
        TPE4_Interpreted_remixed_or_otherwise_modified_by = 63
        TPOS_Part_of_a_set = 64
        TPRO_Produced_notice = 65
        TPUB_Publisher = 66
        TRCK_Track_number_Position_in_set = 67
        TRDA_Recording_dates = 68
        TRSN_Internet_radio_station_name = 69
        TRSO_Internet_radio_station_owner = 70
        TSIZ_Size = 71
        TSOA_Album_sort_order = 72
        TSOP_Performer_sort_order = 73
        TSOT_Title_sort_order = 74
        TSRC_ISRC_international_standard_recording_code = 75
        TSSE_Software_Hardware_and_settings_used_for_encoding = 76
        TSST_Set_subtitle = 77
        TYER_Year_of_publication = 78
        TXXX_User_defined_text_information_frame = 79
        UFID_Unique_file_identifier = 80
        USER_Terms_of_use = 81
        USLT_Unsychronized_lyric_text_transcription = 82
        WCOM_Commercial_information = 83
        WCOP_Copyright_Legal_information = 84
        WOAF_Official_audio_file_webpage = 85
        WOAR_Official_artist_performer_webpage = 86
        WOAS_Official_audio_source_webpage = 87
        WORS_Official_internet_radio_station_homepage = 88
        WPAY_Payment = 89
        WPUB_Publishers_official_webpage = 90
        WXXX_User_defined_URL_link_frame = 91
        ''' <summary>
        ''' These aliases reuse existing indices, so for example YearTagReleased is the same value
        ''' as TYER and GenreCode the same as TCON.
        ''' </summary>
        SongName = TIT2_Title_songname_content_description
        LeadArtist = TPE1_Lead_performer_s_Soloist_s
        Album = TALB_Album_Movie_Show_title
        YearTagReleased = TYER_Year_of_publication
        GenreCode = TCON_Content_type
    End Enum

    ''' <summary>Frame IDs of ID3v2.3 and 2.4.</summary>
    Public ReadOnly V34FrIDs() As String = { _
        "AENC", "APIC", "ASPI", "COMM", "COMR", "ENCR", "EQUA", "EQU2", _
        "ETCO", "GEOB", "GRID", "IPLS", "LINK", "MCDI", "MLLT", "OWNE", _
        "PRIV", "PCNT", "POPM", "POSS", "RBUF", "RVAD", "RVA2", "RVRB", _
        "SEEK", "SIGN", "SYLT", "SYTC", "TALB", "TBPM", "TCOM", "TCON", _
        "TCOP", "TDAT", "TDEN", "TDLY", "TDOR", "TDRC", "TDRL", "TDTG", _
        "TENC", "TEXT", "TFLT", "TIME", "TIPL", "TIT1", "TIT2", "TIT3", _
        "TKEY", "TLAN", "TLEN", "TMCL", "TMED", "TMOO", "TOAL", "TOFN", _
        "TOLY", "TOPE", "TORY", "TOWN", "TPE1", "TPE2", "TPE3", "TPE4", _
        "TPOS", "TPRO", "TPUB", "TRCK", "TRDA", "TRSN", "TRSO", "TSIZ", _
        "TSOA", "TSOP", "TSOT", "TSRC", "TSSE", "TSST", "TYER", "TXXX", _
        "UFID", "USER", "USLT", "WCOM", "WCOP", "WOAF", "WOAR", "WOAS", _
        "WORS", "WPAY", "WPUB", "WXXX"}

    ''' <summary>Frame IDs of ID3v2.2 at the index of their 2.3 frame; Nothing where there is none.</summary>
    Public ReadOnly V2FrIDs() As String = { _
        "CRA", "PIC", Nothing, "COM", Nothing, Nothing, "EQU", Nothing, _
        "ETC", "GEO", Nothing, "IPL", "LNK", "MCI", "MLL", Nothing, _
        Nothing, "CNT", "POP", Nothing, "BUF", "RVA", Nothing, "REV", _
        Nothing, Nothing, "SLT", "STC", "TAL", "TBP", "TCM", "TCO", _
        "TCR", "TDA", Nothing, "TDY", Nothing, Nothing, Nothing, Nothing, _
        "TEN", "TXT", "TFT", "TIM", Nothing, "TT1", "TT2", "TT3", _
        "TKE", "TLA", "TLE", Nothing, "TMT", Nothing, "TOT", "TOF", _
        "TOL", "TOA", "TOR", Nothing, "TP1", "TP2", "TP3", "TP4", _
        "TPA", Nothing, "TPB", "TRK", "TRD", Nothing, Nothing, "TSI", _
        Nothing, Nothing, Nothing, "TRC", "TSS", Nothing, "TYE", "TXX", _
        "UFI", Nothing, "ULT", "WCM", "WCP", "WAF", "WAR", "WAS", _
        Nothing, Nothing, "WPB", "WXX"}

    ''' <summary>
    ''' Indexed by V2TagFields and read by GetFrameDescription; it must keep the same length as
    ''' V34FrIDs.
    ''' </summary>
    Public ReadOnly FrameDescription() As String = { _
        "Audio encryption", "Attached picture", "Audio seek point index", "Comments", _
        "Commercial frame", "Encryption method registration", "Equalization", "Equalisation (2)", _
        "Event timing codes", "General encapsulated object", "Group identification registration", "Involved people list", _
        "Linked information", "Music CD identifier", "MPEG location lookup table", "Ownership frame", _
        "Private frame", "Play counter", "Popularimeter", "Position synchronisation frame", _
        "Recommended buffer size", "Relative volume adjustment", "Relative volume adjustment (2)", "Reverb", _
        "Seek frame", "Signature frame", "Synchronized lyric/text", "Synchronized tempo codes", _
        "Album/Movie/Show title", "BPM (beats per minute)", "Composer", "Content type", _
        "Copyright message", "Date", "Encoding time", "Playlist delay", _
        "Original release time", "Recording time", "Release time", "Tagging time", _
        "Encoded by", "Lyricist/Text writer", "File type", "Time", _
        "Involved people list (2)", "Content group description", "Title/songname/content description", "Subtitle/Description refinement", _
        "Initial key", "Language(s)", "Length", "Musician credits list", _
        "Media type", "Mood", "Original album/movie/show title", "Original filename", _
        "Original lyricist(s)/text writer(s)", "Original artist(s)/performer(s)", "Original release year", "File owner/licensee", _
        "Lead performer(s)/Soloist(s)", "Band/orchestra/accompaniment", "Conductor/performer refinement", "Interpreted, remixed, or otherwise modified by", _
        "Part of a set", "Produced notice", "Publisher", "Track number/Position in set", _
        "Recording dates", "Internet radio station name", "Internet radio station owner", "Size", _
        "Album sort order", "Performer sort order", "Title sort order", "ISRC (international standard recording code)", _
        "Software/Hardware and settings used for encoding", "Set subtitle", "Year of publication", "User defined text information frame", _
        "Unique file identifier", "Terms of use", "Unsychronized lyric/text transcription", "Commercial information", _
        "Copyright/Legal information", "Official audio file webpage", "Official artist/performer webpage", "Official audio source webpage", _
        "Official internet radio station homepage", "Payment", "Publishers official webpage", "User defined URL link frame"}

    ''' <summary>
    ''' Indexed by the ID3v1 genre byte: 21 rows of 6 give 126 names for numbers 0 to 125, so 12 is
    ''' "Other" and 13 is "Pop".
    ''' </summary>
    Private ReadOnly GenreNames() As String = { _
        "Blues", "Classic Rock", "Country", "Dance", "Disco", "Funk", _
        "Grunge", "Hip-Hop", "Jazz", "Metal", "New Age", "Oldies", _
        "Other", "Pop", "R&B", "Rap", "Reggae", "Rock", _
        "Techno", "Industrial", "Alternative", "Ska", "Death Metal", "Pranks", _
        "Soundtrack", "Euro-Techno", "Ambient", "Trip-Hop", "Vocal", "Jazz+Funk", _
        "Fusion", "Trance", "Classical", "Instrumental", "Acid", "House", _
        "Game", "Sound Clip", "Gospel", "Noise", "AlternRock", "Bass", _
        "Soul", "Punk", "Space", "Meditative", "Instrumental Pop", "Instrumental Rock", _
        "Ethnic", "Gothic", "Darkwave", "Techno-Industrial", "Electronic", "Pop-Folk", _
        "Eurodance", "Dream", "Southern Rock", "Comedy", "Cult", "Gangsta", _
        "Top 40", "Christian Rap", "Pop/Funk", "Jungle", "Native American", "Cabaret", _
        "New Wave", "Psychadelic", "Rave", "Showtunes", "Trailer", "Lo-Fi", _
        "Tribal", "Acid Punk", "Acid Jazz", "Polka", "Retro", "Musical", _
        "Rock & Roll", "Hard Rock", "Folk", "Folk-Rock", "National Folk", "Swing", _
        "Fast Fusion", "Bebob", "Latin", "Revival", "Celtic", "Bluegrass", _
        "Avantgarde", "Gothic Rock", "Progressive Rock", "Psychedelic Rock", "Symphonic Rock", "Slow Rock", _
        "Big Band", "Chorus", "Easy Listening", "Acoustic", "Humour", "Speech", _
        "Chanson", "Opera", "Chamber Music", "Sonata", "Symphony", "Booty Bass", _
        "Primus", "Porn Groove", "Satire", "Slow Jam", "Club", "Tango", _
        "Samba", "Folklore", "Ballad", "Power Ballad", "Rhythmic Soul", "Freestyle", _
        "Duet", "Punk Rock", "Drum Solo", "A capella", "Euro-House", "Dance Hall"}

    ''' <summary>The 2.3 ID for a 2.2 ID, Nothing where there is none.</summary>
    Public Function V2ToV34FrID(ByVal id As String) As String
        ' A 3-character ID that is not in the 2.2 list gives -1 and so Nothing; a known ID such as
        ' "TT2" maps to the 2.3 ID at the same index, here "TIT2".
        Dim i As Integer = Array.IndexOf(V2FrIDs, id)
        If i < 0 Then Return Nothing
        Return V34FrIDs(i)
    End Function

    ''' <summary>The frame's description; its ID where it is not in the lists.</summary>
    Public Function GetFrameDescription(ByVal frame As clsBasisV2Frame) As String
        ' iFrameID is -1 for an ID outside the lists; such a frame falls back to its own ID, for
        ' example "XYZ1".
        Dim i As Integer = frame.iFrameID
        If i < 0 Then Return frame.ID
        Return FrameDescription(i)
    End Function

    ''' <summary>The frame's field number, -1 for an ID not in the lists.</summary>
    Public Function GetFrameV2TagField(ByVal frame As clsBasisV2Frame) As V2TagFields
        ' No range check is made, so an unknown frame gives the unnamed enum value -1.
        Return CType(frame.iFrameID, V2TagFields)
    End Function

    ''' <summary>Seven bits per byte, most significant first: 00 00 02 01 gives 257.</summary>
    Public Function SyncSafeByteToInt(ByVal bytes() As Byte, ByVal start As Integer, ByVal count As Integer) As Integer
        Dim result As Integer = 0
        For i As Integer = start To start + count - 1
            ' Only the low 7 bits of each byte count, so four bytes carry 28 bits and the largest
            ' value is &HFFFFFFF (268435455).
            result = (result << 7) Or (bytes(i) And &H7F)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Fills the array from its last byte backward with 7 bits each: 257 gives 257 And &amp;H7F =
    ''' 1, then 257 &gt;&gt; 7 = 2, then 0 and 0, so the result is {0, 0, 2, 1}. Bits above 7 ×
    ''' count are dropped.
    ''' </summary>
    Public Function SyncSafeToByte(ByVal value As Integer, ByVal count As Integer) As Byte()
        Dim result(count - 1) As Byte
        For i As Integer = count - 1 To 0 Step -1
            result(i) = CByte(value And &H7F)
            value >>= 7
        Next
        Return result
    End Function

    ''' <summary>The genre name for an ID3v1 genre number given as text; other text comes back as it is.</summary>
    Public Function MachGenreStr(ByVal genre As String) As String
        Dim nr As Integer
        ' Text that is not a number, or a number outside 0 to 125 such as "255", goes past this
        ' test and is returned unchanged.
        If Integer.TryParse(genre, nr) AndAlso nr >= 0 AndAlso nr < GenreNames.Length Then
            Return GenreNames(nr)
        End If
        Return genre
    End Function

End Module

''' <summary>
''' The 10-byte ID3v2 tag header. Size is the tag size without the header.
''' </summary>
Public Structure ID3Header
    ''' <summary>
    ''' The 3-character tag identifier from the first header bytes.
    ''' </summary>
    Public ID As String
    ''' <summary>
    ''' The ID3v2 version. The tests read tags with 2, 3 and 4 here, and tags written back come out
    ''' as 3.
    ''' </summary>
    Public Major As Byte
    Public Minor As Byte
    Public Flags As Byte
    Public Size As Integer

    Public ReadOnly Property ExtendedHeader() As Boolean
        Get
            ' Bit 6 of the flags byte marks an extended header; the test builder sets exactly this
            ' bit when it adds one.
            Return (Flags And &H40) = &H40
        End Get
    End Property
End Structure

Public Class ExtHeader
    ''' <summary>
    ''' In 2.4 the size counts the whole extended header, and in 2.3 it leaves out its own 4 bytes,
    ''' so the tests' 6-byte 2.4 header and 10-byte 2.3 header both give 6.
    ''' </summary>
    Public Size As Integer
    Public NumberOfFlagBytes As Byte
    Public ExtendedFlags As Byte
End Class

Public Structure MPEGInfo
    ''' <summary>Offset of the first MPEG audio frame.</summary>
    Public SounddatenStart As Integer
    ''' <summary>
    ''' The tests expect the audio length without a trailing 128-byte ID3v1 tag.
    ''' </summary>
    Public SounddatenLänge As Integer
End Structure

''' <summary>
''' Finds the MPEG audio: the first frame header whose sync, version, layer, bitrate and sample
''' rate fields are valid.
''' </summary>
Public Class clsMPEGHeader
    ''' <summary>
    ''' Filled by HoleHeader; only SounddatenStart is set there.
    ''' </summary>
    Public Minfo As MPEGInfo

    Public Function HoleHeader(ByVal br As BinaryReader) As Boolean
        ' The search starts at the reader's current position, and the result adds this start back,
        ' so the offset counts from the start of the stream.
        Dim start As Integer = CInt(br.BaseStream.Position)
        ' Everything from the current position to the end is read into memory at once.
        Dim data() As Byte = br.ReadBytes(CInt(br.BaseStream.Length - start))
        ' The loop stops 4 bytes before the end so that each candidate has a full 4-byte header.
        ' Fewer than 4 bytes means no pass at all and False.
        For i As Integer = 0 To data.Length - 4
            ' Needs an 11-bit sync (FF plus the top 3 bits of the next byte), then rejects the
            ' reserved version 01, the reserved layer 00, the bitrate index 1111 and the reserved
            ' sample rate 11. In the test, FF FB F0 fails on the bitrate, FF EB 90 fails on the
            ' version, and FF FB 90 passes as MPEG-1 layer III.
            If data(i) = &HFF AndAlso (data(i + 1) And &HE0) = &HE0 _
                AndAlso (data(i + 1) And &H18) <> &H8 AndAlso (data(i + 1) And &H6) <> 0 _
                AndAlso (data(i + 2) And &HF0) <> &HF0 AndAlso (data(i + 2) And &HC) <> &HC Then
                ' The first match wins, so a byte pattern in tag data that happens to look valid
                ' would be taken as the audio start.
                Minfo.SounddatenStart = start + i
                Return True
            End If
        Next
        ' Nothing found leaves Minfo as it was.
        Return False
    End Function
End Class
