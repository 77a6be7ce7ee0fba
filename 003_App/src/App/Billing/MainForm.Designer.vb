Imports System.ComponentModel
Namespace App.Billing
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents _recordWorker As BackgroundWorker
    Friend WithEvents BsCollapsibleSplitter1 As CyteRo.BS_CollapsibleSplitter.BSCollapsibleSplitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BsButton2 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsTextBox3 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents TreeView1 As TreeView
    Friend WithEvents _loadWorker As BackgroundWorker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BsCheckBox2 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents BsCheckBox1 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As DateTimePicker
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
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents BsDataGridView1 As CyteRo.BRARORIA.CustomDataGridView.BSDataGridView
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
End Class
End Namespace
