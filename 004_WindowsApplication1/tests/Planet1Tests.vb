Imports WindowsApplication1

Public Class Planet1Tests

    ''' <summary>
    ''' Controls are named by string here, so a misspelt or renamed control shows up only when the
    ''' test runs, not when it compiles.
    ''' </summary>
    Private Function Text(ByVal f As Planet1Form, ByVal name As String) As String
        Return Member(f, name).Text
    End Function

    Private Sub Click(ByVal f As Planet1Form, ByVal button As String)
        Member(f, button).PerformClick()
    End Sub

    Private Function Busy(ByVal f As Planet1Form, ByVal worker As Integer) As Boolean
        Return Member(f, "backgroundWorkerpp" & worker).IsBusy
    End Function

    ''' <summary>
    ''' This form takes the hold and the planet count as text. That lets an empty hold and
    ''' out-of-range planet counts be typed in.
    ''' </summary>
    Private Function NewForm(Optional ByVal dt As String = "0.02", Optional ByVal hold As String = "-1", Optional ByVal planets As String = "10") As Planet1Form
        Dim f As New Planet1Form
        f.Show()
        f.tdeltaT.Text = dt
        f.HoldT.Text = hold
        f.nplT.Text = planets
        Return f
    End Function

    Private Function Moving(ByVal f As Planet1Form) As Boolean
        Return WaitFor(UI.Moved(Function() f.pl_itercnt(1)), 20)
    End Function

    ''' <summary>
    ''' EndRun ends the run, waits until all five workers are idle and closes the form, so tests
    ''' that call it need no Close of their own.
    ''' </summary>
    Private Sub EndRun(ByVal f As Planet1Form)
        Click(f, "endAsyncButton")
        Assert.True(WaitFor(Function() Not (Busy(f, 1) Or Busy(f, 2) Or Busy(f, 3) Or Busy(f, 4) Or Busy(f, 5))))
        f.Close()
    End Sub

    <Fact>
    Sub FirstStartRunsAndShowsRates()
        Dim f = NewForm()
        ' One start click gives one worker, so ProcTpp1 and nProcT both read 1. With ten planets,
        ' r2T is near 1100.
        Click(f, "startAsyncButton")
        Assert.True(WaitFor(Function() Val(Text(f, "ResultLabelpp1")) > 0))
        Assert.Equal("1", Text(f, "ProcTpp1"))
        Assert.Equal("1", f.nProcT.Text)
        Assert.InRange(Val(Text(f, "r2T")), 1099, 1101)
        EndRun(f)
    End Sub

    <Fact>
    Sub EachFurtherStartAddsAWorker()
        Dim f = NewForm()
        ' Each start click adds one worker rather than restarting the run. After two clicks, lnp
        ' must reach 2 and worker 2 must report a rate.
        Click(f, "startAsyncButton")
        Click(f, "startAsyncButton")
        Assert.Equal("2", Text(f, "ProcTpp2"))
        Assert.Equal("2", f.nProcT.Text)
        Assert.True(WaitFor(Function() f.lnp = 2 And Busy(f, 2)))
        Assert.True(Moving(f))
        Assert.True(WaitFor(Function() Val(Text(f, "ResultLabelpp2")) > 0))
        EndRun(f)
    End Sub

    <Fact>
    Sub CancelRemovesTheLastWorkerThenChecksCounts()
        Dim f = NewForm()
        Click(f, "startAsyncButton")
        Click(f, "startAsyncButton")
        Assert.True(Moving(f))
        ' Cancel takes the last worker off: ProcTpp2 blanks at once, worker 2 ends with Canceled!
        ' and worker 1 keeps moving. A second cancel ends worker 1 and leaves nProcT at 0. A third
        ' cancel, with nothing running, must leave errorc at 0.
        Click(f, "cancelAsyncButton")
        Assert.Equal(" ", Text(f, "ProcTpp2"))
        Assert.True(WaitFor(Function() Not Busy(f, 2)))
        Assert.Equal("Canceled!", Text(f, "ResultLabelpp2"))
        Assert.True(Moving(f))
        Click(f, "cancelAsyncButton")
        Assert.True(WaitFor(Function() Not Busy(f, 1)))
        Assert.Equal("Canceled!", Text(f, "ResultLabelpp1"))
        Assert.Equal("0", f.nProcT.Text)
        Click(f, "cancelAsyncButton")
        Assert.Equal(0, f.errorc)
        f.Close()
    End Sub

    <Fact>
    Sub EndCancelsEveryWorkerAndMonitorShowsThem()
        Dim f = NewForm()
        ' Three start clicks give three workers. Slot 4 is unused, so its state reads 0 while the
        ' run goes on, and after End every slot reads 0.
        For i = 1 To 3
            Click(f, "startAsyncButton")
        Next
        Assert.True(WaitFor(Function() f.lnp = 3))
        Assert.True(Moving(f))
        Click(f, "MonitorButton")
        Assert.Equal("0", Text(f, "StateTpp4"))
        EndRun(f)
        Click(f, "MonitorButton")
        Assert.Equal("0 0 0 0 0", String.Join(" ", Text(f, "StateTpp1"), Text(f, "StateTpp2"), Text(f, "StateTpp3"), Text(f, "StateTpp4"), Text(f, "StateTpp5")))
    End Sub

    <Fact>
    Sub AutoHoldAndRestart()
        ' Time step 1, hold 2 and two planets make the run hold by itself. On this form the start
        ' button, not the cancel button, turns into Restart, and the held place equals the one the
        ' other forms reach.
        Dim f = NewForm("1", "2", "2")
        Click(f, "startAsyncButton")
        Assert.True(WaitFor(Function() Text(f, "startAsyncButton") = "Restart", 120))
        Assert.Equal(" 2", Text(f, "rev1T"))
        Assert.InRange(Val(Text(f, "x1T")), 998, 1000)
        Assert.InRange(Val(Text(f, "y1T")), 0, 1)
        Assert.Equal("999.999688187133", Text(f, "r1T"))
        ' The step count of entry 1 must not change while the run is held. Clicking the button
        ' again restarts the run and sets its caption back to Start.
        Dim held = f.pl_itercnt(1)
        Pump(0.3)
        Assert.Equal(held, f.pl_itercnt(1))
        Click(f, "startAsyncButton")
        Assert.Equal("Start", Text(f, "startAsyncButton"))
        Assert.True(Moving(f))
        EndRun(f)
    End Sub

    <Fact>
    Sub EmptyHoldHoldsAtTheStart()
        ' An empty hold entry makes the run hold straight away, so the start button reads Restart
        ' soon after the first click.
        Dim f = NewForm(hold:="")
        Click(f, "startAsyncButton")
        Assert.True(WaitFor(Function() Text(f, "startAsyncButton") = "Restart"))
        EndRun(f)
    End Sub

    <Fact>
    Sub FifthWorkerCountsRevolutions()
        ' Worker 5 moves planet 4; spinning workers get pool threads slowly, so the step is large.
        Dim f = NewForm("20", "-1", "5")
        ' Planet 4 is picked for the second display row. Five start clicks give five workers, and
        ' rev2T reading " 1" shows the planet's first revolution.
        Member(f, "pl2T").Text = "4"
        For i = 1 To 5
            Click(f, "startAsyncButton")
        Next
        Assert.True(WaitFor(Function() Text(f, "rev2T") = " 1", 120))
        Assert.Equal(5, f.lnp)
        EndRun(f)
    End Sub

    <Fact>
    Sub PickedPlanetsAreShown()
        Dim f = NewForm()
        ' With ten planets, pick 10 is the last valid one, and r3T must show it near 1900. The
        ' picks -2 and 150 lie outside the range and show 0.
        Member(f, "pl3T").Text = "10"
        Member(f, "pl4T").Text = "-2"
        Member(f, "pl2T").Text = "150"
        Click(f, "startAsyncButton")
        Assert.True(WaitFor(Function() Val(Text(f, "r3T")) > 1000))
        Assert.InRange(Val(Text(f, "r3T")), 1899, 1901)
        Assert.Equal("0", Text(f, "r4T"))
        Assert.Equal("0", Text(f, "r2T"))
        EndRun(f)
    End Sub

    <Fact>
    Sub TimeStepAndPlanetCountFallBack()
        ' Each row holds the time step, the planet count typed and the planet count expected. A
        ' planet count of 0 becomes 1 and 500 becomes 100, while a time step of 0 or abc becomes
        ' 0.02.
        For Each entry In {New String() {"0", "0", "1"}, New String() {"abc", "500", "100"}}
            Dim f = NewForm(entry(0), "-1", entry(1))
            Click(f, "startAsyncButton")
            Assert.True(WaitFor(Function() f.tdeltaT.Text = "0.02" And f.nplT.Text = entry(2)))
            Assert.Equal(0.02F, f.dt)
            EndRun(f)
        Next
    End Sub
End Class
