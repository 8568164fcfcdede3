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

    ' A step that is done once the count has grown by more than 10 since the step first ran.
    Function Moved(ByVal count As Func(Of Integer)) As Func(Of Boolean)
        Dim s0 = -1
        Return Function()
                   If s0 < 0 Then s0 = count()
                   Return count() > s0 + 10
               End Function
    End Function

    ' A step that runs the action once.
    Function Act(ByVal action As Action) As Func(Of Boolean)
        Return Function()
                   action()
                   Return True
               End Function
    End Function

    ' Runs the action once from a timer as soon as the condition holds, while a job pumps
    ' messages. Dispose the timer when the job is done.
    Function DoWhen(ByVal action As Action, ByVal condition As Func(Of Boolean)) As Timer
        Dim t As New Timer With {.Interval = 1}
        AddHandler t.Tick, Sub()
                               If Not condition() Then Return
                               t.Stop()
                               action()
                           End Sub
        t.Start()
        Return t
    End Function

    ' Calls a control's protected event raiser, such as OnClick or OnMouseDown.
    Sub Raise(ByVal target As Control, ByVal raiser As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(raiser, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ' Reads a private field or WithEvents property of a form, for controls the form makes in code.
    Function Member(ByVal owner As Object, ByVal name As String) As Object
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim p = owner.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(owner)
        Return owner.GetType().GetField(name, flags).GetValue(owner)
    End Function

    ' Sums the colours of an image's top-left square, weighted by column.
    Function Checksum(ByVal image As Bitmap, ByVal size As Integer) As Long
        Dim sum As Long = 0
        For y = 0 To size - 1
            For x = 0 To size - 1
                sum += (image.GetPixel(x, y).ToArgb() And &HFFFFFF) * (x + 1)
            Next
        Next
        Return sum
    End Function
End Module
