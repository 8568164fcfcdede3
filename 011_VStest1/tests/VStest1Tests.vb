Imports VStest1

Public Class VStest1Tests

    Private ReadOnly f As New Form1

    Public Sub New()
        f.Show()
    End Sub

    ' Cancels the workers one by one, last started first, and waits until all have stopped.
    Private Sub CancelAll()
        ' Each cancel click lowers f.np, so the loop ends once every started worker has been asked
        ' to stop.
        While f.np > 0
            f.CancelAsyncButton.PerformClick()
        End While
        ' The cancel clicks only make the request; the workers are still busy until they see it,
        ' so this waits for all four to go idle.
        Assert.True(WaitFor(Function() Not (f.BackgroundWorkerpp1.IsBusy Or f.BackgroundWorkerpp2.IsBusy Or f.BackgroundWorkerpp3.IsBusy Or f.BackgroundWorkerpp4.IsBusy)))
    End Sub

    <Fact>
    Sub StartingWorkersShowsTheirRates()
        f.LoadT.Text = "2"
        f.StartAsyncButton.PerformClick()
        f.StartAsyncButton.PerformClick()
        ' Each start shows its worker's number in its own box, and nProcT shows how many are
        ' running.
        Assert.Equal("1 2 2", String.Join(" ", f.ProcTpp1.Text, f.ProcTpp2.Text, f.nProcT.Text))
        Assert.True(WaitFor(Function() Val(f.ResultLabelpp1.Text) > 0 And Val(f.ResultLabelpp2.Text) > 0 And Val(f.TotalL.Text) > 0 And Val(f.seccntT.Text) > 0))
        Assert.Equal(2, f.load1)
        CancelAll()
    End Sub

    <Fact>
    Sub CancelStopsTheLastStartedWorker()
        f.StartAsyncButton.PerformClick()
        f.StartAsyncButton.PerformClick()
        f.CancelAsyncButton.PerformClick()
        ' nProcT and ProcTpp2 change at once on the click, while the "Canceled!" label only
        ' appears once worker 2 has stopped.
        Assert.Equal("1", f.nProcT.Text)
        Assert.Equal(" ", f.ProcTpp2.Text)
        Assert.True(WaitFor(Function() f.ResultLabelpp2.Text = "Canceled!"))
        Assert.True(f.BackgroundWorkerpp1.IsBusy)
        CancelAll()
        Assert.Equal("Canceled!", f.ResultLabelpp1.Text)
    End Sub

    <Fact>
    Sub WorkerOneSetsTheOperandsOfTheLoad()
        f.StartAsyncButton.PerformClick()
        ' The value is 0.5 + 6.28, so waiting for it to pass 6 means worker 1 has written it.
        Assert.True(WaitFor(Function() f.x1(1, 3) IsNot Nothing AndAlso f.x1(1, 3) > 6))
        Assert.Equal(0.5 + 6.28, CDbl(f.x1(1, 3)), 6)
        CancelAll()
    End Sub

    <Fact>
    Sub UnreadableOrZeroLoadBecomesOne()
        ' Val("abc") is 0, so both entries take the same path and the load is raised to 1.
        For Each entry In {"0", "abc"}
            f.LoadT.Text = entry
            f.StartAsyncButton.PerformClick()
            Assert.Equal(1, f.load1)
            CancelAll()
        Next
    End Sub
End Class
