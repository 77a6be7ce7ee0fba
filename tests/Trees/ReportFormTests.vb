Imports CommonTools

''' <summary>
''' The two reports. Their item lists and sums rest on hidden SQL here, so a run ends with both
''' trees empty; what is checked is the date range the run covers and the busy form around it.
''' </summary>
Public Class ReportFormTests
    Private Shared Function Picker(f As Form, name As String) As DateTimePicker
        ' The picker is found by its designer property name through FormDriver's reflection.
        Return Part(Of DateTimePicker)(f, name)
    End Function

    Private Shared Function BusyFormShown() As Boolean
        ' Any visible ProgressForm among the open forms counts as the busy form being up.
        Return Application.OpenForms.OfType(Of ProgressDialogs.ProgressForm).Any(Function(p) p.Visible)
    End Function

    ''' <summary>
    ''' The theory runs once for each of the two report form types.
    ''' </summary>
    <Theory, InlineData(GetType(ReportForms.ReportForm)), InlineData(GetType(Reporting.ReportForm))>
    Public Sub Open_CoversTheWholeOfTodayAndClosesTheBusyForm(formType As Type)
        Using f = CType(Activator.CreateInstance(formType), Form)
            ' ShowAndLoad returns the error the load ended with, and the load is expected to end
            ' with one.
            Assert.NotNull(ShowAndLoad(f))
            Assert.Equal(Today, Picker(f, "DateTimePicker1").Value)
            ' The end of the range is midnight tomorrow minus one second, e.g. 23:59:59 today.
            Assert.Equal(Today.AddDays(1).AddSeconds(-1), Picker(f, "DateTimePicker2").Value)
            Assert.Empty(Part(Of TreeListView)(f, "TreeListView1").Nodes)
            Assert.Empty(Part(Of TreeListView)(f, "TreeListView2").Nodes)
            Assert.False(BusyFormShown())
        End Using
    End Sub

    <Theory, InlineData(GetType(ReportForms.ReportForm)), InlineData(GetType(Reporting.ReportForm))>
    Public Sub Query_RunsAgainOverTheChosenRange(formType As Type)
        Using f = CType(Activator.CreateInstance(formType), Form)
            ShowAndLoad(f)
            Dim from As New Date(2024, 3, 1)
            Picker(f, "DateTimePicker1").Value = from
            ' The planted node shows that the click clears the tree before the new run starts.
            Part(Of TreeListView)(f, "TreeListView1").Nodes.Add(New Node("old", "1"))
            Dim worker = Part(Of ComponentModel.BackgroundWorker)(f, "BackgroundWorker1")
            Part(Of CyteRo.BRARORIA.CustomButton.BSButton)(f, "BsButton1").PerformClick()
            ' Right after the click the worker is still busy, so the query runs in the background.
            Assert.True(worker.IsBusy)
            Assert.Empty(Part(Of TreeListView)(f, "TreeListView1").Nodes)
            ' Pumps for up to ten seconds, until the worker has finished and no busy form is
            ' visible.
            PumpUntil(Function() Not worker.IsBusy AndAlso Not BusyFormShown())
            ' The chosen start date survives the run instead of being reset to today.
            Assert.Equal(from, Picker(f, "DateTimePicker1").Value)
            Assert.False(BusyFormShown())
        End Using
    End Sub
End Class
