' Handles the context-menu commands for the form's grid, rebuilding an expense record from the
' selected row and opening a form for that record. BuildRecord copies each cell into a fresh
' Expenses.ExpenseReport by reflection, matching column headers against the field descriptions
' from ProjectData.ProjectRecord.ToHashtableArray. Most handlers then reload the record through
' ExpenseDataAccess.FindRecordByIdReflective by its Id and act only when that Id is above zero.
' Every handler swallows all exceptions, so a failure such as a missing current cell ends the
' action without a message.
Namespace PaymentRecords
    Partial Friend Class BsSettingsForm
        Inherits Form

        ''' <summary>
        ''' Fills a new ExpenseReport from one grid row. For each column, it finds the field
        ''' descriptions whose two identifying entries match the header text, converts the cell
        ''' value by the field's declared kind, and assigns it to the property named by the
        ''' description. If any step throws, the record is returned with only the properties set
        ''' before the failure.
        ''' </summary>
        Private Function BuildRecord(ByVal rowIndex As Integer) As Expenses.ExpenseReport

            Dim db As New Expenses.ExpenseReport

            Try
                ' Columns are walked by index, from 0 to Count - 1; a grid with no columns returns
                ' an empty record.
                Dim LastNum As Integer = BsDataGridView1.Columns.Count - 1

                Dim DateTimeS As String

                Dim HTs() As Hashtable

                Dim HT As Hashtable

                Dim Eval As Boolean

                Dim TypeMy As Type

                Dim STypeStr As String

                For i1 As Integer = 0 To LastNum
                    DateTimeS = CStr(BsDataGridView1.Columns(i1).HeaderText)

                    ' The descriptions come from the new record's Records and are rebuilt once for
                    ' each column, so every column is checked against the full list.
                    HTs = CType(ProjectData.ProjectRecord.ToHashtableArray(db.Records), Hashtable())

                    For I As Integer = 0 To HTs.Length - 1
                        HT = HTs(I)

                        ' A header matches on either entry, but the property written is always the
                        ' one named by the second entry. A header equal to the first entry
                        ' therefore still sets the property named by the second.
                        Eval = HT(Localization.ResourceStrings.GetString(3310)).ToString() = DateTimeS Or HT(Localization.ResourceStrings.GetString(3318)).ToString() = DateTimeS

                        If Eval Then
                            TypeMy = GetType(Expenses.ExpenseReport)

                            ' The declared kind picks the conversion. An integer kind uses CInt,
                            ' so a cell holding "7" becomes 7. A decimal kind uses CDec, so
                            ' "12.50" becomes 12.5D. Any other unmatched kind assigns the raw cell
                            ' object.
                            STypeStr = HT(Localization.ResourceStrings.GetString(3326)).ToString()

                            If STypeStr = Localization.ResourceStrings.GetString(3334) Then
                                ' The cell is looked up by the header text used as the column
                                ' name. A value that cannot convert throws and ends the whole
                                ' build early.
                                TypeMy.GetProperty(HT(Localization.ResourceStrings.GetString(3318)).ToString()).SetValue(db, CInt(BsDataGridView1.Rows(rowIndex).Cells(DateTimeS).Value), Nothing)

                            ElseIf STypeStr = Localization.ResourceStrings.GetString(3342) Then
                                TypeMy.GetProperty(HT(Localization.ResourceStrings.GetString(3318)).ToString()).SetValue(db, CDec(BsDataGridView1.Rows(rowIndex).Cells(DateTimeS).Value), Nothing)

                            ElseIf STypeStr = Localization.ResourceStrings.GetString(3350) Then
                                ' Date cells are parsed, formatted and parsed back into a date
                                ' before they are assigned.
                                TypeMy.GetProperty(HT(Localization.ResourceStrings.GetString(3318)).ToString()).SetValue(db, CDate(Format(CDate(BsDataGridView1.Rows(rowIndex).Cells(DateTimeS).Value), Localization.ResourceStrings.GetString(1838))), Nothing)

                            Else
                                ' If the name from the description matches no public property,
                                ' GetProperty returns Nothing and the call throws into the catch
                                ' below.
                                TypeMy.GetProperty(HT(Localization.ResourceStrings.GetString(3318)).ToString()).SetValue(db, BsDataGridView1.Rows(rowIndex).Cells(DateTimeS).Value, Nothing)

                            End If
                        End If
                    Next
                Next

                Return db

            Catch ex As Exception

            End Try

            ' Reached only after an exception; the partly filled record goes back to the caller
            ' instead of Nothing.
            Return db

        End Function

        Private Sub OnDetailsClick(ByVal d As Object, ByVal e As EventArgs) Handles 详细信息ToolStripMenuItem.Click

            Try

                '读取表格数据源

                Dim hs As New Expenses.ExpenseReport

                ' With no current cell, CurrentCell is Nothing. The throw is swallowed and no form
                ' opens.
                hs = BuildRecord(BsDataGridView1.CurrentCell.RowIndex)

                ' Only the Id of the rebuilt row is used; the shown form gets the record as
                ' stored. If the lookup returns Nothing, reading Id throws and the handler quietly
                ' stops.
                hs = CType(ExpenseTracker.ExpenseDataAccess.FindRecordByIdReflective(hs.Id), Expenses.ExpenseReport)

                ' Records whose Id is zero or negative are treated as not found.
                Dim Bool As Boolean = hs.Id > 0L

                If Bool Then
                    Dim By As New ExpenseEntryForms.ExpenseEntryForm(hs, False)
                    By.ShowDialog()
                End If

            Catch ex As Exception

            End Try

        End Sub

        Private Sub OnDeleteRecordClick(ByVal d As Object, ByVal e As EventArgs) Handles 删除记录ToolStripMenuItem.Click

            Try

                '读取表格数据源

                Dim hs As New Expenses.ExpenseReport

                ' Deletion skips the reload and trusts the Id read from the grid row.
                hs = BuildRecord(BsDataGridView1.CurrentCell.RowIndex)

                Dim Bool As Boolean = hs.Id > 0L

                If Bool Then
                    ' The confirmation text places the row's XiangMuMingCheng between two resource
                    ' strings.
                    Dim By As New CyteRo.MsgBoxGO(Localization.ResourceStrings.GetString(3424), CStr(ProjectData.ProjectRecord.ConcatThree(Localization.ResourceStrings.GetString(3710), hs.XiangMuMingCheng, Localization.ResourceStrings.GetString(3724))))

                    If By.ShowDialog() = DialogResult.OK Then

                        ' The row is removed only when DeleteRecord returns True for the id. The
                        ' current cell is read again after the confirmation closes.
                        If ExpenseTracker.ExpenseDataAccess.DeleteRecord(hs.Id) Then
                            ' The grid row goes only after the store reports success, so the grid
                            ' and the store stay in step when deletion fails.
                            BsDataGridView1.Rows.RemoveAt(BsDataGridView1.CurrentCell.RowIndex)

                            Dim amg As New CyteRo.MsgBoxOK(Localization.ResourceStrings.GetString(3462), Localization.ResourceStrings.GetString(3732))
                            amg.ShowDialog()
                        Else
                            Dim err As New CyteRo.MsgBoxErr(Localization.ResourceStrings.GetString(1880), Localization.ResourceStrings.GetString(3744))
                            err.ShowDialog()
                        End If

                    End If
                End If

            Catch ex As Exception

            End Try

        End Sub

        Private Sub OnEditClick(ByVal d As Object, ByVal e As EventArgs) Handles 修改信息ToolStripMenuItem.Click

            Try

                '读取表格数据源

                Dim hs As New Expenses.ExpenseReport

                hs = BuildRecord(BsDataGridView1.CurrentCell.RowIndex)

                hs = CType(ExpenseTracker.ExpenseDataAccess.FindRecordByIdReflective(hs.Id), Expenses.ExpenseReport)

                Dim Bool As Boolean = hs.Id > 0L

                If Bool Then
                    Dim By As New ExpenseEntry.ExpenseEntryForm(hs, False)

                    If By.ShowDialog() = DialogResult.OK Then
                        ' After the dialog returns OK, the current row index and the record handed
                        ' to the form are passed to CheckRecordFields.
                        CheckRecordFields(BsDataGridView1.CurrentCell.RowIndex, hs)

                        Dim amg As New CyteRo.MsgBoxOK(Localization.ResourceStrings.GetString(3462), Localization.ResourceStrings.GetString(3756))
                        amg.ShowDialog()
                    End If
                End If

            Catch ex As Exception

            End Try

        End Sub

        Private Sub OnReceiptClick(ByVal d As Object, ByVal e As EventArgs) Handles 收款ToolStripMenuItem.Click

            Try

                '读取表格数据源

                Dim hs As New Expenses.ExpenseReport

                hs = BuildRecord(BsDataGridView1.CurrentCell.RowIndex)

                hs = CType(ExpenseTracker.ExpenseDataAccess.FindRecordByIdReflective(hs.Id), Expenses.ExpenseReport)

                Dim Bool As Boolean = hs.Id > 0L

                If Bool Then
                    Dim By As New Vouchers.VoucherEditForm(hs, False)

                    If By.ShowDialog() = DialogResult.OK Then
                        CheckRecordFields(BsDataGridView1.CurrentCell.RowIndex, hs)

                        ' Publishes a True flag on the message hub under a resource key after a
                        ' receipt is confirmed, so listeners can react. This runs before the
                        ' success message is shown.
                        Messaging.AppContext.MessageHub.Publish(Localization.ResourceStrings.GetString(3454), True)

                        Dim amg As New CyteRo.MsgBoxOK(Localization.ResourceStrings.GetString(3462), Localization.ResourceStrings.GetString(14842))
                        amg.ShowDialog()
                    End If
                End If

            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Opens a viewer for the record's receipt entries. Like the details command, it does
        ''' nothing once the viewer closes.
        ''' </summary>
        Private Sub OnReceiptRecordsClick(ByVal d As Object, ByVal e As EventArgs) Handles 收款记录ToolStripMenuItem.Click

            Try

                '读取表格数据源

                Dim hs As New Expenses.ExpenseReport

                hs = BuildRecord(BsDataGridView1.CurrentCell.RowIndex)

                hs = CType(ExpenseTracker.ExpenseDataAccess.FindRecordByIdReflective(hs.Id), Expenses.ExpenseReport)

                Dim Bool As Boolean = hs.Id > 0L

                If Bool Then
                    Dim By As New DataGridForms.DataGridViewerForm(hs, False)
                    By.ShowDialog()
                End If

            Catch ex As Exception

            End Try

        End Sub

    End Class
End Namespace
