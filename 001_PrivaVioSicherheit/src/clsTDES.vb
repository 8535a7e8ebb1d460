Imports System, System.Security.Cryptography, System.IO, System.Text

Public NotInheritable Class clsTDES

#Region "Encrypt"

    Public Shared Function TripleDESEncrypt(ByVal txt As String) As Byte()

        Try

            ' Uses the whole strCS resource, unlike the DES class, which takes only its first 8
            ' characters.
            Return TripleDESEncrypt(txt, Globs.resman.GetString("strCS"))

        Catch ex As Exception

            Throw ex
        End Try

    End Function

    Public Shared Function TripleDESEncrypt(ByVal txt As String, ByVal cs As String) As Byte()

        Try

            ' Requires at least 32 characters but uses 31: the first 23 as key bytes in UTF-8 and
            ' the next 8 as the IV.
            If cs.Length >= 32 Then

                Return TripleDESEncrypt(txt, System.Text.Encoding.UTF8.GetBytes(cs.Substring(0, 23)), System.Text.Encoding.UTF8.GetBytes(cs.Substring(23, 8)))
            Else

                Throw New ApplicationException(Globs.resman.GetString("strCSErr"))
            End If

        Catch ex As Exception

            Throw ex
        End Try

    End Function


    Public Shared Function TripleDESEncrypt(ByVal txt As String, ByVal Key() As Byte, ByVal IV() As Byte) As Byte()

        Dim tdes As New TripleDESCryptoServiceProvider()
        tdes.Key = Key
        tdes.IV = IV

        Return TripleDESEncrypt(txt, tdes)

    End Function

    ''' <summary>
    ''' Defaults to CBC with PKCS7 padding, so output is the UTF-8 length rounded up to a multiple
    ''' of 8.
    ''' </summary>
    Public Shared Function TripleDESEncrypt(ByVal txt As String, ByVal tdes As TripleDESCryptoServiceProvider) As Byte()

        Dim ret As Byte() = Nothing
        Try

            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, tdes.CreateEncryptor(), CryptoStreamMode.Write)
            Dim dat() As Byte = System.Text.Encoding.UTF8.GetBytes(txt)
            cs.Write(dat, 0, dat.Length)
            ' Pads and writes the last block before ms is read; closing cs afterwards also closes
            ' ms.
            cs.FlushFinalBlock()

            ms.Position = 0
            Dim ret1(CInt(ms.Length - 1)) As Byte
            ms.Read(ret1, 0, CInt(ms.Length))
            cs.Close()

            ret = ret1

        Catch ex As Exception
        End Try

        ' Nothing when encryption failed, since the handler above discards the exception.
        Return ret

    End Function

#End Region

#Region "Decrypt"

    Public Shared Function TripleDESDecrypt(ByVal EncB As Byte()) As String

        Try
            ' Same whole-resource key text as the encrypt side, so both directions agree.
            Return TripleDESDecrypt(EncB, Globs.resman.GetString("strCS"))

        Catch ex As Exception

            Throw ex
        End Try

    End Function

    Public Shared Function TripleDESDecrypt(ByVal EncB As Byte(), ByVal cs As String) As String

        Try
            If cs.Length >= 32 Then

                Return TripleDESDecrypt(EncB, System.Text.Encoding.UTF8.GetBytes(cs.Substring(0, 23)), System.Text.Encoding.UTF8.GetBytes(cs.Substring(23, 8)))
            Else

                Throw New ApplicationException(Globs.resman.GetString("strCSErr"))
            End If

        Catch ex As Exception

            Throw ex
        End Try


    End Function


    Public Shared Function TripleDESDecrypt(ByVal EncB() As Byte, ByVal Key() As Byte, ByVal IV() As Byte) As String

        Try

            ' Invalid key or IV sizes throw when assigned here, and that exception propagates,
            ' unlike failures inside the overload below.
            Dim tdes As New TripleDESCryptoServiceProvider()
            tdes.Key = Key
            tdes.IV = IV

            Return TripleDESDecrypt(EncB, tdes)

        Catch ex As Exception

            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Mirrors the encrypt path: FlushFinalBlock strips padding, and any failure, such as bad
    ''' padding from a wrong key, yields Nothing instead of an exception.
    ''' </summary>
    Public Shared Function TripleDESDecrypt(ByVal EncB() As Byte, ByVal tdes As TripleDESCryptoServiceProvider) As String

        Dim ret As String = Nothing
        Try

            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, tdes.CreateDecryptor(), CryptoStreamMode.Write)
            cs.Write(EncB, 0, EncB.Length)
            cs.FlushFinalBlock()

            ms.Position = 0
            Dim ret1(CInt(ms.Length - 1)) As Byte
            ms.Read(ret1, 0, CInt(ms.Length))
            cs.Close()

            ' Empty plaintext gives a zero-length array here and so an empty string.
            ret = System.Text.Encoding.UTF8.GetString(ret1)

        Catch ex As Exception
        End Try

        Return ret

    End Function

#End Region

#Region "Passwort"

    ''' <summary>
    ''' Key comes from the SHA-1 of the reversed password, IV from the SHA-1 of the password itself,
    ''' so one password always maps to the same key and IV. Example: "abc" hashes "cba" for the key.
    ''' </summary>
    Public Shared Function GibTDES(ByVal PW As String) As TripleDESCryptoServiceProvider

        Dim _pwTDES As New TripleDESCryptoServiceProvider()
        _pwTDES.Key = TruncateHash(StrReverse(PW), 24)
        _pwTDES.IV = TruncateHash(PW, 8)

        Return _pwTDES

    End Function

    Private Shared Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()

        Dim sha1CSP As New SHA1CryptoServiceProvider()
        ' Hash the key 
        Dim keyBytes As Byte() = System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash As Byte() = sha1CSP.ComputeHash(keyBytes)

        ' Truncate or pad the hash 
        ReDim Preserve hash(length - 1)
        ' SHA-1 gives 20 bytes, so a length of 24 keeps them and appends four zero bytes, while 8
        ' keeps only the first eight.
        Return hash
    End Function


#End Region

End Class
