Imports WindowsApplication1

Public Class PlanetPPTests

    Private Function RunScript(ByVal f As PlanetPPForm, ByVal ParamArray steps() As Func(Of Boolean)) As Boolean
        ' The start goes through StartAsyncButton. The action passed along clicks End only while
        ' np is not 0, and EndDuringAHold relies on it to end a run that is held.
        Return UI.RunScript(f.StartAsyncButton, Sub() If f.np <> 0 Then f.EndAsyncButton.PerformClick(), steps)
    End Function

    ''' <summary>
    ''' The process count is set last, after the time step, planet count and hold.
    ''' </summary>
    Private Function NewForm(ByVal procs As Integer, Optional ByVal dt As String = "0.02", Optional ByVal hold As Integer = -1, Optional ByVal planets As Integer = 10) As PlanetPPForm
        Dim f As New PlanetPPForm
        f.Show()
        f.tdeltaT.Text = dt
        f.nplT.Value = planets
        f.HoldT.Value = hold
        f.nProcT.Value = procs
        Return f
    End Function

    Private Function Moved(ByVal f As PlanetPPForm) As Func(Of Boolean)
        Return UI.Moved(Function() f.pl_itercnt(1))
    End Function

    Private Function Monitor(ByVal f As PlanetPPForm) As String
        f.MonitorButton.PerformClick()
        Return String.Join(" ", f.StateTpp1.Text, f.StateTpp2.Text, f.StateTpp3.Text, f.StateTpp4.Text, f.StateTpp5.Text)
    End Function

    ''' <summary>
    ''' The step this returns passes once the cancel button reads Restart, which is the sign that
    ''' the run is held.
    ''' </summary>
    Private Function Held(ByVal f As PlanetPPForm) As Func(Of Boolean)
        Return Function() f.CancelAsyncButton.Text = "Restart"
    End Function

    <Fact>
    Sub RunShowsRatesAndPlanets()
        Dim f = NewForm(2)
        Dim shown = ""
        ' Once the rate and seconds fields are above zero, the next step takes a snapshot while
        ' the run is still going. For example, ProcTpp1 "1" and ProcTpp2 "2", r2T rounded to 1100
        ' and a disabled nProcT give "12 1100 False".
        Assert.True(RunScript(f, Function() Val(f.ResultLabelpp1.Text) > 0 And Val(f.seccntT.Text) > 0,
                              Function()
                                  shown = f.ProcTpp1.Text & f.ProcTpp2.Text & " " & Math.Round(Val(f.r2T.Text)) & " " & f.nProcT.Enabled
                                  Return True
                              End Function))
        Assert.Equal("12 1100 False", shown)
        f.Close()
    End Sub

    <Fact>
    Sub AutoHoldGivesTheSamePlaceWithOneAndTwoProcesses()
        Dim places As New Collections.Generic.List(Of String)
        For procs = 1 To 2
            Dim f = NewForm(procs, "1", 2, 2)
            ' The wait ends at the automatic hold, and then the place is recorded. Fields are
            ' joined by single spaces, so the double spaces in the expected text come from the
            ' fields' own leading spaces, such as x1T " 999" and y1T " 0".
            Assert.True(RunScript(f, Held(f), Function()
                                                  places.Add(String.Join(" ", f.x1T.Text, f.y1T.Text, f.r1T.Text, f.rev1T.Text))
                                                  Return True
                                              End Function))
            f.Close()
        Next
        Assert.Equal(places(0), places(1))
        ' The same place as the single-threaded and BackgroundWorker parts reach.
        Assert.Equal(" 999  0 999.999688187133  2", places(0))
    End Sub

    <Fact>
    Sub HoldNowThenRestart()
        Dim f = NewForm(2)
        Dim monitored = "", heldAt = 0, still = False
        ' The order is: wait for movement, click Stop, wait for the hold, then record the monitor
        ' and the step count. Next the script waits until the clock's milliseconds fall below 100,
        ' which is up to about 0.9 s of held time. Finally it checks the count is unchanged,
        ' clicks Restart and waits for movement again.
        Assert.True(RunScript(f, Moved(f), Act(AddressOf f.CancelAsyncButton.PerformClick), Held(f),
                              Function()
                                  monitored = Monitor(f)
                                  heldAt = f.pl_itercnt(1)
                                  Return True
                              End Function,
                              Function() DateTime.Now.Millisecond < 100,
                              Function()
                                  still = (heldAt = f.pl_itercnt(1))
                                  f.CancelAsyncButton.PerformClick()
                                  Return True
                              End Function,
                              Moved(f)))
        ' Every one of the five slots reads 5 during a hold.
        Assert.Equal("5 5 5 5 5", monitored)
        Assert.True(still)
    End Sub

    <Fact>
    Sub ProcessCountChangesWhileHeld()
        Dim f = NewForm(1)
        Dim enabledWhileHeld = False
        ' The process count stays editable during a hold. Raising it from 1 to 3 there must bring
        ' process 3 up with BackgroundWorker2 busy, and after the restart process 3 must report a
        ' rate.
        Assert.True(RunScript(f, Moved(f), Act(AddressOf f.CancelAsyncButton.PerformClick), Held(f),
                              Function()
                                  enabledWhileHeld = f.nProcT.Enabled
                                  f.nProcT.Value = 3
                                  Return True
                              End Function,
                              Function() f.np = 3 And f.ProcTpp3.Text = "3" And f.BackgroundWorker2.IsBusy,
                              Act(AddressOf f.CancelAsyncButton.PerformClick), Moved(f),
                              Function() Val(f.ResultLabelpp3.Text) > 0))
        Assert.True(enabledWhileHeld)
    End Sub

    <Fact>
    Sub EndDuringAHoldClearsEverySlotAndEnablesTheCount()
        Dim f = NewForm(3)
        ' The script's own End action runs while the run is held. Both workers must then go idle,
        ' all five slots must read 0 and nProcT must be enabled, so a new run with 2 processes can
        ' start on the same form.
        Assert.True(RunScript(f, Moved(f), Act(AddressOf f.CancelAsyncButton.PerformClick), Held(f)))
        Assert.True(WaitFor(Function() Not (f.BackgroundWorker1.IsBusy Or f.BackgroundWorker2.IsBusy)))
        Assert.Equal("0 0 0 0 0", Monitor(f))
        Assert.True(f.nProcT.Enabled)
        f.nProcT.Value = 2
        Assert.True(RunScript(f, Moved(f), Function() Val(f.ResultLabelpp2.Text) > 0))
    End Sub

    ' Without its own end, the run would go on after the close until the last step cancels it.
    <Fact>
    Sub ClosingTheWindowEndsTheRun()
        Dim f = NewForm(2)
        Dim ticks = 0
        ' Setting cancelreq takes the place of the End click, which leaves the close as the only
        ' thing that can stop the run. The last step would pass only on its 51st call, so the
        ' script is expected to fail before that, and both workers must be idle afterwards.
        Assert.False(UI.RunScript(f.StartAsyncButton, Sub() f.cancelreq = 1, Moved(f), Act(AddressOf f.Close),
                                  Function()
                                      ticks += 1
                                      Return ticks > 50
                                  End Function))
        Assert.True(WaitFor(Function() Not (f.BackgroundWorker1.IsBusy Or f.BackgroundWorker2.IsBusy)))
    End Sub

    <Fact>
    Sub StepCountMismatchIsShownOnEnd()
        ' Entry 2 of pl_itercnt is forced to 7 while entry 1 keeps counting. On End, errorc must
        ' be 1, and the monitor must show 7 in StateTpp3 against a count above 10 in StateTpp2.
        Dim f = NewForm(1, planets:=4)
        Assert.True(RunScript(f, Moved(f), Function()
                                               f.pl_itercnt(2) = 7
                                               Return True
                                           End Function))
        Assert.Equal(1, f.errorc)
        Assert.Equal("7", f.StateTpp3.Text)
        Assert.True(Val(f.StateTpp2.Text) > 10)
    End Sub

    <Fact>
    Sub PickedPlanetsAreShownWithinTheArrays()
        Dim f = NewForm(1)
        ' Pick 3 lies within the ten planets and gives r1T near 1200. The picks 500 and -1 lie
        ' outside the arrays and must show 0 without failing the run.
        f.pl1T.Text = "3"
        f.pl2T.Text = "500"
        f.pl3T.Text = "-1"
        Dim r1 = 0.0, r2 = "", r3 = ""
        Assert.True(RunScript(f, Function() Val(f.r1T.Text) > 0, Function()
                                                                        r1 = Val(f.r1T.Text) : r2 = f.r2T.Text : r3 = f.r3T.Text
                                                                        Return True
                                                                    End Function))
        Assert.InRange(r1, 1199, 1201)
        Assert.Equal("0", r2)
        Assert.Equal("0", r3)
    End Sub

    <Fact>
    Sub TimeStepFallsBack()
        ' A time step of 0 or abc falls back to 0.02.
        For Each entry In {"0", "abc"}
            Dim f = NewForm(1, entry)
            Assert.True(RunScript(f, Moved(f)))
            Assert.Equal(0.02F, f.dt)
            f.Close()
        Next
    End Sub
End Class
