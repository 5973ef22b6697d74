' Runs the tests one at a time (the forms share one display) and answers a modal dialog from a
' timer, as a user would.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Dialoghi

    ''' <summary>
    ''' When a form of type T opens, runs azione on it once.
    ''' </summary>
    Public Sub Rispondi(Of T As Form)(ByVal azione As Action(Of T))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault
                                   If f Is Nothing OrElse Not f.Visible Then Exit Sub
                                   timer.Stop()
                                   azione(f)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Closes every message box that opens until the timer it gives back is stopped (a question
    ''' closed counts as "not No").
    ''' </summary>
    Public Function ChiudiMessaggi() As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each m In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "MessageBoxForm").ToList
                                   m.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Public Sub Clicca(ByVal f As Form, ByVal nome As String)
        DirectCast(f.Controls.Find(nome, True)(0), Button).PerformClick()
    End Sub

End Module
