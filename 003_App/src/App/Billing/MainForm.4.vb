' Handles the context-menu actions of the billing grid: viewing details, editing, deleting and
' opening receipt views for the selected expense row. Each handler first rebuilds an ExpenseReport
' from the current grid row through BuildRecord, which maps column headers to report properties by
' reflection, and then mostly uses only its Id. The details, edit and receipt handlers reload the
' record with FindRecordByIdReflective before opening a dialog, while delete works from the
' grid-built report directly. Every handler swallows exceptions, so a failure anywhere ends the
' action with no message.
Imports CyteRo
Imports Expenses
Imports Localization

Namespace App.Billing
    Partial Class MainForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Builds a report from one grid row by matching each column's header text against the
        ''' field descriptors in the report's Records list. A descriptor matches when either of its
        ''' two name entries equals the header, and its property-name entry then chooses the
        ''' property to set.
        ''' </summary>
        Private Function BuildRecord(rowIndex As Integer) As ExpenseReport
            Dim report As ExpenseReport = New ExpenseReport()
            Try
                Dim lastColumn As Integer = BsDataGridView1.Columns.Count - 1
                For columnIndex As Integer = 0 To lastColumn
                    Dim columnName As String = BsDataGridView1.Columns(columnIndex).HeaderText
                    ' The descriptors come from the new report's own Records and are copied to an
                    ' array again on every column pass.
                    Dim fields As Hashtable() = report.Records.ToArray()
                    For fieldIndex As Integer = 0 To fields.Length - 1
                        Dim field As Hashtable = fields(fieldIndex)
                        ' Or evaluates both comparisons, so each descriptor must hold both name
                        ' entries. A missing entry makes ToString throw, which ends the whole
                        ' build.
                        If field(ResourceStrings.qjg(3310)).ToString() = columnName Or field(ResourceStrings.qjg(3318)).ToString() = columnName Then
                            Dim reportType As Type = GetType(ExpenseReport)
                            Dim fieldType As String = field(ResourceStrings.qjg(3326)).ToString()
                            ' The type entry picks the conversion: CInt, CDec or a date
                            ' round-trip. Any other tag assigns the raw cell value, so the
                            ' property must accept that value's type as it is.
                            If fieldType = ResourceStrings.qjg(3334) Then
                                reportType.GetProperty(field(ResourceStrings.qjg(3318)).ToString()).SetValue(report, CInt(BsDataGridView1.Rows(rowIndex).Cells(columnName).Value), Nothing)
                            ElseIf fieldType = ResourceStrings.qjg(3342) Then
                                reportType.GetProperty(field(ResourceStrings.qjg(3318)).ToString()).SetValue(report, CDec(BsDataGridView1.Rows(rowIndex).Cells(columnName).Value), Nothing)
                            ElseIf fieldType = ResourceStrings.qjg(3350) Then
                                ' The cell is converted to a date, formatted with the stored
                                ' pattern and parsed back, so the property receives only what that
                                ' pattern keeps of the value.
                                reportType.GetProperty(field(ResourceStrings.qjg(3318)).ToString()).SetValue(report, CDate(Format(CDate(BsDataGridView1.Rows(rowIndex).Cells(columnName).Value), ResourceStrings.qjg(1838))), Nothing)
                            Else
                                reportType.GetProperty(field(ResourceStrings.qjg(3318)).ToString()).SetValue(report, BsDataGridView1.Rows(rowIndex).Cells(columnName).Value, Nothing)
                            End If
                        End If
                    Next
                Next
            Catch ex As Exception
                ' On any failure the partly filled report is returned, so callers get unset
                ' properties, including an unset Id, for every column not yet reached.
                Return report
            End Try
            Return report
        End Function

        Private Sub OnDetailsClick(sender As Object, e As EventArgs) Handles _detailsMenuItem.Click
            Try
                Dim report As ExpenseReport = New ExpenseReport()
                ' Only the Id from the grid row is used. The dialog receives whatever
                ' FindRecordByIdReflective returns for that Id.
                report = BuildRecord(BsDataGridView1.CurrentCell.RowIndex)
                report = ExpenseTracker.ExpenseDataAccess.FindRecordByIdReflective(report.Id)
                ' A non-positive Id, whether it comes from the grid or from the lookup, leaves the
                ' dialog unopened.
                If report.Id > 0L Then
                    Dim entryForm As ExpenseEntryForms.ExpenseEntryForm = New ExpenseEntryForms.ExpenseEntryForm(report, False)
                    entryForm.ShowDialog()
                End If
            Catch ex As Exception
            End Try
        End Sub

        Private Sub OnDeleteRecordClick(sender As Object, e As EventArgs) Handles _deleteRecordMenuItem.Click
            Try
                Dim report As ExpenseReport = New ExpenseReport()
                ' Unlike the other handlers, delete does not reload the record, so the
                ' confirmation text uses XiangMuMingCheng as it was read from the grid row.
                report = BuildRecord(BsDataGridView1.CurrentCell.RowIndex)
                If report.Id > 0L Then
                    Dim confirmBox As MsgBoxGO = New MsgBoxGO(ResourceStrings.qjg(3424), ResourceStrings.qjg(3710) & report.XiangMuMingCheng & ResourceStrings.qjg(3724))
                    ' Any result other than OK, including closing the box, cancels the delete.
                    Dim confirmed As Boolean = confirmBox.ShowDialog() = DialogResult.OK
                    If confirmed Then
                        ' The grid row is removed only when DeleteRecord returns True for this Id.
                        Dim done As Boolean = ExpenseTracker.ExpenseDataAccess.DeleteRecord(report.Id)
                        If done Then
                            ' The row is located again through CurrentCell, so this relies on the
                            ' selection staying unchanged while the confirmation box was open.
                            BsDataGridView1.Rows.RemoveAt(BsDataGridView1.CurrentCell.RowIndex)
                            Dim okBox As MsgBoxOK = New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(3732))
                            okBox.ShowDialog()
                        Else
                            ' A False result keeps the row in the grid and shows an error box
                            ' instead.
                            Dim errorBox As MsgBoxErr = New MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(3744))
                            errorBox.ShowDialog()
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub

        Private Sub OnEditClick(sender As Object, e As EventArgs) Handles _modifyInfoMenuItem.Click
            Try
                Dim report As ExpenseReport = New ExpenseReport()
                report = BuildRecord(BsDataGridView1.CurrentCell.RowIndex)
                report = ExpenseTracker.ExpenseDataAccess.FindRecordByIdReflective(report.Id)
                If report.Id > 0L Then
                    ' This dialog type differs from the one the details handler opens, although
                    ' both receive the reloaded report and False.
                    Dim entryForm As ExpenseEntry.ExpenseEntryForm = New ExpenseEntry.ExpenseEntryForm(report, False)
                    If entryForm.ShowDialog() = DialogResult.OK Then
                        ' UpdateRow gets the same report instance that was handed to the dialog,
                        ' at the row that is still selected. A cancelled dialog leaves the grid
                        ' untouched.
                        UpdateRow(BsDataGridView1.CurrentCell.RowIndex, report)
                        Dim okBox As MsgBoxOK = New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(3756))
                        okBox.ShowDialog()
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub

        Private Sub OnReceiptClick(sender As Object, e As EventArgs) Handles _receiptMenuItem.Click
            Try
                Dim report As ExpenseReport = New ExpenseReport()
                report = BuildRecord(BsDataGridView1.CurrentCell.RowIndex)
                report = ExpenseTracker.ExpenseDataAccess.FindRecordByIdReflective(report.Id)
                If report.Id > 0L Then
                    Dim editDialog As ReceiptEntry.RecordEditDialog = New ReceiptEntry.RecordEditDialog(report, False)
                    If editDialog.ShowDialog() = DialogResult.OK Then
                        UpdateRow(BsDataGridView1.CurrentCell.RowIndex, report)
                        ' After the row is updated, a hub message carrying True is published, and
                        ' only then is the success box shown.
                        Messaging.AppContext.MessageHub.Publish(ResourceStrings.qjg(3454), True)
                        Dim okBox As MsgBoxOK = New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(3770))
                        okBox.ShowDialog()
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub

        Private Sub OnReceiptRecordsClick(sender As Object, e As EventArgs) Handles _receiptRecordMenuItem.Click
            Try
                Dim report As ExpenseReport = New ExpenseReport()
                report = BuildRecord(BsDataGridView1.CurrentCell.RowIndex)
                report = ExpenseTracker.ExpenseDataAccess.FindRecordByIdReflective(report.Id)
                If report.Id > 0L Then
                    ' The viewer is opened only for display, and nothing in the grid is refreshed
                    ' after it closes.
                    Dim viewer As DataGridForms.DataGridViewerForm = New DataGridForms.DataGridViewerForm(report, False)
                    viewer.ShowDialog()
                End If
            Catch ex As Exception
            End Try
        End Sub

    End Class
End Namespace
