Imports FibonacciPP

Public Class FibonacciPPTests

    ''' <summary>
    ''' Run reads the label right after the click. The expected values therefore rely on the start
    ''' click returning only once its result is in the label.
    ''' </summary>
    Private Function Run(ByVal f As FibonacciPPForm, ByVal n As Integer, ByVal threads As Integer, ByVal cycles As Integer) As String
        f.NumericUpDown1.Value = n
        f.NumericUpDown2.Value = threads
        f.NumericUpDown3.Value = cycles
        f.StartAsyncButton.PerformClick()
        Return f.ResultLabel1.Text
    End Function

    Private Function NewForm() As FibonacciPPForm
        Dim f As New FibonacciPPForm
        f.Show()
        Return f
    End Function

    <Fact>
    Sub OneAndFiveThreadsGiveTheSameValue()
        Dim f = NewForm()
        ' Fibonacci of 30 is 832040 whatever the thread count. The same form is reused for the
        ' second run.
        Assert.Equal("832040", Run(f, 30, 1, 2))
        Assert.Equal("2", f.ResultLabel3.Text)
        Assert.Equal(100, f.ProgressBar1.Value)
        Assert.Equal("832040", Run(f, 30, 5, 2))
        Assert.Equal("End Async", f.CancelAsyncButton.Text)
        Assert.True(f.StartAsyncButton.Visible And f.NumericUpDown1.Enabled)
        f.Close()
    End Sub

    <Fact>
    Sub ChangingTheThreadCountStartsAndEndsWorkers()
        Dim f = NewForm()
        ' Workers stay busy after a run ends. With 3 threads backgroundWorker2 runs and
        ' backgroundWorker3 does not, 1 thread lets workers 1 and 2 finish, and 4 threads bring
        ' backgroundWorker3 in. The inputs 21, 25 and 26 give 10946, 75025 and 121393.
        Assert.Equal("10946", Run(f, 21, 3, 1))
        Assert.True(f.backgroundWorker2.IsBusy)
        Assert.False(f.backgroundWorker3.IsBusy)
        Assert.Equal("75025", Run(f, 25, 1, 1))
        Assert.True(WaitFor(Function() Not f.backgroundWorker1.IsBusy And Not f.backgroundWorker2.IsBusy))
        Assert.Equal("121393", Run(f, 26, 4, 1))
        Assert.True(f.backgroundWorker3.IsBusy)
        f.Close()
    End Sub

    <Fact>
    Sub CancelBeforeTheFirstCycleShowsCancelled()
        Dim f = NewForm()
        ' The cancel click is queued on the form's message loop, so it runs during the start click
        ' that follows, before the first cycle for n = 40 is done. After it, np must read 1 and a
        ' later run with n = 30 must still give 832040.
        f.BeginInvoke(New MethodInvoker(Sub() f.CancelAsyncButton.PerformClick()))
        Run(f, 40, 2, 3)
        Assert.Equal("Cancelled", f.ResultLabel1.Text)
        Assert.Equal("Cancelled", f.ResultLabel2.Text)
        Assert.Equal("End Async", f.CancelAsyncButton.Text)
        Assert.Equal(1, f.np)
        Assert.True(WaitFor(Function() Not f.backgroundWorker1.IsBusy))
        Assert.Equal("832040", Run(f, 30, 2, 1))
        f.Close()
    End Sub

    <Fact>
    Sub SmallInputIsRaisedToNine()
        Dim f = NewForm()
        ' n = 3 is raised to 9, and Fibonacci of 9 is 34. The box itself reads 9 afterwards.
        Assert.Equal("34", Run(f, 3, 5, 1))
        Assert.Equal(9D, f.NumericUpDown1.Value)
        Assert.Throws(Of ArgumentException)(Function() f.ComputeFibonacci(92))
        f.Close()
    End Sub
End Class
