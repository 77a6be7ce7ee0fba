Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Encodings
Imports Org.BouncyCastle.Crypto.Engines
Imports Org.BouncyCastle.Security

Namespace CryptionUtils
    ''' <summary>
    ''' RSA the way Java's "RSA/ECB/PKCS1Padding" helpers exchange it: keys as Base64 of the X.509
    ''' SubjectPublicKeyInfo, cipher text as Base64, plain text as UTF-8.
    ''' </summary>
    Friend Class RSAForJava
        ''' <summary>
        ''' Decrypts text that was encrypted with the private key (PKCS#1 block type 1), one key-sized
        ''' block after another. A wrong key or damaged text throws.
        ''' </summary>
        Public Function DecryptByPublicKey(ByVal data As String, ByVal publicKey As String) As String
            Dim key As AsymmetricKeyParameter = PublicKeyFactory.CreateKey(Convert.FromBase64String(publicKey))
            Dim cipher As New Pkcs1Encoding(New RsaEngine())
            cipher.Init(False, key)
            Dim input As Byte() = Convert.FromBase64String(data)
            Dim blockSize As Integer = cipher.GetInputBlockSize()
            Dim output As New System.IO.MemoryStream()
            For offset As Integer = 0 To input.Length - 1 Step blockSize
                Dim block As Byte() = cipher.ProcessBlock(input, offset, Math.Min(blockSize, input.Length - offset))
                output.Write(block, 0, block.Length)
            Next
            Return System.Text.Encoding.UTF8.GetString(output.ToArray())
        End Function
    End Class
End Namespace
