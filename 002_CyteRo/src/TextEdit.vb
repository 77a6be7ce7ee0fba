Imports System.ComponentModel
<ToolboxItem(True)> _
Public Class TextEdit
    Inherits TextBox
    ''' <summary>
    ''' Selects which parser IsValid applies; BSString accepts any text.
    ''' </summary>
    Public Enum EditType
        BSCurrency
        BSDecimal
        BSSingle
        BSDouble
        BSSmallInteger
        BSInteger
        BSLargeInteger
        BSString
    End Enum
    Private m_inpType As EditType
    ''' <summary>
    ''' Defaults to BSString, so any text is accepted until InputType is set.
    ''' </summary>
    Sub New()
        MyBase.New()
        Me.InputType = EditType.BSString
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Designer constructor: InputType is not set here, so the field keeps its default, the first
    ''' member, BSCurrency.
    ''' </summary>
    Sub New(ByVal container As IContainer)
        container.Add(Me)
        Me.Refresh()
    End Sub

    <Category("Behavior"), _
    Description("设置允许的数据类型")> _
    Public Property InputType() As EditType
        Get
            Return Me.m_inpType
        End Get
        Set(ByVal value As EditType)
            Me.m_inpType = value
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            ' In currency mode, a non-empty value that does not parse is ignored and the text is
            ' left unchanged. Otherwise the value is kept or cut to two decimals: "5.1" stays
            ' "5.1", "5.678" becomes "5.67", "5" becomes "5.00" and "" becomes "0.00".
            If Me.m_inpType = EditType.BSCurrency Then
                Dim d As Decimal
                If value <> String.Empty AndAlso Not Decimal.TryParse(value, d) Then Exit Property
                Dim i As Integer = value.IndexOf(".")
                If i <> (-1) Then
                    If value.Length - i < 3 Then
                        MyBase.Text = value.Substring(0, i + (value.Length - i))
                    Else
                        MyBase.Text = value.Substring(0, i + 3)
                    End If
                Else
                    If value = String.Empty Then
                        MyBase.Text = "0.00"
                    Else
                        MyBase.Text = value + ".00"
                    End If

                End If
            Else
                ' For other types, a value that IsValid rejects is silently dropped.
                If IsValid(value, True) Then MyBase.Text = value
            End If

        End Set
    End Property
    ''' <summary>
    ''' When user is True, typing rules apply: currency rejects any sign, while other types let a
    ''' lone "-" through so a negative number can be started. Otherwise a value is valid when it
    ''' parses as the selected type, and empty text is always valid.
    ''' </summary>
    Private Function IsValid(ByVal val As String, ByVal user As Boolean) As Boolean
        Dim valid As Boolean = True
        If val.Equals("") OrElse val.Equals(String.Empty) Then Return valid
        If user Then
            If Me.m_inpType = EditType.BSCurrency Then
                If val.Contains("-") OrElse val.Contains("+") Then Return False
            Else
                If val.Equals("-") Then Return valid
            End If
        End If
        Try
            Select Case Me.m_inpType
                Case EditType.BSCurrency
                    Dim d As Decimal = Decimal.Parse(val)
                    Dim punctuationIndex As Integer = val.IndexOf(".")
                    ' Currency allows at most two decimals: for "1.234", the part from the dot on,
                    ' ".234", has 4 characters and fails.
                    If punctuationIndex <> -1 Then valid = (val.Substring(punctuationIndex).Length <= 3)
                Case EditType.BSSingle
                    Dim [single] As Single = Single.Parse(val)
                Case EditType.BSDouble
                    Dim [double] As Double = Double.Parse(val)
                Case EditType.BSDecimal
                    Dim [decimal] As Decimal = Decimal.Parse(val)
                Case EditType.BSSmallInteger
                    Dim [short] As Short = Short.Parse(val)
                Case EditType.BSInteger
                    Dim int As Integer = Integer.Parse(val)
                Case EditType.BSLargeInteger
                    Dim [long] As Long = Long.Parse(val)
                Case EditType.BSString
                    ' BSString only converts the text, so any string passes.
                    Dim str As String = ToDBC(val)
                Case Else
                    Throw New ApplicationException
            End Select
        Catch
            valid = False
        End Try

        Return valid
    End Function
    ''' <summary>
    ''' Ctrl+V and Shift+Insert are intercepted. The clipboard text replaces the selection in a copy
    ''' of the text, which is converted and checked with IsValid and against MaxLength counted in
    ''' Encoding.Default bytes. Returning True swallows a rejected paste.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = (Keys.Control Or Keys.V) OrElse keyData = (Keys.Shift Or Keys.Insert) Then
            Dim iData As IDataObject = Clipboard.GetDataObject
            Dim sTemp As String = MyBase.Text.Substring(0, Me.SelectionStart) + CType(iData.GetData(DataFormats.Text), String) + MyBase.Text.Substring(Me.SelectionStart + MyBase.SelectionLength)
            sTemp = ToDBC(sTemp)
            Dim len As Integer = System.Text.Encoding.Default.GetByteCount(sTemp)
            If Not IsValid(sTemp, True) OrElse len > MaxLength Then Return True
            Dim sClip As String = CType(iData.GetData(DataFormats.Text), String)
            ' For numeric types, the converted clipboard text is inserted directly. For BSString,
            ' the key falls through to the default paste.
            If sClip IsNot Nothing AndAlso Me.m_inpType <> EditType.BSString Then
                Me.SelectedText = ToDBC(sClip)
                Return True
            End If
        End If


        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Leaving calls IsValid with user False, so the lone "-" allowance no longer applies and a
    ''' leftover "-" or any other invalid text is cleared.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        If MyBase.Text <> "" Then
            If Not IsValid(MyBase.Text, False) Then
                MyBase.Text = ""
            End If
        End If
        MyBase.OnLeave(e)
    End Sub
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Char = e.KeyChar
        ' Control keys such as Backspace skip the check. Other keys are rejected if the text they
        ' would produce fails IsValid or exceeds MaxLength in bytes.
        If Not Char.IsControl(key) Then
            Dim sTemp As String = MyBase.Text.Substring(0, Me.SelectionStart) + key.ToString + MyBase.Text.Substring(Me.SelectionStart + MyBase.SelectionLength)
            sTemp = ToDBC(sTemp)
            Dim len As Integer = System.Text.Encoding.Default.GetByteCount(sTemp)
            If Not IsValid(sTemp, True) OrElse len > MaxLength Then e.Handled = True
            ' The typed character itself is also converted to half-width, so a full-width "１" is
            ' inserted as "1".
            e.KeyChar = Char.Parse(ToDBC(key.ToString))
        End If

        MyBase.OnKeyPress(e)
    End Sub
    ''' <summary>
    ''' Converts full-width characters to half-width. The ideographic space (12288) becomes a normal
    ''' space, and codes 65281 to 65374 are shifted down by 65248, so "Ａ" (65313) becomes "A" (65).
    ''' </summary>
    Public Shared Function ToDBC(ByVal input As String) As String
        Dim c() As Char = input.ToCharArray()
        For i As Integer = 0 To c.Length - 1
            If c(i) = Convert.ToChar(12288) Then
                c(i) = Convert.ToChar(32)
                Continue For
            End If
            If (c(i) > Convert.ToChar(65280) AndAlso c(i) < Convert.ToChar(65375)) Then
                c(i) = Convert.ToChar(AscW(c(i)) - 65248)
            End If
        Next
        Return (New String(c))
    End Function
End Class
