Namespace App.Launcher
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartupForm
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BsButton1 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Label2, Me.Label3, Me.Label4})
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Size = New System.Drawing.Size(360, 150)
        Me.Label1.Font = New System.Drawing.Font("微软雅黑", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(20, 15)
        Me.Label1.Size = New System.Drawing.Size(320, 32)
        Me.Label1.Text = My.Application.Info.Title
        Me.Label2.Location = New System.Drawing.Point(20, 55)
        Me.Label2.Size = New System.Drawing.Size(320, 22)
        Me.Label2.Text = My.Application.Info.Version.ToString()
        Me.Label3.Location = New System.Drawing.Point(20, 82)
        Me.Label3.Size = New System.Drawing.Size(320, 22)
        Me.Label3.Text = My.Application.Info.Copyright
        Me.Label4.Location = New System.Drawing.Point(20, 109)
        Me.Label4.Size = New System.Drawing.Size(320, 22)
        Me.Label4.Text = My.Application.Info.Description
        Me.BsButton1.Location = New System.Drawing.Point(250, 162)
        Me.BsButton1.Size = New System.Drawing.Size(90, 30)
        Me.BsButton1.Text = "确定(&Q)"
        Me.AcceptButton = Me.BsButton1
        Me.ClientSize = New System.Drawing.Size(360, 205)
        Me.Controls.Add(Me.BsButton1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = My.Application.Info.Title
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
End Namespace
