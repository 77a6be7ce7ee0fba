' Shows a Receipt's date, amount and RTF remark for editing, and copies edited text back into that
' same receipt field by field. When built in dialog mode, it first reloads the record by its ID on
' a background worker, then fills the controls when the worker finishes.
Imports CyteRo.BSFrameWork
Imports CyteRo.BRARORIA
Imports CyteRo
Imports CyteRo.BRARORIA.HSL
Imports System.Drawing.Drawing2D
Imports CyteRo.BSBackGroundAnimation
Imports CyteRo.ImageOperation
Imports CyteRo.BitCreater
Imports CyteRo.FormHealper
Imports CyteRo.STUDYEASEBUNIFCLASS
Imports App.Receipts
Imports App.Reports

Namespace Ledger2
Friend Class RecordEditForm

    Private vec As New Receipt
    ''' <summary>
    ''' False fills the controls at Load from the receipt passed in; True reloads it in the
    ''' background first.
    ''' </summary>
    Private bMo As Boolean
    Sub New(ByRef 记录 As Receipt, Optional ByVal bDailog As Boolean = False)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        vec = 记录
        bMo = bDailog
    End Sub
    Private Sub RecordEditForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not bMo Then
            初始化数据(vec)
        Else
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub 初始化数据(ByVal 记录 As Receipt)
        BsTextBox3.Text = 记录.Date
        BsTextBox4.Text = 记录.Amount
        RichTextBoxEx1.Rtf = 记录.RemarkRtf
    End Sub

 
    Private Sub 编辑按键()

        ' CDate and CDec throw on unparsable text; if the amount fails, the date has already been
        ' changed.
        vec.Date = CDate(BsTextBox3.Text)
        vec.Amount = CDec(BsTextBox4.Text)
        vec.RemarkRtf = RichTextBoxEx1.Rtf

    End Sub

    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' This runs off the UI thread, so only the field is replaced here and the controls are
        ' filled in the completion handler.
        vec = ReportQueries.LoadRecord(CInt(vec.ID))
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' On a load failure the form closes without filling its fields.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
            Me.Close()
            Return
        End If
        初始化数据(vec)
    End Sub

End Class
End Namespace
