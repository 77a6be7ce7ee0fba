Namespace BSCodeSyntax
''' <summary>
''' RTF 颜色表：每种颜色只登记一次，编号从 1 开始（0 是自动颜色）
''' </summary>
Public Class BSCColor
    Private ReadOnly m_colors As New List(Of Color)

    ''' <summary>
    ''' 登记一种颜色；只比较红、绿、蓝，不比较透明度
    ''' </summary>
    Public Sub AddColor(ByVal c As Color)
        If IndexOf(c) = 0 Then m_colors.Add(c)
    End Sub

    ''' <summary>
    ''' 颜色在颜色表中的编号，没有登记时为 0
    ''' </summary>
    Public Function IndexOf(ByVal c As Color) As Integer
        Return m_colors.FindIndex(Function(x) x.R = c.R AndAlso x.G = c.G AndAlso x.B = c.B) + 1
    End Function

    ''' <summary>
    ''' 颜色表的内容，接在 "{\colortbl ;" 后面，例如 "\red0\green0\blue255;"
    ''' </summary>
    Public ReadOnly Property ComStr As String
        Get
            Return String.Concat(m_colors.Select(Function(c) "\red" & c.R & "\green" & c.G & "\blue" & c.B & ";"))
        End Get
    End Property
End Class
End Namespace
