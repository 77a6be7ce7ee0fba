''' <summary>
''' A drop-down list control filled on demand. SetListStr builds one docked label per string, can
''' sort them, can add a search text box at the top of the control list, and sizes the control to at
''' most 18 rows. Clicking a label raises MouseClickList with that label's text and then disposes
''' the list. Pressing Enter in the search box scrolls to the labels that match. Setting Text to
''' "close" raises MouseLostFocus.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class BSComboBoxList
    Dim mylist() As String
    ''' <summary>
    ''' 传递函数名
    ''' </summary>
    ''' <param name="name">传递的函数名</param>
    Public Event MouseClickList(ByVal name As String)
    Public Event MouseLostFocus()
    Dim BSShowSearch As Boolean

    Private Sub BSComboBoxList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' 赋值列表内容
    ''' </summary>
    ''' <param name="mystr">赋值内容</param>
    ''' <param name="_BSShowSearch">是否显示搜索框</param>
    ''' <param name="_BSPaiXu">是否排序</param>
    ''' <param name="mFont">字体</param>
    ''' <param name="mHight">列表高度</param>
    ''' <param name="mbackcolor">背景颜色</param>
    ''' <param name="mtextcolor">文字颜色</param>
    Public Sub SetListStr(ByVal mystr() As String, ByVal _BSShowSearch As Boolean, ByVal _BSPaiXu As Boolean, ByVal mFont As Font, ByVal mHight As Integer, ByVal mbackcolor As Color, ByVal mtextcolor As Color)
        ' Clearing first lets repeated calls rebuild the list rather than append to the old labels
        ' and search box.
        Me.Controls.Clear()
        mylist = mystr
        ' The height is capped at 18 rows plus 2 pixels. For example, 5 items at height 20 give
        ' 102, and 30 items at height 20 give 18*20+2 = 362.
        If mylist.Length <= 18 Then
            Me.Height = (mylist.Length * mHight) + 2
        Else
            Me.Height = (18 * mHight) + 2
        End If
        ' The sort runs after the height is set, which does not matter because the count is
        ' unchanged. Since mylist refers to the same array, the labels come out sorted, and the
        ' caller's array is also reordered in place.
        If _BSPaiXu = True Then Array.Sort(mystr)
        '显示搜索
        If _BSShowSearch = True Then
            ' These 22 pixels make room for the 21-pixel search box.
            Me.Height += 22
            Dim Text As New TextBox
            With Text
                .Name = "BSTextBox"
                .Height = 21
                .Dock = DockStyle.Top
                Me.Controls.Add(Text)
            End With
            AddHandler Text.KeyPress, AddressOf TextBox_KeyPress
        End If
        For i As Integer = mylist.Length - 1 To 0 Step -1
            Dim Label As New CyteRo.BRARORIA.CustomLabel.BSLabel
            With Label
                .Name = "BSListTxt" & i.ToString
                .Height = mHight

                .Text = mylist(i)
                .Font = mFont
                .BSLabelStyle = CyteRo.BRARORIA.BSStylePresets.ComboBoxListStyle
                .Dock = DockStyle.Top
                .TextAlign = ContentAlignment.MiddleLeft
                .AutoSize = False
                Me.Controls.Add(Label)
            End With
            AddHandler Label.MouseClick, AddressOf BSComboBoxList_MouseClick
        Next
    End Sub

    ''' <summary>
    ''' The event is raised before the list disposes itself, so subscribers must read the text
    ''' during the event.
    ''' </summary>
    Private Sub BSComboBoxList_MouseClick(ByVal sender As Label, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent MouseClickList(sender.Text)
        MyBase.Dispose()
    End Sub

    Private Sub BSComboBoxList_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        ' Setting Text to "close" is the signal that raises MouseLostFocus. Any other text is
        ' ignored.
        If Me.Text = "close" Then
            RaiseEvent MouseLostFocus()
        End If
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As TextBox, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter scrolls to each label whose text starts with the typed text. Later matches replace
        ' earlier ones.
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            For Each c As Object In Me.Controls
                Try
                    If TypeOf c Is Label Then
                        Dim mybs As Label = c
                        If sender.Text = Mid(mybs.Text, 1, sender.Text.Length) Then
                            Me.ScrollControlIntoView(mybs)
                        End If
                    End If
                Catch
                End Try
            Next
        End If
    End Sub
End Class
