Namespace BSCodeSyntax
''' <summary>
''' 拼接生成的 RTF 文本，用完后 Reset 以便下次再用
''' </summary>
Public Class BSCStringBuilder
    ''' <summary>
    ''' One buffer is reused across conversions; Reset clears it so the next conversion starts
    ''' empty.
    ''' </summary>
    Private ReadOnly m_sb As New System.Text.StringBuilder()

    Public Sub Append(ByVal s As String)
        m_sb.Append(s)
    End Sub

    ''' <summary>
    ''' This returns the text without clearing the buffer, so Reset is still needed afterwards.
    ''' </summary>
    Public Function toString1() As String
        Return m_sb.ToString()
    End Function

    Public Sub Reset()
        m_sb.Clear()
    End Sub
End Class
End Namespace
