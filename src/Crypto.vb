' Encrypts strings with AES and returns them as Base64, decrypts such Base64 back to text, and
' produces Base64 SHA-256 hashes. Encrypt and Decrypt each get a new provider from GetCrypto,
' which applies the same shared key and initialization vector. Because of that, only Decrypt using
' these same shared values recovers what Encrypt produced. The cipher methods convert text with
' ASCII, while the hash uses UTF-8.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class Crypto

    ''' <summary>
    ''' Every call shares this vector, so encrypting the same text twice yields the same Base64
    ''' output.
    ''' </summary>
    Private Shared m_bInitVector As Byte() = {&H6B, &HFB, &H6C, &H9A, &H9B, &H72, &HC7, &H78, &H3A, &H40, &H9F, &H89, &H8C, &HAE, &H63, &H3D}
    ' Placeholder: supply the application's 256-bit encryption key
    Private Shared m_bKey As Byte() = New Byte(31) {}

    Public Shared Function Encrypt(strPlainText As String) As String
        ' Decrypt decodes with the same ASCII encoding, keeping the two methods symmetric.
        Dim plainTextBytes As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(strPlainText)
        Dim encryptedBytes As Byte()

        Using ms As MemoryStream = New MemoryStream()
            Using aesAlg As AesCryptoServiceProvider = GetCrypto()
                ' Disposing the CryptoStream flushes the final padded block into ms. ToArray is
                ' therefore called only after this inner Using ends.
                Using cos = New CryptoStream(ms, aesAlg.CreateEncryptor(), CryptoStreamMode.Write)
                    cos.Write(plainTextBytes, 0, plainTextBytes.Length)
                End Using
                encryptedBytes = ms.ToArray()
            End Using
        End Using

        ' Output is padded to whole 16-byte blocks. For example, "hello" (5 bytes) becomes 16
        ' bytes, which is 24 Base64 characters, and an empty string also becomes one 16-byte
        ' block.
        Return Convert.ToBase64String(encryptedBytes)
    End Function

    Public Shared Function Decrypt(strCypherText As String) As String
        Dim cypherTextBytes As Byte() = Convert.FromBase64String(strCypherText)
        Dim decryptedBytes As Byte()
        ' Scratch buffer that carries decrypted bytes into ds in chunks of at most 128 bytes.
        Dim plainTextBytes(127) As Byte
        Dim intBytesRead As Integer

        Using aesAlg As AesCryptoServiceProvider = GetCrypto()
            Using ms As MemoryStream = New MemoryStream(cypherTextBytes)
                Using ds As MemoryStream = New MemoryStream()
                    Using cstream As CryptoStream = New CryptoStream(ms, aesAlg.CreateDecryptor(), CryptoStreamMode.Read)
                        Do
                            ' The decryptor strips the padding, so the reads total only the
                            ' original bytes. For example, 16 cipher bytes from "hello" read back
                            ' as 5 bytes, and then a read of 0 ends the loop.
                            intBytesRead = cstream.Read(plainTextBytes, 0, 128)
                            If intBytesRead = 0 Then Exit Do

                            ds.Write(plainTextBytes, 0, intBytesRead)

                        Loop
                    End Using

                    decryptedBytes = ds.ToArray()
                End Using
            End Using
        End Using

        Return ASCIIEncoding.ASCII.GetString(decryptedBytes)
    End Function

    Public Shared Function SHA256(strPlainText As String) As String
        Dim hash As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
        ' UTF-8 here means non-ASCII characters contribute their full bytes to the hash.
        Dim utf8 As UTF8Encoding = New UTF8Encoding(False)
        Dim strBytes() As Byte = utf8.GetBytes(strPlainText)
        Dim hashBytes() As Byte = hash.ComputeHash(strBytes)

        ' The 32-byte digest always encodes to 44 Base64 characters.
        Return Convert.ToBase64String(hashBytes)
    End Function

    ''' <summary>
    ''' Each call creates a new provider that the caller owns and disposes in its Using block.
    ''' </summary>
    Private Shared Function GetCrypto() As AesCryptoServiceProvider
        Dim cryptoAlg As AesCryptoServiceProvider
        cryptoAlg = New AesCryptoServiceProvider()
        cryptoAlg.Key = m_bKey
        cryptoAlg.IV = m_bInitVector

        Return cryptoAlg
    End Function

End Class
