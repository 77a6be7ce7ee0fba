Namespace ProgressDialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BsRotationProgress1 = New CyteRo.BRARORIA.RotationProgress.BSRotationProgress()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BsRotationProgress1
        '
        Me.BsRotationProgress1.Active = False
        Me.BsRotationProgress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.BsRotationProgress1.Color = System.Drawing.Color.Red
        Me.BsRotationProgress1.InnerCircleRadius = 15
        Me.BsRotationProgress1.Location = New System.Drawing.Point(85, 15)
        Me.BsRotationProgress1.Name = "BsRotationProgress1"
        Me.BsRotationProgress1.NumberSpoke = 65
        Me.BsRotationProgress1.OuterCircleRadius = 18
        Me.BsRotationProgress1.RotationSpeed = 20
        Me.BsRotationProgress1.Size = New System.Drawing.Size(70, 50)
        Me.BsRotationProgress1.SpokeThickness = 5
        Me.BsRotationProgress1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.Location = New System.Drawing.Point(1, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(238, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "正在加载..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 90)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BsRotationProgress1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ProgressForm"
        Me.Opacity = 0
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "ProgressForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BsRotationProgress1 As CyteRo.BRARORIA.RotationProgress.BSRotationProgress
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
