Namespace ProgressUi
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressDialog
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BsLinePanel1 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BsButton1 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BsProgressBar1 = New CyteRo.BSProgressBar()
        Me.BsLinePanel1.SuspendLayout()
        Me.SuspendLayout()
        Me.BsLinePanel1.BackColor = System.Drawing.Color.White
        Me.BsLinePanel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1, Me.Label2, Me.BsProgressBar1, Me.Label3, Me.BsButton1})
        Me.BsLinePanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Size = New System.Drawing.Size(300, 28)
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(12, 34)
        Me.Label2.Size = New System.Drawing.Size(276, 20)
        Me.BsProgressBar1.Location = New System.Drawing.Point(12, 58)
        Me.BsProgressBar1.Size = New System.Drawing.Size(276, 16)
        Me.Label3.Location = New System.Drawing.Point(12, 82)
        Me.Label3.Size = New System.Drawing.Size(180, 24)
        Me.BsButton1.Location = New System.Drawing.Point(208, 80)
        Me.BsButton1.Size = New System.Drawing.Size(80, 28)
        Me.BsButton1.Text = "取消"
        Me.ClientSize = New System.Drawing.Size(300, 120)
        Me.Controls.Add(Me.BsLinePanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.BsLinePanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents BsLinePanel1 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BsProgressBar1 As CyteRo.BSProgressBar
End Class
End Namespace
