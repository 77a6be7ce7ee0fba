Namespace App.Export
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportForm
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BsButton2 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton3 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton6 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton7 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BsLinePanel1 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsLinePanel2 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsLinePanel3 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsDataGridView1 As CyteRo.BRARORIA.CustomDataGridView.BSDataGridView
    Friend WithEvents BsTextBox4 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox9 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BsCheckBox1 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 查看ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 全选ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 反选ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除选中项ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BsRadioButton2 As CyteRo.BRARORIA.CustomRadioButton.BSRadioButton
    Friend WithEvents BsRadioButton1 As CyteRo.BRARORIA.CustomRadioButton.BSRadioButton
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents BsButton4 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
End Class
End Namespace
