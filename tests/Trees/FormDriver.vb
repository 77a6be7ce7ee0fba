Imports System.ComponentModel
Imports System.Reflection

''' <summary>Opens the program's forms in a test and runs their message loop.</summary>
Friend Module FormDriver
    ''' <summary>Runs the message loop until done() holds or ten seconds pass.</summary>
    Sub PumpUntil(done As Func(Of Boolean))
        Dim sw = Stopwatch.StartNew()
        While Not done() AndAlso sw.ElapsedMilliseconds < 10000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>A control (or component) that the form's Designer declares.</summary>
    Function Part(Of T)(f As Form, name As String) As T
        Return CType(f.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f), T)
    End Function

    ''' <summary>
    ''' Shows the form as the program does and waits for the load its worker runs; returns the
    ''' error that load ended with.
    ''' </summary>
    Function ShowAndLoad(f As Form) As Exception
        Dim worker = Part(Of BackgroundWorker)(f, "BackgroundWorker1")
        Dim result As Exception = Nothing
        Dim finished As Boolean = False
        AddHandler worker.RunWorkerCompleted, Sub(s, e)
                                                  result = e.Error
                                                  finished = True
                                              End Sub
        ' What a form's own code lets escape goes, as in the program, to the thread-exception
        ' path; here it is dropped so that the load can go on.
        Dim drop As Threading.ThreadExceptionEventHandler = Sub(s, e) Return
        AddHandler Application.ThreadException, drop
        Try
            ' A form shows the error its load ended with in a modal box, which is closed here.
            DialogsOpenedBy(Sub()
                                f.Show()
                                PumpUntil(Function() finished)
                            End Sub)
        Finally
            RemoveHandler Application.ThreadException, drop
        End Try
        Assert.True(finished, "the load did not finish")
        Return result
    End Function

    ''' <summary>Runs job and returns the modal forms it opened, each closed as soon as it shows.</summary>
    Function DialogsOpenedBy(job As Action) As List(Of Form)
        Dim seen As New List(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If d.Modal AndAlso d.Visible AndAlso Not seen.Contains(d) Then
                                           seen.Add(d)
                                           d.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            job()
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function
End Module
