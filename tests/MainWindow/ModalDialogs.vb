Friend Module ModalDialogs
    ' Runs action while a timer answers the modal dialog that it opens: closes it, then disposes it and returns its type.
    Function Answer(action As Action) As Type
        Dim seen As Form = Nothing
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then
                                       t.Stop()
                                       seen = f
                                       f.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
        If seen Is Nothing Then Return Nothing
        seen.Dispose()
        Return seen.GetType()
    End Function
End Module
