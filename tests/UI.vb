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
End Module
