Imports System.IO
Imports System.Management
Imports System.Security.Cryptography
Imports System.Text
''' <summary>
''' Holds shared helpers for password-based file and string encryption, caller-keyed Rijndael and
''' DES string encryption, MD5 and SHA-256 hex digests, and RSA-signed registration codes. Several
''' helpers report errors through message boxes instead of throwing.
''' </summary>
Class CryptoMachine

    ''' <summary>
    ''' AES selects RijndaelManaged at its largest legal block and key size (256 bits each). DES
    ''' selects TripleDESCryptoServiceProvider, not single DES, with a 192-bit key and 64-bit block.
    ''' </summary>
    Enum enumCryptoType
        AES = 1
        DES = 2
    End Enum
    ''' <summary>
    ''' Every file and string method here passes this salt to the kernels, so the derived key and IV
    ''' depend on it. It is public and mutable, so changing it affects all later calls, and data
    ''' encrypted under the old value no longer decrypts.
    ''' </summary>
    Public Shared DefaultSalt As String = "someone@mail.example"

#Region "Encryptor"

    ''' <summary>
    ''' Reads the whole input file into memory and encrypts it through the Sub kernel. It then
    ''' creates or overwrites the output file. Any failure, such as a missing file, no permission or
    ''' an undefined enum value, is shown in a message box and not passed to the caller.
    ''' </summary>
    Public Shared Sub SubEnCryptoFile2File(ByVal strInputFile As String, ByVal strOutPutEnFile As String, ByVal EnumCryptoT As enumCryptoType, ByVal strPassword As String)

        Try
            Using PlainInputStream As MemoryStream = New MemoryStream(File.ReadAllBytes(strInputFile))
                Using EncryptedStream As MemoryStream = New MemoryStream()

                    SubKernelEnDeCryptoMachine(PlainInputStream, EncryptedStream, strPassword, DefaultSalt, EnumCryptoT, True)

                    ' The kernel's CryptoStream has already closed EncryptedStream here, but
                    ' MemoryStream.ToArray still returns its contents after closing.
                    Dim EncryptedData() As Byte = EncryptedStream.ToArray()
                    ' FileMode.Create truncates an existing file, so the old output is replaced
                    ' only once encryption has succeeded.
                    Using OutputFileStream As FileStream = New FileStream(strOutPutEnFile, FileMode.Create)
                        OutputFileStream.Write(EncryptedData, 0, EncryptedData.Length)
                        OutputFileStream.Close()
                    End Using

                    PlainInputStream.Close()
                    EncryptedStream.Close()
                End Using
            End Using

        Catch ex As Exception
            ' The message says encryption failed and asks the user to check the file name or
            ' permissions. The full exception text is appended.
            MsgBox("加密失败，请检查文件名是否正确或具备权限：" & ex.ToString())
        End Try
    End Sub

#End Region

#Region "Decryptor"

    ''' <summary>
    ''' Decrypts through the Function kernel rather than the Sub kernel. Both derive the key and IV
    ''' the same way, so files from SubEnCryptoFile2File decrypt here when the password, salt and
    ''' algorithm match.
    ''' </summary>
    Public Shared Sub SubDeCryptoFile2File(ByVal strInputFile As String, ByVal strOutPutDeFile As String, ByVal EnumCryptoT As enumCryptoType, ByVal strPassword As String)

        Try

            Using EncryptedStream As MemoryStream = New MemoryStream(File.ReadAllBytes(strInputFile))

                ' After a wrong password, the final block's padding check usually fails. The
                ' kernel then shows the exception and returns Nothing, so the ToArray below
                ' throws, the Catch shows a second message, and no output file is written.
                Dim DecrpytedMemoryStream As MemoryStream = KernelEnDeCryptoMachine(EncryptedStream, strPassword, DefaultSalt, EnumCryptoT, False)

                Dim OriginalData() As Byte = DecrpytedMemoryStream.ToArray()
                ' The output file is opened only after decryption has produced bytes, so a failed
                ' decryption leaves any existing output file as it was.
                Using OutputFileStream As FileStream = New FileStream(strOutPutDeFile, FileMode.Create)
                    OutputFileStream.Write(OriginalData, 0, OriginalData.Length)
                    OutputFileStream.Close()
                End Using

                EncryptedStream.Close()
                DecrpytedMemoryStream.Close()
            End Using

        Catch ex As Exception
            MsgBox("解密失败，请检查密码是否正确、文件名是否正确或具备权限：" & ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Trims only space characters (not tabs or newlines), encodes the text with the system ANSI
    ''' code page (Encoding.Default), encrypts it, and returns Base64. Example with AES: "  abc "
    ''' becomes 3 bytes, which are padded to one 32-byte block, giving 44 Base64 characters. Any
    ''' error, including Nothing input failing at Trim, returns an empty string with no message.
    ''' </summary>
    Public Shared Function EnCryptoString2string(ByVal String4EnCrypto As String, ByVal EnumCryptoT As enumCryptoType, ByVal strPassword As String) As String
        Dim returnString As String = ""
        Try
            ' Because of this Trim, leading and trailing spaces do not survive a round trip
            ' through DeCryptoString2string.
            Using PlainMemoryStream As New MemoryStream(System.Text.Encoding.[Default].GetBytes(String4EnCrypto.Trim(" "c)))
                Using EncryptedStream As New MemoryStream()
                    SubKernelEnDeCryptoMachine(PlainMemoryStream, EncryptedStream, strPassword, DefaultSalt, EnumCryptoT, True)
                    returnString = Convert.ToBase64String(EncryptedStream.ToArray())
                    PlainMemoryStream.Close()
                    EncryptedStream.Close()
                    Return returnString
                End Using
            End Using
        Catch ex As Exception
            Return returnString
        End Try
    End Function

    ''' <summary>
    ''' Reverses EnCryptoString2string. Malformed Base64 and a wrong password (a padding error
    ''' thrown by FlushFinalBlock in the Sub kernel) both end in the Catch, which shows the
    ''' exception and returns an empty string.
    ''' </summary>
    Public Shared Function DeCryptoString2string(ByVal String4DeCrypto As String, ByVal EnumCryptoT As enumCryptoType, ByVal strPassword As String) As String
        Try

            Using CryptedMemoryStream As New MemoryStream(Convert.FromBase64String(String4DeCrypto))
                Using DecrpytedMemoryStream As New MemoryStream()
                    SubKernelEnDeCryptoMachine(CryptedMemoryStream, DecrpytedMemoryStream, strPassword, DefaultSalt, EnumCryptoT, False)

                    If DecrpytedMemoryStream Is Nothing Then
                        MsgBox("密码错误！")
                        CryptedMemoryStream.Close()
                        Return ""
                    End If

                    Dim DeCryptedByteArray() As Byte = DecrpytedMemoryStream.ToArray()
                    ' Decoding uses Encoding.Default, as encryption does. Text with non-ASCII
                    ' characters round-trips correctly only when both sides run under the same
                    ' system code page.
                    Dim DecrpytedString As String = System.Text.Encoding.[Default].GetString(DeCryptedByteArray)

                    CryptedMemoryStream.Close()
                    DecrpytedMemoryStream.Close()

                    Return DecrpytedString
                End Using
            End Using
        Catch ex As Exception
            MsgBox(ex.ToString())

            Return ""
        End Try
    End Function


#End Region

#Region "Core encryption machine"

    ''' <summary>
    ''' Encrypts or decrypts the whole input into the caller's output stream, and derives the key
    ''' and IV from the password and salt with Rfc2898DeriveBytes. The constructor's defaults apply:
    ''' 1000 iterations with HMAC-SHA1. A salt shorter than 8 bytes makes the constructor throw.
    ''' Exceptions propagate to the caller. Key setup is duplicated in KernelEnDeCryptoMachine, so a
    ''' change here must be made there too, or files encrypted by one kernel stop decrypting with
    ''' the other.
    ''' </summary>
    Public Shared Sub SubKernelEnDeCryptoMachine(ByRef InputMemoryStream As MemoryStream, ByRef OutputMemoryStream As MemoryStream, ByVal strPassword As String, ByVal strSalt As String, ByVal EnumCryptoT As enumCryptoType, ByVal bnlEnTrueDeFalse As Boolean)
        Dim SaltValueBytes() As Byte = System.Text.Encoding.[Default].GetBytes(strSalt)
        Dim rfc2898 As New System.Security.Cryptography.Rfc2898DeriveBytes(strPassword, SaltValueBytes)

        ' This is declared As Object, so the property and method calls below are late-bound. An
        ' enum value other than 1 or 2 leaves it Nothing, and the CreateEncryptor or
        ' CreateDecryptor call then raises an exception.
        Dim SymmAlgorithm As Object = Nothing
        Select Case EnumCryptoT
            Case enumCryptoType.AES
                SymmAlgorithm = New RijndaelManaged()

                '在此处重点写密钥数据，以限制只有合法客户可以进行解密，实现的时候得把数据加密存储（写死密钥必然被篡改）
                SymmAlgorithm.BlockSize = SymmAlgorithm.LegalBlockSizes(0).MaxSize
                ' For RijndaelManaged, LegalBlockSizes(0) and LegalKeySizes(0) both top out at
                ' 256. The result is a 256-bit block, so this data decrypts only with Rijndael set
                ' to the same block size, not with a 128-bit-block AES implementation.
                SymmAlgorithm.KeySize = SymmAlgorithm.LegalKeySizes(0).MaxSize
                ' Key and IV come from one derived byte sequence, key first. For AES that is bytes
                ' 0–31 for the key and 32–63 for the IV. Swapping the two calls would change both
                ' values and break existing ciphertext.
                SymmAlgorithm.Key = rfc2898.GetBytes(SymmAlgorithm.KeySize \ 8)
                SymmAlgorithm.IV = rfc2898.GetBytes(SymmAlgorithm.BlockSize \ 8)
            Case enumCryptoType.DES
                'Create the algorithms and provide values for the key and IV.
                SymmAlgorithm = New TripleDESCryptoServiceProvider

                SymmAlgorithm.BlockSize = SymmAlgorithm.LegalBlockSizes(0).MaxSize
                ' TripleDES allows 128 or 192 bits, so this takes 192. The key is then the first
                ' 24 derived bytes and the IV the next 8, because the block is 64 bits.
                SymmAlgorithm.KeySize = SymmAlgorithm.LegalKeySizes(0).MaxSize
                SymmAlgorithm.Key = rfc2898.GetBytes(SymmAlgorithm.KeySize \ 8)
                SymmAlgorithm.IV = rfc2898.GetBytes(SymmAlgorithm.BlockSize \ 8)
        End Select

        Dim Transform As ICryptoTransform
        If bnlEnTrueDeFalse Then
            ' Mode and padding keep the SymmetricAlgorithm defaults, CBC and PKCS7. Encrypted
            ' output is therefore always rounded up to whole blocks, and at least one padding byte
            ' is added.
            Transform = SymmAlgorithm.CreateEncryptor(SymmAlgorithm.Key, SymmAlgorithm.IV)
        Else
            Transform = SymmAlgorithm.CreateDecryptor(SymmAlgorithm.Key, SymmAlgorithm.IV)
        End If

        Using CryptoStream As New CryptoStream(OutputMemoryStream, Transform, CryptoStreamMode.Write)
            ' ToArray takes the whole buffer regardless of the stream's Position, so a stream the
            ' caller has already read from is still processed in full.
            Dim OriginalData() As Byte = InputMemoryStream.ToArray()
            CryptoStream.Write(OriginalData, 0, OriginalData.Length)
            ' FlushFinalBlock writes the padded last block on encrypt or checks the padding on
            ' decrypt. Closing the CryptoStream also closes OutputMemoryStream, and the caller can
            ' still read it with ToArray.
            CryptoStream.FlushFinalBlock()
            CryptoStream.Close()
        End Using

    End Sub


    ''' <summary>
    ''' Same key derivation and transform as SubKernelEnDeCryptoMachine, but it returns a new
    ''' MemoryStream. Failures while transforming show the exception and return Nothing. Failures
    ''' during key setup, such as a short salt or an undefined enum value, happen before the Try and
    ''' reach the caller.
    ''' </summary>
    Public Shared Function KernelEnDeCryptoMachine(ByRef InputMemoryStream As MemoryStream, ByVal strPassword As String, ByVal strSalt As String, ByVal EnumCryptoT As enumCryptoType, ByVal bnlEnTrueDeFalse As Boolean) As MemoryStream
        Dim SaltValueBytes() As Byte = System.Text.Encoding.[Default].GetBytes(strSalt)
        Dim rfc2898 As New System.Security.Cryptography.Rfc2898DeriveBytes(strPassword, SaltValueBytes)

        Dim SymmAlgorithm As Object = Nothing
        Select Case EnumCryptoT
            Case enumCryptoType.AES
                SymmAlgorithm = New RijndaelManaged()

                '在此处重点写密钥数据，以限制只有合法客户可以进行解密，实现的时候得把数据加密存储（写死密钥必然被篡改）
                SymmAlgorithm.BlockSize = SymmAlgorithm.LegalBlockSizes(0).MaxSize
                SymmAlgorithm.KeySize = SymmAlgorithm.LegalKeySizes(0).MaxSize
                SymmAlgorithm.Key = rfc2898.GetBytes(SymmAlgorithm.KeySize \ 8)
                SymmAlgorithm.IV = rfc2898.GetBytes(SymmAlgorithm.BlockSize \ 8)
            Case enumCryptoType.DES
                'Create the algorithms and provide values for the key and IV.
                SymmAlgorithm = New TripleDESCryptoServiceProvider

                SymmAlgorithm.BlockSize = SymmAlgorithm.LegalBlockSizes(0).MaxSize
                SymmAlgorithm.KeySize = SymmAlgorithm.LegalKeySizes(0).MaxSize
                SymmAlgorithm.Key = rfc2898.GetBytes(SymmAlgorithm.KeySize \ 8)
                SymmAlgorithm.IV = rfc2898.GetBytes(SymmAlgorithm.BlockSize \ 8)
        End Select

        Dim Transform As ICryptoTransform
        If bnlEnTrueDeFalse Then
            Transform = SymmAlgorithm.CreateEncryptor(SymmAlgorithm.Key, SymmAlgorithm.IV)
        Else
            Transform = SymmAlgorithm.CreateDecryptor(SymmAlgorithm.Key, SymmAlgorithm.IV)
        End If

        Dim OutputStream As New MemoryStream()
        Try
            Using CryptoStream As New CryptoStream(OutputStream, Transform, CryptoStreamMode.Write)
                Dim InputData() As Byte = InputMemoryStream.ToArray()
                CryptoStream.Write(InputData, 0, InputData.Length)
                CryptoStream.FlushFinalBlock()
                CryptoStream.Close()
            End Using
        Catch ex As Exception
            MsgBox(ex.ToString())
            ' Returning Nothing is how callers learn the transform failed; the already-written
            ' partial output is discarded.
            OutputStream = Nothing
        End Try


        Return OutputStream
    End Function

#End Region

    ''' <summary>
    ''' Derives a key and then an IV from one Rfc2898DeriveBytes sequence with an explicit count of
    ''' 1000. That equals the kernels' default count, so for the same password, salt and sizes it
    ''' yields the same bytes as the kernels.
    ''' </summary>
    Private Sub MakeKeyAndIV(ByVal strPassWord As String, ByVal Salt As Byte(), ByVal key_size_bits As Integer, ByVal block_size_bits As Integer, ByRef key As Byte(), ByRef iv As Byte())
        ' Use the CPassword to generate a password and IV.
        Dim rfc2898 As New System.Security.Cryptography.Rfc2898DeriveBytes(strPassWord, Salt, 1000)
        ' Get bytes for password and IV.
        key = rfc2898.GetBytes(key_size_bits \ 8)
        iv = rfc2898.GetBytes(block_size_bits \ 8)
    End Sub

    ''' <summary>
    ''' An empty string gives Nothing rather than an empty stream. Any other text must be valid
    ''' Base64, or Convert.FromBase64String throws FormatException. A Nothing argument fails at
    ''' .Length.
    ''' </summary>
    Public Shared Function String2MemorryStream(ByVal T4String As String) As MemoryStream
        If T4String.Length = 0 Then
            Return Nothing
        End If
        Return New MemoryStream(Convert.FromBase64String(T4String))
    End Function

    ''' <summary>
    ''' Like String2MemorryStream, a zero-length array maps to Nothing, so callers must check the
    ''' result before using it.
    ''' </summary>
    Public Shared Function ByteArray2MemorryStream(ByVal T4ByteArray As Byte()) As MemoryStream
        If T4ByteArray.Length = 0 Then
            Return Nothing
        End If
        Return New MemoryStream(T4ByteArray)
    End Function

    Public Shared Function MemorryStream2ByteArray(ByVal T4Memorystream As MemoryStream) As Byte()
        Return T4Memorystream.ToArray()
    End Function

    ''' <summary>
    ''' Encrypts a string with a caller-supplied key and IV under Rijndael with a 256-bit block. The
    ''' IV must therefore be 32 bytes, and the key a legal Rijndael length (16, 24 or 32 bytes), or
    ''' the assignments throw. An empty string is rejected like Nothing.
    ''' </summary>
    Public Shared Function AES_EncryptStringToBytes(ByVal plainText As String, ByVal Key As Byte(), ByVal IV As Byte()) As Byte()
        If plainText Is Nothing OrElse plainText.Length <= 0 Then
            Throw New ArgumentNullException("plainText")
        End If
        If Key Is Nothing OrElse Key.Length <= 0 Then
            Throw New ArgumentNullException("Key")
        End If
        If IV Is Nothing OrElse IV.Length <= 0 Then
            Throw New ArgumentNullException("IV")
        End If

        ' 声明用以加密的字节数组
        Dim encrypted As Byte()

        ' Create an RijndaelManaged object
        ' Rijndael 类可通过设置 KeySize 属性以其他密钥长度操作.
        ' Rijndael 类可以使用 BlockSize 属性来进行其他块大小操作来得到其他的密钥长度.
        Using rijAlg__1 As RijndaelManaged = New RijndaelManaged()
            rijAlg__1.BlockSize = rijAlg__1.LegalBlockSizes(0).MaxSize
            ' Setting the sizes first only sets defaults; assigning Key below resets KeySize to
            ' the supplied key's length.
            rijAlg__1.KeySize = rijAlg__1.LegalKeySizes(0).MaxSize
            ' 声明密码.
            rijAlg__1.Key = Key
            ' 声明IV向量.
            rijAlg__1.IV = IV

            ' 创建相应的加密字节.
            Dim encryptor As ICryptoTransform = rijAlg__1.CreateEncryptor(rijAlg__1.Key, rijAlg__1.IV)

            ' 创建用以加密的流.
            Using msEncrypt As MemoryStream = New MemoryStream()
                Using csEncrypt As CryptoStream = New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
                    '  写入将要加密的对象
                    Using swEncrypt As StreamWriter = New StreamWriter(csEncrypt)
                        ' StreamWriter's default encoding is UTF-8 without a byte-order mark,
                        ' which AES_DecryptStringFromBytes reads back by default.
                        swEncrypt.Write(plainText)
                    End Using

                    ' This runs after the StreamWriter's Using has ended, which closes the
                    ' CryptoStream and writes the final padded block. Reading the array any
                    ' earlier would drop the last block.
                    encrypted = msEncrypt.ToArray()
                End Using
            End Using
        End Using

        ' 返回加密成功的字节
        Return encrypted
    End Function

    ''' <summary>
    ''' Reverses AES_EncryptStringToBytes with the same key and IV and the same 256-bit block. A
    ''' wrong key usually fails the padding check and throws CryptographicException to the caller.
    ''' </summary>
    Public Shared Function AES_DecryptStringFromBytes(ByVal cipherText As Byte(), ByVal Key As Byte(), ByVal IV As Byte()) As String
        If cipherText Is Nothing OrElse cipherText.Length <= 0 Then
            Throw New ArgumentNullException("cipherText")
        End If
        If Key Is Nothing OrElse Key.Length <= 0 Then
            Throw New ArgumentNullException("Key")
        End If
        If IV Is Nothing OrElse IV.Length <= 0 Then
            Throw New ArgumentNullException("IV")
        End If

        ' 声明用于解密的字符串
        Dim plaintext As String = Nothing

        ' 创建 RijndaelManaged 对象
        ' Rijndael 类可通过设置 KeySize 属性以其他密钥长度操作.
        ' Rijndael 类可以使用 BlockSize 属性来进行其他块大小操作来得到其他的密钥长度.
        Using rijAlg__1 As RijndaelManaged = New RijndaelManaged()
            rijAlg__1.BlockSize = rijAlg__1.LegalBlockSizes(0).MaxSize
            rijAlg__1.KeySize = rijAlg__1.LegalKeySizes(0).MaxSize
            ' 声明密码.
            rijAlg__1.Key = Key
            ' 声明IV向量.
            rijAlg__1.IV = IV

            ' 生成相应的解密对象
            Dim decryptor As ICryptoTransform = rijAlg__1.CreateDecryptor(rijAlg__1.Key, rijAlg__1.IV)

            ' 建立用于解密的流.
            Using msDecrypt As MemoryStream = New MemoryStream(cipherText)
                Using csDecrypt As CryptoStream = New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)
                    ' 创建流用于读取解密数据.
                    Using srDecrypt As StreamReader = New StreamReader(csDecrypt)
                        ' 从解密流读取字符串
                        plaintext = srDecrypt.ReadToEnd()
                    End Using
                End Using
            End Using
        End Using

        Return plaintext
    End Function

    ''' <summary>
    ''' Shortens or pads the key string to the DES key length and the IV string to the IV length, 8
    ''' each, then uses their UTF-8 bytes. Example: key "abc" becomes "abcDDDDD". A non-ASCII
    ''' character makes the byte count exceed 8, so the Key assignment throws and the method returns
    ''' an empty string.
    ''' </summary>
    Private Function EncryptDes(ByVal SourceStr As String, ByVal myKey As String, ByVal myIV As String) As String
        Try

            Dim bKey() As Byte
            Dim bIV() As Byte
            Dim desProvider As DESCryptoServiceProvider
            Dim StrArray() As Byte
            desProvider = New DESCryptoServiceProvider()
            Dim intkeyLength As Integer = desProvider.Key.Length


            If myKey.Length > intkeyLength Then
                myKey = myKey.Substring(0, intkeyLength)
            ElseIf myKey.Length < intkeyLength Then
                myKey = myKey.PadRight(intkeyLength, "D"c)
            End If


            intkeyLength = desProvider.IV.Length
            If myIV.Length > intkeyLength Then
                myIV = myIV.Substring(0, intkeyLength)
            ElseIf myIV.Length < intkeyLength Then
                myIV = myIV.PadRight(intkeyLength, "T"c)
            End If


            StrArray = System.Text.Encoding.UTF8.GetBytes(SourceStr)
            bKey = System.Text.Encoding.UTF8.GetBytes(myKey)
            bIV = System.Text.Encoding.UTF8.GetBytes(myIV)
            desProvider.Key = bKey
            desProvider.IV = bIV

            Dim ms As New MemoryStream
            Dim sw As New CryptoStream(ms, desProvider.CreateEncryptor(), CryptoStreamMode.Write)
            Dim sr As StreamWriter = New StreamWriter(sw)
            sr.Write(SourceStr)
            sr.Flush()
            sw.FlushFinalBlock()
            ms.Flush()
            ' GetBuffer can be longer than the written data, so the stream's Length limits the
            ' Base64 to the real ciphertext.
            Return Convert.ToBase64String(ms.GetBuffer, 0, Convert.ToInt32(ms.Length))

        Catch
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' The key and IV strings must be shortened or padded exactly as in EncryptDes for decryption
    ''' to succeed. Every failure, whether bad Base64, a wrong key or a bad length, returns a single
    ''' tab character rather than an empty string, so callers must test for vbTab.
    ''' </summary>
    Private Function DecryptDes(ByVal SourceStr As String, ByVal myKey As String, ByVal myIV As String) As String
        Try

            Dim bKey() As Byte
            Dim bIV() As Byte
            Dim desProvider As DESCryptoServiceProvider
            desProvider = New DESCryptoServiceProvider()
            Dim intkeyLength As Integer = desProvider.Key.Length
            If myKey.Length > intkeyLength Then
                myKey = myKey.Substring(0, intkeyLength)
            ElseIf myKey.Length < intkeyLength Then
                myKey = myKey.PadRight(intkeyLength, "D"c)
            End If

            intkeyLength = desProvider.IV.Length
            If myIV.Length > intkeyLength Then
                myIV = myIV.Substring(0, intkeyLength)
            ElseIf myIV.Length < intkeyLength Then
                myIV = myIV.PadRight(intkeyLength, "T"c)
            End If

            bKey = System.Text.Encoding.UTF8.GetBytes(myKey)
            bIV = System.Text.Encoding.UTF8.GetBytes(myIV)
            desProvider.Key = bKey
            desProvider.IV = bIV

            Dim byteArray() As Byte = System.Convert.FromBase64String(SourceStr)
            Dim ms As New MemoryStream(byteArray)
            Dim sr As CryptoStream = New CryptoStream(ms, desProvider.CreateDecryptor(), CryptoStreamMode.Read)
            Dim str As StreamReader = New StreamReader(sr)
            Return str.ReadToEnd()

        Catch
            Return vbTab

        End Try
    End Function


    'Extracted from Microsoft Official Site ,  Seems C# is super friendly ?!    https://msdn.microsoft.com/en-us/library/system.security.cryptography.cryptostream.aspx

    Shared Function GetStringMd5Hash(ByVal input As String) As String


        ' Convert the input string to a byte array and compute the hash.
        Dim md5Hasher As New MD5CryptoServiceProvider
        ' Bytes come from Encoding.Default, so hashes of non-ASCII text depend on the system code
        ' page.
        Dim data As Byte() = md5Hasher.ComputeHash(Encoding.[Default].GetBytes(input))

        ' Create a new Stringbuilder to collect the bytes and create a string.
        Dim sBuilder As New StringBuilder()

        ' Loop through each byte of the hashed data 
        ' and format each one as a hexadecimal string.
        For i As Integer = 0 To data.Length - 1
            ' "x2" gives two lowercase hex digits per byte, so the 16-byte digest becomes 32
            ' characters.
            sBuilder.Append(data(i).ToString("x2"))
        Next i

        ' Return the hexadecimal string.
        Return sBuilder.ToString()
    End Function


    ''' <summary>
    ''' Hashes the file as a stream, without loading it whole. BitConverter gives uppercase pairs
    ''' joined by dashes, and removing the dashes leaves 32 uppercase characters. Compare against
    ''' GetStringMd5Hash without regard to case.
    ''' </summary>
    Shared Function GetFileMD5Hash(ByVal strFilePath As String) As String


        Using stream = File.OpenRead(strFilePath)
            Dim md5 As New MD5CryptoServiceProvider
            Dim hash = md5.ComputeHash(stream)
            Dim md5String As String = BitConverter.ToString(hash).Replace("-", String.Empty)
            Return md5String
        End Using
    End Function

    '使用SHA256 检验算法  

    Shared Function GetStringSha256Hash(ByVal SourceStr As String) As String


        ' Returns 64 lowercase hex characters of the UTF-8 SHA-256 digest. On any exception it
        ' returns the input unchanged, so a caller cannot tell a hash from a failed call by its
        ' type.
        Try
            Dim SHA256CSP As SHA256CryptoServiceProvider = New SHA256CryptoServiceProvider()
            Dim bytSHA256 As Byte() = SHA256CSP.ComputeHash(System.Text.Encoding.UTF8.GetBytes(SourceStr))
            Dim builder As StringBuilder = New StringBuilder()
            For i As Integer = 0 To bytSHA256.Length - 1
                builder.Append(bytSHA256(i).ToString("x2"))
            Next
            Return builder.ToString()
        Catch
            Return SourceStr
        End Try

    End Function

    '使用SHA256 检验算法  
    Shared Function GetFileSha256Hash(ByVal strFilePath As String) As String


        ' Produces 64 uppercase hex characters, unlike the lowercase output of
        ' GetStringSha256Hash.
        Using FileStreamInstance = File.OpenRead(strFilePath)
            Dim SHA256ManagedInstance As SHA256Managed = New SHA256Managed()
            Dim SHA256Hash = SHA256ManagedInstance.ComputeHash(FileStreamInstance)
            Dim stringSHA256Hash As String = BitConverter.ToString(SHA256Hash).Replace("-", String.Empty)
            Return stringSHA256Hash
        End Using


    End Function


#Region "早期失败的加密算法，逻辑不对，放这算留个纪念"


    ''' <summary>
    ''' The provider fills Key with 8 random bytes on creation. They are turned into text with the
    ''' ASCII decoder.
    ''' </summary>
    Private Function GenerateKey() As String
        ' Create an instance of Symetric Algorithm. Key is generated automatically.
        ' 创建一个对称算法的实例，密钥是自动生成的.
        Dim desCrypto As DESCryptoServiceProvider = CType(DESCryptoServiceProvider.Create(), DESCryptoServiceProvider)

        ' Use the automatically generated key for encryption.
        ' 使用加密自动生成的密钥.
        Return ASCIIEncoding.ASCII.GetString(desCrypto.Key)
    End Function

    ''' <summary>
    ''' The ASCII bytes of sKey serve as both the DES key and the IV, so sKey must encode to exactly
    ''' 8 bytes or the assignment throws. There is no Try, so file and crypto errors reach the
    ''' caller.
    ''' </summary>
    Public Sub EncryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String)
        Dim fsInput As FileStream = New FileStream(sInputFilename, FileMode.Open, FileAccess.Read)
        Dim fsEncrypted As FileStream = New FileStream(sOutputFilename, FileMode.Create, FileAccess.Write)

        Dim DES As DESCryptoServiceProvider = New DESCryptoServiceProvider()
        ' 在此陈述的秘密密钥必须是 8 位. 
        DES.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
        DES.IV = System.Text.Encoding.ASCII.GetBytes(sKey)
        Dim desencrypt As ICryptoTransform = DES.CreateEncryptor()
        Dim cryptostream As CryptoStream = New CryptoStream(fsEncrypted, desencrypt, CryptoStreamMode.Write)

        ' VB array bounds are upper indexes, so this allocates exactly Length bytes; an empty file
        ' gives bound -1 and a zero-length array.
        Dim bytearrayinput(fsInput.Length - 1) As Byte
        fsInput.Read(bytearrayinput, 0, bytearrayinput.Length)
        fsInput.Close()
        cryptostream.Write(bytearrayinput, 0, bytearrayinput.Length)

        ' Closing the CryptoStream writes the padded final block and also closes fsEncrypted.
        cryptostream.Close()
    End Sub

    ''' <summary>
    ''' Uses the same 8-byte sKey-as-key-and-IV rule as EncryptFile. CopyTo decrypts the data as a
    ''' stream, and a wrong key usually surfaces as CryptographicException at the final block.
    ''' </summary>
    Public Sub DecryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String)
        Dim DES As DESCryptoServiceProvider = New DESCryptoServiceProvider()
        ' A 64 bit key and IV is required for this provider.
        '64位密匙和IV向量用于DES 专用算法
        '在此陈述的秘密密钥必须是 8 位
        DES.Key = System.Text.Encoding.ASCII.GetBytes(sKey)
        ' 初始化向量，取值后再赋回
        DES.IV = System.Text.Encoding.ASCII.GetBytes(sKey)
        ' Create the file streams to handle the input and output files.
        Dim fsread As FileStream = New FileStream(sInputFilename, FileMode.Open, FileAccess.Read)
        'Create a DES decryptor from the DES instance.
        '从DES实例创建DES解密对象
        Dim desdencrypt As ICryptoTransform = DES.CreateDecryptor
        'Create crypto stream set to read and do a DES decryption transform on incoming bytes.
        ' 将流链接到加密的目标流
        Dim cryptostreamDecr As CryptoStream = New CryptoStream(fsread, desdencrypt, CryptoStreamMode.Read)
        'Print the contents of the decrypted file.
        '打印解密数据
        Dim fsDecrypted As FileStream = New FileStream(sOutputFilename, FileMode.Create, FileAccess.Write)

        ' Read and decrypt data.
        ' 读取并解密数据.
        cryptostreamDecr.CopyTo(fsDecrypted)
        fsDecrypted.Flush()
        fsDecrypted.Close()
        cryptostreamDecr.Close()
    End Sub


#End Region

#Region "RSA离线注册码算法，来自chatgpt，检查正确，放这算留个纪念"
    '后台注册代码示例生成私钥，客户软件发布公钥，依据客户硬件序列号发放注册码
    '客户软件获取本机硬件序列号，依据硬件序列号验证注册码

    ' 1. 生成公钥和私钥  
    ' rsa.ToXmlString(true) 导出私钥  
    ' rsa.ToXmlString(false) 导出公钥

    ' 2. 硬件序列号  
    '将硬件序列号HDSN及其他信息使用sha256算法得到唯一性安全代码

    Public Shared Function GenerateRegistrationCode8chars(ByVal serialNumber As String) As String
        ' Takes the first 8 of the 64 uppercase hex characters from ComputeHash, which is 32 bits
        ' of the digest. ToUpper changes nothing, because ComputeHash already uses uppercase.
        Return ComputeHash(serialNumber).Substring(0, 8).ToUpper()
    End Function


    ''' <summary>
    ''' Queries WMI for every baseboard's SerialNumber and then every BIOS's, and joins them in that
    ''' order. The trimmed result is hashed into 64 uppercase hex characters. An instance whose
    ''' SerialNumber is Nothing makes ToString throw, and there is no Try.
    ''' </summary>
    Public Shared Function GetHardwareSerialNumber() As String

        Dim sn As New StringBuilder
        ' 获取DMI信息中的主板序列号和BIOS序列号
        Dim mc As New ManagementClass("Win32_BaseBoard")
        Dim moc As ManagementObjectCollection = mc.GetInstances()
        For Each mo As ManagementObject In moc
            sn.Append(mo("SerialNumber").ToString())
        Next
        Dim mcbios As New ManagementClass("Win32_BIOS")
        moc = mcbios.GetInstances()
        For Each mo As ManagementObject In moc
            sn.Append(mo("SerialNumber").ToString())
        Next
        Return ComputeHash(sn.ToString().Trim())
    End Function


    ''' <summary>
    ''' UTF-8 SHA-256 as 64 uppercase hex digits. For the same input it equals GetStringSha256Hash's
    ''' result in upper case.
    ''' </summary>
    Public Shared Function ComputeHash(ByVal input As String) As String
        ' 计算指定字符串或数据的哈希值
        Using sha256 As SHA256 = SHA256.Create()
            Dim data = Text.Encoding.UTF8.GetBytes(input)
            Dim hash = sha256.ComputeHash(data)
            Dim sBuilder As New StringBuilder()
            For Each b As Byte In hash
                sBuilder.Append(b.ToString("X2"))
            Next
            Return sBuilder.ToString()
        End Using
    End Function


    ' 3. 生成注册码  

    ' 使用私钥签名
    Public Shared Function GenerateRegistrationCode(ByVal rsa As RSACryptoServiceProvider,
                                            ByVal serialNumber As String) As String

        Dim data = Text.Encoding.UTF8.GetBytes(serialNumber)
        ' RSACryptoServiceProvider.SignData with SHA-256 uses PKCS#1 v1.5 padding and needs the
        ' private key. The signature is as long as the modulus: a 2048-bit key gives 256 bytes,
        ' which is 344 Base64 characters.
        Dim sig = rsa.SignData(data, HashAlgorithm.Create("SHA256"))
        Return Convert.ToBase64String(sig)
    End Function


    '导出公钥和私钥  
    Public Shared Function ExportPublicKey(ByVal rsa As RSACryptoServiceProvider) As String
        ' With False, the XML holds only the modulus and exponent, which is enough for
        ' VerifyRegistrationCode.
        Return rsa.ToXmlString(False)
    End Function

    Public Shared Function ExportPrivateKey(ByVal rsa As RSACryptoServiceProvider) As String
        ' With True, the XML also holds the private parameters needed by GenerateRegistrationCode.
        Return rsa.ToXmlString(True)
    End Function


    ' 4. 验证注册码
    ' 使用导入了公钥的RSACryptoServiceProvider

    Public Shared Function VerifyRegistrationCode(ByVal publicKeyXml As String,
                                          ByVal serialNumber As String,
                                          ByVal registrationCode As String) As Boolean

        ' FromXmlString runs outside the Try, so malformed key XML throws to the caller. Inside
        ' the Try, a bad Base64 code or any verify error yields False.
        Dim rsa As New RSACryptoServiceProvider()
        rsa.FromXmlString(publicKeyXml) '导入公钥

        Try
            Dim data = Text.Encoding.UTF8.GetBytes(serialNumber)
            Dim sig = Convert.FromBase64String(registrationCode)
            ' Passes only when serialNumber is byte-for-byte the string that was signed, for
            ' example the same GetHardwareSerialNumber hash.
            Return rsa.VerifyData(data, HashAlgorithm.Create("SHA256"), sig)
        Catch
            Return False
        End Try
    End Function

#End Region
End Class
