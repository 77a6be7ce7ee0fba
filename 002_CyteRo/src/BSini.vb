''' <summary>
''' Reads and writes INI values through the ANSI kernel32 private-profile functions. GetINI gives
''' the API a buffer of 1000 spaces to fill and strips what is left. WriteINI returns the API's
''' result, which is nonzero on success. The shorter overloads fix the file to bsconfig.ini in the
''' application's startup folder, and the read overload uses an empty default.
''' </summary>
Public Class BSini
    'API函数声明
    Private Declare Function _
            GetPrivateProfileString Lib "kernel32" _
            Alias "GetPrivateProfileStringA" _
    (
        ByVal lpApplicationName As String,
        ByVal lpKeyName As String,
        ByVal lpDefault As String,
        ByVal lpReturnedString As String,
        ByVal nSize As Integer,
        ByVal lpFileName As String
    ) As Integer

    Private Declare Function WritePrivateProfileString Lib "kernel32" _
    Alias "WritePrivateProfileStringA" _
    (
        ByVal lpApplicationName As String,
        ByVal lpKeyName As String,
        ByVal lpString As String,
        ByVal lpFileName As String
    ) As Integer

    Private Const INI_LONG As Long = 1000  '读取长度
    Public Shared Function GetINI(ByVal mypath As String, ByVal Section As String, _
               ByVal AppName As String, ByVal lpDefault As String) As String
        Dim s As String = ""
        s = LSet(s, INI_LONG)
        GetPrivateProfileString(Section, AppName, lpDefault, s, Len(s), mypath)
        ' The API writes the value and a terminating null into the padded buffer. Trim removes the
        ' leftover spaces and Mid drops the null, so an empty value comes back as an empty string.
        GetINI = Mid(s.Trim(), 1, Len(s.Trim()) - 1)
    End Function
    Public Shared Function WriteINI(ByVal mypath As String, ByVal Section As String, _
             ByVal AppName As String, ByVal lpDefault As String) As Long
        Return WritePrivateProfileString(Section, AppName, lpDefault, mypath)
    End Function

    ''' <summary>
    ''' 需文件.ini
    ''' </summary>
    Public Shared Function GetINI(ByVal Section As String, ByVal AppName As String) As String
        Return GetINI(Application.StartupPath & "\bsconfig.ini", Section, AppName, "")
    End Function
    Public Shared Function WriteINI(ByVal Section As String, ByVal AppName As String, ByVal lpDefault As String) As Long
        Return WriteINI(Application.StartupPath & "\bsconfig.ini", Section, AppName, lpDefault)
    End Function

End Class
