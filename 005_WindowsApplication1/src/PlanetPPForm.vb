''' <summary>
''' Runs a gravity simulation of a heavy central body at index 0 and massless planets in circular
''' starting orbits, splitting the bodies among up to five cooperating processes and showing each
''' process's rate per second. The Start click calls Master on the UI thread, which stays in its
''' loop for the whole run as process 1, while BackgroundWorker1 to BackgroundWorker4 act as
''' processes 2 to 5. All processes share the body arrays, each updating only the bodies whose index
''' is congruent to its own offset modulo np, and they step in lockstep through the shared state
''' array: Master sets StartSt for the velocity phase, waits for every slot 2 to 5 to read StopSt,
''' sets StartSt1 for the position phase and waits again. Button clicks run reentrantly through
''' Application.DoEvents inside Master and steer it only through holdreq, holdrev, cancelreq or the
''' process count, which Master reads at the top of each pass.
''' </summary>
Public Class PlanetPPForm
    ''' <summary>
    ''' Declared without As, so each element is Object and the arithmetic on it is late-bound; every
    ''' body array runs 0 to idim, one slot per body, with body 0 as the central mass.
    ''' </summary>
    Public x(idim), y(idim), z(idim), vx(idim), vy(idim), vz(idim) 'coordinates, velocity
    Public ax(idim), ay(idim), az(idim) 'acceleration
    ''' <summary>
    ''' Counts upward crossings of y = 0 from below, so each completed orbit adds one; Rev(1) drives
    ''' the hold-at-revolution check in Master.
    ''' </summary>
    Public Rev(idim) As Integer 'number of revolutions
    ''' <summary>
    ''' Advanced once per position step for each body, so after a full step all entries from 0 to
    ''' nplanets should be equal; Test compares neighbours.
    ''' </summary>
    Public pl_itercnt(idim) As Integer 'Number of iterations
    Public m(idim) 'mass
    ''' <summary>
    ''' Indexed by process number 1 to 5; for process 1 this counts simulation steps, while each
    ''' worker counts every pass of its polling loop, idle ones included.
    ''' </summary>
    Public itercnt(npmax) 'individual Process iteration count by process
    ''' <summary>
    ''' Starts at -1 after a process-count change or -2 after Restart, so the first one or two
    ''' second boundaries only reset the counts instead of producing a rate.
    ''' </summary>
    Public seccnt(npmax) ' Number of seconds process run for
    Public perfs(npmax) As String ' Performance counter by process string
    ''' <summary>
    ''' Process count as last stored by Assign; it is also the index stride each process uses to
    ''' pick its bodies.
    ''' </summary>
    Public np As Integer 'Number of processes
    Public nplanets As Integer 'Number of planets
    ''' <summary>
    ''' holdreq is 0 while running, 2 when Stop asks for a hold and 1 while held; holdrev is the
    ''' Rev(1) value that triggers a hold, or -1 once used.
    ''' </summary>
    Public holdreq, holdrev As Integer 'Request to hold process and rev cnt to hold
    ''' <summary>
    ''' Set to 1 by End or form closing; Master then asks for zero processes, which cancels all of
    ''' them and leaves its loop.
    ''' </summary>
    Public cancelreq As Integer 'Cancel request
    ''' <summary>
    ''' One code per process 1 to 5, written by both Master and the workers; it is the only
    ''' synchronisation between the threads.
    ''' </summary>
    Public state(npmax) As Integer
    ''' <summary>
    ''' StopSt and Endst share the value 0, so releasing a hold to Endst leaves every slot in the
    ''' value Master's sync waits accept as finished.
    ''' </summary>
    Const StartSt = 1 : Const ActiveSt = 2 : Const StopSt = 0 : Const CancelSt = 3 : Const Endst = 0 : Const StartSt1 = 4 : Const Holdst = 5 'process states
    ''' <summary>
    ''' Bodies are indexed 0 to idim, so 100 planets plus the central body at most; nplanets is
    ''' clamped to this.
    ''' </summary>
    Const idim = 100
    Const npmax = 5
    Const Trace = 0
    ''' <summary>
    ''' Time step in simulation units, read from tdeltaT at each Start; 0.02 when the box reads zero
    ''' or is not numeric.
    ''' </summary>
    Public dt As Single
    ''' <summary>
    ''' Set to 1 by Test when per-body step counts disagree and cleared only in Init, so it stays
    ''' set for the rest of a run.
    ''' </summary>
    Public errorc As Integer

    Public Sub New()
        InitializeComponent()
        ' InitializeComponent must run first so the controls exist before InitForm moves and sizes
        ' them.
        InitForm()
    End Sub

    ''' <summary>
    ''' Does not return until the run ends, because Master loops on the UI thread; later clicks
    ''' reach their handlers through DoEvents calls inside that loop.
    ''' </summary>
    Private Sub startAsyncButton_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles StartAsyncButton.Click
        Dim i As Integer
        ' End leaves cancelreq at 1, so it is cleared here to let a new run start.
        cancelreq = 0
        For i = 0 To npmax
            perfs(i) = " "
        Next i
        StartAsyncButton.Enabled = False
        CancelAsyncButton.Enabled = True
        CancelAsyncButton.Text = "Stop"
        ' Read before Master so a revolution count to pause at is armed from the first pass.
        holdrev = Convert.ToInt32(Me.HoldT.Value)

        ' Inputs stay locked while running; a hold unlocks nProcT and HoldT, and End unlocks them
        ' all.
        Me.nProcT.Enabled = False : Me.tdeltaT.Enabled = False : Me.nplT.Enabled = False : Me.HoldT.Enabled = False
        Master()
    End Sub
    ''' <summary>
    ''' Reads dt and the planet count, resets the bodies through Init, then makes one pass per
    ''' simulation step until its own slot reads CancelSt. Each pass first applies process-count
    ''' changes and hold requests, then, when not held, runs process 1's share of the velocity
    ''' phase, waits for the workers, runs its share of the position phase, waits again and updates
    ''' the per-second figures.
    ''' </summary>
    Sub Master()
        Dim Atxt As String
        Dim yy1, dx, dy, dz, rr As Double
        Dim ip, ip1, iproc As Integer
        Dim Nproc As Single = 0 ' Number of processes to run
        Dim Ltime As Integer
        Dim asn As Double
        ' Second(Now) gives the seconds field 0 to 59; a change from Ltime marks a new wall-clock
        ' second.
        Ltime = Second(Now)
        'master initials
        holdreq = 0
        Atxt = tdeltaT.Text
        dt = Val(Atxt) : If dt = 0.0F Then dt = 0.02
        Atxt = nplT.Value : nplanets = Val(Atxt)
        ' Clamped to 1..idim, e.g. 150 becomes 100 and 0 becomes 1, so every planet index fits the
        ' arrays.
        If nplanets < 1 Then nplanets = 1
        If nplanets > idim Then nplanets = idim
        ' Init loops to nplanets, so it must follow the clamp.
        Init()

        Do
            'Determine # of processes to run
            Nproc = nProcT.Value

            ' A cancel is carried out by asking for zero processes, so Assign marks every running
            ' slot CancelSt.
            If cancelreq = 1 Then Nproc = 0 ' forget
            If np <> Nproc Then ' Change on process req
                Assign(Nproc)
                ' Counters restart with seccnt -1 so rates are not mixed across different process
                ' counts.
                For iproc = 0 To npmax
                    itercnt(iproc) = 0 : seccnt(iproc) = -1
                Next


            End If
            ' hold at rev 
            If Rev(1) = holdrev Or holdreq = 2 Then
                ' Setting holdrev to -1 disarms the revolution trigger so it fires once; Restart
                ' re-arms it from HoldT.
                holdrev = -1
                holdreq = 1
                ' All five slots go to Holdst, so running workers sleep 1 ms per poll instead of
                ' computing, and slot 1 marks Master itself as held.
                For iproc = 1 To npmax
                    state(iproc) = Holdst
                Next
                ' Called with holdreq already 1, so the performance labels keep their last values
                ' during the hold.
                DisplayP()
                ' The process count may change while held; Assign applies it on the next pass, and
                ' workers started then find their slot at Holdst.
                nProcT.Enabled = True
                CancelAsyncButton.Enabled = True
                CancelAsyncButton.Text = "Restart"
                HoldT.Enabled = True
            End If
            ' Hold state process
            If Me.state(1) = Holdst Then
                ' Restart and End clear holdreq; every slot returns to 0, which the sync waits
                ' treat as finished, and the next pass steps normally.
                If holdreq = 0 Then ' hold release
                    For iproc = 1 To npmax
                        state(iproc) = Endst
                    Next
                Else 'Remain in hold state
                    ' Sleeping and pumping messages keeps the window responsive while held without
                    ' stepping the bodies.
                    System.Threading.Thread.Sleep(1)
                    Application.DoEvents()
                End If
            Else ' Not in hold

                ' Reached on the pass after Assign(0); Master clears its own slot, sets np to 0 so
                ' a later End quits the application, and leaves the loop so the Start click
                ' returns.
                If Me.state(1) = CancelSt Then
                    Test()
                    perfs(1) = "Canceled!"
                    Me.state(1) = StopSt
                    ' Slots above the cancelled ones may still hold Holdst from a hold.
                    For iproc = 2 To npmax
                        If state(iproc) = Holdst Then state(iproc) = Endst
                    Next
                    Me.np = 0
                    Exit Do
                End If
                ' With one process there are no sync waits, the other place messages are pumped,
                ' so one DoEvents per step keeps clicks working.
                If np = 1 Then ' Enable other processes to run
                    Application.DoEvents()
                End If

                ' process #1
                itercnt(1) = itercnt(1) + 1 ' Iteration count by process#
                ' Check if state of # 2,3,4,5
                If np > 1 Then state(2) = StartSt
                ' Slot k+1 is started only when np exceeds k; e.g. np = 3 starts slots 2 and 3,
                ' while slots 4 and 5 stay 0 and pass the waits.
                If np > 2 Then state(3) = StartSt
                If np > 3 Then state(4) = StartSt
                If np > 4 Then state(5) = StartSt
                ' Velocity phase: process 1 takes bodies 0, np, 2*np up to nplanets and worker k
                ' takes k, k+np, ...; e.g. nplanets = 5, np = 3 gives 0 and 3 here, 1 and 4 to
                ' BackgroundWorker1, 2 and 5 to BackgroundWorker2.
                If np > 0 Then

                    'This part of pgm does NOT depend on dt
                    For ip = 0 To nplanets Step np
                        ' Here ax collects m/r^3 times the offset away from each other body, the
                        ' negative of the acceleration, which is why the velocity update subtracts
                        ' it; the workers store the other sign and add.
                        ax(ip) = 0
                        ay(ip) = 0
                        az(ip) = 0
                        For ip1 = 0 To nplanets
                            If ip <> ip1 Then 'calculate acceleration for position ip
                                dx = x(ip) - x(ip1)
                                dy = y(ip) - y(ip1)
                                dz = z(ip) - z(ip1)
                                rr = dx * dx + dy * dy + dz * dz
                                yy1 = Math.Sqrt(rr)
                                'Accceleration is inversesquare by mass to get vector they must be multiplied by dx,dy,dz/r
                                asn = m(ip1) / (rr * yy1) 'acceleration/mass/r
                                ax(ip) = ax(ip) + asn * dx
                                ay(ip) = ay(ip) + asn * dy
                                az(ip) = az(ip) + asn * dz
                            End If
                        Next ip1
                        ' Velocities change before any position does, and positions then use the
                        ' new velocities; the wait below guarantees every acceleration read
                        ' positions from the same step.
                        vx(ip) = vx(ip) - ax(ip) * dt
                        vy(ip) = vy(ip) - ay(ip) * dt
                        vz(ip) = vz(ip) - az(ip) * dt
                    Next ip
                End If
                ' Sync Wait
                If np > 1 Then
                    ' Waits until every slot 2 to 5 reads 0; a worker still at StartSt or ActiveSt
                    ' keeps Master here, pumping messages so clicks still arrive.
                    Do
                        Application.DoEvents()
                    Loop While state(2) <> StopSt Or state(3) <> StopSt Or state(4) <> StopSt Or state(5) <> StopSt
                End If
                'Start iteration of planet loop
                If np > 1 Then state(2) = StartSt1
                ' StartSt1 selects the position phase in the workers; it is set only after the
                ' previous wait, so no body moves while another process is still reading positions
                ' for accelerations.
                If np > 2 Then state(3) = StartSt1
                If np > 3 Then state(4) = StartSt1
                If np > 4 Then state(5) = StartSt1
                If np > 0 Then

                    For ip = 0 To nplanets Step np
                        x(ip) = x(ip) + vx(ip) * dt
                        ' The new y is kept apart so the crossing test can compare old and new
                        ' values before y is overwritten.
                        yy1 = y(ip) + vy(ip) * dt
                        ' Planets start at y = 0 moving upward, so the first count comes after a
                        ' full orbit: for planet 1 about 2*pi*1000/1 = 6283 time units, some
                        ' 314,000 steps at dt = 0.02.
                        If y(ip) < 0 And yy1 > 0 Then
                            Rev(ip) = Rev(ip) + 1 '#revolutions completed
                        End If


                        y(ip) = yy1
                        z(ip) = z(ip) + vz(ip) * dt
                        pl_itercnt(ip) = pl_itercnt(ip) + 1 ' Count proc iterations
                    Next ip

                End If
                ' Sync Wait
                If np > 1 Then
                    ' Second wait makes sure all positions are final before the next pass reads
                    ' them for accelerations.
                    Do
                        Application.DoEvents()
                    Loop While state(2) <> StopSt Or state(3) <> StopSt Or state(4) <> StopSt Or state(5) <> StopSt
                End If
                'Check if 1 second has expired
                iproc = Second(Now)
                ' Rate is steps per whole second: e.g. seccnt -1 becomes 0 at the first boundary
                ' and resets the count, then 3000 steps over the next 3 boundaries shows 1000.
                If iproc <> Ltime Then
                    Ltime = Second(Now)
                    seccnt(1) = seccnt(1) + 1
                    If seccnt(1) <= 0 Then
                        ' perfs holds strings, so 0 is stored as its text.
                        itercnt(1) = 0 : perfs(1) = 0 : DisplayP()
                    Else
                        perfs(1) = Int(itercnt(1) / seccnt(1)) : DisplayP()
                    End If
                End If
            End If ' Hold or process loop
            'Loop Forever
        Loop

    End Sub

    ''' <summary>
    ''' One button toggles between Stop and Restart: Stop only sets holdreq to 2 and Master enters
    ''' the hold on its next pass; Restart releases the hold and re-arms the revolution trigger.
    ''' </summary>
    Private Sub cancelAsyncButton_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles CancelAsyncButton.Click
        Dim iproc As Integer


        Test()
        ' After a failed Test the state boxes show pl_itercnt of bodies 0 to 4 instead of state
        ' codes, until Monitor is pressed.
        If errorc > 0 Then
            StateTpp1.Text = pl_itercnt(0) : StateTpp2.Text = pl_itercnt(1) : StateTpp3.Text = pl_itercnt(2) : StateTpp4.Text = pl_itercnt(3) : StateTpp5.Text = pl_itercnt(4)
        End If
        If CancelAsyncButton.Text = "Stop" Then

            holdreq = 2

        Else
            CancelAsyncButton.Text = "Stop"
            EndAsyncButton.Enabled = True
            holdreq = 0
            holdrev = Convert.ToInt32(Me.HoldT.Value)
            ' A target equal to the current count is disarmed, since the hold check would
            ' otherwise fire again on the very next pass.
            If holdrev = Rev(1) Then holdrev = -1
            HoldT.Enabled = False
            For iproc = 0 To npmax
                ' seccnt -2 makes the first two second boundaries after Restart only reset the
                ' counts.
                itercnt(iproc) = 0 : seccnt(iproc) = -2
            Next
        End If
    End Sub
    ''' <summary>
    ''' With a run in progress it cancels it and unlocks the inputs; with nothing running (np = 0)
    ''' it ends the application.
    ''' </summary>
    Private Sub EndAsyncButton_Click(ByVal sender As System.Object, _
ByVal e As System.EventArgs) Handles EndAsyncButton.Click
        Test()
        If errorc > 0 Then
            StateTpp1.Text = pl_itercnt(0) : StateTpp2.Text = pl_itercnt(1) : StateTpp3.Text = pl_itercnt(2) : StateTpp4.Text = pl_itercnt(3) : StateTpp5.Text = pl_itercnt(4)
        End If
        If np <> 0 Then
            StartAsyncButton.Enabled = True : CancelAsyncButton.Enabled = False : tdeltaT.Enabled = True : nplT.Enabled = True : HoldT.Enabled = True : cancelreq = 1
            nProcT.Enabled = True
            ' A pending Stop (holdreq = 2) would make Master's hold step overwrite the CancelSt
            ' marks from Assign with Holdst, so it is cleared along with any hold.
            holdreq = 0
        Else
            End
        End If
    End Sub

    Private Sub PlanetPPForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' A run still inside the Start click cancels every process and leaves Master instead of
        ' going on after the window is gone.
        cancelreq = 1
        ' Clearing holdreq keeps a pending Stop from turning the cancel marks back into Holdst.
        holdreq = 0
    End Sub

    Private Sub MonitorButton_Click(ByVal sender As System.Object, _
       ByVal e As System.EventArgs) Handles MonitorButton.Click

        ' Shows raw codes: 0 stopped or released, 1 velocity phase requested, 2 working, 3 cancel,
        ' 4 position phase requested, 5 held.
        StateTpp1.Text = state(1) : StateTpp2.Text = state(2) 'Monitor state machines
        StateTpp3.Text = state(3) : StateTpp4.Text = state(4) : StateTpp5.Text = state(5)
    End Sub

    ''' <summary>
    ''' Process 2: polls state(2) in a tight loop, runs the phase Master requested for bodies 1,
    ''' 1+np, 1+2*np and so on, and writes StopSt when done, which is what Master's waits look for;
    ''' it returns only on CancelSt.
    ''' </summary>
    Private Sub backgroundWorker1_DoWork(ByVal sender As Object, _
      ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork


        Dim dx, dy, dz As Double
        Dim yy1 As Double
        Dim asn As Double
        Dim ip, ip1, kperf As Integer
        Dim rr As Double
        Dim mypid As Integer
        Dim Lkperf As Integer
        Lkperf = Second(Now)


        mypid = 1
        Do
            ' Counted on every poll pass, busy or idle, so this process's rate counts polls rather
            ' than simulation steps.
            itercnt(2) = itercnt(2) + 1
            Select Case state(2)

                Case Holdst
                    System.Threading.Thread.Sleep(1)
                ' Writing StopSt before returning lets Master's waits pass once this slot is
                ' cancelled.
                Case CancelSt
                    perfs(2) = "Canceled!"
                    Me.state(2) = StopSt
                    Return
                Case StartSt
                    ' ActiveSt marks the slot busy for Monitor; Master is already waiting, since
                    ' StartSt is not 0.
                    state(2) = ActiveSt
                    ' The stride np must match Master's so every body is taken exactly once; e.g.
                    ' np = 2 gives this worker 1, 3, 5 and so on.
                    For ip = mypid To nplanets Step np
                        ax(ip) = 0
                        ay(ip) = 0
                        az(ip) = 0
                        For ip1 = 0 To nplanets
                            If ip <> ip1 Then
                                dx = x(ip) - x(ip1)
                                dy = y(ip) - y(ip1)
                                dz = z(ip) - z(ip1)
                                rr = dx * dx + dy * dy + dz * dz
                                yy1 = Math.Sqrt(rr)
                                asn = m(ip1) / (rr * yy1) 'acceleration/mass/r

                                ' Subtracting stores the acceleration toward each other body, so
                                ' the velocity update adds it; Master keeps the opposite sign and
                                ' subtracts.
                                ax(ip) = ax(ip) - asn * dx
                                ay(ip) = ay(ip) - asn * dy
                                az(ip) = az(ip) - asn * dz
                            End If
                        Next ip1
                        vx(ip) = vx(ip) + ax(ip) * dt
                        vy(ip) = vy(ip) + ay(ip) * dt
                        vz(ip) = vz(ip) + az(ip) * dt
                    Next ip
                    ' Written only after every owned velocity is updated, releasing Master's first
                    ' wait.
                    Me.state(2) = StopSt
                Case StartSt1
                    state(2) = ActiveSt
                    For ip = mypid To nplanets Step np
                        x(ip) = x(ip) + vx(ip) * dt
                        yy1 = y(ip) + vy(ip) * dt
                        If y(ip) < 0 And yy1 > 0 Then
                            Rev(ip) = Rev(ip) + 1 '#revolutions completed
                        End If


                        y(ip) = yy1
                        z(ip) = z(ip) + vz(ip) * dt
                        pl_itercnt(ip) = pl_itercnt(ip) + 1 ' Count proc iterations
                    Next ip
                    ' Releases Master's second wait; the rate check below runs only after a
                    ' position phase, so a held worker's figure does not change.
                    Me.state(2) = StopSt
                    'Check if 1 second has expired - calculate performance
                    kperf = Second(Now)
                    ' Same whole-second rate as Master's, kept with this worker's own Lkperf.
                    If kperf <> Lkperf Then
                        Lkperf = Second(Now)
                        seccnt(2) = seccnt(2) + 1
                        If seccnt(2) <= 0 Then
                            itercnt(2) = 0 : perfs(2) = 0
                        Else
                            perfs(2) = Int(itercnt(2) / seccnt(2))
                        End If
                    End If
            End Select
        Loop
    End Sub
    ''' <summary>
    ''' Process 3: the same loop as BackgroundWorker1 but on state(3), counters at index 3 and
    ''' bodies starting at 2; Assign starts it only when three or more processes are requested.
    ''' </summary>
    Private Sub backgroundWorker2_DoWork(ByVal sender As Object, _
     ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork

        Dim dx, dy, dz As Double
        Dim yy1 As Double
        Dim asn As Double
        Dim ip, ip1, kperf As Integer
        Dim rr As Double
        Dim mypid As Integer
        Dim Lkperf As Integer
        Lkperf = Second(Now)


        mypid = 2
        Do
            itercnt(3) = itercnt(3) + 1
            Select Case state(3)

                Case Holdst
                    System.Threading.Thread.Sleep(1)
                Case CancelSt
                    perfs(3) = "Canceled!"
                    Me.state(3) = StopSt
                    Return
                Case StartSt
                    state(3) = ActiveSt
                    ' e.g. np = 3 gives this worker 2, 5, 8 and so on.
                    For ip = mypid To nplanets Step np
                        ax(ip) = 0
                        ay(ip) = 0
                        az(ip) = 0
                        For ip1 = 0 To nplanets
                            If ip <> ip1 Then
                                dx = x(ip) - x(ip1)
                                dy = y(ip) - y(ip1)
                                dz = z(ip) - z(ip1)
                                rr = dx * dx + dy * dy + dz * dz
                                yy1 = Math.Sqrt(rr)
                                asn = m(ip1) / (rr * yy1) 'acceleration/mass/r

                                ax(ip) = ax(ip) - asn * dx
                                ay(ip) = ay(ip) - asn * dy
                                az(ip) = az(ip) - asn * dz
                            End If
                        Next ip1
                        vx(ip) = vx(ip) + ax(ip) * dt
                        vy(ip) = vy(ip) + ay(ip) * dt
                        vz(ip) = vz(ip) + az(ip) * dt
                    Next ip
                    ' Releases Master's first wait for slot 3.
                    Me.state(3) = StopSt
                Case StartSt1
                    state(3) = ActiveSt
                    For ip = mypid To nplanets Step np
                        x(ip) = x(ip) + vx(ip) * dt
                        yy1 = y(ip) + vy(ip) * dt
                        If y(ip) < 0 And yy1 > 0 Then
                            Rev(ip) = Rev(ip) + 1 '#revolutions completed
                        End If

                        y(ip) = yy1
                        z(ip) = z(ip) + vz(ip) * dt
                        pl_itercnt(ip) = pl_itercnt(ip) + 1 ' Count proc iterations
                    Next ip
                    ' Releases Master's second wait for slot 3.
                    Me.state(3) = StopSt
                    'Check if 1 second has expired - calculate performance
                    kperf = Second(Now)
                    If kperf <> Lkperf Then
                        Lkperf = Second(Now)
                        seccnt(3) = seccnt(3) + 1
                        If seccnt(3) <= 0 Then
                            itercnt(3) = 0 : perfs(3) = 0
                        Else
                            perfs(3) = Int(itercnt(3) / seccnt(3))
                        End If
                    End If
            End Select
        Loop

    End Sub
    ''' <summary>
    ''' Process 4: the same loop on state(4), counters at index 4 and bodies 3, 3+np, ...; started
    ''' only when four or more processes are requested.
    ''' </summary>
    Private Sub backgroundWorker3_DoWork(ByVal sender As Object, _
          ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork


        Dim dx, dy, dz As Double
        Dim yy1 As Double
        Dim asn As Double
        Dim ip, ip1, kperf As Integer
        Dim rr As Double
        Dim mypid As Integer
        Dim Lkperf As Integer
        Lkperf = Second(Now)


        mypid = 3
        Do
            itercnt(4) = itercnt(4) + 1
            Select Case state(4)

                Case Holdst
                    System.Threading.Thread.Sleep(1)
                Case CancelSt
                    perfs(4) = "Canceled!"
                    Me.state(4) = StopSt
                    Return
                Case StartSt
                    state(4) = ActiveSt
                    ' e.g. np = 4 gives this worker 3, 7, 11 and so on.
                    For ip = mypid To nplanets Step np
                        ax(ip) = 0
                        ay(ip) = 0
                        az(ip) = 0
                        For ip1 = 0 To nplanets
                            If ip <> ip1 Then
                                dx = x(ip) - x(ip1)
                                dy = y(ip) - y(ip1)
                                dz = z(ip) - z(ip1)
                                rr = dx * dx + dy * dy + dz * dz
                                yy1 = Math.Sqrt(rr)
                                asn = m(ip1) / (rr * yy1) 'acceleration/mass/r

                                ax(ip) = ax(ip) - asn * dx
                                ay(ip) = ay(ip) - asn * dy
                                az(ip) = az(ip) - asn * dz
                            End If
                        Next ip1
                        vx(ip) = vx(ip) + ax(ip) * dt
                        vy(ip) = vy(ip) + ay(ip) * dt
                        vz(ip) = vz(ip) + az(ip) * dt
                    Next ip
                    ' Releases Master's first wait for slot 4.
                    Me.state(4) = StopSt
                Case StartSt1
                    state(4) = ActiveSt
                    For ip = mypid To nplanets Step np
                        x(ip) = x(ip) + vx(ip) * dt
                        yy1 = y(ip) + vy(ip) * dt
                        If y(ip) < 0 And yy1 > 0 Then
                            Rev(ip) = Rev(ip) + 1 '#revolutions completed
                        End If
                        y(ip) = yy1
                        z(ip) = z(ip) + vz(ip) * dt
                        pl_itercnt(ip) = pl_itercnt(ip) + 1 ' Count proc iterations
                    Next ip
                    ' Releases Master's second wait for slot 4.
                    Me.state(4) = StopSt
                    'Check if 1 second has expired - calculate performance
                    kperf = Second(Now)
                    If kperf <> Lkperf Then
                        Lkperf = Second(Now)
                        seccnt(4) = seccnt(4) + 1
                        If seccnt(4) <= 0 Then
                            itercnt(4) = 0 : perfs(4) = 0
                        Else
                            perfs(4) = Int(itercnt(4) / seccnt(4))
                        End If
                    End If
            End Select
        Loop

    End Sub
    ''' <summary>
    ''' Process 5: the same loop on state(5), counters at index 5 and bodies 4, 4+np, ...; started
    ''' only for five processes.
    ''' </summary>
    Private Sub backgroundWorker4_DoWork(ByVal sender As Object, _
      ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork


        Dim dx, dy, dz As Double
        Dim yy1 As Double
        Dim asn As Double
        Dim ip, ip1, kperf As Integer
        Dim rr As Double
        Dim mypid As Integer
        Dim Lkperf As Integer
        Lkperf = Second(Now)


        mypid = 4
        Do
            itercnt(5) = itercnt(5) + 1
            Select Case state(5)

                Case Holdst
                    System.Threading.Thread.Sleep(1)
                Case CancelSt
                    perfs(5) = "Canceled!"
                    Me.state(5) = StopSt
                    Return
                Case StartSt
                    state(5) = ActiveSt
                    ' With np = 5 this worker takes 4, 9, 14 and so on.
                    For ip = mypid To nplanets Step np
                        ax(ip) = 0
                        ay(ip) = 0
                        az(ip) = 0
                        For ip1 = 0 To nplanets
                            If ip <> ip1 Then
                                dx = x(ip) - x(ip1)
                                dy = y(ip) - y(ip1)
                                dz = z(ip) - z(ip1)
                                rr = dx * dx + dy * dy + dz * dz
                                yy1 = Math.Sqrt(rr) 'r
                                asn = m(ip1) / (rr * yy1) 'acceleration/mass/r

                                ax(ip) = ax(ip) - asn * dx
                                ay(ip) = ay(ip) - asn * dy
                                az(ip) = az(ip) - asn * dz
                            End If
                        Next ip1
                        vx(ip) = vx(ip) + ax(ip) * dt
                        vy(ip) = vy(ip) + ay(ip) * dt
                        vz(ip) = vz(ip) + az(ip) * dt
                    Next ip
                    ' Releases Master's first wait for slot 5.
                    Me.state(5) = StopSt
                Case StartSt1
                    state(5) = ActiveSt
                    For ip = mypid To nplanets Step np
                        x(ip) = x(ip) + vx(ip) * dt
                        yy1 = y(ip) + vy(ip) * dt
                        If y(ip) < 0 And yy1 > 0 Then
                            Rev(ip) = Rev(ip) + 1 '#revolutions completed
                        End If

                        y(ip) = yy1
                        z(ip) = z(ip) + vz(ip) * dt
                        pl_itercnt(ip) = pl_itercnt(ip) + 1 ' Count proc iterations
                    Next ip
                    ' Releases Master's second wait for slot 5.
                    Me.state(5) = StopSt
                    'Check if 1 second has expired - calculate performance
                    kperf = Second(Now)
                    If kperf <> Lkperf Then
                        Lkperf = Second(Now)
                        seccnt(5) = seccnt(5) + 1
                        If seccnt(5) <= 0 Then
                            itercnt(5) = 0 : perfs(5) = 0
                        Else
                            perfs(5) = Int(itercnt(5) / seccnt(5))
                        End If
                    End If
            End Select
        Loop

    End Sub
    ''' <summary>
    ''' Zeroes every slot up to idim, not only the active bodies, so a run with fewer planets starts
    ''' from clean counts; then sets body 0 at the origin with mass 1000 and lines the planets along
    ''' the x axis, 100 apart from 1000, each with circular-orbit speed sqrt(M/r) in y.
    ''' </summary>
    Private Sub Init()
        Dim s, ipl As Integer
        For s = 0 To idim
            x(s) = 0 : y(s) = 0 : z(s) = 0
            vx(s) = 0 : vy(s) = 0 : vz(s) = 0
            ax(s) = 0 : ay(s) = 0 : az(s) = 0
            pl_itercnt(s) = 0 : Rev(s) = 0
        Next s
        m(0) = 1000 ' set Sun mass

        ' distribute planets
        errorc = 0
        For ipl = 1 To nplanets
            ' Massless planets feel the central body but exert no pull.
            m(ipl) = 0
            x(ipl) = 1000 + (ipl - 1) * idim
            ' e.g. planet 1 at x = 1000 gets vy = sqrt(1000/1000) = 1; planet 2 at 1100 gets about
            ' 0.953.
            If x(ipl) <> 0 Then vy(ipl) = Math.Sqrt(m(0) / x(ipl))
        Next ipl
        Printa(x, Str(pl_itercnt(0)) & " x")
        Printa(vy, Str(pl_itercnt(0)) & " vy")


    End Sub
    ''' <summary>
    ''' Compares each body's position-step count with the next one's from 0 to nplanets; any
    ''' mismatch sets errorc to 1, which the Stop and End handlers use to show those counts.
    ''' </summary>
    Private Sub Test()
        Dim ic As Integer
        Dim Atxt As String
        Dim ip As Integer
        For ip = 0 To nplanets - 1
            If pl_itercnt(ip) <> pl_itercnt(ip + 1) Then errorc = 1
        Next ip
        If errorc = 1 Then ' Failed test situation
            Atxt = "Test error "
            For ic = 0 To nplanets
                Atxt = Atxt & Str(ic) & " " & Str(pl_itercnt(ic)) & " "
            Next ic
        End If
    End Sub
    Private Sub Printa(ByVal xp() As Object, ByVal str1 As Object)
        Dim at As String
        Dim ip As Integer
        at = str1
        For ip = 0 To nplanets
            at = at & Str(ip) & " " & Str(xp(ip)) & " "
        Next ip
    End Sub
    ''' <summary>
    ''' Walks process numbers 1 to npmax, starting workers for numbers newly inside npreq and
    ''' marking numbers newly outside it CancelSt, then stores npreq as np. E.g. np = 2 to 4 starts
    ''' BackgroundWorker2 and BackgroundWorker3; 4 to 1 cancels slots 2, 3 and 4. Number 1 is Master
    ''' itself, so it has no worker, and cancelling it makes Master leave its loop.
    ''' </summary>
    Private Sub Assign(ByVal npreq)

        Dim i As Integer
        For i = 1 To npmax
            'Create processes
            If npreq >= i And np < i Then
                Select Case i
                    Case 1
                        Me.ProcTpp1.Text = 1
                    Case 2
                        ' Worker k serves process k+1; the np < i test calls RunWorkerAsync only
                        ' for numbers not already running.
                        Me.BackgroundWorker1.RunWorkerAsync(i)
                        Me.ProcTpp2.Text = 2
                    Case 3
                        Me.BackgroundWorker2.RunWorkerAsync(i)
                        Me.ProcTpp3.Text = 3
                    Case 4
                        Me.BackgroundWorker3.RunWorkerAsync(i)
                        Me.ProcTpp4.Text = 4
                    Case 5
                        Me.BackgroundWorker4.RunWorkerAsync(i)
                        Me.ProcTpp5.Text = 5
                End Select
            End If
            'Kill processes
            If npreq < i And np >= i Then
                Select Case i
                    Case 1
                        Me.state(i) = CancelSt
                        Me.ProcTpp1.Text = " "
                    Case 2
                        Me.state(i) = CancelSt
                        Me.ProcTpp2.Text = " "
                    Case 3
                        Me.state(i) = CancelSt
                        Me.ProcTpp3.Text = " "
                    Case 4
                        Me.state(i) = CancelSt
                        Me.ProcTpp4.Text = " "
                    Case 5
                        Me.state(i) = CancelSt
                        Me.ProcTpp5.Text = " "
                End Select
            End If

        Next i
        ' np changes only after the loop, so both tests compare against the old count.
        np = npreq
    End Sub
    ''' <summary>
    ''' Performance labels refresh only when not held; each of the four result rows takes a body
    ''' index from its pl box, clamps it to 0..idim and shows that body's x and y truncated to whole
    ''' numbers, its distance from the origin in the x-y plane, and its revolution count.
    ''' </summary>
    Private Sub DisplayP()

        Dim pl As Integer
        Dim r As Double
        If holdreq = 0 Then
            Me.ResultLabelpp1.Text = perfs(1) : ResultLabelpp2.Text = perfs(2)
            ResultLabelpp3.Text = perfs(3) : ResultLabelpp4.Text = perfs(4) : ResultLabelpp5.Text = perfs(5)
        End If

        Me.seccntT.Text = Str(seccnt(1))
        ' Non-numeric text gives Val 0, which shows the central body.
        pl = Val(pl1T.Text) : If pl < 0 Then pl = 0
        If pl > idim Then pl = idim
        x1T.Text = Str(Int(x(pl))) : y1T.Text = Str(Int(y(pl)))
        ' r ignores z; e.g. x = 600, y = 800 shows 1000.
        r = Math.Sqrt(x(pl) * x(pl) + y(pl) * y(pl)) : r1T.Text = r : Me.rev1T.Text = Str(Rev(pl))
        pl = Val(pl2T.Text) : If pl < 0 Then pl = 0
        If pl > idim Then pl = idim
        x2T.Text = Str(Int(x(pl))) : y2T.Text = Str(Int(y(pl)))
        r = Math.Sqrt(x(pl) * x(pl) + y(pl) * y(pl)) : r2T.Text = r : Me.rev2T.Text = Str(Rev(pl))
        pl = Val(pl3T.Text) : If pl < 0 Then pl = 0
        If pl > idim Then pl = idim
        x3T.Text = Str(Int(x(pl))) : y3T.Text = Str(Int(y(pl)))
        r = Math.Sqrt(x(pl) * x(pl) + y(pl) * y(pl)) : r3T.Text = r : Me.rev3T.Text = Str(Rev(pl))
        pl = Val(pl4T.Text) : If pl < 0 Then pl = 0
        If pl > idim Then pl = idim
        x4T.Text = Str(Int(x(pl))) : y4T.Text = Str(Int(y(pl)))
        r = Math.Sqrt(x(pl) * x(pl) + y(pl) * y(pl)) : r4T.Text = r : Me.rev4T.Text = Str(Rev(pl))

    End Sub
    ''' <summary>
    ''' Places every control by hand in rows 34 pixels apart at y = 12, 46, 80, 114, 148 and 182,
    ''' then four result rows 25 apart, and sizes the client area to fit, 415 by 317 with these
    ''' numbers.
    ''' </summary>
    Sub InitForm() 'Position all items on form
        Dim xpos As Single
        Dim dxpos As Single
        Dim ypos As Single
        Dim dypos As Single
        ypos = 12.0F : dypos = 22.0! + 12.0!
        stateL.Location = New Point(3, ypos)
        stateL.Size = New Size(32, 13)
        'position State Tpp
        xpos = 60.0F : dxpos = 64.0F + 6.0F 'distance between boxes
        ' Columns step 70: state boxes at x 60, 130, 200, 270, 340.
        StateTpp1.Location = New Point(xpos, ypos)
        StateTpp1.Size = New Size(64, 20)
        xpos = xpos + dxpos
        StateTpp2.Location = New Point(xpos, ypos)
        StateTpp2.Size = New Size(64, 20)
        xpos = xpos + dxpos
        StateTpp3.Location = New Point(xpos, ypos)
        StateTpp3.Size = New Size(64, 20)
        xpos = xpos + dxpos
        StateTpp4.Location = New Point(xpos, ypos)
        StateTpp4.Size = New Size(64, 20)
        xpos = xpos + dxpos
        StateTpp5.Location = New Point(xpos, ypos)
        StateTpp5.Size = New Size(64, 20)

        ypos = ypos + dypos
        ProcL.Location = New Point(3, ypos)
        ProcL.Size = New Size(39, 13)
        xpos = 60.0F
        ProcTpp1.Location = New Point(xpos, ypos)
        ProcTpp1.Size = New Size(64, 20)
        xpos = xpos + dxpos
        ProcTpp2.Location = New Point(xpos, ypos)
        ProcTpp2.Size = New Size(64, 20)
        xpos = xpos + dxpos
        ProcTpp3.Location = New Point(xpos, ypos)
        ProcTpp3.Size = New Size(64, 20)
        xpos = xpos + dxpos
        ProcTpp4.Location = New Point(xpos, ypos)
        ProcTpp4.Size = New Size(64, 20)
        xpos = xpos + dxpos
        ProcTpp5.Location = New Point(xpos, ypos)
        ProcTpp5.Size = New Size(64, 20)

        '*************Performance row

        ypos = ypos + dypos
        Label2.Location = New Point(3, ypos)
        Label2.Size = New Size(67, 13)
        xpos = 85.0F
        ' Performance labels start at 85 but keep the 70 step.
        ResultLabelpp1.Location = New Point(xpos, ypos)
        ResultLabelpp1.Size = New Size(70, 13)
        xpos = xpos + dxpos
        ResultLabelpp2.Location = New Point(xpos, ypos)
        ResultLabelpp2.Size = New Size(60, 13)
        xpos = xpos + dxpos
        ResultLabelpp3.Location = New Point(xpos, ypos)
        ResultLabelpp3.Size = New Size(70, 13)
        xpos = xpos + dxpos
        ResultLabelpp4.Location = New Point(xpos, ypos)
        ResultLabelpp4.Size = New Size(60, 13)
        xpos = xpos + dxpos
        ResultLabelpp5.Location = New Point(xpos, ypos)
        ResultLabelpp5.Size = New Size(70, 13)

        'Top Row . nproc, t t n secs hld
        xpos = 20.0 : dxpos = 25 + 70
        ' dxpos becomes 95 here and stays so for the button and result columns below.
        ypos = ypos + dypos
        nProcL.Location = New Point(20, ypos)
        nProcL.Size = New Size(39, 13)

        ' Controls in this row sit edge to edge, each xpos advanced by the previous width: nProcT
        ' at 59, tdeltaT at 139, seccntT at 203, nplT at 294, HoldT at 363.
        xpos = xpos + 39.0
        nProcT.Location = New Point(xpos, ypos)
        nProcT.Size = New Size(41, 20)
        xpos = xpos + 41.0
        tdeltaL.Location = New Point(xpos, ypos)
        tdeltaL.Size = New Size(39, 13)

        xpos = xpos + 39.0
        tdeltaT.Location = New Point(xpos, ypos)
        tdeltaT.Size = New Size(40, 20)
        xpos = xpos + 40.0
        seccntL.Location = New Point(xpos, ypos)
        seccntL.Size = New Size(24, 13)
        xpos = xpos + seccntL.Width  ' 24.0F
        seccntT.Location = New Point(xpos, ypos)
        seccntT.Size = New Size(40, 20)
        xpos = xpos + seccntT.Width
        nplL.Location = New Point(xpos, ypos)
        nplL.Size = New Size(51, 13)
        xpos = xpos + nplL.Width
        nplT.Location = New Point(xpos, ypos)
        nplT.Size = New Size(40, 20)
        xpos = xpos + nplT.Width
        HoldL.Location = New Point(xpos, ypos)
        HoldL.Size = New Size(29, 13)
        xpos = xpos + HoldL.Width
        HoldT.Location = New Point(xpos, ypos)
        HoldT.Size = New Size(40, 20)

        'Start Stop End row
        xpos = 60.0F
        ypos = ypos + dypos
        ' Buttons fall at x 60, 155, 250 and 345.
        StartAsyncButton.Location = New Point(xpos, ypos)
        StartAsyncButton.Size = New Size(63, 25)
        xpos = xpos + dxpos
        ' Stop stays disabled until Start runs.
        CancelAsyncButton.Enabled = False
        CancelAsyncButton.Location = New Point(xpos, ypos)
        CancelAsyncButton.Size = New Size(63, 25)
        xpos = xpos + dxpos
        EndAsyncButton.Location = New Point(xpos, ypos)
        EndAsyncButton.Size = New Size(63, 25)
        xpos = xpos + dxpos
        MonitorButton.Location = New Point(xpos, ypos)
        MonitorButton.Size = New Size(63, 25)

        'Results display

        xpos = 80.0F
        ypos = ypos + dypos
        Label1.Location = New Point(6, ypos)
        Label1.Size = New Size(40, 13)
        Label3.Location = New Point(xpos, ypos)
        Label3.Size = New Size(12, 13)
        xpos = xpos + dxpos
        Label4.Location = New Point(xpos, ypos)
        Label4.Size = New Size(15, 13)
        xpos = xpos + dxpos
        Label5.Location = New Point(xpos, ypos)
        Label5.Size = New Size(12, 13)
        xpos = xpos + dxpos
        Label6.Location = New Point(xpos, ypos)
        Label6.Size = New Size(22, 13)

        ' row 1

        dypos = 25.0F
        ' Result rows sit at y 207, 232, 257 and 282.
        ypos = ypos + dypos
        pl1T.Location = New Point(13, ypos)
        pl1T.Size = New Size(21, 20)
        xpos = 60.0F
        x1T.Location = New Point(xpos, ypos)
        x1T.Size = New Size(61, 20)
        xpos = xpos + dxpos
        y1T.Location = New Point(xpos, ypos)
        y1T.Size = New Size(61, 20)
        xpos = xpos + dxpos
        r1T.Location = New Point(xpos, ypos)
        r1T.Size = New Size(61, 20)
        xpos = xpos + dxpos
        rev1T.Location = New Point(xpos, ypos)
        rev1T.Size = New Size(61, 20)
        'row2
        ypos = ypos + dypos
        pl2T.Location = New Point(13, ypos)
        pl2T.Size = New Size(21, 20)
        xpos = 60.0F
        x2T.Location = New Point(xpos, ypos)
        x2T.Size = New Size(61, 20)
        xpos = xpos + dxpos
        y2T.Location = New Point(xpos, ypos)
        y2T.Size = New Size(61, 20)
        xpos = xpos + dxpos
        r2T.Location = New Point(xpos, ypos)
        r2T.Size = New Size(61, 20)
        xpos = xpos + dxpos
        rev2T.Location = New Point(xpos, ypos)
        rev2T.Size = New Size(61, 20)

        'row 3
        ypos = ypos + dypos
        pl3T.Location = New Point(13, ypos)
        pl3T.Size = New Size(21, 20)
        xpos = 60.0F
        x3T.Location = New Point(xpos, ypos)
        x3T.Size = New Size(61, 20)
        xpos = xpos + dxpos
        y3T.Location = New Point(xpos, ypos)
        y3T.Size = New Size(61, 20)
        xpos = xpos + dxpos
        r3T.Location = New Point(xpos, ypos)
        r3T.Size = New Size(61, 20)
        xpos = xpos + dxpos
        rev3T.Location = New Point(xpos, ypos)
        rev3T.Size = New Size(61, 20)

        'row 4
        ypos = ypos + dypos
        pl4T.Location = New Point(13, ypos)
        pl4T.Size = New Size(21, 20)
        xpos = 60.0F
        x4T.Location = New Point(xpos, ypos)
        x4T.Size = New Size(61, 20)
        xpos = xpos + dxpos
        y4T.Location = New Point(xpos, ypos)
        y4T.Size = New Size(61, 20)
        xpos = xpos + dxpos
        r4T.Location = New Point(xpos, ypos)
        r4T.Size = New Size(61, 20)
        xpos = xpos + dxpos
        rev4T.Location = New Point(xpos, ypos)
        rev4T.Size = New Size(61, 20)

        ' set form size
        Me.ClientSize = New Size(xpos + dxpos - 25.0F, ypos + dypos + 10.0F)
        'Enable Background worker process control and progress
        Me.BackgroundWorker1.WorkerReportsProgress = True : Me.BackgroundWorker2.WorkerReportsProgress = True : Me.BackgroundWorker3.WorkerReportsProgress = True : Me.BackgroundWorker4.WorkerReportsProgress = True

        ' The workers here end by returning when their slot reads CancelSt, not through
        ' CancelAsync.
        Me.BackgroundWorker1.WorkerSupportsCancellation = True : Me.BackgroundWorker2.WorkerSupportsCancellation = True : Me.BackgroundWorker3.WorkerSupportsCancellation = True : Me.BackgroundWorker4.WorkerSupportsCancellation = True

    End Sub

    ''' <summary>
    ''' Entry point: starts the message loop with a new form, whose constructor lays out the
    ''' controls before the window shows.
    ''' </summary>
    Shared Sub Main()
        Application.Run(New PlanetPPForm())

    End Sub
End Class
