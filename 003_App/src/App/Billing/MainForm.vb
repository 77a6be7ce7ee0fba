Option Explicit On
Namespace App.Billing
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays Nothing unless assigned, which is why Dispose checks it before use.
    ''' </summary>
    Private _components As Object
    Friend WithEvents _contextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _receiptMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _receiptRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _detailsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _modifyInfoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _deleteRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _splitter As CyteRo.BS_CollapsibleSplitter.BSCollapsibleSplitter
    Friend WithEvents _topPanel As System.Windows.Forms.Panel
    Friend WithEvents _saveButton As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents _amountTextBox As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents _recordTree As System.Windows.Forms.TreeView
    Friend WithEvents _leftPanel As System.Windows.Forms.Panel
    Friend WithEvents _tabControl As System.Windows.Forms.TabControl
    Friend WithEvents _recordTab As System.Windows.Forms.TabPage
    Friend WithEvents _bottomPanel As System.Windows.Forms.Panel
    Friend WithEvents _secondCheckBox As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents _firstCheckBox As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents _label6 As System.Windows.Forms.Label
    Friend WithEvents _datePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents _firstButton As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents _notesTextBox As CyteRo.RichTextBoxEx
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _textBox4 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents _label4 As System.Windows.Forms.Label
    Friend WithEvents _label3 As System.Windows.Forms.Label
    Friend WithEvents _textBox2 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents _label2 As System.Windows.Forms.Label
    Friend WithEvents _textBox1 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents _label1 As System.Windows.Forms.Label
    Friend WithEvents _detailTab As System.Windows.Forms.TabPage
    Friend WithEvents _panel4 As System.Windows.Forms.Panel
    Friend WithEvents _panel7 As System.Windows.Forms.Panel
    Friend WithEvents _recordGrid As CyteRo.BRARORIA.CustomDataGridView.BSDataGridView
    Friend WithEvents _panel6 As System.Windows.Forms.Panel
    Friend WithEvents _applyBtn As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents _button5 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents _button4 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents _filterPanel As System.Windows.Forms.Panel
    Friend WithEvents _button3 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents _checkBox4 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents _checkBox3 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents _searchTextBox As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents _label9 As System.Windows.Forms.Label
    Friend WithEvents _datePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents _dateRangeLabel As System.Windows.Forms.Label
    Friend WithEvents _datePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents _checkBox5 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox

    Private _currentSelection As Object
    Private _dataStore As Object
    Private _resultAmount As Decimal
    Private _sourceTable As Object
    Private _nodeMap As Dictionary(Of Integer, TreeNode)
    Private _detailTable As Object

    ''' <summary>
    ''' The fields are filled before InitializeComponent, so anything that runs while the controls
    ''' are being set up finds them already created rather than Nothing.
    ''' </summary>
    Public Sub New()
        _dataStore = New ProjectExport.ProjectRecord
        _sourceTable = New DataTable
        _nodeMap = New Dictionary(Of Integer, TreeNode)
        _detailTable = New DataTable

        ' 此调用是设计器所必需的。
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, and managed objects must
            ' not be touched, so only the True path releases the components.
            If disposing AndAlso _components IsNot Nothing Then
                ' Because _components is typed Object, this Dispose call is late-bound and
                ' resolved at run time.
                _components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form always releases its own handle and controls, even
            ' if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
