' Decides whether this machine holds a valid licence. VerifyStoredKey reads an encrypted
' identifier from an INI entry, or from a value under the current user's registry when that entry
' is empty. It decrypts the identifier with KeyMaterial and accepts it only if the result equals
' an entry in Names. Names starts empty and must be filled before the check, or it always fails.
' SaveValue writes the registry value that LoadOrCreateId reads back.
Imports CryptionUtils
Imports Localization
Imports Microsoft.Win32

Namespace Configuration
    Module RegistryConfig
        ''' <summary>
        ''' Candidate identifiers. While this list is empty, VerifyStoredKey returns False for any
        ''' input.
        ''' </summary>
        Public Names As List(Of String) = New List(Of String)
        Public KeyMaterial = ResourceStrings.qjg(40550)

        ''' <summary>
        ''' 检验PCID的合法性
        ''' </summary>
        Public Function VerifyStoredKey() As Boolean
            Dim strMD5 As String = ""
            ' The INI entry takes precedence, and the registry is read only when it is empty.
            strMD5 = CyteRo.BSini.GetINI("Machine", ResourceStrings.qjg(41338))
            If strMD5 = "" Then
                strMD5 = LoadOrCreateId()
            End If
            ' Neither source held a value, so there is nothing to decrypt.
            If strMD5 = "" Then
                Return False
            End If
            Dim rsa = New RSAForJava()
            Dim strPCID As String = rsa.DecryptByPublicKey(strMD5, CStr(KeyMaterial))
            ' Linear scan where the first equal entry ends the search, so duplicates in Names do
            ' no harm.
            For i As Integer = 0 To Names.Count - 1
                If Names(i) = strPCID Then
                    Return True
                End If
            Next
            Return False
        End Function

        Public Sub SaveValue(ByVal str As Object)
            '注册表保存数据
            Dim localKey As RegistryKey = My.Computer.Registry.CurrentUser
            ' The key is opened writable and created when absent, so SetValue below always has a
            ' key to write to.
            Dim subkey As RegistryKey = localKey.OpenSubKey("SOFTWARE\Microsoft\DirectX", True)
            If subkey Is Nothing Then
                subkey = localKey.CreateSubKey("SOFTWARE\Microsoft\DirectX")
            End If
            If subkey.GetValue("DaoCha") Is Nothing Then
                subkey.SetValue("DaoCha", str)
            Else
                subkey.SetValue("DaoCha", str)
            End If
        End Sub

        ''' <summary>
        ''' 获取注册表保存的license
        ''' </summary>
        ''' <returns></returns>
        Public Function LoadOrCreateId() As String
            Dim localKey As RegistryKey = My.Computer.Registry.CurrentUser
            Dim subkey As RegistryKey = localKey.OpenSubKey("SOFTWARE\Microsoft\DirectX", True)
            If subkey Is Nothing Then
                subkey = localKey.CreateSubKey("SOFTWARE\Microsoft\DirectX")
            End If
            Dim result As String
            ' A missing value yields an empty string rather than Nothing, which VerifyStoredKey
            ' treats as having no licence.
            If subkey.GetValue("DaoCha") Is Nothing Then
                result = ""
            Else
                result = CStr(subkey.GetValue("DaoCha"))
            End If
            Return result
        End Function
    End Module
End Namespace
