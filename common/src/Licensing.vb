' Licences (table licenses). A key is valid only if it decrypts with the maker's licence key, which
' this site does not hold: every decryption throws, so every key checked is marked invalid and every
' validation answers 0.
Namespace Passwordstate

    Public Module Licensing

        Public Function QueryLicenses(ByVal licenseType As String) As DataTable
            Return QueryTable("SELECT licensetype AS ""LicenseType"", registrationname AS ""RegistrationName"", nolicenses AS ""NoLicenses"", displaylabel AS ""DisplayLabel"", " &
                              "supportexpires AS ""SupportExpires"", registrationkey AS ""RegistrationKey"", trialperiod AS ""TrialPeriod"" FROM licenses WHERE licensetype = @p0", licenseType)
        End Function

        ''' <summary>
        ''' Stores the registration as typed. A count that is not a number (the row's display label,
        ''' shown for 0) is stored as 0, and "Not Applicable" as no expiry. The edit page passes False
        ''' as the last flag; nothing here depends on it.
        ''' </summary>
        Public Sub RegisterPasswordstate(ByVal licenseType As String, ByVal registrationName As String, ByVal noLicenses As String, ByVal supportExpires As String, ByVal registrationKey As String, ByVal flag As Boolean)
            Execute("UPDATE licenses SET registrationname = @p1, nolicenses = @p2, supportexpires = @p3, registrationkey = @p4 WHERE licensetype = @p0",
                    licenseType, registrationName, If(IsNumeric(noLicenses), CInt(Val(noLicenses)), 0), If(supportExpires = "Not Applicable", "", supportExpires), registrationKey)
        End Sub

        Public Sub ValidateLicenseKeys()
            For Each row As DataRow In QueryTable("SELECT licensetype FROM licenses").Rows
                ValidateLicense(row("licensetype").ToString)
            Next
        End Sub

        Public Function ValidateRemoteSiteLicenseKey() As Integer
            Return ValidateLicense("Remote Site Locations")
        End Function

        ''' <summary>
        ''' Checks the stored key of one licence type and stores the answer in its keyvalid column:
        ''' 1 when the key decrypts, else 0.
        ''' </summary>
        Friend Function ValidateLicense(ByVal licenseType As String) As Integer
            Dim valid As Boolean = False
            For Each row As DataRow In QueryTable("SELECT registrationkey FROM licenses WHERE licensetype = @p0", licenseType).Rows
                Try
                    Dim keyBytes As Byte() = Convert.FromBase64String(row("registrationkey").ToString)
                    If System.Web.HttpContext.Current.Session("FIPSMode") = True Then DecryptRegKey_FIPS_Test(keyBytes) Else DecryptRegKey_Test(keyBytes)
                    valid = True
                Catch ex As Exception
                    valid = False
                End Try
            Next
            Execute("UPDATE licenses SET keyvalid = @p1 WHERE licensetype = @p0", licenseType, valid)
            Return If(valid, 1, 0)
        End Function

        Public Function DecryptRegKey_Test(ByVal keyBytes As Byte()) As String
            Throw New System.Security.Cryptography.CryptographicException("This site holds no licence decryption key, so the licence key cannot be decrypted.")
        End Function

        Public Function DecryptRegKey_FIPS_Test(ByVal keyBytes As Byte()) As String
            Throw New System.Security.Cryptography.CryptographicException("This site holds no FIPS licence decryption key, so the licence key cannot be decrypted.")
        End Function

    End Module

End Namespace

Namespace Passwordstate.PasswordResetPortal

    Public Module License

        Public Function ValidateLicenseKey() As Integer
            Return Passwordstate.Licensing.ValidateLicense("Password Reset Portal")
        End Function

    End Module

End Namespace
