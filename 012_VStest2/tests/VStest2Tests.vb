Imports VStest2

Public Class VStest2Tests

    Private ReadOnly f As New Form1

    Public Sub New()
        f.Show()
    End Sub

    ' Cancels the slots one per round of worker 1, top first, and waits until all have stopped.
    Private Sub CancelAll()
        ' np only follows npreq once worker 1 acts on a request, so every click waits for the two
        ' to agree before the next one.
        Assert.True(WaitFor(Function() f.np = f.npreq))
        While f.npreq > 0
            f.CancelAsyncButton.PerformClick()
            Assert.True(WaitFor(Function() f.np = f.npreq))
        End While
        Assert.True(WaitFor(Function() Not (f.BackgroundWorkerpp1.IsBusy Or f.BackgroundWorkerpp2.IsBusy Or f.BackgroundWorkerpp3.IsBusy Or f.BackgroundWorkerpp4.IsBusy Or f.BackgroundWorkerpp5.IsBusy)))
    End Sub

    Private Function Monitor() As String
        f.MonitorButton.PerformClick()
        Return String.Join(" ", f.StateTpp1.Text, f.StateTpp2.Text, f.StateTpp3.Text, f.StateTpp4.Text, f.StateTpp5.Text)
    End Function

    <Fact>
    Sub StartingSlotsShowsTheirRates()
        f.loadT.Text = "2"
        f.StartAsyncButton.PerformClick()
        f.StartAsyncButton.PerformClick()
        Assert.Equal("1 2 2", String.Join(" ", f.ProcTpp1.Text, f.ProcTpp2.Text, f.NProcT.Text))
        ' np reaches 2 only after worker 1 has taken up both starts, later than the text boxes
        ' checked above.
        Assert.True(WaitFor(Function() f.np = 2 And Val(f.ResultLabelpp1.Text) > 0 And Val(f.ResultLabelpp2.Text) > 0 And Val(f.TPerfT.Text) > 0 And Val(f.seccntT.Text) > 0))
        Assert.Equal(2, f.loadd)
        ' x(1,3) is set to 0.5 + 6.28 by the time the rates show.
        Assert.Equal(0.5 + 6.28, CDbl(f.x(1, 3)), 6)
        CancelAll()
    End Sub

    <Fact>
    Sub CancelStopsTheTopSlot()
        For i = 1 To 3
            f.StartAsyncButton.PerformClick()
        Next
        Assert.True(WaitFor(Function() f.np = 3))
        f.CancelAsyncButton.PerformClick()
        ' NProcT and ProcTpp3 change on the click, but slot 3 stops later, and slot 2 must still
        ' be running afterwards.
        Assert.Equal("2", f.NProcT.Text)
        Assert.Equal(" ", f.ProcTpp3.Text)
        Assert.True(WaitFor(Function() f.ResultLabelpp3.Text = "Canceled!"))
        Assert.True(WaitFor(Function() f.np = 2 And f.BackgroundWorkerpp2.IsBusy))
        CancelAll()
        Assert.Equal("Canceled!", f.ResultLabelpp1.Text)
    End Sub

    <Fact>
    Sub TwoCancelsInOneRoundStopBothSlots()
        ' A long round keeps both clicks inside it.
        f.loadT.Text = "20000"
        For i = 1 To 3
            f.StartAsyncButton.PerformClick()
        Next
        Assert.True(WaitFor(Function() f.np = 3))
        f.CancelAsyncButton.PerformClick()
        f.CancelAsyncButton.PerformClick()
        ' Both slots 2 and 3 must stop and np must end at 1, so the second click in the same round
        ' is not lost.
        Assert.True(WaitFor(Function() Not (f.BackgroundWorkerpp2.IsBusy Or f.BackgroundWorkerpp3.IsBusy), 10))
        Assert.Equal(1, f.np)
        CancelAll()
    End Sub

    <Fact>
    Sub MonitorShowsTheSlotStates()
        ' Before any start, every slot state is 0.
        Assert.Equal("0 0 0 0 0", Monitor())
        For i = 1 To 3
            f.StartAsyncButton.PerformClick()
        Next
        Assert.True(WaitFor(Function() f.np = 3))
        ' Worker 1 releases slots 2 and 3 each round (1) and they finish their slice (0).
        Assert.Matches("^0 [01] [01] 0 0$", Monitor())
        CancelAll()
        ' Once everything is cancelled, all states are back to 0.
        Assert.Equal("0 0 0 0 0", Monitor())
    End Sub

    <Fact>
    Sub UnreadableOrZeroLoadBecomesOne()
        For Each entry In {"0", "abc"}
            f.loadT.Text = entry
            f.StartAsyncButton.PerformClick()
            ' loadreq is checked rather than loadd, since the start only records the request and
            ' worker 1 applies it later.
            Assert.Equal(1, f.loadreq)
            CancelAll()
        Next
    End Sub
End Class
