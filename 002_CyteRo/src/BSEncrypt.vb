Imports System.Security.Cryptography
Imports System.Text
Imports System.Web.Security

Public Class BSEncrypt
    Private Shared textEncoding As Encoding = Encoding.UTF8
    '加密字符串
    Public Shared Function Encrypt(ByVal encryptString As String, ByVal key As String) As String
        Try
            Dim mbsLock As New BSLock(key)
            Dim Q As String = mbsLock.EncryptData(encryptString)
            Dim xx As String = mbsLock.EnTextLook(Q, key)
            Return xx
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Shared Function Decrypt(ByVal decryptString As String, ByVal key As String) As String
        Try
            Dim mbsLock As New BSLock(key)
            Dim yy As String = mbsLock.DeTextLook(decryptString, key)
            Dim xsb As String = mbsLock.DecryptData(yy)
            Return xsb
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
Public Class BSLock
    Private TripleDes As New TripleDESCryptoServiceProvider
    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
        Dim sha1 As New SHA1CryptoServiceProvider

        ' Hash the key
        Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1.ComputeHash(keyBytes)

        ' Truncate or pad the hash

        ReDim Preserve hash(length - 1)
        Return hash
    End Function
    Sub New(ByVal key As String)
        ' Initialize the crypto provider.
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub
    Function EncryptData(ByVal plaintext As String) As String

        ' Convert the plaintext string to a byte array.
        Dim plaintextBytes() As Byte = _
            System.Text.Encoding.Unicode.GetBytes(plaintext)

        ' Create the stream.
        Dim ms As New System.IO.MemoryStream
        ' Create the encoder to write to the stream.
        Dim encStream As New CryptoStream(ms, _
            TripleDes.CreateEncryptor(), _
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        encStream.FlushFinalBlock()

        ' Convert the encrypted stream to a printable string.
        Return Convert.ToBase64String(ms.ToArray)
    End Function
    Function DecryptData(ByVal encryptedtext As String) As String

        ' Convert the encrypted text string to a byte array.
        Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)

        ' Create the stream.
        Dim ms As New System.IO.MemoryStream
        ' Create the decoder to write to the stream.
        Dim decStream As New CryptoStream(ms, _
            TripleDes.CreateDecryptor(), _
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        decStream.FlushFinalBlock()

        ' Convert the plaintext stream to a string.
        Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
    End Function

    Function EnTextLook(ByVal Text As String, ByVal sKey As String) As String
        Dim des As New DESCryptoServiceProvider
        Dim inputByteArray() As Byte
        inputByteArray = Encoding.Default.GetBytes(Text)
        '建立加密对象的密钥和偏移量，此值重要，不能修改
        des.Key = ASCIIEncoding.ASCII.GetBytes(Left(FormsAuthentication.HashPasswordForStoringInConfigFile(sKey, "md5"), 8))
        des.IV = ASCIIEncoding.ASCII.GetBytes(Left(FormsAuthentication.HashPasswordForStoringInConfigFile(sKey, "md5"), 8))
        Dim ms As New System.IO.MemoryStream
        Dim cs As New CryptoStream(ms, des.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        cs.FlushFinalBlock()
        Dim ret As New System.Text.StringBuilder
        Dim b As Byte
        For Each b In ms.ToArray()
            ret.AppendFormat("{0:X2}", b)
        Next
        Return ret.ToString
    End Function
    Function DeTextLook(ByVal Text As String, ByVal sKey As String) As String
        Dim des As New DESCryptoServiceProvider
        Dim len As Integer
        len = Text.Length / 2 - 1
        Dim inputByteArray(len) As Byte
        Dim x, i As Integer
        For x = 0 To len
            i = Convert.ToInt32(Text.Substring(x * 2, 2), 16)
            inputByteArray(x) = CType(i, Byte)
        Next
        '建立加密对象的密钥和偏移量，此值重要，不能修改
        des.Key = ASCIIEncoding.ASCII.GetBytes(Left(FormsAuthentication.HashPasswordForStoringInConfigFile(sKey, "md5"), 8))
        des.IV = ASCIIEncoding.ASCII.GetBytes(Left(FormsAuthentication.HashPasswordForStoringInConfigFile(sKey, "md5"), 8))
        Dim ms As New System.IO.MemoryStream
        Dim cs As New CryptoStream(ms, des.CreateDecryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
        cs.Write(inputByteArray, 0, inputByteArray.Length)
        cs.FlushFinalBlock()
        Return Encoding.Default.GetString(ms.ToArray())
    End Function
End Class
