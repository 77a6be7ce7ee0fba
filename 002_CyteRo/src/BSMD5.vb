Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Public Class BSMD5
    '获得MD5
    Public Shared Function Getmd5(ByVal Path As String) As String
        Try
            Dim fileData() As Byte
            Using fileInfo As New FileStream(Path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                ' ReDim takes an upper bound, so Length - 1 sizes the array to exactly Length
                ' bytes.
                ReDim fileData(CInt(fileInfo.Length - 1))
                fileInfo.Read(fileData, 0, CInt(fileInfo.Length))
            End Using
            Dim md5Provider As MD5 = New MD5CryptoServiceProvider
            Dim hashValue As Byte() = md5Provider.ComputeHash(fileData)
            Dim resStr As String = BitConverter.ToString(hashValue)
            ' BitConverter gives text like "AB-CD"; removing dashes and lowercasing leaves 32 hex
            ' characters.
            resStr = resStr.Replace("-", "")
            resStr = resStr.ToLower()
            Return resStr
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Function Getstrmd5(ByVal a As String) As String
        Try
            Dim md5Provider As MD5 = New MD5CryptoServiceProvider
            ' The bytes come from Encoding.Default, so the digest depends on that encoding as well
            ' as on the characters.
            Dim hashValue As Byte() = md5Provider.ComputeHash(Encoding.Default.GetBytes(a))
            Dim resStr As String = BitConverter.ToString(hashValue)
            resStr = resStr.Replace("-", "")
            resStr = resStr.ToLower()
            Return resStr
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
