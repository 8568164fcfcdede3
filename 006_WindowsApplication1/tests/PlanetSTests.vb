Imports WindowsApplication1

Public Class PlanetSTests

    Private Function Text(ByVal f As PlanetSForm, ByVal name As String) As String
        Return Member(f, name).Text
    End Function

    Private Function RunScript(ByVal f As PlanetSForm, ByVal ParamArray steps() As Func(Of Boolean)) As Boolean
        ' The action passed along clicks End only while state(1) is 2. The close test swaps in its
        ' own action so that the close alone ends the run.
        Return UI.RunScript(Member(f, "startAsyncButton"), Sub() If f.state(1) = 2 Then Member(f, "endAsyncButton").PerformClick(), steps)
    End Function

    ''' <summary>
    ''' This form takes no worker count. The time step is typed as text, then the planet count and
    ''' the hold are set.
    ''' </summary>
    Private Function NewForm(Optional ByVal dt As String = "0.02", Optional ByVal hold As Integer = -1, Optional ByVal planets As Integer = 10) As PlanetSForm
        Dim f As New PlanetSForm
        f.Show()
        f.tdeltaT.Text = dt
        f.nplT.Value = planets
        f.HoldT.Value = hold
        Return f
    End Function

    Private Function Moved(ByVal f As PlanetSForm) As Func(Of Boolean)
        Return UI.Moved(Function() f.pl_itercnt(1))
    End Function

    <Fact>
    Sub RunShowsPassesPerSecondAndPlanets()
        Dim f = NewForm()
        Dim shown = ""
        ' The snapshot is taken while the run is going, when tdeltaT is disabled, and r2T rounds
        ' to 1100, which gives "1100 False". After the script, tdeltaT and Start must both be
        ' enabled again.
        Assert.True(RunScript(f, Function() Val(Text(f, "ResultLabelpp1")) > 0 And Val(f.seccntT.Text) > 0,
                              Act(Sub() shown = Math.Round(Val(Text(f, "r2T"))) & " " & f.tdeltaT.Enabled)))
        Assert.Equal("1100 False", shown)
        Assert.True(f.tdeltaT.Enabled And Member(f, "startAsyncButton").Enabled)
        f.Close()
    End Sub

    <Fact>
    Sub AutoHoldAtTheSamePlaceAsTheThreadedParts()
        Dim f = NewForm("1", 2, 2)
        Dim place = ""
        ' The script waits for the automatic hold, shown by the cancel button reading Restart, and
        ' then records the place. It must equal the place the threaded forms reach.
        Assert.True(RunScript(f, Function() Text(f, "cancelAsyncButton") = "Restart",
                              Act(Sub() place = String.Join(" ", Text(f, "x1T"), Text(f, "y1T"), Text(f, "r1T"), Text(f, "rev1T")))))
        Assert.Equal(" 999  0 999.999688187133  2", place)
        f.Close()
    End Sub

    <Fact>
    Sub HoldNowThenRestart()
        Dim f = NewForm()
        ' The cancel button serves as both Stop and Restart. stop1 keeps a reference to it so its
        ' caption can be read after each click.
        Dim stop1 = Member(f, "cancelAsyncButton")
        Dim heldAt = 0, still = False
        ' The order matches the threaded form's test: hold, record the step count, let up to about
        ' 0.9 s pass, check the count, restart and see movement. Afterwards the button must read
        ' Stop and state(1) must be 0.
        Assert.True(RunScript(f, Moved(f), Act(Sub() stop1.PerformClick()), Function() stop1.Text = "Restart",
                              Act(Sub() heldAt = f.pl_itercnt(1)),
                              Function() DateTime.Now.Millisecond < 100,
                              Act(Sub()
                                      still = (heldAt = f.pl_itercnt(1))
                                      stop1.PerformClick()
                                  End Sub),
                              Moved(f)))
        Assert.True(still)
        Assert.Equal("Stop", stop1.Text)
        Assert.Equal(0, f.state(1))
        f.Close()
    End Sub

    ' Without its own end, the run would go on after the close until the last step cancels it.
    <Fact>
    Sub ClosingTheWindowEndsTheRun()
        Dim f = NewForm()
        Dim ticks = 0
        ' Setting state(1) to 3 takes the place of the End click, so only the close can stop the
        ' run. The script must fail before the 51st tick, and state(1) must read 0 once the window
        ' is closed.
        Assert.False(UI.RunScript(Member(f, "startAsyncButton"), Sub() f.state(1) = 3, Moved(f), Act(AddressOf f.Close),
                                  Function()
                                      ticks += 1
                                      Return ticks > 50
                                  End Function))
        Assert.Equal(0, f.state(1))
    End Sub

    <Fact>
    Sub PickedPlanetsAreShown()
        Dim f = NewForm()
        ' Pick 3 gives r1T near 1200. The picks -5 and 150 lie outside the ten planets and show 0
        ' in r2T and r3T.
        Member(f, "pl1T").Text = "3"
        Member(f, "pl2T").Text = "-5"
        Member(f, "pl3T").Text = "150"
        Dim r1 = 0.0, r2 = ""
        Assert.True(RunScript(f, Function() Val(Text(f, "r1T")) > 0, Act(Sub()
                                                                             r1 = Val(Text(f, "r1T"))
                                                                             r2 = Text(f, "r2T") & " " & Text(f, "r3T")
                                                                         End Sub)))
        Assert.InRange(r1, 1199, 1201)
        Assert.Equal("0 0", r2)
        f.Close()
    End Sub

    <Fact>
    Sub TimeStepFallsBack()
        ' A time step of 0 or abc falls back to 0.02.
        For Each entry In {"0", "abc"}
            Dim f = NewForm(entry)
            Assert.True(RunScript(f, Moved(f)))
            Assert.Equal(0.02F, f.dt)
            f.Close()
        Next
    End Sub
End Class
