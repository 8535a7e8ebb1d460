Imports System.ComponentModel, Microsoft.Win32
Imports System.Security.Cryptography
Public Class RegistryLicenseProvider
    Inherits LicenseProvider

    Public Overrides Function GetLicense(ByVal context As LicenseContext, ByVal type As Type, _
        ByVal instance As Object, ByVal allowExceptions As Boolean) As License

        Dim lic As License = Nothing

        Dim license_registry_key As RegistryKey = _
            Registry.CurrentUser.OpenSubKey(Globs.resman.GetString("strRK"))


        If context.UsageMode = LicenseUsageMode.Runtime Then

            If Not license_registry_key Is Nothing Then


                ' Read the license key from the registry.
                ' The value name is the encrypted GUID of the type, encoded as Base64.

                Dim typeGuid As Guid = type.GUID
                Dim LBA() As Byte = clsTDES.TripleDESEncrypt(typeGuid.ToString)
                Dim encodedGUID As String = System.Convert.ToBase64String(LBA)

                Dim license_data As Byte() = CType(license_registry_key.GetValue(encodedGUID), Byte())

                ' Test whether the license key is correct for this 
                ' app in the license provider registry area.
                Dim md5CSP As New MD5CryptoServiceProvider()

                If Not license_data Is Nothing AndAlso System.Convert.ToBase64String(license_data) = System.Convert.ToBase64String(md5CSP.ComputeHash(LBA)) Then
                    lic = New RuntimeRegistryLicense(type)
                Else
                    If allowExceptions Then
                        Throw New LicenseException(type, instance, Globs.resman.GetString("strLIV"))
                    Else
                        lic = Nothing
                    End If
                End If
            End If
        Else
            ' Grant a design time license with all features.
            lic = New DesigntimeRegistryLicense(type)
        End If

        Return lic

    End Function

End Class
