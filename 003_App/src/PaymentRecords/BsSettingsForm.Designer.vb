Namespace PaymentRecords
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BsSettingsForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _resource IsNot Nothing Then
                _resource.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private _resource As Object

    Friend WithEvents BsCollapsibleSplitter1 As CyteRo.BS_CollapsibleSplitter.BSCollapsibleSplitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BsButton2 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsTextBox3 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents LoadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents RichTextBoxEx1 As CyteRo.RichTextBoxEx
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox4 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox2 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox1 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BsCheckBox2 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents BsCheckBox1 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents BsDataGridView1 As CyteRo.BRARORIA.CustomDataGridView.BSDataGridView
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents BsTextBox5 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents BsCheckBox3 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents BsCheckBox4 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents BsButton3 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton6 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton5 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton4 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 收款ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 详细信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 收款记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 修改信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BsCheckBox5 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox

    Private _currentSelection As Object
    Private _dataRecord As Object = New Projects.ProjectRecord()
    Private _totalAmount As Decimal
    Private _gridTable As Object = New System.Data.DataTable()
    Private _nodeIndex As System.Collections.Generic.Dictionary(Of Integer, System.Windows.Forms.TreeNode) = New System.Collections.Generic.Dictionary(Of Integer, System.Windows.Forms.TreeNode)()
    Private _dataSource As Object = New System.Data.DataTable()
End Class
End Namespace
