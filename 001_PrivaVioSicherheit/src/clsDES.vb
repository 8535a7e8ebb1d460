Imports System, System.Security.Cryptography, System.IO, System.Text

Public Class clsDES

    ''' <summary>
    ''' Uses the first 8 characters of the strCS resource string as key material; a resource shorter
    ''' than 8 characters makes Substring throw before the length check below is reached.
    ''' </summary>
    Public Function DESEncrypt(ByVal txt As String) As Byte()

        Try
            Return DESEncrypt(txt, Globs.resman.GetString("strCS").Substring(0, 8))

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function DESEncrypt(ByVal txt As String, ByVal cs As String) As Byte()

        Try

            ' Eight characters are split 4 and 4; Unicode encoding gives 2 bytes per character, so
            ' each half becomes the 8-byte key or IV that DES needs. Characters past the eighth
            ' are ignored.
            If cs.Length >= 8 Then

                Return DESEncrypt(txt, System.Text.Encoding.Unicode.GetBytes(cs.Substring(0, 4)), System.Text.Encoding.Unicode.GetBytes(cs.Substring(4, 4)))
            Else

                Throw New ApplicationException(Globs.resman.GetString("strCSErr"))
            End If

        Catch ex As Exception

            Throw ex
        End Try

    End Function

    Public Function DESEncrypt(ByVal txt As String, ByVal Key() As Byte, ByVal IV() As Byte) As Byte()

        ' Default CBC mode with PKCS7 padding, so output is the UTF-8 byte count rounded up to the
        ' next multiple of 8; for example 5 bytes give 8, and 8 bytes give 16.
        Dim desCSP As New DESCryptoServiceProvider()
        desCSP.Key = Key
        desCSP.IV = IV

        Dim ms As New MemoryStream()
        Dim cs As New CryptoStream(ms, desCSP.CreateEncryptor(), CryptoStreamMode.Write)
        Dim dat() As Byte = System.Text.Encoding.UTF8.GetBytes(txt)
        cs.Write(dat, 0, dat.Length)
        ' Writes the padded last block; without it that block would be missing from ms.
        cs.FlushFinalBlock()

        ms.Position = 0
        ' VB array bounds are inclusive, so this array has exactly ms.Length elements.
        Dim ret(CInt(ms.Length - 1)) As Byte
        ms.Read(ret, 0, CInt(ms.Length))
        ' Closed only after reading, because closing the CryptoStream also closes ms.
        cs.Close()

        Return ret

    End Function

    Public Function DESDecrypt(ByVal EncB As Byte()) As String

        Try

            Return DESDecrypt(EncB, Globs.resman.GetString("strCS").Substring(0, 8))

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    Public Function DESDecrypt(ByVal EncB() As Byte, ByVal cs As String) As String

        Try
            If cs.Length >= 8 Then

                Return DESDecrypt(EncB, System.Text.Encoding.Unicode.GetBytes(cs.Substring(0, 4)), System.Text.Encoding.Unicode.GetBytes(cs.Substring(4, 4)))
            Else

                Throw New ApplicationException(Globs.resman.GetString("strCSErr"))
            End If

        Catch ex As Exception

            Throw ex
        End Try

    End Function

    Public Function DESDecrypt(ByVal EncB() As Byte, ByVal Key() As Byte, ByVal IV() As Byte) As String

        Try

            Dim desCSP As New DESCryptoServiceProvider()
            desCSP.Key = Key
            desCSP.IV = IV

            Dim ms As New MemoryStream()
            ' Decryption also runs in write mode; FlushFinalBlock strips the padding and throws
            ' CryptographicException when it is invalid, as with a wrong key or a length that is
            ' not a multiple of 8.
            Dim cs As New CryptoStream(ms, desCSP.CreateDecryptor(), CryptoStreamMode.Write)
            cs.Write(EncB, 0, EncB.Length)
            cs.FlushFinalBlock()

            ms.Position = 0
            Dim ret(CInt(ms.Length - 1)) As Byte
            ms.Read(ret, 0, CInt(ms.Length))
            cs.Close()

            Return System.Text.Encoding.UTF8.GetString(ret)

        Catch ex As Exception

            Throw ex
        End Try

    End Function

End Class
