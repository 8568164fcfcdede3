Imports Fibonacci

''' <summary>
''' StartRun returns once the start click is handled, and the run goes on after that. Each caller
''' therefore waits on its own condition before it reads labels, and the cancel test can click
''' straight after the start.
''' </summary>
Public Class FibonacciTests

    Private Function StartRun(ByVal n As Integer, ByVal cycles As Integer) As FibonacciForm
        Dim f As New FibonacciForm
        f.Show()
        f.NumericUpDown1.Value = n
        f.NumericUpDown2.Value = cycles
        f.StartAsyncButton.PerformClick()
        Return f
    End Function

    <Fact>
    Sub ComputeShowsLastCycleAndEnablesInputs()
        ' Fibonacci of 20 is 6765. With 2 cycles, once Start is enabled again the cycle label must
        ' read 2, the bar must be full and both inputs must be enabled.
        Dim f = StartRun(20, 2)
        Assert.True(WaitFor(Function() f.StartAsyncButton.Enabled))
        Assert.Equal("6765", f.ResultLabel1.Text.Trim())
        Assert.Equal("2", f.ResultLabel3.Text)
        Assert.Equal(100, f.ProgressBar1.Value)
        Assert.True(f.NumericUpDown1.Enabled And f.NumericUpDown2.Enabled)
        Assert.Equal("End Async", f.CancelAsyncButton.Text)
        f.Close()
    End Sub

    ' Runs progress reports at once on the worker, as a UI thread that is idle when the
    ' report arrives does: the report must not come before the cycle's values are stored.
    Private Class InlineContext
        Inherits Threading.SynchronizationContext
        Public Overrides Sub Post(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
            d(state)
        End Sub
    End Class

    <Fact>
    Sub LastCycleReachesTheLabelsWhenReportsRunAtOnce()
        Dim f As New FibonacciForm
        f.Show()
        f.NumericUpDown1.Value = 1
        ' The BackgroundWorker takes the synchronization context that is current when it starts.
        ' Swapping it only around the click makes every report run inline on the worker. The
        ' form's own context is put back straight after, so later UI work is unaffected.
        Dim ui = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New InlineContext)
        f.StartAsyncButton.PerformClick()
        Threading.SynchronizationContext.SetSynchronizationContext(ui)
        Assert.True(WaitFor(Function() f.StartAsyncButton.Enabled))
        ' n = 1 gives 1. This holds only if the report for the last cycle reads values that were
        ' already stored.
        Assert.Equal("1", f.ResultLabel1.Text.Trim())
        f.Close()
    End Sub

    <Fact>
    Sub CancelBeforeAnyCycleShowsCanceled()
        ' The cancel click comes right after the start with n = 40, before any cycle can finish.
        ' The result label must read Canceled and the cycle count must stay 0.
        Dim f = StartRun(40, 3)
        f.CancelAsyncButton.PerformClick()
        Assert.True(WaitFor(Function() Not f.BackgroundWorker1.IsBusy))
        Pump(0.2)
        Assert.Equal("Canceled", f.ResultLabel1.Text)
        Assert.Equal("0", f.ResultLabel3.Text)
        Assert.True(f.StartAsyncButton.Enabled)
        Assert.Equal("End Async", f.CancelAsyncButton.Text)
        f.Close()
    End Sub

    <Fact>
    Sub CancelAfterACycleKeepsItsValues()
        Dim f = StartRun(30, 50)
        ' Seeing cycle 1 means one result is stored. After the cancel, that result (Fibonacci of
        ' 30 = 832040) must stay on the label, and the count must not reach 50.
        Assert.True(WaitFor(Function() f.ResultLabel3.Text = "1"))
        f.CancelAsyncButton.PerformClick()
        Assert.True(WaitFor(Function() Not f.BackgroundWorker1.IsBusy))
        Pump(0.2)
        Assert.Equal("832040", f.ResultLabel1.Text.Trim())
        Assert.NotEqual("50", f.ResultLabel3.Text)
        f.Close()
    End Sub

    <Fact>
    Sub ComputeRejectsOutOfRangeArgument()
        Dim f As New FibonacciForm
        ' 92 lies above the accepted range and -1 lies below it, and both must throw
        ' ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() f.ComputeFibonacci(92, Nothing, Nothing))
        Assert.Throws(Of ArgumentException)(Function() f.ComputeFibonacci(-1, Nothing, Nothing))
    End Sub
End Class
