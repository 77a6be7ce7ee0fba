Friend Module ModalDialogs
    ' Runs action while a timer answers the modal dialog that it opens: notes the dialog's type, then closes it.
    Function Answer(action As Action) As Type
        Dim seen As Type = Nothing
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then
                                       t.Stop()
                                       seen = f.GetType()
                                       f.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        action()
        t.Stop()
        Return seen
    End Function
End Module
