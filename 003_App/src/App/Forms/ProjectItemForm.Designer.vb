Namespace App.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectItemForm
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
        Me.BsLinePanel1 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BsTextBox2 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BsTextBox3 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.BsLinePanel2 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.BsButton5 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton1 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BsLinePanel1.SuspendLayout()
        Me.BsLinePanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BsLinePanel1
        '
        Me.BsLinePanel1.Controls.Add(Me.Label2)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox2)
        Me.BsLinePanel1.Controls.Add(Me.Label3)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox3)
        Me.BsLinePanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsLinePanel1.Name = "BsLinePanel1"
        Me.BsLinePanel1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 28)
        Me.Label2.Text = "名称"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BsTextBox2
        '
        Me.BsTextBox2.Location = New System.Drawing.Point(88, 20)
        Me.BsTextBox2.Name = "BsTextBox2"
        Me.BsTextBox2.Size = New System.Drawing.Size(260, 28)
        Me.BsTextBox2.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 28)
        Me.Label3.Text = "备注"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BsTextBox3
        '
        Me.BsTextBox3.Location = New System.Drawing.Point(88, 58)
        Me.BsTextBox3.Name = "BsTextBox3"
        Me.BsTextBox3.Size = New System.Drawing.Size(260, 28)
        Me.BsTextBox3.TabIndex = 1
        '
        'BsLinePanel2
        '
        Me.BsLinePanel2.Controls.Add(Me.BsButton5)
        Me.BsLinePanel2.Controls.Add(Me.BsButton1)
        Me.BsLinePanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BsLinePanel2.Name = "BsLinePanel2"
        Me.BsLinePanel2.Size = New System.Drawing.Size(370, 52)
        Me.BsLinePanel2.TabIndex = 1
        '
        'BsButton5
        '
        Me.BsButton5.Location = New System.Drawing.Point(142, 10)
        Me.BsButton5.Name = "BsButton5"
        Me.BsButton5.Size = New System.Drawing.Size(100, 33)
        Me.BsButton5.TabIndex = 0
        Me.BsButton5.Text = "保存(&S)"
        '
        'BsButton1
        '
        Me.BsButton1.Location = New System.Drawing.Point(248, 10)
        Me.BsButton1.Name = "BsButton1"
        Me.BsButton1.Size = New System.Drawing.Size(100, 33)
        Me.BsButton1.TabIndex = 1
        Me.BsButton1.Text = "取消(&C)"
        '
        'ProjectItemForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(370, 168)
        Me.Controls.Add(Me.BsLinePanel1)
        Me.Controls.Add(Me.BsLinePanel2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProjectItemForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "修改"
        Me.BsLinePanel1.ResumeLayout(False)
        Me.BsLinePanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BsLinePanel1 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BsLinePanel2 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsTextBox2 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox3 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BsButton5 As CyteRo.BRARORIA.CustomButton.BSButton
End Class
End Namespace
