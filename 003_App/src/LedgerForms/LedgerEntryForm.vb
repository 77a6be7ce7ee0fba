' Shows one ledger record in text boxes and a rich-text remark box. With the modify flag set,
' loading starts a background worker that fetches the record again by its ID, and the controls are
' filled once it completes. Otherwise the controls are filled straight from the record given to
' the constructor. SaveToData copies the controls back into the data field.
Imports CyteRo.BRARORIA.CustomTextBox
Imports CyteRo.BRARORIA.CustomButton
Imports CyteRo.BRARORIA.CustomLinePanel
Imports App.Accounting
Imports System.ComponentModel


Namespace LedgerForms
Friend Class LedgerEntryForm
    Private data As New App.Accounting.LedgerRecord
    ''' <summary>
    ''' When True, the form reloads the record by ID instead of using the passed values.
    ''' </summary>
    Private xiugaimoudi As Boolean

    Public Sub New(ByRef ndata As App.Accounting.LedgerRecord, Optional ByVal xiugai As Boolean = False)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        data = ndata
        xiugaimoudi = xiugai
    End Sub

    Private Sub FormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        If xiugaimoudi = True Then
            BackgroundWorker1.RunWorkerAsync()
        Else
            RenewLable2(data)
        End If
    End Sub

    Private Sub RenewLable2(ByVal rdata As App.Accounting.LedgerRecord)
        BsTextBox2.Text = rdata.TianJiaRiQi
        BsTextBox3.Text = rdata.ShouZhiRiQi
        BsTextBox4.Text = rdata.XiangMuMingCheng
        BsTextBox5.Text = rdata.ShouZhiLeiXing
        BsTextBox6.Text = rdata.ShangQiYuE
        BsTextBox7.Text = rdata.CurrentBalance
        BsTextBox8.Text = rdata.ShouZhiJinE
        RichTextBoxEx1.Rtf = rdata.RemarkRtf
    End Sub

    Private Sub SaveToData()
        data.TianJiaRiQi = BsTextBox2.Text
        data.ShouZhiRiQi = BsTextBox3.Text
        data.XiangMuMingCheng = BsTextBox4.Text
        data.ShouZhiLeiXing = BsTextBox5.Text
        data.ShangQiYuE = BsTextBox6.Text
        data.CurrentBalance = BsTextBox7.Text
        data.ShouZhiJinE = BsTextBox8.Text
        data.RemarkRtf = RichTextBoxEx1.Rtf
    End Sub

    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        ' Setting DialogResult on a modally shown form closes it.
        Me.DialogResult = DialogResult.No
    End Sub

    ''' <summary>
    ''' Runs off the UI thread, so it only replaces the data field; the completed handler fills the
    ''' controls.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        data = Ledger.LedgerQueries.LoadRecord(CInt(data.ID))
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' On a load failure the message is shown and the form closes without filling any control.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
            Me.Close()
            Return
        End If
        RenewLable2(data)
    End Sub
End Class
End Namespace
