Friend Module Modal
    ''' <summary>
    ''' Calls show, which opens a modal form, and runs steps on that form from a timer once it is
    ''' open. Steps close the form; a failure in them closes it too and is thrown after show.
    ''' </summary>
    Sub WhileOpen(ByVal show As Action, ByVal steps As Action(Of Form))
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                If Application.OpenForms.Count = 0 Then Exit Sub
                timer.Stop()
                Dim form As Form = Application.OpenForms(0)
                Try
                    steps(form)
                Catch ex As Exception
                    failure = ex
                    form.Close()
                End Try
            End Sub
        timer.Start()
        show()
        timer.Dispose()
        If failure IsNot Nothing Then Throw failure
    End Sub
End Module
