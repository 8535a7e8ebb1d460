Imports System.ComponentModel
Imports System.IO

Public Class TDESTests

    <Fact>
    Public Sub BuiltInKeyRoundTrip()
        ' TripleDESEncrypt with only the text uses the built-in key, and TripleDESDecrypt with
        ' only the bytes must undo it, including the non-ASCII characters, so the text encoding
        ' survives the round trip.
        Dim enc() As Byte = clsTDES.TripleDESEncrypt("Grüße aus PrivaVio")
        Assert.NotNull(enc)
        Assert.Equal("Grüße aus PrivaVio", clsTDES.TripleDESDecrypt(enc))
    End Sub

    <Fact>
    Public Sub KeyStringAndKeyIVRoundTrips()
        ' characters 0-22 must give the 24 key bytes in UTF-8, so one of them takes two
        Dim cs As String = "0123456789äbcdefghijklm12345678x"
        ' Counted in UTF-8, the 23 characters "0123456789äbcdefghijklm" are 10 digits, ä as 2
        ' bytes and 12 letters, which makes the 24 bytes that the string overload needs for its
        ' key.
        Assert.Equal("text", clsTDES.TripleDESDecrypt(clsTDES.TripleDESEncrypt("text", cs), cs))
        ' 24 bytes is the three-key TripleDES key length.
        Dim key() As Byte = Text.Encoding.ASCII.GetBytes("abcdefghijklmnopqrstuvwx")
        ' 8 bytes matches the 8-byte DES block that TripleDES uses for its IV.
        Dim iv() As Byte = Text.Encoding.ASCII.GetBytes("12345678")
        Assert.Equal("text", clsTDES.TripleDESDecrypt(clsTDES.TripleDESEncrypt("text", key, iv), key, iv))
        ' another key gives other bytes and does not decrypt them
        Assert.NotEqual(clsTDES.TripleDESEncrypt("text"), clsTDES.TripleDESEncrypt("text", key, iv))
    End Sub

    <Fact>
    Public Sub PasswordRoundTrip()
        ' GibTDES must give the same key for the same password every time, or the second call
        ' could not decrypt what the first encrypted.
        Dim enc() As Byte = clsTDES.TripleDESEncrypt("geheim", clsTDES.GibTDES("Passwort"))
        Assert.Equal("geheim", clsTDES.TripleDESDecrypt(enc, clsTDES.GibTDES("Passwort")))
        ' Decrypting with a key from another password is expected to return some other string
        ' rather than throw.
        Assert.NotEqual("geheim", clsTDES.TripleDESDecrypt(enc, clsTDES.GibTDES("Falsch")))
    End Sub

    <Fact>
    Public Sub ShortKeyIsRefused()
        ' A four-character key string is refused with an ApplicationException carrying exactly
        ' this message.
        Dim ex = Assert.Throws(Of ApplicationException)(Function() clsTDES.TripleDESEncrypt("x", "kurz"))
        Assert.Equal("Schlüssel nicht korrekt.", ex.Message)
        ' Decryption checks the key too; the one-byte input never gets as far as being decrypted.
        Assert.Throws(Of ApplicationException)(Function() clsTDES.TripleDESDecrypt(New Byte() {1}, "kurz"))
    End Sub

End Class

Public Class DESTests

    <Fact>
    Public Sub RoundTrips()
        Dim d As New clsDES
        Assert.Equal("Hallo Welt", d.DESDecrypt(d.DESEncrypt("Hallo Welt")))
        ' "8Zeichen" has 8 characters, the DES key length, while "kurz" on the next line is
        ' refused like the short TripleDES key.
        Assert.Equal("Hallo Welt", d.DESDecrypt(d.DESEncrypt("Hallo Welt", "8Zeichen"), "8Zeichen"))
        Assert.Equal("Schlüssel nicht korrekt.", Assert.Throws(Of ApplicationException)(Function() d.DESEncrypt("x", "kurz")).Message)
    End Sub

End Class

Public Class RSATests

    <Fact>
    Public Sub BuiltInKeyRoundTripOverSeveralBlocks()
        Dim r As New clsRSA
        Dim txt As String = New String("a"c, 200) & "Ende"
        Dim enc() As Byte = r.PWRSAVS(txt)
        ' Each encrypted piece is a 512-byte block, the output size of a 4096-bit key, so this
        ' 204-character text comes back as two blocks.
        Assert.Equal(2 * 512, enc.Length)
        Assert.Equal(txt, r.PWRSAES(enc))
    End Sub

    <Fact>
    Public Sub KeyFromStream()
        Dim key As New Security.Cryptography.RSACryptoServiceProvider(4096)
        Dim r As New clsRSA
        ' The stream holds the private key XML encrypted with the built-in TripleDES key;
        ' GibStreamRSA decrypts it, loads it and returns the same object it stores in AktRSA.
        Dim ms As New MemoryStream(clsTDES.TripleDESEncrypt(key.ToXmlString(True)))
        Assert.Same(r.GibStreamRSA(ms), r.AktRSA)
        ' Only the public parts are compared, and they must match the generated key.
        Assert.Equal(key.ToXmlString(False), r.AktRSA.ToXmlString(False))
        Assert.Equal("kurz", r.PWRSAES(r.PWRSAVS("kurz")))
    End Sub

End Class

''' <summary>
''' The attribute makes LicenseManager.Validate ask RegistryLicenseProvider about this type.
''' </summary>
<LicenseProvider(GetType(RegistryLicenseProvider))>
Public Class Lizenziert
End Class

Public Class RegistryLicenseTests

    Private Shared ReadOnly Pfad As String = "SOFTWARE\PrivaVio"

    <Fact>
    Public Sub RuntimeWithoutEntryIsRefused()
        ' Passing False means no exception when the key is already missing; without an entry, the
        ' default runtime context must refuse the license.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Pfad, False)
        Assert.Throws(Of LicenseException)(Sub() LicenseManager.Validate(GetType(Lizenziert)))
    End Sub

    <Fact>
    Public Sub WrongEntryThrowsStrLIV()
        ' The value name is the Base64 of the type's GUID text encrypted with the built-in
        ' TripleDES key, so the provider looks up this name; the bytes 1, 2, 3 are not valid
        ' license data.
        Dim guidName As String = Convert.ToBase64String(clsTDES.TripleDESEncrypt(GetType(Lizenziert).GUID.ToString))
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Pfad)
            k.SetValue(guidName, New Byte() {1, 2, 3})
        End Using
        Try
            Dim ex = Assert.Throws(Of LicenseException)(Sub() LicenseManager.Validate(GetType(Lizenziert), New Object))
            Assert.Equal("Die Lizenzinformationen sind ungültig.", ex.Message)
        Finally
            ' The key is removed even when an assert fails, so other tests start without this
            ' entry.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Pfad, False)
        End Try
    End Sub

    <Fact>
    Public Sub DesignTimeLicense()
        ' With a design-time context the provider must hand out a DesigntimeRegistryLicense whose
        ' key is the type's GUID, and this test writes no registry entry.
        Dim lic As License = New RegistryLicenseProvider().GetLicense(New Design.DesigntimeLicenseContext, GetType(Lizenziert), Nothing, True)
        Assert.IsType(Of DesigntimeRegistryLicense)(lic)
        Assert.Equal(GetType(Lizenziert).GUID.ToString, lic.LicenseKey)
    End Sub

End Class
