Imports CyteRo.BSVB
Imports CyteRo.BRARORIA
Imports CyteRo.BRARORIA.CustomTextBox
Imports System.ComponentModel

Namespace App.Contacts
''' <summary>
''' Edit dialog for one contact; link is the record it shows and writes back to, and waiting chooses
''' where that record comes from.
''' </summary>
Friend Class ContactEditForm
    Private link As AddressBook.Contact
    Private waiting As Boolean
    Public Sub New(ByRef li As AddressBook.Contact, Optional wai As Boolean = False)

        AddHandler Me.Load, AddressOf 窗体加载时

        link = New AddressBook.Contact

        ' 此调用是设计器所必需的。
        InitializeComponent()

        link = li
        waiting = wai
    End Sub

    Private Sub 窗体加载时(d As Object, e As EventArgs)
        ' With waiting set, the passed record is used only for its ID and the controls stay
        ' unfilled until the background load completes.
        If waiting Then
            LoadWorker.RunWorkerAsync()
        Else
            Call 写入数据到控件(link)
        End If
    End Sub
    Private Sub 应用单击时(d As Object, e As EventArgs) Handles BsButton1.Click
        ' Setting DialogResult closes a modal dialog; the caller always gets No.
        DialogResult = Windows.Forms.DialogResult.No
    End Sub
    ''' <summary>
    ''' Each of the seven contact fields goes to its own text box, in the same order that 获取数据 reads
    ''' them back.
    ''' </summary>
    Private Sub 写入数据到控件(v As AddressBook.Contact)
        BsTextBox1.Text = v.ID
        BsTextBox2.Text = v.XingMing
        BsTextBox3.Text = v.DiZhi
        BsTextBox4.Text = v.DianHua
        BsTextBox5.Text = v.NianLing
        BsTextBox6.Text = v.TianJiaRiQi
        BsTextBox7.Text = v.BeiZhu

    End Sub
    ''' <summary>
    ''' Writes the box texts into whatever object link holds now, which after a background load is
    ''' the fetched record rather than the caller's object.
    ''' </summary>
    Private Sub 获取数据()
        link.ID = BsTextBox1.Text
        link.XingMing = BsTextBox2.Text
        link.DiZhi = BsTextBox3.Text
        link.DianHua = BsTextBox4.Text
        link.NianLing = BsTextBox5.Text
        link.TianJiaRiQi = BsTextBox6.Text
        link.BeiZhu = BsTextBox7.Text

    End Sub



    Private Sub LoadWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles LoadWorker.DoWork
        ' Runs on a worker thread, so it only replaces link, looked up by the passed record's ID;
        ' controls are filled afterwards on the UI thread.
        link = DataAccess3.PersonDataAccess.LoadPersonById(link.ID)

    End Sub

    Private Sub LoadWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles LoadWorker.RunWorkerCompleted
        ' If the lookup threw, the assignment in DoWork never happened, so link still holds the
        ' passed record.
        If e.Error IsNot Nothing Then
            Dim err As New CyteRo.MsgBoxErr("错误", e.Error.Message)
            err.ShowDialog()
        End If
        ' Runs on the UI thread even after an error, so the form then shows the passed record.
        Call 写入数据到控件(link)
    End Sub
End Class
End Namespace
