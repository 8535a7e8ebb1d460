Imports System.Security.Cryptography, System.IO, System.Text, System.Resources

''' <summary>
''' Encrypts text in RSA chunks using a key pair loaded from encrypted XML; the constructor loads
''' the embedded key, so MyRSA is set before PWRSAVS or PWRSAES run.
''' </summary>
Public NotInheritable Class clsRSA

    Dim MyRSA As RSACryptoServiceProvider
    ' verschlüsselbare Stringlänge
    Private Const lStep As Integer = 128
    ''' <summary>
    ''' Ciphertext size of one chunk; a 512-byte RSA block means a 4096-bit modulus.
    ''' </summary>
    Private Const lTmp As Integer = 512

#Region "Properties"
    Sub New()

        GibPWRSA()

    End Sub

    Public Property AktRSA() As RSACryptoServiceProvider
        Get
            Return MyRSA

        End Get
        Set(ByVal Value As RSACryptoServiceProvider)

            MyRSA = Value
        End Set
    End Property

    Public Function GibPWRSA() As RSACryptoServiceProvider

        Try
            ' Reads the whole embedded resource scoped to this type's namespace, decrypts it with
            ' the default triple-DES key and parses the result as an RSA XML key.
            Dim myrs As New System.IO.BinaryReader(Me.GetType().Assembly.GetManifestResourceStream(Me.GetType(), "PrivaVio.gif"))

            Dim strTMP As String
            strTMP = clsTDES.TripleDESDecrypt(myrs.ReadBytes(CInt(myrs.BaseStream.Length)))
            myrs.Close()

            Dim rsaCSP As New RSACryptoServiceProvider()
            rsaCSP.FromXmlString(strTMP)
            MyRSA = rsaCSP

            Return rsaCSP
        Catch ex As Exception

            Throw ex
        End Try
    End Function
#End Region

#Region "GibStreamRSA"
    ''' <summary>
    ''' Like GibPWRSA but from a caller's stream, which is read up to its Length and then closed;
    ''' the loaded key replaces MyRSA.
    ''' </summary>
    Public Function GibStreamRSA(ByVal Stream As System.IO.Stream) As RSACryptoServiceProvider

        Try
            Dim myrs As New System.IO.BinaryReader(Stream)

            Dim strTMP As String
            strTMP = clsTDES.TripleDESDecrypt(myrs.ReadBytes(CInt(myrs.BaseStream.Length)))
            myrs.Close()

            Dim rsaCSP As New RSACryptoServiceProvider()
            rsaCSP.FromXmlString(strTMP)
            MyRSA = rsaCSP

            Return rsaCSP
        Catch ex As Exception

            Throw ex
        End Try
    End Function
#End Region

#Region "Verschüsseln"
    Public Function PWRSAVS(ByVal txt As String) As Byte()

        Dim i As Integer
        Dim a As Integer
        Dim b As Byte() = Nothing

        Try

            Do While a < txt.Length
                ' Takes 128 characters per step, or the remainder at the end; at most 384 UTF-8
                ' bytes, within one PKCS#1 v1.5 block of a 4096-bit key. Example: 300 characters
                ' give chunks of 128, 128 and 44, so b ends at 1536 bytes.
                Dim Tmp As Byte() = MyRSA.Encrypt(System.Text.Encoding.UTF8.GetBytes(txt.Substring(a, CInt(IIf(txt.Length - (a + lStep) >= 0, lStep, (txt.Length - a))))), False)
                ' Chunks whose ciphertext is not exactly 512 bytes are left out; an empty string
                ' returns Nothing.
                If Tmp.Length = lTmp Then
                    i += 1
                    ReDim Preserve b(i * lTmp - 1)
                    System.Array.Copy(Tmp, 0, b, b.Length - lTmp, lTmp)
                End If

                a += lStep
            Loop

            Return b
        Catch ex As Exception

            Throw ex
        End Try

    End Function
#End Region

#Region "Entschlüsseln"
    Public Function PWRSAES(ByVal b As Byte()) As String

        Dim a As Integer

        Try

            Dim s As String = Nothing
            Dim c As Byte() = New Byte(lTmp - 1) {}
            Do While a < b.Length
                ' Input is read in whole 512-byte blocks, so a shorter tail makes Array.Copy
                ' throw; empty input returns Nothing.
                System.Array.Copy(b, a, c, 0, lTmp)
                s &= System.Text.Encoding.UTF8.GetString(MyRSA.Decrypt(c, False))
                a += lTmp
            Loop
            Return s
        Catch ex As Exception

            Throw ex
        End Try

    End Function
#End Region

End Class
