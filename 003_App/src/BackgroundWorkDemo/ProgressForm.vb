Namespace BackgroundWorkDemo
    ''' <summary>
    ''' 启动页：在后台完成程序的启动工作（读取本机的机器码，填入 RegistryConfig.Names），
    ''' 同时显示进度，完成后由主窗体打开记账页。
    ''' </summary>
    Friend Class ProgressForm

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub ProgressForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            ' Runs DoWork on a pool thread once the form has loaded, so the form keeps drawing
            ' while the hashes are read; calling it again while the worker is busy would throw.
            BackgroundWorker1.RunWorkerAsync()
        End Sub

        Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
            Try
                ' Without the hardware library or WMI the fingerprint can't be read, and Names stays empty.
                Configuration.RegistryConfig.Names.AddRange(Hardware.HardwareFingerprint.ComputeHashes())
            Catch ex As Exception
            End Try
            ' Reached whether or not the hashes were read, because the empty Catch takes every
            ' exception; ReportProgress throws unless WorkerReportsProgress is set.
            BackgroundWorker1.ReportProgress(100)
        End Sub

        Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
            BsProgressBar1.Value = e.ProgressPercentage
        End Sub

        Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
            ' Runs on the UI thread after DoWork ends. The form's top-level control must be a
            ' TabDemoForm.
            CType(Me.TopLevelControl, TabDemo.TabDemoForm).AddSettingsPage()
        End Sub
    End Class
End Namespace
