' Shows one expense record in a dialog's text boxes and rich-text remark box. When reload is set,
' it refetches the record by Id on a background worker and fills the controls once that finishes;
' otherwise it fills them straight from the record it was given.
Imports System.ComponentModel
Imports CyteRo.BRARORIA.CustomButton
Imports CyteRo.BRARORIA
Imports CyteRo
Imports CyteRo.BRARORIA.CustomTextBox
Imports Expenses
Imports ExpenseTracker

Namespace ExpenseEntryForms
Friend Class ExpenseEntryForm
    Private _model As ExpenseReport = New ExpenseReport()
    Private _reload As Boolean

    Public Sub New(ByRef record As ExpenseReport, Optional reload As Boolean = False)
        MyBase.New()
        InitializeComponent()
        ' Replaces the instance made by the field initializer, so the form works on the caller's
        ' record.
        Me._model = record
        _reload = reload
    End Sub
    
    Private Sub ExpenseEntryForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not _reload Then
            SetModelToCtrl(CType(_model, ExpenseReport))
        Else
            ' Load returns before the fetch ends, and the controls stay as designed until
            ' RunWorkerCompleted fills them.
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub
    
    Private Sub SetModelToCtrl(model As ExpenseReport)
        BsTextBox1.Text = model.YuanShiJinE.ToString
        BsTextBox2.Text = model.TianJiaRiQi
        BsTextBox3.Text = model.FaShengRiQi
        BsTextBox4.Text = model.XiangMuMingCheng
        BsTextBox5.Text = model.LeiXing
        BsTextBox6.Text = model.Amount.ToString
        RichTextBoxEx1.Rtf = model.RemarkRtf
    End Sub
    
    ''' <summary>
    ''' The first box, the original amount, is not copied back.
    ''' </summary>
    Private Sub SetCtrlToModel()
        _model.TianJiaRiQi = BsTextBox2.Text
        _model.FaShengRiQi = BsTextBox3.Text
        _model.XiangMuMingCheng = BsTextBox4.Text
        _model.LeiXing = BsTextBox5.Text
        _model.Amount = BsTextBox6.Text
        _model.RemarkRtf = RichTextBoxEx1.Rtf
    End Sub
    
    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        ' Setting DialogResult closes a modal dialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        
    End Sub
    
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Runs off the UI thread, so it only swaps _model and touches no control.
        _model = ExpenseDataAccess.FindRecordById(CInt(_model.Id))
        
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Any exception thrown in DoWork arrives here as e.Error.
        If e.Error IsNot Nothing Then
            Dim err As New CyteRo.MsgBoxErr("发生错误", e.Error.Message)
            err.ShowDialog()
            Me.DialogResult = System.Windows.Forms.DialogResult.No
            Return
        End If
        SetModelToCtrl(CType(_model, ExpenseReport))
        
    End Sub
End Class
End Namespace
