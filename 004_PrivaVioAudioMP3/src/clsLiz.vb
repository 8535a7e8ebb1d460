Imports System.Security.Cryptography
Imports System.IO
Imports PrivaVio.Sicherheit.clsTDES
Public NotInheritable Class clsLiz
    ''' <summary>
    ''' Holds the one shared instance, created lazily by Instance; the constructor is private, and
    ''' Instance is the only shown code that calls it.
    ''' </summary>
    Private Shared myInstance As clsLiz
    Private Sub New()
    End Sub
    Friend Shared Function Instance() As clsLiz
        If myInstance Is Nothing Then myInstance = New clsLiz
        Return myInstance
    End Function

    Friend ReadOnly Property HatKeyDatei() As Boolean
        Get
            ' True when the application directory holds at least one file matching the strKExt
            ' pattern. File contents are not read, so a file that fails to decrypt still counts.
            Return (New DirectoryInfo(My.Application.Info.DirectoryPath)).GetFiles(My.Resources.strKExt).Length > 0
        End Get
    End Property
    Friend ReadOnly Property HatGültigeDaten() As Boolean
        Get
            ' Returns True at the first matching file that decrypts to one table with one row
            ' whose strTCol value equals the GUID of frmMain. Unreadable or malformed files are
            ' skipped by the empty Catch. With no match, the getter falls through to the Boolean
            ' default, False.
            Dim fis() As IO.FileInfo = (New IO.DirectoryInfo(My.Application.Info.DirectoryPath)).GetFiles(My.Resources.strKExt)
            If fis.Length > 0 Then
                For Each fi As FileInfo In fis
                    Try
                        Dim ds As DataSet = LeseDaten(fi)
                        If ds IsNot Nothing Then
                            If ds.Tables.Count = 1 AndAlso ds.Tables(0).Columns.Contains(My.Resources.strTCol) _
                                    AndAlso ds.Tables(0).Rows.Count = 1 AndAlso _
                                    CType(ds.Tables(0).Rows(0).Item(My.Resources.strTCol), Guid).Equals(GetType(frmMain).GUID) Then
                                Return True
                            End If
                        End If
                    Catch Ex As Exception

                    End Try
                Next
            End If
        End Get
    End Property
    Friend ReadOnly Property HatRegEintrag() As Boolean
        Get
            ' The value name is the Base64 of the TripleDES-encrypted, reversed frmMain GUID
            ' string, under the current-user key ClsOrdner. CreateSubKey opens or creates that
            ' key. Any exception yields False.
            Try
                Return Array.IndexOf( _
                      My.Computer.Registry.CurrentUser.CreateSubKey(My.Application.ClsOrdner).GetValueNames, _
                      Convert.ToBase64String(TripleDESEncrypt(StrReverse(GetType(frmMain).GUID.ToString))) _
                    ) >= 0
            Catch ex As Exception


            End Try
        End Get

    End Property
    Friend Function GibRegEintrag() As String
        ' Returns Nothing when the value is absent or decryption throws. Otherwise it returns the
        ' decrypted string that SchreibeReg stored as EM, Chr(1), RN.
        If Not HatRegEintrag Then Return Nothing
        Try
            Return TripleDESDecrypt(My.Computer.Registry.CurrentUser.CreateSubKey(My.Application.ClsOrdner).GetValue( _
                      Convert.ToBase64String(TripleDESEncrypt(StrReverse(GetType(frmMain).GUID.ToString))) _
                    ))
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Decrypts the whole file with the key GibTDES derives from the upper-cased frmMain GUID, then
    ''' parses it as XML. Any failure returns Nothing instead of throwing.
    ''' </summary>
    Private Function LeseDaten(ByVal fi As FileInfo) As DataSet
        Dim ds As DataSet = Nothing
        Try
            Dim bReader As New BinaryReader(New FileStream(fi.FullName(), FileMode.Open, FileAccess.Read))
            Dim ret() As Byte
            ret = bReader.ReadBytes(bReader.BaseStream.Length)
            bReader.Close()
            Dim ds2 As New DataSet
            ' DTD processing is prohibited and no resolver is set, so the decrypted XML cannot
            ' load external entities.
            ds2.ReadXml(System.Xml.XmlReader.Create(New StringReader(TripleDESDecrypt(ret, GibTDES(GetType(frmMain).GUID.ToString.ToUpper))), _
                New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Prohibit, .XmlResolver = Nothing}))
            ds = ds2
        Catch ex As Exception

        End Try
        Return ds
    End Function
    Friend ReadOnly Property IstVollversion() As Boolean
        Get
            If HatRegEintrag Then
                Try
                    Dim RegInhalt As String = GibRegEintrag()
                    If RegInhalt.Split(Chr(1)).Length = 2 Then
                        'RegInhalt in EMail und Regname zerlegen
                        If GibtEsUserDaten(RegInhalt.Split(Chr(1))(0), RegInhalt.Split(Chr(1))(1)) Then
                            Return True
                        Else
                            ' A well-formed entry that no key file confirms is deleted, so the
                            ' next check finds no registry entry.
                            My.Computer.Registry.CurrentUser.CreateSubKey(My.Application.ClsOrdner).DeleteValue( _
                                      Convert.ToBase64String(TripleDESEncrypt(StrReverse(GetType(frmMain).GUID.ToString))) _
                                    )
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        End Get
    End Property
    ''' <summary>
    ''' Scans the same files as HatGültigeDaten, which it calls first, so each file is decrypted
    ''' twice. The strEM and strRN columns must both equal EM and RN under case-insensitive
    ''' CompareMethod.Text.
    ''' </summary>
    Friend Function GibtEsUserDaten(ByVal EM As String, ByVal RN As String) As Boolean
        If HatGültigeDaten Then
            Try
                Dim fis() As IO.FileInfo = (New IO.DirectoryInfo(My.Application.Info.DirectoryPath)).GetFiles(My.Resources.strKExt)
                For Each fi As FileInfo In fis
                    Try
                        Dim ds As DataSet = LeseDaten(fi)
                        If ds IsNot Nothing Then
                            If ds.Tables.Count = 1 AndAlso ds.Tables(0).Columns.Contains(My.Resources.strTCol) _
                                    AndAlso ds.Tables(0).Rows.Count = 1 AndAlso _
                                    CType(ds.Tables(0).Rows(0).Item(My.Resources.strTCol), Guid).Equals(GetType(frmMain).GUID) Then
                                If (StrComp(ds.Tables(0).Rows(0).Item(My.Resources.strEM), EM, CompareMethod.Text) = 0 AndAlso _
                                    StrComp(ds.Tables(0).Rows(0).Item(My.Resources.strRN), RN, CompareMethod.Text) = 0) Then Return True
                            End If
                        End If
                    Catch Ex As Exception

                    End Try
                Next
            Catch ex As Exception

            End Try
        End If
    End Function
    ''' <summary>
    ''' Writes EM and RN joined by Chr(1), encrypted, under the same derived value name that
    ''' HatRegEintrag looks up. Returns True on success and False if any call throws.
    ''' </summary>
    Friend Function SchreibeReg(ByVal EM As String, ByVal RN As String) As Boolean
        Try
            My.Computer.Registry.CurrentUser.CreateSubKey(My.Application.ClsOrdner).SetValue( _
                Convert.ToBase64String(TripleDESEncrypt(StrReverse(GetType(frmMain).GUID.ToString))), _
                TripleDESEncrypt(EM & Chr(1) & RN))
            Return True
        Catch ex As Exception

        End Try
    End Function
End Class 'clsLiz
