' Shared by every test project: drives a form's message loop while a job runs.
Module UI

    ' Pumps the message loop until the condition holds or the time runs out.
    Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 60) As Boolean
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > deadline Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return True
    End Function

    ' Pumps the message loop for the given time.
    Sub Pump(ByVal seconds As Double)
        WaitFor(Function() False, seconds)
    End Sub

    ' For a form whose run loop stays inside the Start click and serves messages with DoEvents:
    ' the steps run from a timer, each returning True when done. After the last one, or when the
    ' time runs out, finish ends the run. Returns whether every step was done.
    Function RunScript(ByVal start As Button, ByVal finish As Action, ByVal ParamArray steps() As Func(Of Boolean)) As Boolean
        Dim k = 0
        Dim deadline = DateTime.Now.AddSeconds(60)
        Dim t As New Timer With {.Interval = 20}
        AddHandler t.Tick, Sub()
                               If DateTime.Now < deadline AndAlso steps(k)() Then k += 1
                               If k < steps.Length AndAlso DateTime.Now < deadline Then Return
                               t.Stop()
                               finish()
                           End Sub
        t.Start()
        start.PerformClick()
        t.Dispose()
        Return k = steps.Length
    End Function
End Module
