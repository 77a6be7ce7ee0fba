Namespace App.Contacts
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContactEditForm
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

    Friend WithEvents BsLinePanel1 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents LoadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents BsLinePanel2 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsTextBox1 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox2 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox3 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox4 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox5 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox6 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox7 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
End Namespace
