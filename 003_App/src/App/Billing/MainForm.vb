' Declares the designer half of a Windows Forms billing window: a context menu with receipt,
' details, modify and delete items, plus fields for a record store, two data tables and a map from
' integer keys to tree nodes. The constructor creates these objects before InitializeComponent,
' and Dispose releases the component container before the base form.
Option Explicit On
Namespace App.Billing
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private _components As Object
    Friend WithEvents _contextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _receiptMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _receiptRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _detailsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _modifyInfoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _deleteRecordMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private _progressForm As Object
    Private _dataStore As Object
    Private _resultAmount As Decimal
    Private _sourceTable As Object
    ''' <summary>
    ''' Created empty in the constructor, so lookups find nothing until entries are added.
    ''' </summary>
    Private _nodeMap As Dictionary(Of Integer, TreeNode)
    Private _detailTable As Object

    Public Sub New()
        ' These objects are created before InitializeComponent is called, so they are not Nothing
        ' when it runs.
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
            ' Skipped when disposing is False or when there is no component container.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' In Finally so the base form is still disposed if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
