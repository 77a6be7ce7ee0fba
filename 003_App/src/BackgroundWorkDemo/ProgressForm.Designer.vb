Namespace BackgroundWorkDemo
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class ProgressForm
        Inherits System.Windows.Forms.Form

        Friend WithEvents BsProgressBar1 As CyteRo.BSProgressBar
        Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.BsProgressBar1 = New CyteRo.BSProgressBar()
            Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
            Me.SuspendLayout()
            Me.BsProgressBar1.Anchor = System.Windows.Forms.AnchorStyles.None
            Me.BsProgressBar1.Location = New System.Drawing.Point(392, 340)
            Me.BsProgressBar1.Size = New System.Drawing.Size(400, 20)
            Me.BackgroundWorker1.WorkerReportsProgress = True
            Me.BackColor = System.Drawing.Color.White
            Me.ClientSize = New System.Drawing.Size(1184, 711)
            Me.Controls.Add(Me.BsProgressBar1)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.Name = "ProgressForm"
            Me.ResumeLayout(False)
        End Sub
    End Class
End Namespace
