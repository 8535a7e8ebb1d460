' Controls a running Winamp player from this process through Windows messages. WinAMP_FindWindow
' finds the player's main window by class name and caches its handle. Every query and setting then
' goes to that handle as a WM_USER message, and every menu-style action goes as WM_COMMAND. Until
' the handle is found, each of those methods shows a message box and returns a default value.
' WA_INIT reads the install folder from the registry, and the executable path it finds lets the
' class start the player or add files on the command line. WAPlaySong chains all of this into one
' call.
Imports Microsoft.Win32

Public Class WinAmpRemote

    ' System vars
    Private Shared hWndWinAMP As Integer

    ' Winamp IPC commands
    Public Const WM_COMMAND As Integer = &H111
    Public Const WM_USER As Integer = &H400
    ''' <summary>
    ''' A single double-quote character, used by WinAMP_OpenFile to wrap the file path.
    ''' </summary>
    Public Const vbQuote As String = """"

    ' Winamp commands
    Public Const WA_PREVTRACK As Integer = 40044
    Public Const WA_NEXTTRACK As Integer = 40048
    Public Const WA_PLAY As Integer = 40045
    Public Const WA_PAUSE As Integer = 40046
    Public Const WA_STOP As Integer = 40047
    Public Const WA_FADEOUTSTOP As Integer = 40147
    Public Const WA_STOPAFTERTRACK As Integer = 40157
    Public Const WA_FASTFORWARD As Integer = 40148
    Public Const WA_FASTREWIND As Integer = 40144
    Public Const WA_PLAYLISTHOME As Integer = 40154
    Public Const WA_PLAYLISTEND As Integer = 40158
    Public Const WA_DIALOGOPENFILE As Integer = 40029
    Public Const WA_DIALOGOPENURL As Integer = 40155
    Public Const WA_DIALOGFILEINFO As Integer = 40188
    Public Const WA_TIMEDISPLAYELAPSED As Integer = 40037
    Public Const WA_TIMEDISPLAYREMAINING As Integer = 40038
    Public Const WA_TOGGLEPREFERENCES As Integer = 40012
    Public Const WA_DIALOGVISUALOPTIONS As Integer = 40190
    Public Const WA_DIALOGVISUALPLUGINOPTIONS As Integer = 40191
    Public Const WA_STARTVISUALPLUGIN As Integer = 40192
    Public Const WA_TOGGLEABOUT As Integer = 40041
    Public Const WA_TOGGLEAUTOSCROLL As Integer = 40189
    Public Const WA_TOGGLEALWAYSONTOP As Integer = 40019
    Public Const WA_TOGGLEWINDOWSHADE As Integer = 40064
    Public Const WA_TOGGLEPLAYLISTWINDOWSHADE As Integer = 40266
    Public Const WA_TOGGLEDOUBLESIZE As Integer = 40165
    Public Const WA_TOGGLEEQ As Integer = 40036
    Public Const WA_TOGGLEPLAYLIST As Integer = 40040
    Public Const WA_TOGGLEMAINWINDOW As Integer = 40258
    Public Const WA_TOGGLEMINIBROWSER As Integer = 40298
    Public Const WA_TOGGLEEASYMOVE As Integer = 40186
    Public Const WA_VOLUMEUP As Integer = 40058
    Public Const WA_VOLUMEDOWN As Integer = 40059
    Public Const WA_TOGGLEREPEAT As Integer = 40022
    Public Const WA_TOGGLESHUFFLE As Integer = 40023
    Public Const WA_DIALOGJUMPTOTIME As Integer = 40193
    Public Const WA_DIALOGJUMPTOFILE As Integer = 40194
    Public Const WA_DIALOGSKINSELECTOR As Integer = 40219
    Public Const WA_DIALOGCONFIGUREVISUALPLUGIN As Integer = 40221
    Public Const WA_RELOADSKIN As Integer = 40291
    Public Const WA_CLOSE As Integer = 40001

    ' Winamp system messages
    Public Const WA_GETVERSION As Integer = 0
    Public Const WA_CLEARPLAYLIST As Integer = 101
    Public Const WA_GETSTATUS As Integer = 104
    Public Const WA_GETTRACKPOSITION As Integer = 105
    Public Const WA_GETTRACKLENGTH As Integer = 105
    Public Const WA_SEEKTOPOSITION As Integer = 106
    Public Const WA_SETVOLUME As Integer = 122
    Public Const WA_SETBALANCE As Integer = 123
    Public Const WA_GETEQDATA As Integer = 127
    Public Const WA_SETEQDATA As Integer = 128

    ''' <summary>
    ''' Full path to the player executable. It is reset and filled by WA_INIT or set through
    ''' WinampExe, and used by WinAMP_Start, WinAMP_OpenFile and WAPlaySong.
    ''' </summary>
    Private Shared MyWAExe As String

    ''' <summary>
    ''' These are the ANSI entry points, and window handles are held as 32-bit Integer.
    ''' </summary>
    ''' <remarks>LPStr passes Nothing as a null pointer, also under Mono, whose default Declare string
    ''' marshalling throws on Nothing.</remarks>
    Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<Global.System.Runtime.InteropServices.MarshalAs(Global.System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpClassName As String, <Global.System.Runtime.InteropServices.MarshalAs(Global.System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer
    ''' <summary>
    ''' Returns the player's reply to the message, and each getter passes it back as its result.
    ''' </summary>
    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Shared Sub WinAMP_SetEQValue(ByVal EQ_Index As Integer, ByVal EQ_Value As Integer)

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            Exit Sub
        End If

        If EQ_Index < 0 Or EQ_Index > 9 Then Exit Sub
        If EQ_Value < 0 Or EQ_Value > 63 Then Exit Sub

        ' The get with a band index selects the band, and the following set writes to the selected
        ' band. Swapping the two calls would write the value to whichever band was selected
        ' before. Bands are 0 to 9 and values are 0 to 63, and anything outside these is ignored
        ' without a message.
        SendMessage(hWndWinAMP, WM_USER, EQ_Index, WA_GETEQDATA)
        SendMessage(hWndWinAMP, WM_USER, EQ_Value, WA_SETEQDATA)
    End Sub
    Public Shared Sub WinAMP_SetPreAmpValue(ByVal PreAmp_Value As Integer)

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            Exit Sub
        End If

        If PreAmp_Value < 0 Or PreAmp_Value > 63 Then Exit Sub

        ' Index 10, one past the last band, selects the preamp, so the following set changes the
        ' preamp instead of a band.
        SendMessage(hWndWinAMP, WM_USER, 10, WA_GETEQDATA)
        SendMessage(hWndWinAMP, WM_USER, PreAmp_Value, WA_SETEQDATA)
    End Sub
    Public Shared Sub WinAMP_ClearPlaylist()
        Dim Status As Integer

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            Exit Sub
        End If

        Status = SendMessage(hWndWinAMP, WM_USER, 0, WA_CLEARPLAYLIST)
    End Sub
    Public Shared Function WinAMP_FindWindow() As Boolean
        Dim lpClassName As String
        Dim lpWindowName As String

        lpClassName = "Winamp v1.x"
        lpWindowName = Nothing

        ' A Nothing window name matches a window of this class whatever its title.
        hWndWinAMP = FindWindow(lpClassName, lpWindowName)

        If hWndWinAMP <> 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function WinAMP_GetStatus() As String
        Dim Status As Integer
        Dim Temp As String

        Temp = "UNDEFINED"

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            Return Temp
        End If

        ' A reply of 1 maps to PLAYING and 3 to PAUSED. Any other reply, including 0, reads as
        ' STOPPED. "UNDEFINED" is returned only when no handle is cached.
        Status = SendMessage(hWndWinAMP, WM_USER, 0, WA_GETSTATUS)

        Select Case Status
            Case 1
                Temp = "PLAYING"
            Case 3
                Temp = "PAUSED"
            Case Else
                Temp = "STOPPED"
        End Select

        Return Temp

    End Function
    Public Shared Function WinAMP_Restzeit() As Integer
        Dim temp As Integer
        Dim akt As Integer
        Dim max As Integer

        ' Length comes back in seconds, and position is converted from milliseconds to seconds.
        ' Example: a length of 245 and a position reply of 125000 give 245 − 125 = 120 seconds
        ' left. With no handle, both calls show a message box and return 0.
        max = CInt(WinAMP_GetTrackLength())
        akt = CInt(WinAMP_GetTrackPosition())

        temp = max - akt

        Return temp
    End Function
    Public Shared Function WinAMP_GetTrackPosition() As Integer

        Dim Temp As Integer
        Dim Offset As Integer

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            Return Offset
        End If

        Temp = SendMessage(hWndWinAMP, WM_USER, 0, WA_GETTRACKPOSITION)

        If Temp <> -1 Then
            ' Integer division drops the fraction, so 125999 ms becomes 125 seconds. A reply of -1
            ' is passed through unchanged.
            Offset = (Temp \ 1000)
        Else
            Offset = -1
        End If

        Return Offset

    End Function
    Public Shared Function WinAMP_GetEQValue(ByVal EQ_Index As Integer) As Integer
        Dim Temp As Integer
        Dim EQ_Value As Integer

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            ' With no handle this returns 0, the default of EQ_Value. An out-of-range index
            ' returns -1, and otherwise the raw reply is returned.
            Return EQ_Value
        End If

        If EQ_Index < 0 Or EQ_Index > 9 Then
            Return -1
        End If

        Temp = SendMessage(hWndWinAMP, WM_USER, EQ_Index, WA_GETEQDATA)

        Return Temp

    End Function
    Public Shared Function WinAMP_GetPreAmpValue() As Integer
        Dim Temp As Integer
        Dim EQ_Value As Integer

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            Return EQ_Value
        End If

        ' Uses the same index 10 as WinAMP_SetPreAmpValue to read the preamp instead of a band.
        Temp = SendMessage(hWndWinAMP, WM_USER, 10, WA_GETEQDATA)

        Return Temp

    End Function
    Public Shared Sub WinAMP_SeekToPosition(ByVal PositionInSec As Integer)
        Dim Status As Integer

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            Exit Sub
        End If

        ' The upper bound is the track length in seconds, which costs one extra message. The seek
        ' itself is sent in milliseconds, so 90 becomes 90000.
        If PositionInSec < 0 Or PositionInSec > WinAMP_GetTrackLength() Then Exit Sub

        Status = SendMessage(hWndWinAMP, WM_USER, PositionInSec * 1000, WA_SEEKTOPOSITION)
    End Sub
    Public Shared Sub WinAMP_SetVolume(ByVal VolumeValue As Integer)
        Dim Status As Integer

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            Exit Sub
        End If

        ' The volume range is 0 to 255, and values outside it are dropped without a message.
        If VolumeValue < 0 Or VolumeValue > 255 Then Exit Sub

        Status = SendMessage(hWndWinAMP, WM_USER, VolumeValue, WA_SETVOLUME)
    End Sub
    Public Shared Sub WinAMP_SetBalance(ByVal BalanceValue As Integer)
        Dim Status As Integer

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            Exit Sub
        End If

        If BalanceValue < -127 Or BalanceValue > 127 Then Exit Sub

        ' Negative balances are sent as 255 plus the value, so -27 goes out as 228, while 0 to 127
        ' go out unchanged.
        If BalanceValue < 0 Then
            Status = SendMessage(hWndWinAMP, WM_USER, 255 + BalanceValue, WA_SETBALANCE)
        Else
            Status = SendMessage(hWndWinAMP, WM_USER, BalanceValue, WA_SETBALANCE)
        End If
    End Sub
    Public Shared Function WinAMP_GetTrackLength() As Integer

        Dim Temp As Integer
        Dim Length As Integer

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            Return Length
        End If

        ' wParam 1 asks for the length in seconds with the same message number as the position
        ' query. Both branches below keep the raw reply, so -1 stays -1.
        Temp = SendMessage(hWndWinAMP, WM_USER, 1, WA_GETTRACKLENGTH)

        If Temp <> -1 Then
            Length = Temp
        Else
            Length = -1
        End If

        Return Length

    End Function
    Public Shared Function WinAMP_GetVersion() As String
        Dim Temp As String
        Dim Temp2 As Integer
        Dim Ausgabe As String

        Ausgabe = Nothing

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            Return Ausgabe
        End If

        Temp2 = SendMessage(hWndWinAMP, WM_USER, 0, WA_GETVERSION)

        ' The reply is read as hex digits: the first digit, a dot, then the second digit, then
        ' every digit after the third. Example: &H5666 gives "5666" and then "5.66", with the
        ' third digit left out. Fewer than four hex digits gives "UNKNOWN", and a missing handle
        ' returns Nothing.
        If Len(Hex(Temp2)) > 3 Then
            Temp = Left(Hex(Temp2), 1) & "."
            Temp = Temp & Mid(Hex(Temp2), 2, 1)
            Temp = Temp & Right(Hex(Temp2), Len(Hex(Temp2)) - 3)

            Ausgabe = Temp
        Else
            Ausgabe = "UNKNOWN"
        End If

        Return Ausgabe

    End Function
    Public Shared Sub WinAMP_SendCommandMessage(ByVal CommandMessage As Integer)
        Dim status As Integer

        If hWndWinAMP = 0 Then
            MsgBox("WinAMP window not found yet...", MsgBoxStyle.Critical, "WinAMP Not Found")
            Exit Sub
        End If

        ' lParam is 0 because WM_COMMAND needs only the command identifier in wParam.
        status = SendMessage(hWndWinAMP, WM_COMMAND, CommandMessage, 0)
    End Sub
    Public Shared Function WinAMP_Start(Optional ByVal style As AppWinStyle = AppWinStyle.NormalFocus) As Boolean
        ' winamp automatisch starten, falls gefunden 
        ' mit param als minimiert, maximiert, normal,...
        Dim success As Boolean

        Try
            ' Shell returns the new process id, so non-zero means started. Any exception from
            ' Shell is swallowed, which leaves success False. The window is not waited for here.
            success = (Shell(MyWAExe, style) <> 0)
        Catch exc As Exception
        End Try

        Return success
    End Function
    Public Shared Function WinAMP_OpenFile(ByVal strFilename As String) As Boolean
        ' ein neues file erhalten und weiterleiten an winamp 
        Dim success As Double

        If System.IO.File.Exists(strFilename) Then
            ' The path is quoted so spaces survive on the command line. If the file does not
            ' exist, nothing is started.
            success = Shell(MyWAExe & " /ADD " & vbQuote & strFilename & vbQuote, AppWinStyle.NormalFocus)
            If success <> 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function
    ' property for getting and setting .exe file to open
    Public Shared Property WinampExe() As String
        Get
            Return MyWAExe
        End Get
        Set(ByVal Value As String)
            MyWAExe = Value
        End Set
    End Property
    Public Shared Function WA_INIT() As Boolean
        ' winamp automatisch öffnen
        MyWAExe = Nothing
        Dim ret As Boolean
        Dim val As String

        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Winamp")
            If key Is Nothing = False Then
                ' The default value of HKCU\Software\Winamp is taken as the install folder. The
                ' path is kept only if Winamp.exe exists in that folder, and the method returns
                ' True only then.
                val = CStr(key.GetValue(""))
                If System.IO.File.Exists(val & "\Winamp.exe") Then
                    MyWAExe = val & "\Winamp.exe"
                    ret = True
                End If
            End If
        End Using
        Return ret
    End Function
    Public Shared Sub WAPlaySong(ByVal fname As String)
        Try
            ' Does nothing until WA_INIT or WinampExe has supplied the executable path.
            If Not MyWAExe Is Nothing Then
                If Not WinAMP_FindWindow() Then
                    'ka, ob winamp offen ist, wenn nicht, dann wirds aufgemacht
                    WinAMP_Start()
                    ' Shell does not wait, so the player's window is looked for until it exists,
                    ' for up to 10 seconds.
                    Dim bis As Date = Now.AddSeconds(10)
                    Do Until WinAMP_FindWindow() OrElse Now > bis
                        System.Threading.Thread.Sleep(100)
                    Loop
                End If
                ' Looked up again so a player started just above is used.
                Call WinAMP_FindWindow()
                ' Clearing the playlist first means the added file is the only entry, so the play
                ' command that follows starts that file.
                Call WinAMP_ClearPlaylist()
                Call WinAMP_OpenFile(fname)
                Call WinAMP_SendCommandMessage(WA_PLAY)
            End If
        Catch exc As Exception
            ' Any exception in the sequence is shown in a message box, so this method never throws
            ' to its caller.
            MsgBox(exc.ToString)
        End Try
    End Sub
End Class
