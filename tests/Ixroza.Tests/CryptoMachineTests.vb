Imports System.Security.Cryptography
Imports Ixroza

' The settings files are encrypted at exit and decrypted at start; the registration panel signs a
' hardware serial with an RSA key pair and verifies the code.
Public Class CryptoMachineTests

    ''' <summary>
    ''' One password for every round trip; only the last kernel check swaps in a different one, to
    ''' show decryption then fails.
    ''' </summary>
    Private Const Password As String = "pass-word"

    ' 1 is AES, 2 is DES (CryptoMachine.enumCryptoType).

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub StringComesBackEqual(kind As Integer)
        ' Mixing CJK characters with ASCII checks that multi-byte text survives the string
        ' encoding and decoding on both sides of the cipher.
        Dim plain = "配置 settings 1234"
        Dim cipher = CryptoMachine.EnCryptoString2string(plain, kind, Password)
        Assert.NotEqual("", cipher)
        Assert.NotEqual(plain, cipher)
        Assert.Equal(plain, CryptoMachine.DeCryptoString2string(cipher, kind, Password))
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub FileComesBackEqual(kind As Integer)
        ' A fresh folder named by a GUID in N format (32 hex digits, no hyphens) keeps the AES and
        ' DES cases from touching each other's files, and the Finally block deletes it recursively
        ' even when an assertion fails.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Try
            Dim plainFile = Path.Combine(folder, "plain.xml")
            Dim cipherFile = Path.Combine(folder, "cipher.bin")
            Dim backFile = Path.Combine(folder, "back.xml")
            Dim content = "<NewDataSet><Row>数值</Row></NewDataSet>"
            File.WriteAllText(plainFile, content)
            CryptoMachine.SubEnCryptoFile2File(plainFile, cipherFile, kind, Password)
            ' Whole byte arrays are compared, so this passes if the cipher file differs from the
            ' plain file in length or in any byte.
            Assert.NotEqual(File.ReadAllBytes(plainFile), File.ReadAllBytes(cipherFile))
            CryptoMachine.SubDeCryptoFile2File(cipherFile, backFile, kind, Password)
            ' File.WriteAllText wrote UTF-8 and ReadAllText decodes it back, so the CJK text
            ' compares equal only if every byte came through the round trip.
            Assert.Equal(content, File.ReadAllText(backFile))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    ' The settings DataSet goes through the kernel machine directly (BackUpSourceData / IniSourceData).
    <Fact>
    Public Sub KernelMachineRoundTripsAndRefusesAnotherPassword()
        Dim data = System.Text.Encoding.UTF8.GetBytes("<DataSet4App/>")
        Dim encrypted As New MemoryStream()
        ' The last argument picks the direction, True to encrypt and False to decrypt; both calls
        ' pass the same DefaultSalt, so in the failing case only the password differs.
        CryptoMachine.SubKernelEnDeCryptoMachine(New MemoryStream(data), encrypted, Password, CryptoMachine.DefaultSalt, CryptoMachine.enumCryptoType.AES, True)
        Assert.NotEqual(data, encrypted.ToArray())

        Dim decrypted As New MemoryStream()
        ' The encrypted bytes go into a new stream because the one just written to is positioned
        ' at its end; a new MemoryStream over ToArray starts reading at zero.
        CryptoMachine.SubKernelEnDeCryptoMachine(New MemoryStream(encrypted.ToArray()), decrypted, Password, CryptoMachine.DefaultSalt, CryptoMachine.enumCryptoType.AES, False)
        Assert.Equal(data, decrypted.ToArray())

        ' ThrowsAny accepts CryptographicException or any subclass of it, so this only requires
        ' that another password throws instead of returning bytes.
        Assert.ThrowsAny(Of CryptographicException)(
            Sub() CryptoMachine.SubKernelEnDeCryptoMachine(New MemoryStream(encrypted.ToArray()), New MemoryStream(), "another", CryptoMachine.DefaultSalt, CryptoMachine.enumCryptoType.AES, False))
    End Sub

    <Fact>
    Public Sub RegistrationCodeVerifiesOnlyForItsSerialAndKey()
        Dim serial = CryptoMachine.ComputeHash("board-0001bios-0002")
        ' Two independent 1024-bit key pairs: rsa signs the code, and other stands for a key that
        ' must not verify it.
        Using rsa As New RSACryptoServiceProvider(1024), other As New RSACryptoServiceProvider(1024)
            Dim code = CryptoMachine.GenerateRegistrationCode(rsa, serial)
            Dim publicKey = CryptoMachine.ExportPublicKey(rsa)
            ' In the RSA XML key format, the D element holds the private exponent, so its absence
            ' shows the public export carries no private part.
            Assert.DoesNotContain("<D>", publicKey)
            Assert.Contains("<D>", CryptoMachine.ExportPrivateKey(rsa))

            Assert.True(CryptoMachine.VerifyRegistrationCode(publicKey, serial, code))
            ' Verification fails for a different serial, for another key's public part, and for a
            ' code that is not valid Base64, which gives False rather than an exception.
            Assert.False(CryptoMachine.VerifyRegistrationCode(publicKey, CryptoMachine.ComputeHash("another board"), code))
            Assert.False(CryptoMachine.VerifyRegistrationCode(CryptoMachine.ExportPublicKey(other), serial, code))
            Assert.False(CryptoMachine.VerifyRegistrationCode(publicKey, serial, "not base64 !"))
        End Using
    End Sub

End Class
