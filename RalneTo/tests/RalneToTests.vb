' Round-trip tests for SRCCrypto and SRCRegEdit: whatever is encrypted or written must read back
' unchanged, and an encrypted value must differ from its plain text.
Imports Xunit
Imports RalneTo

Public Class SRCCryptoTests
    <Fact>
    Public Sub EncryptsAndDecryptsBack()
        Dim crypto As New SRCCrypto
        Dim secret = crypto.Encrypt("sa-Passw0rd")
        Assert.NotEqual("sa-Passw0rd", secret)
        Assert.Equal("sa-Passw0rd", crypto.Decrypt(secret))
    End Sub

    <Fact>
    Public Sub DecryptOfTextThatIsNotBase64IsACryptographicError()
        ' Text that is not Base64 is expected to fail as a CryptographicException rather than as
        ' any other exception type.
        Assert.Throws(Of System.Security.Cryptography.CryptographicException)(Function() (New SRCCrypto).Decrypt("not base64!"))
    End Sub
End Class

Public Class SRCRegEditTests
    <Fact>
    Public Sub WritesAndReadsSettingsBack()
        ' A GUID-named second key keeps each run's settings separate.
        Dim reg As New SRCRegEdit("RalneToTests", "App" & Guid.NewGuid.ToString("N"))
        Assert.True(reg.RegistryWriteKey("Settings", "Plain", "127.0.0.1"))
        Assert.True(reg.RegistryWriteKey("Settings", "Secret", "pw", True))
        Assert.Equal("127.0.0.1", reg.RegistryReadKey("Settings", "Plain"))
        ' Writing with True stores the value encrypted, so a plain read returns cipher text and
        ' only a read with True gives "pw" back.
        Assert.NotEqual("pw", reg.RegistryReadKey("Settings", "Secret"))
        Assert.Equal("pw", reg.RegistryReadKey("Settings", "Secret", True))
    End Sub

    <Fact>
    Public Sub DataSourceRoundTripsIntoAConnectionString()
        Dim reg As New SRCRegEdit("RalneToTests", "App" & Guid.NewGuid.ToString("N"))
        reg.RegistryWriteDataSource("127.0.0.1,1433", "TalneVio", "sa", "secret")
        ' The four values come back as one connection string, in the order data source, database,
        ' user, password.
        Assert.Equal("Data Source=127.0.0.1,1433;Database=TalneVio;User ID=sa;Password=secret;", reg.RegistryReadDataSource())
    End Sub
End Class
