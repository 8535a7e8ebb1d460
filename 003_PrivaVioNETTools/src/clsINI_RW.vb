Option Explicit On
Option Strict On

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' Wraps the kernel32 private-profile API through its ANSI entry points. Every method is Shared
''' and takes the INI path on each call.
''' </summary>
Public Class clsINI_RW
    ''' <summary>
    ''' Returns the number of characters copied into the buffer, not counting the terminating
    ''' null.
    ''' </summary>
    Private Declare Function GetPrivateProfileString% _
    Lib "kernel32" Alias "GetPrivateProfileStringA" _
    (ByVal lpApplicationName$, ByVal lpKeyName$, ByVal lpDefault$, _
    ByVal lpReturnedString$, ByVal nSize%, ByVal lpFileName$)

    Private Declare Function WritePrivateProfileString Lib "kernel32" _
    Alias "WritePrivateProfileStringA" (ByVal lpApplicationName$, _
    ByVal lpKeyName$, ByVal lpString$, ByVal lpFileName$) As Integer

    ' schreiben one whole section on one ini-file
    ' The section goes as bytes: Mono's string marshalling ends a string at its first null.
    Private Declare Function WritePrivateProfileSection Lib "kernel32" _
    Alias "WritePrivateProfileSectionA" (ByVal lpAppName$, _
    ByVal lpString() As Byte, ByVal lpFileName$) As Integer

    ' get the section
    Private Declare Function GetPrivateProfileSection Lib "kernel32" _
    Alias "GetPrivateProfileSectionA" _
    (ByVal lpAppName As String, ByVal lpReturnedString As String, _
     ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Private Declare Function GetPrivateProfileSectionNames Lib "kernel32" _
    Alias "GetPrivateProfileSectionNamesA" _
    (ByVal lpReturnBuffer As String, ByVal nSize As Integer, _
     ByVal lpName As String) As Integer


    ''' <summary>
    '''     Read INI File Data
    ''' </summary>
    Public Shared Function GetFromINI _
    (ByVal sSection As String _
     , ByVal sKey As String _
     , ByVal sDefault As String _
     , ByVal sIniFile As String _
     ) As String

        Dim nSize As Integer
        ' 255 zero bytes decode to a 255-character buffer, so values longer than 254
        ' characters come back cut short.
        Dim b(254) As Byte
        Dim sTemp As String = System.Text.Encoding.ASCII.GetString(b)

        ' The empty default makes a missing key return 0. A key that is present but empty also
        ' returns 0 and is handled the same way.
        nSize = GetPrivateProfileString( _
            sSection _
            , sKey _
            , "" _
            , sTemp _
            , Len(sTemp) _
            , sIniFile _
        )

        ' When the key is missing or empty, a non-empty default is written to the file so that
        ' later reads find it. An empty default is never written.
        If nSize = 0 Then
            If sDefault <> "" Then
                AddToINI(sSection, sKey, sDefault, sIniFile)
            End If
            Return sDefault
        Else
            ' Keeps the text before the first null. For "abc", InStr finds the null at 4, so
            ' Left keeps 3 characters.
            Return Left(sTemp, InStr(sTemp, ControlChars.NullChar) - 1)
        End If
    End Function

    ''' <summary>
    '''     Add Values in INI format
    ''' </summary>
    ''' <remarks>
    '''     [ e.g. the ADD statement can write to the ini file ]
    ''' </remarks>
    Public Shared Function AddToINI _
    (ByVal sSection As String _
     , ByVal sKey As String _
     , ByVal sValue As String _
     , ByVal sIniFile As String _
     ) As Boolean

        Dim tmp As Boolean = False
        Dim ret As Integer

        ' The API returns nonzero on success, so a write that fails shows up only as False.
        ret = WritePrivateProfileString( _
            sSection _
            , sKey _
            , sValue _
            , sIniFile _
        )
        tmp = ret <> 0
        Return tmp
    End Function

    ''' <summary>
    '''     Get all Sections List from INI file
    ''' </summary>
    Public Shared Function GetSectionNames _
    (ByVal sIniFile As String) As String()
        ' Stays Nothing when the file has no sections or a call throws.
        Dim ReturnSectionNames() As String = Nothing

        Try
            Dim nSize As Integer = 1024
            Dim nBuffer As String

            ' The API returns buffer size minus 2 when the names do not fit. The buffer then
            ' doubles and the call repeats, for example 1024 returns 1022, giving a retry with
            ' 2044.
            While True
                nBuffer = Space(nSize)
                nSize = GetPrivateProfileSectionNames(nBuffer, nSize, sIniFile)

                If nSize = 0 Then
                    ' file or sect not found
                    Exit While
                ElseIf nSize = Len(nBuffer) - 2 Then
                    ' buffer too small
                    nSize = nSize * 2
                Else
                    ' The count includes the null after the last name but not the final list
                    ' terminator. For "a\0b\0\0" the count is 4, Left keeps "a\0b", and the
                    ' split gives {"a", "b"}.
                    nBuffer = Left$(nBuffer, nSize - 1)
                    ReturnSectionNames = nBuffer.Split(New Char() {ControlChars.NullChar})
                    Exit While
                End If
            End While
        Catch ex As Exception

        End Try

        Return ReturnSectionNames

    End Function


    ''' <summary>
    '''     Gets the section values from an ini file
    ''' </summary>
    Public Shared Function GetSection _
    (ByVal sSection As String _
    , ByVal sIniFile As String _
    ) As String()
        ' Stays Nothing when the section or file is missing or a call throws.
        Dim ReturnSectionData() As String = Nothing

        Try

            Dim nSize As Integer = 1024
            Dim nBuffer As String

            ' Same grow-and-retry rule as GetSectionNames. Each entry comes back as a
            ' "key=value" line.
            While True
                nBuffer = Space(nSize)

                ' Get section
                nSize = GetPrivateProfileSection( _
                    sSection _
                    , nBuffer _
                    , nSize _
                    , sIniFile _
                )

                If nSize = 0 Then
                    ' file or section not found
                    Exit While
                ElseIf nSize = (Len(nBuffer) - 2) Then
                    ' buffer too small
                    nSize = nSize * 2
                Else
                    ' Dropping the last counted null keeps the split from adding an empty
                    ' trailing entry.
                    nBuffer = Left$(nBuffer, nSize - 1)
                    ReturnSectionData = nBuffer.Split(New Char() {ControlChars.NullChar})
                    Exit While
                End If
            End While
        Catch ex As Exception

        End Try

        Return ReturnSectionData
    End Function

    ''' <summary>
    '''     Write Section Data to INI File
    ''' </summary>
    Public Shared Function WriteSection(ByVal sSection As String,
                                        ByVal KeyVals() As String,
                                        ByVal sIniFile As String) As Boolean
        ' Stays False if building the string or the API call throws, including when KeyVals is
        ' Nothing.
        Dim bResult As Boolean
        ' If you don't get expected results, make sure the file is writeable.

        Try
            Dim nKeyVals As String

            nKeyVals = MachSectionString(KeyVals)
            ' The API replaces every key in the section with the given list. Keys left out of
            ' KeyVals are removed from the file.
            bResult = WritePrivateProfileSection(sSection, Encoding.Default.GetBytes(nKeyVals), sIniFile) <> 0

        Catch ex As Exception

        End Try

        Return bResult

    End Function

    ''' <summary>
    ''' Example: {"a=1", "b=2"} becomes "a=1\0b=2\0\0".
    ''' </summary>
    Private Shared Function MachSectionString _
    (ByVal KeyVals() As String) As String
        ' The section must contain KEY = VALUE with each trailed by NULL
        ' and finally terminated by a second NULL.

        ' Concatenates array to a single string for the Windows API function.
        ' Terminates each array element with Chr(0).
        ' At end terminates entire string with Chr(0).

        Dim nKeyVals As String = ""
        Dim nKey As String

        For Each nKey In KeyVals
            nKeyVals = nKeyVals & nKey & Chr(0)
        Next

        ' An empty array still has to yield the double-null terminator, so the result is
        ' "\0\0".
        If nKeyVals.Length = 0 Then
            nKeyVals = Chr(0)
        End If

        Return nKeyVals & Chr(0)

    End Function

End Class
