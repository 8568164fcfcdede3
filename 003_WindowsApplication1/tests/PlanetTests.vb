Imports WindowsApplication1

Public Class PlanetTests

    ''' <summary>
    ''' Every value is set before the start click. The time step is typed as text so that zero and
    ''' unreadable entries can be tried.
    ''' </summary>
    Private Function Start(ByVal workers As Integer, Optional ByVal dt As String = "0.02", Optional ByVal hold As Integer = -1, Optional ByVal planets As Integer = 10) As PlanetForm
        Dim f As New PlanetForm
        f.Show()
        f.tdeltaT.Text = dt
        f.nplT.Value = planets
        f.HoldT.Value = hold
        f.nProcT.Value = workers
        f.StartAsyncButton.PerformClick()
        Return f
    End Function

    Private Function Steps(ByVal f As PlanetForm) As Integer
        Return f.pl_itercnt(1)
    End Function

    Private Function Moving(ByVal f As PlanetForm) As Boolean
        Return WaitFor(UI.Moved(Function() f.pl_itercnt(1)), 20)
    End Function

    ''' <summary>
    ''' The cancel button's caption reading Restart is what shows that the hold has taken effect.
    ''' </summary>
    Private Sub HoldNow(ByVal f As PlanetForm)
        f.CancelAsyncButton.PerformClick()
        Assert.True(WaitFor(Function() f.CancelAsyncButton.Text = "Restart"))
    End Sub

    ''' <summary>
    ''' A run counts as over only when all five workers are idle, whatever worker count was in use.
    ''' </summary>
    Private Sub EndRun(ByVal f As PlanetForm)
        f.EndAsyncButton.PerformClick()
        Assert.True(WaitFor(Function() Not (f.BackgroundWorkerpp1.IsBusy Or f.BackgroundWorkerpp2.IsBusy Or f.BackgroundWorkerpp3.IsBusy Or f.BackgroundWorkerpp4.IsBusy Or f.BackgroundWorkerpp5.IsBusy)))
    End Sub

    Private Function Monitor(ByVal f As PlanetForm) As String
        f.MonitorButton.PerformClick()
        Return String.Join(" ", f.StateTpp1.Text, f.StateTpp2.Text, f.StateTpp3.Text, f.StateTpp4.Text, f.StateTpp5.Text)
    End Function

    <Fact>
    Sub RunShowsRatesAndPlanets()
        Dim f = Start(2)
        ' Both the rate field and the seconds counter must be above zero before the planet fields
        ' are read. With ten planets, r1T is near 1000 and r2T is near 1100.
        Assert.True(WaitFor(Function() Val(f.ResultLabelpp1.Text) > 0 And Val(f.seccntT.Text) > 0))
        Assert.Equal("1", f.ProcTpp1.Text)
        Assert.Equal("2", f.ProcTpp2.Text)
        Assert.InRange(Val(f.r1T.Text), 999, 1001)
        Assert.InRange(Val(f.r2T.Text), 1099, 1101)
        Assert.False(f.StartAsyncButton.Enabled Or f.tdeltaT.Enabled)
        EndRun(f)
        f.Close()
    End Sub

    <Fact>
    Sub AutoHoldStopsAtTheSamePlaceWithOneAndTwoWorkers()
        Dim places As New Collections.Generic.List(Of String)
        ' Time step 1, hold 2 and two planets make the run hold by itself with rev1T at " 2". The
        ' recorded place must match between one and two workers, so splitting the work must not
        ' change the result.
        For workers = 1 To 2
            Dim f = Start(workers, "1", 2, 2)
            Assert.True(WaitFor(Function() f.CancelAsyncButton.Text = "Restart", 120))
            Assert.Equal(" 2", f.rev1T.Text)
            Assert.InRange(Val(f.x1T.Text), 998, 1000)
            Assert.InRange(Val(f.y1T.Text), 0, 1)
            Assert.Equal("999.999688187133", f.r1T.Text)
            places.Add(f.x1T.Text & f.y1T.Text & f.r1T.Text & f.x2T.Text & f.y2T.Text)
            EndRun(f)
            f.Close()
        Next
        Assert.Equal(places(0), places(1))
    End Sub

    <Fact>
    Sub HoldNowThenRestart()
        Dim f = Start(2)
        Assert.True(Moving(f))
        HoldNow(f)
        ' All five state fields read 5 during a hold. The step count of entry 1 must not change
        ' over the pause.
        Assert.Equal("5 5 5 5 5", Monitor(f))
        Dim held = Steps(f)
        Pump(0.3)
        Assert.Equal(held, Steps(f))
        ' The same button restarts the held run and reads Stop again.
        f.CancelAsyncButton.PerformClick()
        Assert.Equal("Stop", f.CancelAsyncButton.Text)
        Assert.True(Moving(f))
        EndRun(f)
        f.Close()
    End Sub

    <Fact>
    Sub EndDuringAHoldLeavesNoSlotHeldAndStartRunsAgain()
        Dim f = Start(2)
        Assert.True(Moving(f))
        HoldNow(f)
        EndRun(f)
        ' Ending during a hold resets every state field to 0 and enables Start and the planet
        ' count again. A second start with three workers must then bring BackgroundWorkerpp3 in.
        Assert.Equal("0 0 0 0 0", Monitor(f))
        Assert.True(f.StartAsyncButton.Enabled And f.nplT.Enabled)
        f.nProcT.Value = 3
        f.StartAsyncButton.PerformClick()
        Assert.True(Moving(f))
        Assert.True(WaitFor(Function() f.BackgroundWorkerpp3.IsBusy))
        EndRun(f)
        f.Close()
    End Sub

    <Fact>
    Sub ChangingTheWorkerCountWhileRunning()
        Dim f = Start(3)
        Assert.True(Moving(f))
        ' Lowering the count from 3 to 2 blanks ProcTpp3 at once and cancels worker 3, which shows
        ' Canceled! when it ends. Raising the count to 4 starts workers 3 and 4.
        f.nProcT.Value = 2
        Assert.Equal(" ", f.ProcTpp3.Text)
        Assert.True(WaitFor(Function() Not f.BackgroundWorkerpp3.IsBusy))
        Assert.Equal("Canceled!", f.ResultLabelpp3.Text)
        Assert.Equal(2, f.np)
        f.nProcT.Value = 4
        Assert.Equal("4", f.ProcTpp4.Text)
        Assert.True(WaitFor(Function() f.np = 4 And f.BackgroundWorkerpp3.IsBusy And f.BackgroundWorkerpp4.IsBusy))
        Assert.True(Moving(f))
        EndRun(f)
        f.Close()
    End Sub

    <Fact>
    Sub PickedPlanetsAreShown()
        Dim f = Start(1)
        ' The picks 150 and -4 lie outside the ten planets, so r1T and r2T show 0. Pick 3 gives a
        ' radius near 1200, so r3T passing 1100 shows that the new pick has been drawn.
        f.pl1T.Text = "150"
        f.pl2T.Text = "-4"
        f.pl3T.Text = "3"
        Assert.True(WaitFor(Function() Val(f.r3T.Text) > 1100))
        Assert.InRange(Val(f.r3T.Text), 1199, 1201)
        Assert.True(WaitFor(Function() f.r1T.Text = "0" And f.r2T.Text = "0"))
        EndRun(f)
        f.Close()
    End Sub

    <Fact>
    Sub UnreadableOrZeroTimeStepFallsBack()
        ' A time step of 0, or of text that is not a number, falls back to 0.02.
        For Each entry In {"0", "abc"}
            Dim f = Start(1, entry)
            Assert.True(Moving(f))
            Assert.Equal(0.02F, f.dt)
            EndRun(f)
            f.Close()
        Next
    End Sub
End Class
