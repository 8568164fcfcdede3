' Runs a gravity simulation of a central mass and its orbiting bodies on up to five
' BackgroundWorker threads and shows the results in a Windows form. Start launches the workers
' through Assign. Worker 1 builds the bodies with Init and then drives every time step: it raises
' the state flags that tell workers 2 to 5 to update velocities and then positions, and spins
' until each flag falls back to Endst. Each worker owns the bodies whose index is its slot minus
' one plus a multiple of np, so the threads write disjoint entries of the shared arrays. Stop,
' Restart, End and the worker-count control mostly reach worker 1 through the holdreq, cancelreq
' and npreq fields. ProgressChanged reports carry rates and body positions back to the form.
Imports System.ComponentModel

Public Class PlanetForm

    ''' <summary>
    ''' Positions, velocities and accelerations of bodies 0 to idim, where index 0 is the central
    ''' mass. They are Object, so arithmetic on them is late bound. Every worker thread reads and
    ''' writes them, and the order between threads comes only from the state flag handshake.
    ''' </summary>
    Public x(idim), y(idim), z(idim) As Object
    Public vx(idim), vy(idim), vz(idim) As Object
    Public ax(idim), ay(idim), az(idim) As Object
    ''' <summary>
    ''' Counts, per body, the steps in which y went from negative to positive, which is one
    ''' completed orbit around the origin.
    ''' </summary>
    Public Rev(idim) As Integer
    ''' <summary>
    ''' Position updates per body; Test checks that these stay equal across all bodies.
    ''' </summary>
    Public pl_itercnt(idim) As Integer
    ''' <summary>
    ''' m holds the masses. itercnt and seccnt are per-worker counters indexed by slot 1 to npmax,
    ''' giving the loops and clock-second changes behind each slot's rate.
    ''' </summary>
    Public m(idim), itercnt(npmax), seccnt(npmax) As Object
    ''' <summary>
    ''' npreq is the worker count the form asks for and np the count worker 1 has adopted. holdreq
    ''' is 0 while running, 2 when Stop asks for a hold and 1 while held. holdrev is the body 1
    ''' orbit count that triggers a hold, or -1 for none. cancelreq 1 makes worker 1 shut every slot
    ''' down, and errorc is set by Test.
    ''' </summary>
    Public npreq, np, nplanets, nplanetsl, holdreq, holdrev, cancelreq, errorc As Integer
    ''' <summary>
    ''' Handshake flag per worker slot 1 to npmax. Worker 1 writes StartSt or StartSt1 to request a
    ''' phase, the slot sets ActiveSt while busy and Endst when done, CancelSt makes the slot exit,
    ''' and Holdst parks it.
    ''' </summary>
    Public state(npmax) As Integer
    ''' <summary>
    ''' StopSt and Endst are both 0, which is also the Integer default, so a slot that never ran
    ''' reads as finished and never holds up worker 1's wait loops.
    ''' </summary>
    Const StartSt As Integer = 1
    Const ActiveSt As Integer = 2
    Const StopSt As Integer = 0
    Const CancelSt As Integer = 3
    Const Endst As Integer = 0
    Const StartSt1 As Integer = 4
    Const Holdst As Integer = 5
    ''' <summary>
    ''' idim is the highest body index, so each body array has 101 entries. It is the clamp for
    ''' nplanets and also the 100-unit spacing between starting orbits in Init.
    ''' </summary>
    Const idim As Integer = 100
    ''' <summary>
    ''' Time step shared by all workers, read from tdeltaT when worker 1 starts.
    ''' </summary>
    Public dt, dtl As Single

    Const Trace As Integer = 0
    ''' <summary>
    ''' Number of worker slots; state, itercnt and seccnt are sized by it and slot 0 is not a
    ''' worker.
    ''' </summary>
    Const npmax As Integer = 5

    ''' <summary>
    ''' The designer controls must exist before InitializeForm positions and configures them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()


        'Add any initialization after the InitializeComponent() call(s).
        InitializeForm()

    End Sub

    ''' <summary>
    ''' Clears the run flags and starts workers 1 to npreq. np is set to 0 first so Assign treats
    ''' every requested slot as new, and worker 1 raises np to npreq on its first loop. The step,
    ''' body-count and hold inputs are locked because worker 1 reads them when it starts.
    ''' </summary>
    Private Sub StartAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartAsyncButton.Click
        'Start the asynchronous operation.

        cancelreq = 0

        ResultLabelpp1.Text = " "
        ResultLabelpp2.Text = " "
        ResultLabelpp3.Text = " "
        ResultLabelpp4.Text = " "
        ResultLabelpp5.Text = " "

        StartAsyncButton.Enabled = False
        CancelAsyncButton.Enabled = True
        CancelAsyncButton.Text = "Stop"
        holdrev = HoldT.Value
        tdeltaT.Enabled = False
        nplT.Enabled = False
        HoldT.Enabled = False
        np = 0
        npreq = nProcT.Value

        Assign(npreq)

    End Sub

    ''' <summary>
    ''' Its role depends on its caption. As Stop it only sets holdreq to 2, which worker 1 turns
    ''' into a hold on its next loop. As Restart it clears holdreq so worker 1 releases the hold,
    ''' sets a new hold target and restarts the rate counters.
    ''' </summary>
    Private Sub CancelAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelAsyncButton.Click
        'Cancel the asynchronous operation.
        If CancelAsyncButton.Text = "Stop" Then
            holdreq = 2
        Else
            ' On a step-count mismatch the counts of bodies 0 to 4 replace the state codes in the
            ' top row.
            Test()
            If errorc > 0 Then
                StateTpp1.Text = pl_itercnt(0)
                StateTpp2.Text = pl_itercnt(1)
                StateTpp3.Text = pl_itercnt(2)
                StateTpp4.Text = pl_itercnt(3)
                StateTpp5.Text = pl_itercnt(4)
            End If
            CancelAsyncButton.Text = "Stop"
            EndAsyncButton.Enabled = True
            holdreq = 0
            ' A target equal to body 1's current orbit count would hold the run again at once, so
            ' it becomes -1, which Rev never reaches because it starts at 0 and only grows.
            holdrev = HoldT.Value
            If holdrev = Rev(1) Then
                holdrev = -1
            End If
            HoldT.Enabled = False
            ' seccnt starts at -2 so the first two clock-second changes only clear itercnt. It
            ' goes -2, -1, 0 with itercnt cleared each time, then 1, when the rate is itercnt over
            ' one full second.
            For i = 0 To npmax
                itercnt(i) = 0
                seccnt(i) = -2
            Next

        End If
    End Sub

    ''' <summary>
    ''' While workers exist (np not 0), it asks for shutdown and resets the controls for a new
    ''' Start. Worker 1 sets np to 0 once it sees the request, so a later press ends the
    ''' application.
    ''' </summary>
    Private Sub EndAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndAsyncButton.Click
        If np <> 0 Then
            StartAsyncButton.Enabled = True
            CancelAsyncButton.Enabled = False
            tdeltaT.Enabled = True
            nplT.Enabled = True
            HoldT.Enabled = True
            cancelreq = 1
            ' Clearing holdreq keeps a pending Stop request from putting worker 1 into a hold.
            holdreq = 0
        Else
            End ' to clear the memory, reset the variables and start all over
        End If

    End Sub


    ''' <summary>
    ''' Shows each slot's raw state code, for example 0 finished or idle, 2 busy, 5 held.
    ''' </summary>
    Private Sub MonitorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonitorButton.Click
        StateTpp1.Text = state(1)
        StateTpp2.Text = state(2)
        StateTpp3.Text = state(3)
        StateTpp4.Text = state(4)
        StateTpp5.Text = state(5)
    End Sub

    ''' <summary>
    ''' Applies a worker-count change during a run. Before Start, npreq is 0 and nothing happens
    ''' until Start reads the control. A larger count starts only the new slots. A smaller count
    ''' clears their labels, and worker 1 cancels those slots once it sees the new npreq.
    ''' </summary>
    Private Sub nProcT_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nProcT.ValueChanged
        Dim nprock As Integer
        If npreq > 0 Then
            nprock = System.Convert.ToInt32(nProcT.Value)
            If nprock > np Then
                Assign(nprock)
            End If
            If nprock < np Then
                For nproci = 1 To npmax
                    ' Only slots above the new count that are now running are touched; going from
                    ' 4 to 2 clears the labels of slots 3 and 4.
                    If nprock < nproci And np >= nproci Then
                        Select Case nproci
                            Case 1
                                ' nothing
                            Case 2
                                ProcTpp2.Text = " "
                            Case 3
                                ProcTpp3.Text = " "
                            Case 4
                                ProcTpp4.Text = " "
                            Case 5
                                ProcTpp5.Text = " "
                        End Select
                    End If
                Next
            End If
            ' npreq is written after Assign, so the new workers are already launched before worker
            ' 1 raises np and begins handing them phases.
            npreq = nprock
        End If
    End Sub


    ' This event handler is where the time-consuming work is done.
    Private Sub backgroundWorkerpp1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerpp1.DoWork
        ' Worker 1 simulates its own share of bodies and also coordinates the others. It reads the
        ' settings, builds the bodies, then loops forever. Each pass handles count changes, holds
        ' and cancellation before running a two-phase time step. It leaves only through the
        ' CancelSt branch.
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim dx, dy, dz As Double
        Dim ds As Double
        Dim fr, r As Double
        Dim inoip, i As Integer
        Dim y1New As Double
        Dim se, se1 As Integer
        Dim stri As String
        ' se keeps the last clock second seen, for the once-a-second rate report.
        se = Second(Now)
        ' Worker 1 takes bodies 0, np, 2np and so on; worker k starts at k-1 with the same stride.
        inoip = 0
        ' The controls belong to the UI thread, so their values are read through Invoke.
        holdrev = Invoke(Function() HoldT.Value)
        holdreq = 0
        stri = Invoke(Function() tdeltaT.Text)
        dt = CSng(Val(stri))
        ' Val gives 0 for empty or non-numeric text, and a zero step would leave every body in
        ' place, so 0.02 is used instead.
        If dt = 0 Then
            dt = 0.02F
            dtl = 0.0F
        End If
        stri = Invoke(Function() nplT.Value)
        nplanets = Val(stri)
        ' Clamped so body indices 0 to nplanets stay inside the arrays.
        If nplanets < 1 Then nplanets = 1
        If nplanets > idim Then nplanets = idim
        Init()

        Do
            ' An End request becomes a request for zero workers, so the shrink path below cancels
            ' every slot, worker 1's own included.
            If cancelreq = 1 Then npreq = 0
            ' On a count change, slots above the new count are flagged CancelSt and the rate
            ' counters restart. seccnt -1 makes the first clock change only clear itercnt.
            If npreq <> np Then
                If npreq < np Then CancelS(npreq)
                For i = 0 To npmax
                    itercnt(i) = 0
                    seccnt(i) = -1
                Next i
                ' np changes only here, between steps, while the other slots sit in Endst, so the
                ' stride stays the same within each step.
                np = npreq
            End If

            ' A hold starts when body 1 completes holdrev orbits or Stop was pressed; a hold value
            ' of 0 matches Rev(1) before the first orbit, so the run holds at once. holdrev -1 and
            ' holdreq 1 keep the hold from being entered again. The report lets ProgressChanged,
            ' seeing holdreq not 0, switch the form into Restart mode.
            If Rev(1) = holdrev Or holdreq = 2 Then
                holdrev = -1
                holdreq = 1
                For i = 1 To npmax
                    state(i) = Holdst
                Next i
                worker.ReportProgress(-1)
            End If

            ' While held, worker 1 sleeps in 1 ms slices until Restart clears holdreq. It then
            ' sets every slot to Endst so the next pass runs a normal step.
            If state(1) = Holdst Then
                If holdreq = 0 Then
                    For i = 1 To npmax
                        state(i) = Endst
                    Next i
                Else
                    System.Threading.Thread.Sleep(1)
                End If
            ElseIf state(1) = CancelSt Then
                ' Slot 1 gets CancelSt only when the requested count drops to 0, as End causes.
                ' e.Cancel makes RunWorkerCompleted see a cancelled run.
                e.Cancel = True
                state(1) = Endst 'if desired
                ' Slots above the cancelled ones may still hold Holdst from a hold.
                For i = 2 To npmax
                    If state(i) = Holdst Then state(i) = Endst
                Next i
                Exit Sub
            Else
                ' Counts steps for worker 1's rate; workers 2 to 5 instead count every polling
                ' pass.
                itercnt(1) = itercnt(1) + 1

                ' The other slots are released for the velocity phase before worker 1 starts its
                ' own share, so all slots compute at once.
                If np > 1 Then state(2) = StartSt
                If np > 2 Then state(3) = StartSt
                If np > 3 Then state(4) = StartSt
                If np > 4 Then state(5) = StartSt

                If (np > 0) Then
                    ' Velocity phase: for each owned body j the acceleration sums m(ii)*d/|d|^3
                    ' over every other body, with d = position of j minus position of ii and a
                    ' unit gravitational constant. Worker 1 keeps the sum positive and subtracts
                    ' it, while workers 2 to 5 store it negated and add it, so every body gets the
                    ' same velocity change.
                    For j = inoip To nplanets Step np
                        ax(j) = 0
                        ay(j) = 0
                        az(j) = 0
                        For ii = 0 To nplanets
                            If j <> ii Then
                                dx = x(j) - x(ii)
                                dy = y(j) - y(ii)
                                dz = z(j) - z(ii)
                                r = dx * dx + dy * dy + dz * dz
                                ds = Math.Sqrt(r)
                                ' For body 1 at x 1000 and the mass 1000 at the origin: r is 1e6,
                                ' ds is 1000, fr is 1000/1e9 = 1e-6, so ax is 0.001 and vx falls
                                ' toward the origin. Bodies of mass 0 add nothing.
                                fr = m(ii) / (r * ds)
                                ax(j) = ax(j) + fr * dx
                                ay(j) = ay(j) + fr * dy
                                az(j) = az(j) + fr * dz

                            End If
                        Next ii

                        ' Velocities use the positions of the current step; positions change only
                        ' in the next phase, which is why every slot must finish this one first.
                        vx(j) = vx(j) - ax(j) * dt
                        vy(j) = vy(j) - ay(j) * dt
                        vz(j) = vz(j) - az(j) * dt
                    Next j
                End If 'for np > 0

                ' Spins until every other slot has set Endst. No slot may move positions while
                ' another is still reading them for forces. Unstarted slots hold 0 and do not
                ' delay this.
                If np > 1 Then
                    While (state(2) <> Endst) Or
                           (state(3) <> Endst) Or
                           (state(4) <> Endst) Or
                           (state(5) <> Endst)
                    End While
                End If


                ' Position phase: each slot moves its bodies with the velocities just computed,
                ' which makes each step a semi-implicit Euler step.
                If np > 1 Then state(2) = StartSt1
                If np > 2 Then state(3) = StartSt1
                If np > 3 Then state(4) = StartSt1
                If np > 4 Then state(5) = StartSt1

                If (np > 0) Then
                    For j = inoip To nplanets Step np
                        x(j) = x(j) + vx(j) * dt
                        y1New = y(j) + vy(j) * dt
                        ' An orbit is counted when y goes from below 0 to above 0 in one step, and
                        ' a step landing exactly on 0 is not counted. Bodies start at y 0 moving
                        ' toward positive y, so the first count comes after one full orbit.
                        If y(j) < 0 And y1New > 0 Then Rev(j) = Rev(j) + 1
                        y(j) = y1New

                        z(j) = z(j) + vz(j) * dt
                        ' One position update per body per step.
                        pl_itercnt(j) = pl_itercnt(j) + 1

                    Next j
                End If

                ' Waits again so no slot starts the next velocity phase while positions are still
                ' being written.
                If np > 1 Then
                    While (state(2) <> Endst) Or
                           (state(3) <> Endst) Or
                           (state(4) <> Endst) Or
                           (state(5) <> Endst)
                    End While
                End If


                ' Reports at each change of the clock's seconds field, and seccnt counts those
                ' changes. The value sent is steps per second, so 5000 steps over 2 counted
                ' seconds reports 2500. While seccnt is still 0 or below, itercnt is cleared,
                ' which drops the partial first second.
                se1 = Second(Now)
                If se1 <> se Then
                    se = Second(Now)
                    seccnt(1) = seccnt(1) + 1

                    If seccnt(1) <= 0 Then
                        itercnt(1) = 0
                        worker.ReportProgress(0)

                    Else

                        ' The Object division yields a Double that is converted to
                        ' ReportProgress's Integer argument; the value is a rate, not a
                        ' percentage.
                        worker.ReportProgress(itercnt(1) / seccnt(1))
                    End If
                End If

            End If
        Loop

    End Sub


    ''' <summary>
    ''' Runs on the UI thread. When not held it shows worker 1's rate. When held it turns Stop into
    ''' Restart, unlocks the hold target and runs Test. It then shows the second count and, for the
    ''' four bodies named in pl1T to pl4T, position, distance from the origin and orbit count.
    ''' </summary>
    Private Sub backgroundWorkerpp1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerpp1.ProgressChanged
        If holdreq = 0 Then
            ResultLabelpp1.Text = e.ProgressPercentage.ToString()
        Else
            CancelAsyncButton.Enabled = True
            CancelAsyncButton.Text = "Restart"
            HoldT.Enabled = True
            Test()
            If errorc > 0 Then
                StateTpp1.Text = pl_itercnt(0)
                StateTpp2.Text = pl_itercnt(1)
                StateTpp3.Text = pl_itercnt(2)
                StateTpp4.Text = pl_itercnt(3)
                StateTpp5.Text = pl_itercnt(4)
            End If
        End If

        seccntT.Text = Str(seccnt(1))
        Dim pl As Integer
        ' Negative entries show body 0, and entries above idim show body idim. The text is read on
        ' every report, so the chosen body can change during a run.
        pl = Val(pl1T.Text)
        If pl < 0 Then pl = 0
        If pl > idim Then pl = idim
        ' Int rounds toward negative infinity, so -3.5 shows as -4.
        x1T.Text = Str(Int(x(pl)))
        y1T.Text = Str(Int(y(pl)))
        Dim r As Double
        ' Distance in the xy-plane only, z left out: a body at x 600, y 800 shows r 1000.
        r = Math.Sqrt(x(pl) * x(pl) + y(pl) * y(pl))
        r1T.Text = r
        rev1T.Text = Str(Rev(pl))
        pl = Val(pl2T.Text)
        If pl < 0 Then pl = 0
        If pl > idim Then pl = idim
        x2T.Text = Str(Int(x(pl)))
        y2T.Text = Str(Int(y(pl)))
        r = Math.Sqrt(x(pl) * x(pl) + y(pl) * y(pl))
        r2T.Text = r
        rev2T.Text = Str(Rev(pl))
        pl = Val(pl3T.Text)
        If pl < 0 Then pl = 0
        If pl > idim Then pl = idim
        x3T.Text = Str(Int(x(pl)))
        y3T.Text = Str(Int(y(pl)))
        r = Math.Sqrt(x(pl) * x(pl) + y(pl) * y(pl))
        r3T.Text = r
        rev3T.Text = Str(Rev(pl))
        pl = Val(pl4T.Text)
        If pl < 0 Then pl = 0
        If pl > idim Then pl = idim
        x4T.Text = Str(Int(x(pl)))
        y4T.Text = Str(Int(y(pl)))
        r = Math.Sqrt(x(pl) * x(pl) + y(pl) * y(pl))
        r4T.Text = r
        rev4T.Text = Str(Rev(pl))

    End Sub

    ''' <summary>
    ''' Cancellation is how the workers normally stop. After End, cancelreq is 1 and the label keeps
    ''' its last value, while a slot dropped by lowering the count shows Canceled!.
    ''' </summary>
    Private Sub backgroundWorkerpp1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerpp1.RunWorkerCompleted
        If e.Cancelled Then
            If cancelreq = 0 Then ResultLabelpp1.Text = "Canceled!"
        ElseIf Not (e.Error Is Nothing) Then
            ResultLabelpp1.Text = ("Error: " + e.Error.Message)
        Else
            ResultLabelpp1.Text = "Done!"
        End If

    End Sub

    ''' <summary>
    ''' Slot 2 polls its state flag in a tight loop and runs whichever phase worker 1 has raised,
    ''' for bodies 1, 1+np, 1+2np and so on. Endst and ActiveSt match no case, so the loop just
    ''' spins until the next request.
    ''' </summary>
    Private Sub backgroundWorkerpp2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerpp2.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim dx, dy, dz As Double
        Dim ds As Double
        Dim fr, r As Double
        Dim inoip As Integer
        Dim y1New As Double
        Dim se, se1 As Integer
        se = Second(Now)

        inoip = 1

        Do
            ' Checks to see if the worker cancellation has been demanded.
            itercnt(2) = itercnt(2) + 1
            Select Case (state(2))
                Case Holdst
                    System.Threading.Thread.Sleep(1)

                Case CancelSt
                    e.Cancel = True
                    state(2) = Endst 'if desired
                    Exit Sub

                Case StartSt


                    ' ActiveSt marks the slot busy; worker 1 moves on only once it reads Endst.
                    state(2) = ActiveSt
                    ' With np 3 and nplanets 10 this slot handles bodies 1, 4, 7 and 10.
                    For j = inoip To nplanets Step np
                        ax(j) = 0
                        ay(j) = 0
                        az(j) = 0
                        For ii = 0 To nplanets
                            If j <> ii Then
                                dx = x(j) - x(ii)
                                dy = y(j) - y(ii)
                                dz = z(j) - z(ii)
                                r = dx * dx + dy * dy + dz * dz
                                ds = Math.Sqrt(r)
                                fr = m(ii) / (r * ds)
                                ax(j) = ax(j) - fr * dx
                                ay(j) = ay(j) - fr * dy
                                az(j) = az(j) - fr * dz
                            End If

                        Next ii

                        vx(j) = vx(j) + ax(j) * dt
                        vy(j) = vy(j) + ay(j) * dt
                        vz(j) = vz(j) + az(j) * dt

                    Next j

                    ' Endst releases worker 1's first wait once every running slot has set it.
                    state(2) = Endst

                ' Position phase for the same bodies, using the velocities every slot has just
                ' finished.
                Case StartSt1
                    state(2) = ActiveSt
                    For j = inoip To nplanets Step np
                        x(j) = x(j) + vx(j) * dt
                        y1New = y(j) + vy(j) * dt
                        If y(j) < 0 And y1New > 0 Then Rev(j) = Rev(j) + 1  ' if crossed the line in positive y direction
                        y(j) = y1New
                        z(j) = z(j) + vz(j) * dt
                        pl_itercnt(j) = pl_itercnt(j) + 1
                    Next j
                    state(2) = Endst

                    ' Reports come only after a position phase, so a held slot sends none.
                    se1 = Second(Now)
                    If se1 <> se Then
                        se = Second(Now)
                        seccnt(2) = seccnt(2) + 1

                        If seccnt(2) <= 0 Then

                            itercnt(2) = 0
                            worker.ReportProgress(0)

                        Else

                            worker.ReportProgress(itercnt(2) / seccnt(2))
                        End If
                    End If
            End Select
        Loop

    End Sub


    Private Sub backgroundWorkerpp2_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerpp2.ProgressChanged
        ResultLabelpp2.Text = e.ProgressPercentage.ToString()
    End Sub

    ''' <summary>
    ''' A slot dropped by lowering the count below 2 ends here with Canceled!.
    ''' </summary>
    Private Sub backgroundWorkerpp2_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerpp2.RunWorkerCompleted
        If e.Cancelled Then
            If cancelreq = 0 Then ResultLabelpp2.Text = "Canceled!"
        ElseIf Not (e.Error Is Nothing) Then
            ResultLabelpp2.Text = ("Error: " + e.Error.Message)
        Else
            ResultLabelpp2.Text = "Done!"
        End If

    End Sub

    ''' <summary>
    ''' Same poll loop as slot 2, starting at body 2, so with np 3 it takes bodies 2, 5 and 8. It
    ''' touches only state(3), itercnt(3) and seccnt(3).
    ''' </summary>
    Private Sub backgroundWorkerpp3_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerpp3.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim dx, dy, dz As Double
        Dim ds As Double
        Dim fr, r As Double
        Dim inoip As Integer
        Dim y1New As Double
        Dim se, se1 As Integer
        se = Second(Now)

        inoip = 2  ' planet # to start
        Do
            ' Checks to see if the worker cancellation has been demanded.
            itercnt(3) = itercnt(3) + 1
            Select Case (state(3))
                Case Holdst
                    System.Threading.Thread.Sleep(1)

                Case CancelSt
                    e.Cancel = True
                    state(3) = Endst 'if desired
                    Exit Sub

                Case StartSt

                    state(3) = ActiveSt
                    For j = inoip To nplanets Step np
                        ax(j) = 0
                        ay(j) = 0
                        az(j) = 0
                        For ii = 0 To nplanets
                            If j <> ii Then
                                dx = x(j) - x(ii)
                                dy = y(j) - y(ii)
                                dz = z(j) - z(ii)
                                r = dx * dx + dy * dy + dz * dz
                                ds = Math.Sqrt(r)
                                fr = m(ii) / (r * ds)
                                ax(j) = ax(j) - fr * dx
                                ay(j) = ay(j) - fr * dy
                                az(j) = az(j) - fr * dz
                            End If

                        Next ii

                        vx(j) = vx(j) + ax(j) * dt
                        vy(j) = vy(j) + ay(j) * dt
                        vz(j) = vz(j) + az(j) * dt
                    Next j
                    state(3) = Endst

                Case StartSt1
                    state(3) = ActiveSt
                    For j = inoip To nplanets Step np
                        x(j) = x(j) + vx(j) * dt
                        y1New = y(j) + vy(j) * dt
                        If y(j) < 0 And y1New > 0 Then Rev(j) = Rev(j) + 1  ' if crossed the line in positive y direction
                        y(j) = y1New
                        z(j) = z(j) + vz(j) * dt
                        pl_itercnt(j) = pl_itercnt(j) + 1
                    Next j
                    state(3) = Endst

                    se1 = Second(Now)
                    If se1 <> se Then
                        se = Second(Now)
                        seccnt(3) = seccnt(3) + 1

                        If seccnt(3) <= 0 Then

                            itercnt(3) = 0
                            worker.ReportProgress(0)

                        Else

                            worker.ReportProgress(itercnt(3) / seccnt(3))
                        End If
                    End If
            End Select
        Loop

    End Sub


    Private Sub backgroundWorkerpp3_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerpp3.ProgressChanged
        ResultLabelpp3.Text = e.ProgressPercentage.ToString()
    End Sub

    Private Sub backgroundWorkerpp3_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerpp3.RunWorkerCompleted
        If e.Cancelled Then
            If cancelreq = 0 Then ResultLabelpp3.Text = "Canceled!"
        ElseIf Not (e.Error Is Nothing) Then
            ResultLabelpp3.Text = ("Error: " + e.Error.Message)
        Else
            ResultLabelpp3.Text = "Done!"
        End If
    End Sub

    ''' <summary>
    ''' Slot 4's copy of the poll loop, starting at body 3; with np 4 and nplanets 10 it takes
    ''' bodies 3 and 7.
    ''' </summary>
    Private Sub backgroundWorkerpp4_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerpp4.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim dx, dy, dz As Double
        Dim ds As Double
        Dim fr, r As Double
        Dim inoip As Integer
        Dim y1New As Double
        Dim se, se1 As Integer
        se = Second(Now)

        inoip = 3
        Do
            ' Checks to see if the worker cancellation has been demanded.
            itercnt(4) = itercnt(4) + 1
            Select Case (state(4))
                Case Holdst
                    System.Threading.Thread.Sleep(1)

                Case CancelSt
                    e.Cancel = True
                    state(4) = Endst 'if desired
                    Exit Sub

                Case StartSt

                    state(4) = ActiveSt
                    For j = inoip To nplanets Step np
                        ax(j) = 0
                        ay(j) = 0
                        az(j) = 0
                        For ii = 0 To nplanets
                            If j <> ii Then
                                dx = x(j) - x(ii)
                                dy = y(j) - y(ii)
                                dz = z(j) - z(ii)
                                r = dx * dx + dy * dy + dz * dz
                                ds = Math.Sqrt(r)
                                fr = m(ii) / (r * ds)
                                ax(j) = ax(j) - fr * dx
                                ay(j) = ay(j) - fr * dy
                                az(j) = az(j) - fr * dz
                            End If

                        Next ii

                        vx(j) = vx(j) + ax(j) * dt
                        vy(j) = vy(j) + ay(j) * dt
                        vz(j) = vz(j) + az(j) * dt
                    Next j
                    state(4) = Endst

                Case StartSt1
                    state(4) = ActiveSt
                    For j = inoip To nplanets Step np
                        x(j) = x(j) + vx(j) * dt
                        y1New = y(j) + vy(j) * dt
                        If y(j) < 0 And y1New > 0 Then Rev(j) = Rev(j) + 1  ' if crossed the line in positive y direction
                        y(j) = y1New
                        z(j) = z(j) + vz(j) * dt
                        pl_itercnt(j) = pl_itercnt(j) + 1
                    Next j
                    state(4) = Endst

                    se1 = Second(Now)
                    If se1 <> se Then
                        se = Second(Now)
                        seccnt(4) = seccnt(4) + 1

                        If seccnt(4) <= 0 Then

                            itercnt(4) = 0
                            worker.ReportProgress(0)

                        Else

                            worker.ReportProgress(itercnt(4) / seccnt(4))
                        End If
                    End If
            End Select
        Loop

    End Sub


    Private Sub backgroundWorkerpp4_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerpp4.ProgressChanged
        ResultLabelpp4.Text = e.ProgressPercentage.ToString()
    End Sub

    Private Sub backgroundWorkerpp4_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerpp4.RunWorkerCompleted
        If e.Cancelled Then
            If cancelreq = 0 Then ResultLabelpp4.Text = "Canceled!"
        ElseIf Not (e.Error Is Nothing) Then
            ResultLabelpp4.Text = ("Error: " + e.Error.Message)
        Else
            ResultLabelpp4.Text = "Done!"
        End If
    End Sub

    ''' <summary>
    ''' Slot 5's copy, starting at body 4; with np 5 and nplanets 10 it takes bodies 4 and 9.
    ''' </summary>
    Private Sub backgroundWorkerpp5_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerpp5.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim dx, dy, dz As Double
        Dim ds As Double
        Dim fr, r As Double
        Dim inoip As Integer
        Dim y1New As Double
        Dim se, se1 As Integer
        se = Second(Now)

        inoip = 4
        Do
            ' Checks to see if the worker cancellation has been demanded.
            itercnt(5) = itercnt(5) + 1
            Select Case (state(5))
                Case Holdst
                    System.Threading.Thread.Sleep(1)

                Case CancelSt
                    e.Cancel = True
                    state(5) = Endst 'if desired
                    Exit Sub

                Case StartSt

                    state(5) = ActiveSt
                    For j = inoip To nplanets Step np
                        ax(j) = 0
                        ay(j) = 0
                        az(j) = 0
                        For ii = 0 To nplanets
                            If j <> ii Then
                                dx = x(j) - x(ii)
                                dy = y(j) - y(ii)
                                dz = z(j) - z(ii)
                                r = dx * dx + dy * dy + dz * dz
                                ds = Math.Sqrt(r)
                                fr = m(ii) / (r * ds)
                                ax(j) = ax(j) - fr * dx
                                ay(j) = ay(j) - fr * dy
                                az(j) = az(j) - fr * dz
                            End If

                        Next ii

                        vx(j) = vx(j) + ax(j) * dt
                        vy(j) = vy(j) + ay(j) * dt
                        vz(j) = vz(j) + az(j) * dt
                    Next j
                    state(5) = Endst

                Case StartSt1
                    state(5) = ActiveSt
                    For j = inoip To nplanets Step np
                        x(j) = x(j) + vx(j) * dt
                        y1New = y(j) + vy(j) * dt
                        If y(j) < 0 And y1New > 0 Then Rev(j) = Rev(j) + 1  ' if crossed the line in positive y direction
                        y(j) = y1New
                        z(j) = z(j) + vz(j) * dt
                        pl_itercnt(j) = pl_itercnt(j) + 1
                    Next j
                    state(5) = Endst

                    se1 = Second(Now)
                    If se1 <> se Then
                        se = Second(Now)
                        seccnt(5) = seccnt(5) + 1

                        If seccnt(5) <= 0 Then

                            itercnt(5) = 0
                            worker.ReportProgress(0)

                        Else

                            worker.ReportProgress(itercnt(5) / seccnt(5))
                        End If
                    End If
            End Select
        Loop

    End Sub


    Private Sub backgroundWorkerpp5_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerpp5.ProgressChanged
        ResultLabelpp5.Text = e.ProgressPercentage.ToString()
    End Sub

    Private Sub backgroundWorkerpp5_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerpp5.RunWorkerCompleted
        If e.Cancelled Then
            If cancelreq = 0 Then ResultLabelpp5.Text = "Canceled!"
        ElseIf Not (e.Error Is Nothing) Then
            ResultLabelpp5.Text = ("Error: " + e.Error.Message)
        Else
            ResultLabelpp5.Text = "Done!"
        End If
    End Sub


    ''' <summary>
    ''' Zeroes all idim+1 entries, then puts body 0 with mass 1000 at rest at the origin. Each body
    ''' i from 1 to nplanets goes on the x axis at 1000 + (i-1)*100 with mass 0. Its vy,
    ''' sqrt(m(0)/x), is circular-orbit speed for a unit gravitational constant: body 1 at 1000 gets
    ''' 1, body 2 at 1100 about 0.953. With zero planet masses body 0 feels no force and stays put.
    ''' </summary>
    Private Sub Init()

        For i = 0 To idim
            x(i) = 0
            y(i) = 0
            z(i) = 0
            vx(i) = 0
            vy(i) = 0
            vz(i) = 0
            ax(i) = 0
            ay(i) = 0
            az(i) = 0
            pl_itercnt(i) = 0
            Rev(i) = 0
        Next i
        m(0) = 1000
        For i = 1 To nplanets
            m(i) = 0
            x(i) = 1000 + (i - 1) * idim
            If x(i) <> 0 Then
                vy(i) = Math.Sqrt(m(0) / x(i))
            End If
        Next i
        Printa(x, Str(pl_itercnt(0)) + " x")
        Printa(vy, Str(pl_itercnt(0)) + " vy")

    End Sub

    ''' <summary>
    ''' Compares each body's position-update count with the next one's for bodies 0 to nplanets. If
    ''' any pair differs, meaning a body was skipped or moved twice in some step, it sets errorc to
    ''' 1 and builds a listing of every count.
    ''' </summary>
    Private Sub Test()
        Dim i As Integer
        Dim teststr As String
        For i = 0 To nplanets - 1
            If pl_itercnt(i) <> pl_itercnt(i + 1) Then
                errorc = 1
            End If
        Next i
        If errorc = 1 Then
            teststr = "Test error "
            For i = 0 To nplanets
                teststr = teststr + Str(i) + " " + Str(pl_itercnt(i)) + " "
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Builds text made of str1 followed by the index and value of each entry 0 to nplanets of xp.
    ''' </summary>
    Private Sub Printa(ByVal xp() As Object, ByVal str1 As Object)
        Dim i As Integer
        Dim strp As String
        strp = str1
        For i = 0 To nplanets
            strp = strp + Str(i) + " " + Str(xp(i)) + " "
        Next i
    End Sub


    ''' <summary>
    ''' Starts the worker of each slot from np+1 to npreq, passing the slot number, and writes that
    ''' number into the slot's label. With np 2 and npreq 4, only slots 3 and 4 start, since the
    ''' others already run.
    ''' </summary>
    Private Sub Assign(ByVal npreq As Object)
        Dim i As Integer
        ' Worker 1 may adopt the new count while this loop still starts the others.
        Dim np0 As Integer = np
        For i = 1 To npmax
            If npreq >= i And np0 < i Then
                Select Case i
                    Case 1
                        BackgroundWorkerpp1.RunWorkerAsync(i)
                        ProcTpp1.Text = 1
                    Case 2
                        BackgroundWorkerpp2.RunWorkerAsync(i)
                        ProcTpp2.Text = 2
                    Case 3
                        BackgroundWorkerpp3.RunWorkerAsync(i)
                        ProcTpp3.Text = 3
                    Case 4
                        BackgroundWorkerpp4.RunWorkerAsync(i)
                        ProcTpp4.Text = 4
                    Case 5
                        BackgroundWorkerpp5.RunWorkerAsync(i)
                        ProcTpp5.Text = 5
                End Select
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Flags as CancelSt the running slots above the requested count, and each such worker exits on
    ''' its next pass. For np 4 and a request of 1, slots 2 to 4 are flagged; a request of 0 flags
    ''' worker 1 as well.
    ''' </summary>
    Private Sub CancelS(ByVal npreq As Object)
        Dim i As Integer
        For i = 1 To npmax
            If npreq < i And np >= i Then
                Select Case i
                    Case 1
                        state(i) = CancelSt
                    Case 2
                        state(i) = CancelSt
                    Case 3
                        state(i) = CancelSt
                    Case 4
                        state(i) = CancelSt
                    Case 5
                        state(i) = CancelSt
                End Select
            End If
        Next i

    End Sub


    ''' <summary>
    ''' Lays the controls out top-down in rows: state codes, slot numbers, rates, inputs, buttons, a
    ''' header and four body rows. Rows are 34 pixels apart, then 25 for body rows. Columns step by
    ''' dw, 70 at first and 95 from the input row on. Progress reporting is turned on because
    ''' ReportProgress throws without it.
    ''' </summary>
    Private Sub InitializeForm()
        Dim dY, dX, x, dw As Single
        dY = 12 : dX = 34

        stateL.Location = New Point(3, dY) : stateL.Size = New Size(32, 13)
        x = 60 : dw = 70
        StateTpp1.Location = New Point(x, dY) : StateTpp1.Size = New Size(64, 20)
        x = x + dw
        StateTpp2.Location = New Point(x, dY) : StateTpp2.Size = New Size(64, 20)
        x = x + dw
        StateTpp3.Location = New Point(x, dY) : StateTpp3.Size = New Size(64, 20)
        x = x + dw
        StateTpp4.Location = New Point(x, dY) : StateTpp4.Size = New Size(64, 20)
        x = x + dw
        StateTpp5.Location = New Point(x, dY) : StateTpp5.Size = New Size(64, 20)
        dY += dX
        ProcL.Location = New Point(3, dY) : ProcL.Size = New Size(39, 13)
        x = 60
        ProcTpp1.Location = New Point(x, dY) : ProcTpp1.Size = New Size(64, 20)
        x = x + dw
        ProcTpp2.Location = New Point(x, dY) : ProcTpp2.Size = New Size(64, 20)
        x = x + dw
        ProcTpp3.Location = New Point(x, dY) : ProcTpp3.Size = New Size(64, 20)
        x = x + dw
        ProcTpp4.Location = New Point(x, dY) : ProcTpp4.Size = New Size(64, 20)
        x = x + dw
        ProcTpp5.Location = New Point(x, dY) : ProcTpp5.Size = New Size(64, 20)
        dY = dY + dX
        Label2.Location = New Point(3, dY) : Label2.Size = New Size(67, 13)
        x = 85
        ResultLabelpp1.Location = New Point(x, dY) : ResultLabelpp1.Size = New Size(70, 13)
        x = x + dw
        ResultLabelpp2.Location = New Point(x, dY) : ResultLabelpp2.Size = New Size(60, 13)
        x = x + dw
        ResultLabelpp3.Location = New Point(x, dY) : ResultLabelpp3.Size = New Size(70, 13)
        x = x + dw
        ResultLabelpp4.Location = New Point(x, dY) : ResultLabelpp4.Size = New Size(60, 13)
        x = x + dw
        ResultLabelpp5.Location = New Point(x, dY) : ResultLabelpp5.Size = New Size(70, 13)
        x = 20 : dw = 95
        dY = dY + dX
        ' In the input row each control goes right after the previous one by its current width, so
        ' designer label widths set the spacing.
        nProcL.Location = New Point(x, dY) : x = x + nProcL.Width
        nProcT.Location = New Point(x, dY) : nProcT.Size = New Size(40, 20)
        x = x + nProcT.Width
        tdeltaL.Location = New Point(x, dY) : x = x + tdeltaL.Width
        tdeltaT.Location = New Point(x, dY) : tdeltaT.Size = New Size(40, 20)
        x = x + tdeltaT.Width
        seccntL.Location = New Point(x, dY) : x = x + seccntL.Width
        seccntT.Location = New Point(x, dY) : seccntT.Size = New Size(40, 20)
        x = x + seccntT.Width
        nplL.Location = New Point(x, dY) : x = x + nplL.Width
        nplT.Location = New Point(x, dY) : nplT.Size = New Size(40, 20)
        x = x + nplT.Width
        HoldL.Location = New Point(x, dY) : HoldL.Size = New Size(29, 13)
        x = x + HoldL.Width
        HoldT.Location = New Point(x, dY) : HoldT.Size = New Size(40, 20)
        x = 60
        dY = dY + dX
        StartAsyncButton.Location = New Point(x, dY) : StartAsyncButton.Size = New Size(63, 25)
        x = x + dw
        ' Stop starts disabled and Start enables it, so it cannot be pressed before a run exists.
        CancelAsyncButton.Enabled = False
        CancelAsyncButton.Location = New Point(x, dY) : CancelAsyncButton.Size = New Size(63, 25)
        x = x + dw
        EndAsyncButton.Location = New Point(x, dY) : EndAsyncButton.Size = New Size(63, 25)
        x = x + dw
        MonitorButton.Location = New Point(x, dY) : MonitorButton.Size = New Size(63, 25)
        x = 80
        dY = dY + dX
        Label1.Location = New Point(6, dY) : Label1.Size = New Size(40, 13)
        Label3.Location = New Point(x, dY) : Label3.Size = New Size(12, 13)
        x = x + dw
        Label4.Location = New Point(x, dY) : Label4.Size = New Size(15, 13)
        x = x + dw
        Label5.Location = New Point(x, dY) : Label5.Size = New Size(12, 13)
        x = x + dw
        Label6.Location = New Point(x, dY) : Label6.Size = New Size(22, 13)
        dX = 25
        dY = dY + dX
        pl1T.Location = New Point(13, dY) : pl1T.Size = New Size(21, 20)
        x = 60
        x1T.Location = New Point(x, dY) : x1T.Size = New Size(61, 20)
        x = x + dw
        y1T.Location = New Point(x, dY) : y1T.Size = New Size(61, 20)
        x = x + dw
        r1T.Location = New Point(x, dY) : r1T.Size = New Size(61, 20)
        x = x + dw
        rev1T.Location = New Point(x, dY) : rev1T.Size = New Size(61, 20)
        dY = dY + dX
        pl2T.Location = New Point(13, dY) : pl2T.Size = New Size(21, 20)
        x = 60
        x2T.Location = New Point(x, dY) : x2T.Size = New Size(61, 20)
        x = x + dw
        y2T.Location = New Point(x, dY) : y2T.Size = New Size(61, 20)
        x = x + dw
        r2T.Location = New Point(x, dY) : r2T.Size = New Size(61, 20)
        x = x + dw
        rev2T.Location = New Point(x, dY) : rev2T.Size = New Size(61, 20)
        dY = dY + dX
        pl3T.Location = New Point(13, dY) : pl3T.Size = New Size(21, 20)
        x = 60
        x3T.Location = New Point(x, dY) : x3T.Size = New Size(61, 20)
        x = x + dw
        y3T.Location = New Point(x, dY) : y3T.Size = New Size(61, 20)
        x = x + dw
        r3T.Location = New Point(x, dY) : r3T.Size = New Size(61, 20)
        x = x + dw
        rev3T.Location = New Point(x, dY) : rev3T.Size = New Size(61, 20)
        dY = dY + dX
        pl4T.Location = New Point(13, dY) : pl4T.Size = New Size(21, 20)
        x = 60
        x4T.Location = New Point(x, dY) : x4T.Size = New Size(61, 20)
        x = x + dw
        y4T.Location = New Point(x, dY) : y4T.Size = New Size(61, 20)
        x = x + dw
        r4T.Location = New Point(x, dY) : r4T.Size = New Size(61, 20)
        x = x + dw
        ' The form size follows the last cell: x ends at 345 for rev4T and dY at 282, so the
        ' client area is 415 by 317.
        rev4T.Location = New Point(x, dY) : rev4T.Size = New Size(61, 20)

        ' Indicate that this BackgroundWorker can be canceled.
        BackgroundWorkerpp1.WorkerReportsProgress = True
        BackgroundWorkerpp1.WorkerSupportsCancellation = True
        BackgroundWorkerpp2.WorkerReportsProgress = True
        BackgroundWorkerpp2.WorkerSupportsCancellation = True
        BackgroundWorkerpp3.WorkerReportsProgress = True
        BackgroundWorkerpp3.WorkerSupportsCancellation = True
        BackgroundWorkerpp4.WorkerReportsProgress = True
        BackgroundWorkerpp4.WorkerSupportsCancellation = True
        BackgroundWorkerpp5.WorkerReportsProgress = True
        BackgroundWorkerpp5.WorkerSupportsCancellation = True

        'Set the form size
        Me.ClientSize = New System.Drawing.Size(x + dw - 25, dY + dX + 10)

    End Sub

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread; Run shows the form and
    ''' pumps its messages until it closes.
    ''' </summary>
    <STAThread()>
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New PlanetForm())

    End Sub
End Class
