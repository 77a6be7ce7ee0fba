' Builds one fingerprint for each distinct disk serial number found on the machine. Serials come
' from two sources, a native export in QueryInformation32.dll and the WMI Win32_DiskDrive class,
' and are normalised and de-duplicated. Each serial is then combined with the first processor ID
' and the first disk partition DeviceID and hashed. GetCpuCode and GetHearID swallow WMI errors
' and return an empty string instead, so a fingerprint can still form without those parts.
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Hardware
    Friend Class HardwareFingerprint
        ''' <summary>
        ''' This native export returns a pointer to an ANSI string whose serials are separated by
        ''' '|'.
        ''' </summary>
        Private Declare Ansi Function HearID32 Lib "QueryInformation32.dll" Alias "HearID32" () As IntPtr

        Public Shared Function ComputeHashes() As List(Of String)
            Dim CpuCode As String = GetCpuCode()
            Dim result As New List(Of String)
            ' The list from GetDiskCode is overwritten in place, entry by entry. The result
            ' therefore has one fingerprint per distinct serial, and no disks means an empty list.
            result = GetDiskCode()
            Dim HearCode As String = GetHearID()
            For i As Integer = 0 To result.Count - 1
                ' For example, CPU id A, serial s1 and partition id P give the text A\s1\P before
                ' hashing.
                result.Item(i) = String.Join("\", CpuCode, result(i), HearCode)
                Using md5 As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
                    ' The SHA-256 of the UTF-8 text is written as 64 lowercase hex characters.
                    ' That hex text is then passed through CyteRo.BSMD5.Getstrmd5 to produce the
                    ' stored entry.
                    Dim strResult As Byte() = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(result.Item(i)))
                    Dim builder As New StringBuilder
                    For Each b As Byte In strResult
                        builder.Append(b.ToString("x2"))
                    Next
                    result.Item(i) = CyteRo.BSMD5.Getstrmd5(builder.ToString)
                End Using
            Next
            Return result
        End Function

        Private Shared Function GetCpuCode() As String
            Try
                Using mc As New ManagementObjectSearcher("Select * From Win32_Processor")
                    For Each mo As ManagementObject In mc.Get()
                        ' Returning inside the loop means only the first processor's ProcessorId
                        ' is used. A null ProcessorId throws inside the Try, and the method then
                        ' returns an empty string.
                        Return mo("ProcessorId").ToString()
                    Next
                End Using
            Catch ex As Exception
            End Try
            Return String.Empty
        End Function

        Private Shared Function GetDiskCode() As List(Of String)
            Dim DiskCode As String = String.Empty
            Dim result As New List(Of String)
            '第一组硬盘序列号
            Dim ptr As IntPtr = HearID32()
            ' A null pointer gives Nothing here, which skips the native source entirely.
            Dim array As String = Marshal.PtrToStringAnsi(ptr)
            If array IsNot Nothing Then
                Dim array1 As String() = array.Split("|"c)
                If array1 IsNot Nothing Then
                    For value As Integer = 0 To array1.Length - 1
                        If array1(value) <> "" Then
                            ' Stripping line feeds and backslashes and lowercasing lets the same
                            ' serial from both sources compare equal. It also keeps the backslash
                            ' free for use as the separator in ComputeHashes.
                            array1(value) = array1(value).Replace(vbLf, "").ToLower
                            array1(value) = array1(value).Replace("\", "").ToLower
                            If Not result.Contains(array1(value)) Then
                                result.Add(array1(value))
                            End If
                        End If
                    Next
                End If
            End If
            '第二组硬盘序列号
            Using mc As New ManagementObjectSearcher("Select * from Win32_DiskDrive")
                For Each mo As ManagementObject In mc.Get()
                    ' Convert.ToString turns a null SerialNumber into an empty string, which the
                    ' whitespace check then skips.
                    DiskCode = Convert.ToString(mo("SerialNumber"))
                    If Not String.IsNullOrWhiteSpace(DiskCode) Then
                        Dim DiskCode1 As String = DiskCode.Replace(vbLf, "").ToLower
                        DiskCode1 = DiskCode1.Replace("\", "").ToLower
                        If Not result.Contains(DiskCode1) Then
                            result.Add(DiskCode1)
                        End If
                    End If
                Next
            End Using
            Return result
        End Function

        Private Shared Function GetHearID() As String
            Try
                Using mc As New ManagementObjectSearcher("Select * FROM Win32_DiskPartition")
                    For Each mo As ManagementObject In mc.Get()
                        ' The first partition with a non-empty DeviceID wins. A null DeviceID
                        ' throws, and the catch returns an empty string without trying later
                        ' partitions.
                        Dim result As String = mo.Item("DeviceID").ToString
                        If Not String.IsNullOrEmpty(result) Then
                            Return result
                        End If
                    Next
                End Using
            Catch ex As Exception
            End Try
            Return String.Empty
        End Function
    End Class
End Namespace
