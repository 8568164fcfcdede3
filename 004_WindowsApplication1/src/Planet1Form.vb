' Simulates bodies orbiting a central mass, splitting each time step across up to five
' BackgroundWorker threads that share the form's position, velocity and acceleration arrays.
' Worker 1 drives the run: it reads the step size and body count, calls Init, and at the top of
' each step applies any change in the requested worker count through Assign. It then signals
' workers 2 to 5 through the state array to update velocities and, once all report done,
' positions, each worker taking every lnp-th body. The buttons only change rnp and holdst, and the
' workers notice these shared values on their next pass. Progress events report passes per second
' and refresh four rows showing a chosen body's coordinates, distance and revolution count.
Imports System.Threading

Partial Public Class Planet1Form
     
    ''' <summary>
    ''' The labels and text boxes declared here are created and laid out by InitializeForm.
    ''' </summary>
    Dim StateL As Label
    Dim ProcL As Label
    Dim Label1 As Label
    Dim Label2 As Label
    ''' <summary>
    ''' Only element 2 of this array is created; it heads the x column.
    ''' </summary>
    Dim Label3(2) As Label
    Dim Label4 As Label
    Dim Label5 As Label
    Dim Label6 As Label

    ''' <summary>
    ''' One per worker: shows that worker's passes per second while it runs, then Canceled!, an
    ''' error message or Done! when it stops.
    ''' </summary>
    Dim ResultLabelpp1 As Label
    Dim ResultLabelpp2 As Label
    Dim ResultLabelpp3 As Label
    Dim ResultLabelpp4 As Label
    Dim ResultLabelpp5 As Label

    ''' <summary>
    ''' One per worker: Monitor writes the worker's state code here, and after a run Cancel may
    ''' write the position-update counts of bodies 0 to 4 instead.
    ''' </summary>
    Dim StateTpp1 As TextBox
    Dim StateTpp2 As TextBox
    Dim StateTpp3 As TextBox
    Dim StateTpp4 As TextBox
    Dim StateTpp5 As TextBox

    ''' <summary>
    ''' One per worker: holds the worker number while Start has it counted in rnp, and is blanked
    ''' when Cancel takes that worker off.
    ''' </summary>
    Dim ProcTpp1 As TextBox
    Dim ProcTpp2 As TextBox
    Dim ProcTpp3 As TextBox
    Dim ProcTpp4 As TextBox
    Dim ProcTpp5 As TextBox

    ''' <summary>
    ''' Display rows 1 to 4 show x and y of the chosen body as whole numbers through Int.
    ''' </summary>
    Dim x1T As TextBox
    Dim x2T As TextBox
    Dim x3T As TextBox
    Dim x4T As TextBox

    Dim y1T As TextBox
    Dim y2T As TextBox
    Dim y3T As TextBox
    Dim y4T As TextBox

    ''' <summary>
    ''' Distance of the chosen body from the origin in the x-y plane; z is not included.
    ''' </summary>
    Dim r1T As TextBox
    Dim r2T As TextBox
    Dim r3T As TextBox
    Dim r4T As TextBox

    ''' <summary>
    ''' Body index typed by the user for each display row, starting as 1 to 4.
    ''' </summary>
    Dim pl1T As TextBox
    Dim pl2T As TextBox
    Dim pl3T As TextBox
    Dim pl4T As TextBox

    Dim rev1T As TextBox
    Dim rev2T As TextBox
    Dim rev3T As TextBox
    Dim rev4T As TextBox

    ''' <summary>
    ''' Layout cursors used only by InitializeForm: hh is the current row's top, dhh the row step,
    ''' dd the current column's left edge and ddd the column step.
    ''' </summary>
    Dim hh As Integer
    Dim dhh As Integer
    Dim dd As Integer
    Dim ddd As Integer

    ''' <summary>
    ''' Body state indexed 0 to idim, with index 0 the central mass. These are held as Object, so
    ''' arithmetic on them is late bound.
    ''' </summary>
    Public x(idim) As Object 'parameters
    Public y(idim) As Object
    Public z(idim) As Object
    Public vx(idim) As Object
    Public vy(idim) As Object
    Public vz(idim) As Object
    ''' <summary>
    ''' Accelerations are written and read within one body's velocity update. Worker 1 accumulates
    ''' them with the opposite sign to the other workers, but each pairs its sign with the matching
    ''' velocity update, so the velocity change is the same.
    ''' </summary>
    Public ax(idim) As Object
    Public ay(idim) As Object
    Public az(idim) As Object
    ''' <summary>
    ''' Number of times each body's y has gone from negative to positive; Rev(1) is compared with
    ''' holdrev.
    ''' </summary>
    Public Rev(idim) As Integer
    ''' <summary>
    ''' Position updates per body; Test expects these to be equal across bodies 0 to nplanets,
    ''' because each step moves every body once.
    ''' </summary>
    Public pl_itercnt(idim) As Integer
    ''' <summary>
    ''' Init sets m(0) to 1000 and every planet's mass to 0, so planets feel only the central mass
    ''' and the central body feels nothing.
    ''' </summary>
    Public m(idim) As Object
    ''' <summary>
    ''' Pass counters indexed by worker number. Worker 1 counts full steps, while workers 2 to 5
    ''' count every loop pass, idle ones included.
    ''' </summary>
    Public itercnt(npmax) As Object
    ''' <summary>
    ''' Count of second boundaries seen per worker. A reset sets it negative, so the first one or
    ''' two boundaries only zero itercnt, and a partial second never enters the rate.
    ''' </summary>
    Public seccnt(npmax) As Object
    ''' <summary>
    ''' rnp is the worker count the buttons ask for; lnp is the count worker 1 uses to split the
    ''' bodies. Only Assign, called from worker 1 between steps, copies rnp into lnp.
    ''' </summary>
    Public rnp, lnp As Integer
    ''' <summary>
    ''' nplanets is the highest body index; nplanetsl holds the last value shown, so ProgressChanged
    ''' rewrites nplT only when the count changes, as after clamping.
    ''' </summary>
    Public nplanets, nplanetsl As Integer
    ''' <summary>
    ''' Pause flag: StartSt while the simulation is paused, Endst otherwise. Every worker sleeps in
    ''' 1 ms steps while it is StartSt.
    ''' </summary>
    Public holdst As Integer
    ''' <summary>
    ''' Revolution count of body 1 at which worker 1 pauses; worker 1 sets it to -1 after the pause,
    ''' so the pause happens once per run.
    ''' </summary>
    Public holdrev As Integer
    ''' <summary>
    ''' Set to 1 by Test when position-update counts differ; Cancel then shows the counts.
    ''' </summary>
    Public errorc As Integer
    ''' <summary>
    ''' Handshake codes between worker 1 and workers 2 to 5, indexed by worker number. Worker 1
    ''' writes StartSt, StartSt1 or CancelSt, and the worker writes ActiveSt while working and Endst
    ''' when done. Integer arrays start at 0, which equals Endst, so a worker that was never started
    ''' already reads as finished.
    ''' </summary>
    Public state(npmax) As Integer

    ''' <summary>
    ''' StopSt and Endst share the value 0, so finished, stopped and never started are the same
    ''' code. StartSt asks for the velocity phase and StartSt1 for the position phase; holdst reuses
    ''' StartSt and Endst for paused and running.
    ''' </summary>
    Const StartSt = 1
    Const ActiveSt = 2
    Const StopSt = 0
    Const CancelSt = 3
    Const Endst = 0
    Const StartSt1 = 4

    ''' <summary>
    ''' Upper bound of the body arrays, giving indices 0 to 100; Init also uses it as the spacing
    ''' between the planets' starting x values.
    ''' </summary>
    Const idim = 100
    ''' <summary>
    ''' Time step read from tdeltaT. dtl holds the last value shown, so the box is rewritten only
    ''' when dt changes, for example from 0 to the default 0.02.
    ''' </summary>
    Public dt As Single
    Public dtl As Single

    Const Trace = 1
    ''' <summary>
    ''' Number of workers; itercnt, seccnt and state run from 0 to npmax, and the workers use
    ''' indices 1 to 5.
    ''' </summary>
    Const npmax = 5

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach the Click handlers to these buttons, which
    ''' are created in InitializeForm.
    ''' </summary>
    Private WithEvents startAsyncButton As Button
    Private WithEvents cancelAsyncButton As Button
    Private WithEvents endAsyncButton As Button
    Private WithEvents MonitorButton As Button

    ''' <summary>
    ''' Five workers share the same loop shape, and worker 1 also coordinates the others.
    ''' InitializeForm turns on progress reporting and cancellation for each.
    ''' </summary>
    Private WithEvents backgroundWorkerpp1 As ComponentModel.BackgroundWorker
    Private WithEvents backgroundWorkerpp2 As ComponentModel.BackgroundWorker
    Private WithEvents backgroundWorkerpp3 As ComponentModel.BackgroundWorker
    Private WithEvents backgroundWorkerpp4 As ComponentModel.BackgroundWorker
    Private WithEvents backgroundWorkerpp5 As ComponentModel.BackgroundWorker

    ''' <summary>
    ''' After InitializeComponent, InitializeForm creates this class's own controls and workers and
    ''' positions them together with the settings controls.
    ''' </summary>
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        InitializeForm()

    End Sub

    ''' <summary>
    ''' Either releases a pause or starts the lowest-numbered idle worker. Otherwise the first
    ''' worker whose IsBusy is false is started and rnp becomes its number. For example, with
    ''' workers 1 and 2 running, a click starts worker 3 and sets rnp to 3. Worker 1 picks up the
    ''' new count at its next step through Assign.
    ''' </summary>
    Private Sub startAsyncButton_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles startAsyncButton.Click

        Dim i As Integer

        ' While paused, this button reads Restart, and a click clears the pause instead of
        ' starting a worker. Every itercnt goes to 0 and every seccnt to -2, so the rate ignores
        ' the next two second boundaries.
        If holdst = StartSt Then
            holdst = Endst

            startAsyncButton.Text = "Start"

            For i = 0 To npmax
                itercnt(i) = 0
                seccnt(i) = -2
            Next

            Exit Sub
        End If

        If Not backgroundWorkerpp1.IsBusy Then
            ' holdrev is read only when worker 1 starts. Val turns an empty box into 0, which
            ' matches Rev(1) before any orbit, so the run pauses on its first step.
            holdrev = Val(HoldT.Text)
            backgroundWorkerpp1.RunWorkerAsync()

            rnp = 1

            ProcTpp1.Text = 1

            ResultLabelpp1.Text = " "
            ResultLabelpp2.Text = " "
            ResultLabelpp3.Text = " "
            ResultLabelpp4.Text = " "
            ResultLabelpp5.Text = " "

            ' GoTo 100 skips the remaining checks, so one click starts one worker.
            GoTo 100

        End If

        If Not backgroundWorkerpp2.IsBusy Then

            backgroundWorkerpp2.RunWorkerAsync()

            rnp = 2

            ProcTpp2.Text = 2

            GoTo 100

        End If

        If Not backgroundWorkerpp3.IsBusy Then

            backgroundWorkerpp3.RunWorkerAsync()

            rnp = 3

            ProcTpp3.Text = 3

            GoTo 100

        End If

        If Not backgroundWorkerpp4.IsBusy Then

            backgroundWorkerpp4.RunWorkerAsync()

            rnp = 4

            ProcTpp4.Text = 4

            GoTo 100

        End If

        ' If all five workers are busy, nothing starts and rnp keeps its value.
        If Not backgroundWorkerpp5.IsBusy Then

            backgroundWorkerpp5.RunWorkerAsync()

            rnp = 5

            ProcTpp5.Text = 5

        End If

100:
        nProcT.Text = rnp

    End Sub

    ' This event handler cancels the backgroundWorker.
    Private Sub cancelAsyncButton_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles cancelAsyncButton.Click

        ' Any pause is released first, so workers waiting in their pause loops move on and can
        ' notice the change in rnp.
        If holdst > Endst Then

            holdst = Endst

            startAsyncButton.Text = "Start"

        End If

        ' With no worker requested, Cancel runs Test instead and, if the counts differ, shows
        ' pl_itercnt for bodies 0 to 4 in the state boxes.
        If rnp = 0 Then
            Test()

            If errorc > 0 Then

                StateTpp1.Text = pl_itercnt(0)
                StateTpp2.Text = pl_itercnt(1)
                StateTpp3.Text = pl_itercnt(2)
                StateTpp4.Text = pl_itercnt(3)
                StateTpp5.Text = pl_itercnt(4)

            End If

            Exit Sub

        End If

        ' Blanks the box of the highest requested worker; an rnp outside 1 to 4 falls to the Else
        ' and blanks box 5.
        If rnp = 1 Then
            ProcTpp1.Text = " "
        ElseIf rnp = 2 Then
            ProcTpp2.Text = " "
        ElseIf rnp = 3 Then
            ProcTpp3.Text = " "
        ElseIf rnp = 4 Then
            ProcTpp4.Text = " "
        Else
            ProcTpp5.Text = " "
        End If

        ' Lowering rnp is the whole cancel request: worker 1 calls Assign on its next step, which
        ' marks the dropped worker CancelSt. Going from 1 to 0 cancels worker 1 itself and ends
        ' the run.
        rnp = rnp - 1
        nProcT.Text = rnp

    End Sub


    ''' <summary>
    ''' Releases any pause so worker 1 can reach its cancel check. While workers run, End asks them
    ''' all to stop; when none is requested, it runs Test and then ends the application with the End
    ''' statement.
    ''' </summary>
    Private Sub endAsyncButton_Click(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles endAsyncButton.Click

        If holdst > Endst Then
            holdst = Endst

            startAsyncButton.Text = "Start"

        End If

        ' Setting rnp to 0 makes worker 1's next Assign mark every running worker as CancelSt,
        ' worker 1 included.
        If rnp > 0 Then

            rnp = 0
            ' Before worker 1 has taken its first count, as in a hold on the first step, no
            ' count change would cancel it.
            If lnp = 0 Then state(1) = CancelSt

        Else

            Test()

            End
        End If

    End Sub


    ''' <summary>
    ''' Shows each worker's raw state code: 0 done or idle, 1 velocity phase asked, 2 working, 3
    ''' cancel asked, 4 position phase asked.
    ''' </summary>
    Private Sub MonitorButton_Click(ByVal sender As System.Object, _
 ByVal e As System.EventArgs) Handles MonitorButton.Click

        StateTpp1.Text = state(1)
        StateTpp2.Text = state(2)
        StateTpp3.Text = state(3)
        StateTpp4.Text = state(4)
        StateTpp5.Text = state(5)

    End Sub

    ' This event handler is where the actual work is done.
    Private Sub backgroundWorkerpp1_DoWork(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundWorkerpp1.DoWork

        ' Worker 1 runs the whole simulation loop. Each step it checks the pause, applies
        ' worker-count changes, runs its own share of the velocity phase, waits for the others,
        ' and then does the same for the position phase. After that it checks for its own cancel
        ' and reports steps per second.
        Dim term As Double
        Dim SS As String

        Dim backgroundWorkerp As ComponentModel.BackgroundWorker

        Dim dxt, dyt, dzt As Double

        Dim i As Integer
        Dim j As Integer
        Dim jj As Integer

        Dim r As Double
        Dim r2 As Double

        Dim currentsec As Integer

        Dim currentsec1 As Integer


        backgroundWorkerp = CType(sender, System.ComponentModel.BackgroundWorker)

        ' currentsec holds the clock's seconds field, from 0 to 59; a change in it marks one
        ' elapsed second for the rate.
        currentsec = Second(Now())

        ' Worker 1 starts at body 0, the central mass.
        i = 0

        ' Clears any pause left from a previous run.
        holdst = Endst

        ' Text boxes are read through Invoke because the controls belong to the UI thread. Val
        ' gives 0 for empty or non-numeric text, so dt falls back to 0.02.
        SS = Invoke(Function() tdeltaT.Text)
        dt = Val(SS)
        If dt = 0 Then
            dt = 0.02
        End If

        ' The body count is clamped to 1 through idim. Bodies 0 to nplanets take part, which is at
        ' most 101 bodies including the central mass.
        SS = Invoke(Function() nplT.Text)
        nplanets = Val(SS)
        If nplanets < 1 Then
            nplanets = 1
        End If

        If nplanets > idim Then
            nplanets = idim
        End If

        ' Init resets all arrays and must run after nplanets is known, since it places planets 1
        ' to nplanets.
        Init()

101:

        ' Pauses once when body 1's revolution count equals holdrev. ReportProgress(-1) reaches
        ' ProgressChanged while holdst is set, so it relabels Start as Restart.
        If Rev(i + 1) = holdrev Then
            holdst = StartSt
            backgroundWorkerp.ReportProgress(-1)

            holdrev = -1
        End If

        ' While paused, the step restarts from the pause check every millisecond, and itercnt does
        ' not grow.
        If holdst = StartSt Then
            Threading.Thread.Sleep(1)
            GoTo 101
        End If

        itercnt(i + 1) = itercnt(i + 1) + 1

        ' A changed worker count is applied only here, between steps, so both phases of a step
        ' split the bodies with the same lnp. Counters reset with seccnt at -1, so the first
        ' second boundary only zeroes the count.
        If rnp <> lnp Then
            Assign(rnp)
            For j = 0 To npmax
                itercnt(j) = 0
                seccnt(j) = -1
            Next
        End If

        ' Assign has already run, so a worker just marked CancelSt is above lnp, and these lines
        ' cannot overwrite its cancel request.
        If lnp > 1 Then
            state(2) = StartSt
        End If
        If lnp > 2 Then
            state(3) = StartSt
        End If
        If lnp > 3 Then
            state(4) = StartSt
        End If
        If lnp > 4 Then
            state(5) = StartSt
        End If

        ' Velocity phase. For each body j, acceleration sums m(jj)*(x(j)-x(jj))/r^3 over all other
        ' bodies, and the velocity moves against it. For planet 1 on the first step: dxt = 1000,
        ' r2 = 1e6, r = 1000, term = 1000/1e9 = 1e-6 and ax = 0.001, so with dt 0.02 vx goes from
        ' 0 to -0.00002.
        If lnp > 0 Then
            ' With nplanets 10 and lnp 3, worker 1 takes bodies 0, 3, 6 and 9, worker 2 takes 1,
            ' 4, 7 and 10, and worker 3 takes 2, 5 and 8.
            For j = i To nplanets Step lnp
                ax(j) = 0
                ay(j) = 0
                az(j) = 0
                ' jj runs over all bodies, including those owned by other workers. Only positions
                ' are read here, and no worker moves a position before the position phase, so
                ' every worker sees the same positions.
                For jj = 0 To nplanets
                    If j <> jj Then

                        dxt = x(j) - x(jj)
                        dyt = y(j) - y(jj)
                        dzt = z(j) - z(jj)
                        r2 = dxt * dxt + dyt * dyt + dzt * dzt
                        r = Math.Sqrt(r2)

                        term = m(jj) / (r2 * r)

                        ax(j) = ax(j) + term * dxt
                        ay(j) = ay(j) + term * dyt
                        az(j) = az(j) + term * dzt

                    End If
                Next
                vx(j) = vx(j) - ax(j) * dt
                vy(j) = vy(j) - ay(j) * dt
                vz(j) = vz(j) - az(j) * dt
            Next
        End If


        ' Barrier: busy-waits until workers 2 to 5 all read Endst. Workers not in use read 0,
        ' which is Endst, so waiting on all four covers any lnp.
        If lnp > 1 Then
            Do Until state(2) = Endst And state(3) = Endst _
            And state(4) = Endst And state(5) = Endst
            Loop
        End If

        ' The position phase starts only after every velocity of this step is final, so each body
        ' moves with its new velocity.
        If lnp > 1 Then
            state(2) = StartSt1
        End If
        If lnp > 2 Then
            state(3) = StartSt1
        End If
        If lnp > 3 Then
            state(4) = StartSt1
        End If
        If lnp > 4 Then
            state(5) = StartSt1
        End If
        ' Continuing with planet 1: x becomes 1000 - 0.00002*0.02 and, with vy 1, y goes from 0 to
        ' 0.02. Rev counts a change of y from negative to positive, an upward crossing of the x
        ' axis.
        If lnp > 0 Then
            For j = i To nplanets Step lnp
                x(j) = x(j) + vx(j) * dt
                dxt = y(j) + vy(j) * dt
                If y(j) < 0 And dxt > 0 Then
                    Rev(j) = Rev(j) + 1
                End If
                y(j) = dxt
                z(j) = z(j) + vz(j) * dt
                pl_itercnt(j) = pl_itercnt(j) + 1
            Next
        End If

        ' Second barrier: the next step's velocity phase must not read positions that another
        ' worker is still moving.
        If lnp > 1 Then
            Do Until state(2) = Endst And state(3) = Endst _
            And state(4) = Endst And state(5) = Endst
            Loop
        End If

        ' Cancel is checked only after both phases and the barrier, so a step is never left half
        ' done. Returning with e.Cancel set makes RunWorkerCompleted show Canceled!.
        If state(1) = CancelSt Then
            e.Cancel = True
            state(1) = Endst
            Exit Sub
        End If

        ' Once the seconds field changes, seccnt(1) counts another second and steps per second are
        ' reported. For example, a reset puts seccnt at -1; the first boundary makes it 0, zeroes
        ' itercnt and reports 0. If 5000 steps pass before the next boundary, seccnt becomes 1 and
        ' 5000/1 is reported.
        currentsec1 = Second(Now())

        If currentsec1 <> currentsec Then

            ' After a 1 ms pause, currentsec is read from the clock again rather than copied from
            ' currentsec1.
            Threading.Thread.Sleep(1)
            currentsec = Second(Now())

            seccnt(1) = seccnt(1) + 1

            If seccnt(1) <= 0 Then
                itercnt(1) = 0
                backgroundWorkerp.ReportProgress(0)
            Else
                backgroundWorkerp.ReportProgress(itercnt(1) / seccnt(1))
            End If

        End If


        ' The loop has no normal exit; DoWork ends only through the cancel check or an exception.
        GoTo 101

    End Sub

    ''' <summary>
    ''' Runs on the UI thread for worker 1's reports, so it may touch controls. It shows the rate
    ''' unless paused, writes clamped dt and nplanets back into their boxes, and refreshes the four
    ''' display rows from the shared arrays while the workers keep running.
    ''' </summary>
    Private Sub backgroundWorkerpp1_ProgressChanged(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles backgroundWorkerpp1.ProgressChanged

        ' During a pause, the report from the pause step (-1) turns the button into Restart
        ' instead of showing a rate.
        If holdst = Endst Then
            ResultLabelpp1.Text = e.ProgressPercentage.ToString()
        Else
            startAsyncButton.Text = "Restart"
        End If

        ' Str puts a leading space before a non-negative number.
        seccntT.Text = Str(seccnt(1))

        If dt <> dtl Then
            tdeltaT.Text = dt
            dtl = dt
        End If

        If nplanets <> nplanetsl Then
            nplT.Text = nplanets
            nplanetsl = nplanets
        End If

        Dim n As Integer

        ' Val gives 0 for empty or non-numeric text, which shows body 0, the central mass.
        ' Negative numbers are raised to 0, and numbers above idim lowered to idim.
        n = Val(pl1T.Text)

        If n < 0 Then
            n = 0
        End If
        If n > idim Then n = idim

        ' Int rounds down, so -3.5 shows as -4.
        x1T.Text = Str(Int(x(n)))
        y1T.Text = Str(Int(y(n)))

        Dim rr As Double

        ' Planet 1 at its start, with x 1000 and y 0, gives r 1000.
        rr = Math.Sqrt(x(n) * x(n) + y(n) * y(n))

        r1T.Text = rr

        rev1T.Text = Str(Rev(n))

        ' Rows 2 to 4 repeat the same clamp and display for their own index box.
        n = Val(pl2T.Text)

        If n < 0 Then
            n = 0
        End If
        If n > idim Then n = idim

        x2T.Text = Str(Int(x(n)))
        y2T.Text = Str(Int(y(n)))

        rr = Math.Sqrt(x(n) * x(n) + y(n) * y(n))

        r2T.Text = rr

        rev2T.Text = Str(Rev(n))

        n = Val(pl3T.Text)

        If n < 0 Then
            n = 0
        End If
        If n > idim Then n = idim

        x3T.Text = Str(Int(x(n)))
        y3T.Text = Str(Int(y(n)))

        rr = Math.Sqrt(x(n) * x(n) + y(n) * y(n))

        r3T.Text = rr

        rev3T.Text = Str(Rev(n))

        n = Val(pl4T.Text)

        If n < 0 Then
            n = 0
        End If
        If n > idim Then n = idim

        x4T.Text = Str(Int(x(n)))
        y4T.Text = Str(Int(y(n)))

        rr = Math.Sqrt(x(n) * x(n) + y(n) * y(n))

        r4T.Text = rr

        rev4T.Text = Str(Rev(n))

    End Sub

    ' This event handler displays the result.
    Private Sub backgroundWorkerpp1_RunWorkerCompleted(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backgroundWorkerpp1.RunWorkerCompleted

        ' e.Cancelled is true when DoWork returned with e.Cancel set by its CancelSt check; an
        ' exception thrown inside DoWork arrives in e.Error instead.
        If e.Cancelled Then
            ResultLabelpp1.Text = "Canceled!"
        ElseIf Not (e.Error Is Nothing) Then
            ResultLabelpp1.Text = "Error: " & e.Error.Message
        Else
            ResultLabelpp1.Text = "Done!"
        End If

    End Sub

    ''' <summary>
    ''' A follower worker: it changes its state only in answer to worker 1. Each pass it waits out a
    ''' pause, then runs the velocity phase if state(2) is StartSt or the position phase if it is
    ''' StartSt1. It then checks for CancelSt and reports its pass rate.
    ''' </summary>
    Private Sub backgroundWorkerpp2_DoWork(ByVal sender As System.Object, _
   ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundWorkerpp2.DoWork

        Dim term As Double

        Dim backgroundWorkerp As System.ComponentModel.BackgroundWorker

        Dim dxt, dyt, dzt As Double

        Dim i As Integer
        Dim j As Integer
        Dim jj As Integer

        Dim r As Double
        Dim r2 As Double


        Dim currentsec As Integer


        Dim currentsec1 As Integer

        backgroundWorkerp = CType(sender, System.ComponentModel.BackgroundWorker)

        currentsec = Second(Now())

        ' Worker 2 starts at body 1 and steps by lnp.
        i = 1

100:
        ' The pause wait uses the shared flag, so all workers pause together.
        If holdst = StartSt Then
            Threading.Thread.Sleep(1)
            GoTo 100
        End If

        ' Counted on every pass, idle or not, so this rate measures loop passes rather than
        ' simulation steps.
        itercnt(2) = itercnt(2) + 1

        If state(2) = StartSt Then

            ' ActiveSt keeps worker 1's barrier waiting while the phase runs; the Endst after the
            ' loop releases it.
            state(2) = ActiveSt

            ' lnp was set by worker 1 before it wrote StartSt, so this uses the same stride as the
            ' other workers for this step.
            For j = i To nplanets Step lnp
                ax(j) = 0
                ay(j) = 0
                az(j) = 0
                For jj = 0 To nplanets
                    If j <> jj Then

                        dxt = x(j) - x(jj)
                        dyt = y(j) - y(jj)
                        dzt = z(j) - z(jj)
                        r2 = dxt * dxt + dyt * dyt + dzt * dzt
                        r = Math.Sqrt(r2)

                        term = m(jj) / (r2 * r)

                        ' Accumulates with the opposite sign to worker 1, and the velocity then
                        ' adds the result, which gives the same velocity change.
                        ax(j) = ax(j) - term * dxt
                        ay(j) = ay(j) - term * dyt
                        az(j) = az(j) - term * dzt

                    End If
                Next
                vx(j) = vx(j) + ax(j) * dt
                vy(j) = vy(j) + ay(j) * dt
                vz(j) = vz(j) + az(j) * dt
            Next

            state(2) = Endst

        End If


        ' This phase runs only after worker 1 has seen every velocity phase end.
        If state(2) = StartSt1 Then

            state(2) = ActiveSt

            For j = i To nplanets Step lnp
                x(j) = x(j) + vx(j) * dt
                dxt = y(j) + vy(j) * dt
                If y(j) < 0 And dxt > 0 Then
                    Rev(j) = Rev(j) + 1
                End If
                y(j) = dxt
                z(j) = z(j) + vz(j) * dt
                pl_itercnt(j) = pl_itercnt(j) + 1
            Next

            state(2) = Endst

        End If

        ' CancelSt comes only from Assign. Writing Endst before exiting keeps worker 1's barriers
        ' from waiting on this worker.
        If state(2) = CancelSt Then

            e.Cancel = True
            state(2) = Endst
            Exit Sub
        End If

        currentsec1 = Second(Now())

        ' Same per-second rate as worker 1, using seccnt(2) and itercnt(2).
        If currentsec1 <> currentsec Then

            Threading.Thread.Sleep(1)
            currentsec = Second(Now())

            seccnt(2) = seccnt(2) + 1

            If seccnt(2) <= 0 Then
                itercnt(2) = 0
                backgroundWorkerp.ReportProgress(0)

            Else

                backgroundWorkerp.ReportProgress(itercnt(2) / seccnt(2))
            End If


        End If


        GoTo 100


    End Sub

    Private Sub backgroundWorkerpp2_ProgressChanged(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles backgroundWorkerpp2.ProgressChanged

        ' Unlike worker 1's handler, this one shows the rate even during a pause.
        ResultLabelpp2.Text = e.ProgressPercentage.ToString()
    End Sub

    ' This event handler displays the result.
    Private Sub backgroundWorkerpp2_RunWorkerCompleted(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backgroundWorkerpp2.RunWorkerCompleted

        ' Reports how worker 2 ended: cancelled through CancelSt, stopped by an exception, or
        ' finished.
        If e.Cancelled Then
            ResultLabelpp2.Text = "Canceled!"
        ElseIf Not (e.Error Is Nothing) Then
            ResultLabelpp2.Text = "Error: " & e.Error.Message
        Else
            ResultLabelpp2.Text = "Done!"
        End If

    End Sub


    ''' <summary>
    ''' Same loop as worker 2, for worker 3 with state(3), itercnt(3) and seccnt(3).
    ''' </summary>
    Private Sub backgroundWorkerpp3_DoWork(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundWorkerpp3.DoWork

        Dim term As Double

        Dim backgroundWorkerp As System.ComponentModel.BackgroundWorker

        Dim dxt, dyt, dzt As Double

        Dim i As Integer
        Dim j As Integer
        Dim jj As Integer

        Dim r As Double
        Dim r2 As Double


        Dim currentsec As Integer

        Dim currentsec1 As Integer


        backgroundWorkerp = CType(sender, System.ComponentModel.BackgroundWorker)

        currentsec = Second(Now())

        ' Worker 3 starts at body 2; with lnp 3 and nplanets 10 it takes bodies 2, 5 and 8.
        i = 2

200:
        If holdst = StartSt Then
            Threading.Thread.Sleep(1)
            GoTo 200
        End If

        itercnt(3) = itercnt(3) + 1

        If state(3) = StartSt Then

            state(3) = ActiveSt

            For j = i To nplanets Step lnp
                ax(j) = 0
                ay(j) = 0
                az(j) = 0
                For jj = 0 To nplanets
                    If j <> jj Then

                        dxt = x(j) - x(jj)
                        dyt = y(j) - y(jj)
                        dzt = z(j) - z(jj)
                        r2 = dxt * dxt + dyt * dyt + dzt * dzt
                        r = Math.Sqrt(r2)

                        term = m(jj) / (r2 * r)

                        ax(j) = ax(j) - term * dxt
                        ay(j) = ay(j) - term * dyt
                        az(j) = az(j) - term * dzt

                    End If
                Next
                vx(j) = vx(j) + ax(j) * dt
                vy(j) = vy(j) + ay(j) * dt
                vz(j) = vz(j) + az(j) * dt
            Next

            state(3) = Endst

        End If


        If state(3) = StartSt1 Then

            state(3) = ActiveSt

            For j = i To nplanets Step lnp
                x(j) = x(j) + vx(j) * dt
                dxt = y(j) + vy(j) * dt
                If y(j) < 0 And dxt > 0 Then
                    Rev(j) = Rev(j) + 1
                End If
                y(j) = dxt
                z(j) = z(j) + vz(j) * dt
                pl_itercnt(j) = pl_itercnt(j) + 1
            Next

            state(3) = Endst

        End If

        ' When rnp drops below 3, Assign sets this to CancelSt and the worker exits on its next
        ' pass.
        If state(3) = CancelSt Then

            e.Cancel = True
            state(3) = Endst
            Exit Sub
        End If

        currentsec1 = Second(Now())

        If currentsec1 <> currentsec Then

            Threading.Thread.Sleep(1)
            currentsec = Second(Now())

            seccnt(3) = seccnt(3) + 1

            If seccnt(3) <= 0 Then
                itercnt(3) = 0
                backgroundWorkerp.ReportProgress(0)
            Else

                backgroundWorkerp.ReportProgress(itercnt(3) / seccnt(3))
            End If


        End If


        GoTo 200


    End Sub

    Private Sub backgroundWorkerpp3_ProgressChanged(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles backgroundWorkerpp3.ProgressChanged

        ' Shows worker 3's pass rate.
        ResultLabelpp3.Text = e.ProgressPercentage.ToString()
    End Sub

    ' This event handler displays the result.
    Private Sub backgroundWorkerpp3_RunWorkerCompleted(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backgroundWorkerpp3.RunWorkerCompleted

        ' Reports how worker 3 ended.
        If e.Cancelled Then
            ResultLabelpp3.Text = "Canceled!"
        ElseIf Not (e.Error Is Nothing) Then
            ResultLabelpp3.Text = "Error: " & e.Error.Message
        Else
            ResultLabelpp3.Text = "Done!"
        End If

    End Sub

    ''' <summary>
    ''' Same loop as worker 2, for worker 4 with state(4), itercnt(4) and seccnt(4).
    ''' </summary>
    Private Sub backgroundWorkerpp4_DoWork(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundWorkerpp4.DoWork

        Dim term As Double

        Dim backgroundWorkerp As System.ComponentModel.BackgroundWorker

        Dim dxt, dyt, dzt As Double

        Dim i As Integer
        Dim j As Integer
        Dim jj As Integer

        Dim r As Double
        Dim r2 As Double


        Dim currentsec As Integer

        Dim currentsec1 As Integer

        backgroundWorkerp = CType(sender, System.ComponentModel.BackgroundWorker)

        currentsec = Second(Now())

        ' Worker 4 starts at body 3; with lnp 4 and nplanets 10 it takes bodies 3 and 7.
        i = 3

300:

        If holdst = StartSt Then
            Threading.Thread.Sleep(1)
            GoTo 300
        End If

        itercnt(4) = itercnt(4) + 1

        If state(4) = StartSt Then

            state(4) = ActiveSt

            For j = i To nplanets Step lnp
                ax(j) = 0
                ay(j) = 0
                az(j) = 0
                For jj = 0 To nplanets
                    If j <> jj Then

                        dxt = x(j) - x(jj)
                        dyt = y(j) - y(jj)
                        dzt = z(j) - z(jj)
                        r2 = dxt * dxt + dyt * dyt + dzt * dzt
                        r = Math.Sqrt(r2)

                        term = m(jj) / (r2 * r)

                        ax(j) = ax(j) - term * dxt
                        ay(j) = ay(j) - term * dyt
                        az(j) = az(j) - term * dzt

                    End If
                Next
                vx(j) = vx(j) + ax(j) * dt
                vy(j) = vy(j) + ay(j) * dt
                vz(j) = vz(j) + az(j) * dt
            Next

            state(4) = Endst

        End If


        If state(4) = StartSt1 Then

            state(4) = ActiveSt

            For j = i To nplanets Step lnp
                x(j) = x(j) + vx(j) * dt
                dxt = y(j) + vy(j) * dt
                If y(j) < 0 And dxt > 0 Then
                    Rev(j) = Rev(j) + 1
                End If
                y(j) = dxt
                z(j) = z(j) + vz(j) * dt
                pl_itercnt(j) = pl_itercnt(j) + 1
            Next

            state(4) = Endst

        End If


        ' When rnp drops below 4, Assign sets this to CancelSt and the worker exits on its next
        ' pass.
        If state(4) = CancelSt Then

            e.Cancel = True
            state(4) = Endst
            Exit Sub
        End If


        currentsec1 = Second(Now())

        If currentsec1 <> currentsec Then

            Threading.Thread.Sleep(1)
            currentsec = Second(Now())

            seccnt(4) = seccnt(4) + 1

            If seccnt(4) <= 0 Then
                itercnt(4) = 0
                backgroundWorkerp.ReportProgress(0)

            Else

                backgroundWorkerp.ReportProgress(itercnt(4) / seccnt(4))
            End If


        End If


        GoTo 300


    End Sub

    Private Sub backgroundWorkerpp4_ProgressChanged(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles backgroundWorkerpp4.ProgressChanged

        ' Shows worker 4's pass rate.
        ResultLabelpp4.Text = e.ProgressPercentage.ToString()
    End Sub

    ' This event handler displays the result.
    Private Sub backgroundWorkerpp4_RunWorkerCompleted(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backgroundWorkerpp4.RunWorkerCompleted

        ' Reports how worker 4 ended.
        If e.Cancelled Then
            ResultLabelpp4.Text = "Canceled!"
        ElseIf Not (e.Error Is Nothing) Then
            ResultLabelpp4.Text = "Error: " & e.Error.Message
        Else
            ResultLabelpp4.Text = "Done!"
        End If

    End Sub

    ''' <summary>
    ''' Same loop as worker 2, for worker 5 with state(5), itercnt(5) and seccnt(5).
    ''' </summary>
    Private Sub backgroundWorkerpp5_DoWork(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundWorkerpp5.DoWork

        Dim term As Double

        Dim backgroundWorkerp As System.ComponentModel.BackgroundWorker
        Dim dxt, dyt, dzt As Double

        Dim i As Integer
        Dim j As Integer
        Dim jj As Integer

        Dim r As Double
        Dim r2 As Double


        Dim currentsec As Integer

        Dim currentsec1 As Integer


        backgroundWorkerp = CType(sender, System.ComponentModel.BackgroundWorker)

        currentsec = Second(Now())

        ' Worker 5 starts at body 4; with lnp 5 and nplanets 10 it takes bodies 4 and 9.
        i = 4

400:

        If holdst = StartSt Then
            Threading.Thread.Sleep(1)
            GoTo 400
        End If

        itercnt(5) = itercnt(5) + 1

        If state(5) = StartSt Then

            state(5) = ActiveSt

            For j = i To nplanets Step lnp
                ax(j) = 0
                ay(j) = 0
                az(j) = 0
                For jj = 0 To nplanets
                    If j <> jj Then

                        dxt = x(j) - x(jj)
                        dyt = y(j) - y(jj)
                        dzt = z(j) - z(jj)
                        r2 = dxt * dxt + dyt * dyt + dzt * dzt
                        r = Math.Sqrt(r2)

                        term = m(jj) / (r2 * r)

                        ax(j) = ax(j) - term * dxt
                        ay(j) = ay(j) - term * dyt
                        az(j) = az(j) - term * dzt
                    End If
                Next
                vx(j) = vx(j) + ax(j) * dt
                vy(j) = vy(j) + ay(j) * dt
                vz(j) = vz(j) + az(j) * dt
            Next

            state(5) = Endst

        End If


        If state(5) = StartSt1 Then

            state(5) = ActiveSt

            For j = i To nplanets Step lnp
                x(j) = x(j) + vx(j) * dt
                dxt = y(j) + vy(j) * dt
                If y(j) < 0 And dxt > 0 Then
                    Rev(j) = Rev(j) + 1
                End If
                y(j) = dxt
                z(j) = z(j) + vz(j) * dt
                pl_itercnt(j) = pl_itercnt(j) + 1
            Next

            state(5) = Endst

        End If


        ' When rnp drops below 5, Assign sets this to CancelSt and the worker exits on its next
        ' pass.
        If state(5) = CancelSt Then

            e.Cancel = True
            state(5) = Endst
            Exit Sub
        End If

        currentsec1 = Second(Now())

        If currentsec1 <> currentsec Then

            Threading.Thread.Sleep(1)
            currentsec = Second(Now())

            seccnt(5) = seccnt(5) + 1

            If seccnt(5) <= 0 Then
                itercnt(5) = 0
                backgroundWorkerp.ReportProgress(0)
            Else

                backgroundWorkerp.ReportProgress(itercnt(5) / seccnt(5))
            End If


        End If


        GoTo 400


    End Sub

    Private Sub backgroundWorkerpp5_ProgressChanged(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles backgroundWorkerpp5.ProgressChanged

        ' Shows worker 5's pass rate.
        ResultLabelpp5.Text = e.ProgressPercentage.ToString()
    End Sub

    ' This event handler displays the result.
    Private Sub backgroundWorkerpp5_RunWorkerCompleted(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backgroundWorkerpp5.RunWorkerCompleted

        ' Reports how worker 5 ended.
        If e.Cancelled Then
            ResultLabelpp5.Text = "Canceled!"
        ElseIf Not (e.Error Is Nothing) Then
            ResultLabelpp5.Text = "Error: " & e.Error.Message
        Else
            ResultLabelpp5.Text = "Done!"
        End If

    End Sub


    ''' <summary>
    ''' Zeroes all state for indices 0 to idim, keeps the central mass at the origin, and puts the
    ''' planets on the x axis with circular-orbit speed in y. Planet i starts at x = 1000 +
    ''' (i-1)*100, so planet 1 is at 1000 and planet 2 at 1100. With vy = sqrt(1000/x), planet 1
    ''' gets 1 and planet 2 about 0.953.
    ''' </summary>
    Private Sub Init()

        Dim i As Integer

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
        Next

        m(0) = 1000

        For i = 1 To nplanets

            ' Zero planet masses keep planets from pulling on each other or on the central body,
            ' so body 0 stays at rest.
            m(i) = 0
            x(i) = 1000 + (i - 1) * idim

            ' x is at least 1000 for these starting values, so this check passes for every planet.
            If x(i) <> 0 Then
                vy(i) = Math.Sqrt(m(0) / x(i))
            End If

        Next

        ' Printa receives the starting x and vy values, labelled with pl_itercnt(0), which is 0
        ' after the reset.
        Printa(x, Str(pl_itercnt(0)) + " x")
        Printa(vy, Str(pl_itercnt(0)) + " vy")

    End Sub

    ''' <summary>
    ''' Compares neighbouring bodies' position-update counts for bodies 0 to nplanets, and any
    ''' mismatch sets errorc to 1. When the split covers every index once, each step moves every
    ''' body once, so equal counts show that no body was skipped or moved twice.
    ''' </summary>
    Private Sub Test()

        Dim estr As String

        Dim j As Integer
        Dim i As Integer

        For j = 0 To nplanets - 1

            If pl_itercnt(j) <> pl_itercnt(j + 1) Then

                estr = "Test error j "

                For i = 0 To nplanets
                    estr = estr + Str(i) + " pl_itercnt(j) " + Str(pl_itercnt(i)) + " "
                Next

                errorc = 1
            End If

        Next

    End Sub

    ''' <summary>
    ''' Builds text of the label followed by index and value pairs for indices 0 to nplanets.
    ''' </summary>
    Sub Printa(ByVal xp() As Object, ByVal str1 As Object)

        Dim s As String

        Dim i As Integer

        s = str1

        For i = 0 To nplanets
            s = s + " " + Str(i) + " " + Str(xp(i)) + " "
        Next i

    End Sub

    ''' <summary>
    ''' Cancels workers that were in use but are above the new count, then adopts the new count. For
    ''' example, lnp 4 and rnp 2 mark workers 3 and 4 CancelSt and set lnp to 2, while raising the
    ''' count from 2 to 3 marks none. Each case sets the same code.
    ''' </summary>
    Private Sub Assign(ByVal rnp)

        Dim i As Integer

        For i = 1 To npmax
            If rnp < i And lnp >= i Then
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
        Next
        ' lnp changes only after the cancel marks, so the test above compares against the old
        ' count.
        lnp = rnp
    End Sub

    ''' <summary>
    ''' Creates this class's controls and workers in code and lays them out in rows using the hh and
    ''' dd cursors. From the top the rows are: state boxes, worker-number boxes, performance labels,
    ''' settings boxes, the four buttons, column headings and four display rows. SuspendLayout and
    ''' ResumeLayout bracket the placement.
    ''' </summary>
    Private Sub InitializeForm()

        Me.startAsyncButton = New System.Windows.Forms.Button()
        Me.cancelAsyncButton = New System.Windows.Forms.Button()
        Me.endAsyncButton = New System.Windows.Forms.Button()
        Me.MonitorButton = New System.Windows.Forms.Button()

        StateL = New Label
        StateTpp1 = New TextBox
        StateTpp2 = New TextBox
        StateTpp3 = New TextBox
        StateTpp4 = New TextBox
        StateTpp5 = New TextBox

        ProcL = New Label
        ProcTpp1 = New TextBox
        ProcTpp2 = New TextBox
        ProcTpp3 = New TextBox
        ProcTpp4 = New TextBox
        ProcTpp5 = New TextBox

        Label2 = New Label

        ResultLabelpp1 = New Label
        ResultLabelpp2 = New Label
        ResultLabelpp3 = New Label
        ResultLabelpp4 = New Label
        ResultLabelpp5 = New Label

        Label1 = New Label
        Label3(2) = New Label
        Label4 = New Label
        Label5 = New Label
        Label6 = New Label

        pl1T = New TextBox
        pl2T = New TextBox
        pl3T = New TextBox
        pl4T = New TextBox

        x1T = New TextBox
        x2T = New TextBox
        x3T = New TextBox
        x4T = New TextBox

        y1T = New TextBox
        y2T = New TextBox
        y3T = New TextBox
        y4T = New TextBox

        r1T = New TextBox
        r2T = New TextBox
        r3T = New TextBox
        r4T = New TextBox

        rev1T = New TextBox
        rev2T = New TextBox
        rev3T = New TextBox
        rev4T = New TextBox

        Me.backgroundWorkerpp1 = New System.ComponentModel.BackgroundWorker()
        Me.backgroundWorkerpp2 = New System.ComponentModel.BackgroundWorker()
        Me.backgroundWorkerpp3 = New System.ComponentModel.BackgroundWorker()
        Me.backgroundWorkerpp4 = New System.ComponentModel.BackgroundWorker()
        Me.backgroundWorkerpp5 = New System.ComponentModel.BackgroundWorker()

        SuspendLayout()

        ' Rows start at y 12 and step by 34: state row at 12, worker row at 46, performance row at
        ' 80, settings row at 114, buttons at 148 and headings at 182.
        hh = 12
        dhh = 34

        StateL.BorderStyle = BorderStyle.None
        StateL.Location = New Point(3, hh)
        StateL.Name = "StateL"
        StateL.Size = New System.Drawing.Size(32, 13)
        StateL.TabIndex = 4
        StateL.Text = "State"

        StateL.TextAlign = ContentAlignment.TopLeft

        ' Boxes in the state and worker rows sit at x 60, 130, 200, 270 and 340.
        dd = 60
        ddd = 70

        StateTpp1.Location = New Point(dd, hh)
        StateTpp1.Name = "StateTpp1"
        StateTpp1.Size = New Size(64, 20)
        StateTpp1.TabIndex = 5
        StateTpp1.Text = ""

        dd = dd + ddd

        StateTpp2.Location = New Point(dd, hh)
        StateTpp2.Name = "StateTpp2"
        StateTpp2.Size = New Size(64, 20)
        StateTpp2.TabIndex = 6
        StateTpp2.Text = ""

        dd = dd + ddd

        StateTpp3.Location = New Point(dd, hh)
        StateTpp3.Name = "StateTpp3"
        StateTpp3.Size = New Size(64, 20)
        StateTpp3.TabIndex = 7
        StateTpp3.Text = ""

        dd = dd + ddd

        StateTpp4.Location = New Point(dd, hh)
        StateTpp4.Name = "StateTpp4"
        StateTpp4.Size = New Size(64, 20)
        StateTpp4.TabIndex = 8
        StateTpp4.Text = ""

        dd = dd + ddd

        StateTpp5.Location = New Point(dd, hh)
        StateTpp5.Name = "StateTpp5"
        StateTpp5.Size = New Size(64, 20)
        StateTpp5.TabIndex = 9
        StateTpp5.Text = ""

        hh = hh + dhh

        dd = 13

        ProcL.BorderStyle = BorderStyle.None
        ProcL.Location = New Point(3, hh)
        ProcL.Name = "ProcL"
        ProcL.Size = New System.Drawing.Size(39, 13)
        ProcL.TabIndex = 10
        ProcL.Text = "Proc #"

        ProcL.TextAlign = ContentAlignment.TopLeft

        dd = dd + ProcL.Width

        dd = 60

        ProcTpp1.Location = New Point(dd, hh)
        ProcTpp1.Name = "ProcTpp1"
        ProcTpp1.Size = New Size(64, 20)
        ProcTpp1.TabIndex = 11
        ProcTpp1.Text = ""

        dd = dd + ddd

        ProcTpp2.Location = New Point(dd, hh)
        ProcTpp2.Name = "ProcTpp2"
        ProcTpp2.Size = New Size(64, 20)
        ProcTpp2.TabIndex = 12
        ProcTpp2.Text = ""

        dd = dd + ddd

        ProcTpp3.Location = New Point(dd, hh)
        ProcTpp3.Name = "ProcTpp3"
        ProcTpp3.Size = New Size(64, 20)
        ProcTpp3.TabIndex = 13
        ProcTpp3.Text = ""

        dd = dd + ddd

        ProcTpp4.Location = New Point(dd, hh)
        ProcTpp4.Name = "ProcTpp4"
        ProcTpp4.Size = New Size(64, 20)
        ProcTpp4.TabIndex = 14
        ProcTpp4.Text = ""

        dd = dd + ddd

        ProcTpp5.Location = New Point(dd, hh)
        ProcTpp5.Name = "ProcTpp5"
        ProcTpp5.Size = New Size(64, 20)
        ProcTpp5.TabIndex = 15
        ProcTpp5.Text = ""

        hh = hh + dhh

        Label2.BorderStyle = BorderStyle.None
        Label2.Location = New Point(3, hh)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(67, 13)
        Label2.TabIndex = 16
        Label2.Text = "Performance"

        Label2.TextAlign = ContentAlignment.TopLeft

        ' Performance labels are offset to x 85, 155, 225, 295 and 365.
        dd = 85

        ResultLabelpp1.BorderStyle = BorderStyle.None
        ResultLabelpp1.Location = New Point(dd, hh)
        ResultLabelpp1.Name = "ResultLabelpp1"
        ResultLabelpp1.Size = New System.Drawing.Size(70, 13)
        ResultLabelpp1.TabIndex = 3
        ResultLabelpp1.Text = "pp1"

        ResultLabelpp1.TextAlign = ContentAlignment.TopLeft
        dd = dd + ddd

        ResultLabelpp2.BorderStyle = BorderStyle.None
        ResultLabelpp2.Location = New Point(dd, hh)
        ResultLabelpp2.Name = "ResultLabelpp2"
        ResultLabelpp2.Size = New System.Drawing.Size(60, 13)
        ResultLabelpp2.TabIndex = 3
        ResultLabelpp2.Text = "pp2"

        ResultLabelpp2.TextAlign = ContentAlignment.TopLeft
        dd = dd + ddd

        ResultLabelpp3.BorderStyle = BorderStyle.None
        ResultLabelpp3.Location = New Point(dd, hh)
        ResultLabelpp3.Name = "ResultLabelpp3"
        ResultLabelpp3.Size = New System.Drawing.Size(70, 13)
        ResultLabelpp3.TabIndex = 3
        ResultLabelpp3.Text = "pp3"

        ResultLabelpp3.TextAlign = ContentAlignment.TopLeft
        dd = dd + ddd

        ResultLabelpp4.BorderStyle = BorderStyle.None
        ResultLabelpp4.Location = New Point(dd, hh)
        ResultLabelpp4.Name = "ResultLabelpp4"
        ResultLabelpp4.Size = New System.Drawing.Size(60, 13)
        ResultLabelpp4.TabIndex = 3
        ResultLabelpp4.Text = "pp4"

        ResultLabelpp4.TextAlign = ContentAlignment.TopLeft
        dd = dd + ddd

        ResultLabelpp5.BorderStyle = BorderStyle.None
        ResultLabelpp5.Location = New Point(dd, hh)
        ResultLabelpp5.Name = "ResultLabelpp5"
        ResultLabelpp5.Size = New System.Drawing.Size(70, 13)
        ResultLabelpp5.TabIndex = 3
        ResultLabelpp5.Text = "pp5"

        ResultLabelpp5.TextAlign = ContentAlignment.TopLeft

        ' A wider column step is used from here on: the buttons sit at x 60, 155, 250 and 345.
        dd = 20
        ddd = 95

        hh = hh + dhh

        'nproc

        nProcL.Location = New Point(dd, hh)
        ' Each settings control starts where the previous one's width ends.
        dd = dd + nProcL.Width

        nProcT.Location = New Point(dd, hh)
        nProcT.Size = New Size(40, 20)
        dd = dd + nProcT.Width

        'tdelta
        tdeltaL.Location = New Point(dd, hh)
        dd = dd + tdeltaL.Width

        tdeltaT.Location = New Point(dd, hh)
        tdeltaT.Size = New Size(40, 20)

        dd = dd + tdeltaT.Width

        'seccnt
        seccntL.Location = New Point(dd, hh)
        dd = dd + seccntL.Width

        seccntT.Location = New Point(dd, hh)
        seccntT.Size = New Size(40, 20)

        dd = dd + seccntT.Width

        ' nplanets

        nplL.Location = New Point(dd, hh)
        dd = dd + nplL.Width

        nplT.Location = New Point(dd, hh)
        nplT.Size = New Size(40, 20)
        dd = dd + nplT.Width

        ' hold 
        HoldL.Location = New Point(dd, hh)
        HoldL.Size = New Size(29, 13)
        dd = dd + HoldL.Width

        HoldT.Location = New Point(dd, hh)
        HoldT.Size = New Size(40, 20)

        dd = 60
        hh = hh + dhh

        Me.startAsyncButton.Location = New System.Drawing.Point(dd, hh)
        Me.startAsyncButton.Name = "startAsyncButton"
        Me.startAsyncButton.Size = New System.Drawing.Size(63, 25)
        Me.startAsyncButton.TabIndex = 0
        Me.startAsyncButton.Text = "Start"

        dd = dd + ddd

        Me.cancelAsyncButton.Enabled = True
        Me.cancelAsyncButton.Location = New System.Drawing.Point(dd, hh)
        Me.cancelAsyncButton.Name = "cancelAsyncButton"
        Me.cancelAsyncButton.Size = New System.Drawing.Size(63, 25)
        Me.cancelAsyncButton.TabIndex = 1
        Me.cancelAsyncButton.Text = "Cancel"

        dd = dd + ddd

        Me.endAsyncButton.Location = New System.Drawing.Point(dd, hh)
        Me.endAsyncButton.Name = "EndAsyncButton"
        Me.endAsyncButton.Size = New System.Drawing.Size(63, 25)
        Me.endAsyncButton.TabIndex = 2
        Me.endAsyncButton.Text = "End"

        dd = dd + ddd

        Me.MonitorButton.Location = New System.Drawing.Point(dd, hh)
        Me.MonitorButton.Name = "MonitorButton"
        Me.MonitorButton.Size = New System.Drawing.Size(63, 25)
        Me.MonitorButton.TabIndex = 3
        Me.MonitorButton.Text = "Monitor"

        dd = 80

        hh = hh + dhh

        Label1.BorderStyle = BorderStyle.None
        Label1.Location = New Point(6, hh)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(40, 13)
        Label1.TabIndex = 3
        Label1.Text = "Planet"

        Label1.TextAlign = ContentAlignment.TopLeft

        Label3(2).BorderStyle = BorderStyle.None
        Label3(2).Location = New Point(dd, hh)
        Label3(2).Name = "Label3(2)"
        Label3(2).Size = New System.Drawing.Size(12, 13)
        Label3(2).TabIndex = 3
        Label3(2).Text = "x"

        Label3(2).TextAlign = ContentAlignment.TopLeft

        dd = dd + ddd

        Label4.BorderStyle = BorderStyle.None
        Label4.Location = New Point(dd, hh)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(15, 13)
        Label4.TabIndex = 3
        Label4.Text = "y"

        Label4.TextAlign = ContentAlignment.TopLeft

        dd = dd + ddd

        Label5.BorderStyle = BorderStyle.None
        Label5.Location = New Point(dd, hh)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(12, 13)
        Label5.TabIndex = 3
        Label5.Text = "r"

        Label5.TextAlign = ContentAlignment.TopLeft

        dd = dd + ddd


        Label6.BorderStyle = BorderStyle.None
        Label6.Location = New Point(dd, hh)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(22, 13)
        Label6.TabIndex = 3
        Label6.Text = "rev"

        Label6.TextAlign = ContentAlignment.TopLeft

        ' Display rows use a smaller step, landing at y 207, 232, 257 and 282.
        dhh = 25
        hh = hh + dhh

        pl1T.Location = New Point(13, hh)
        pl1T.Name = "pl1T"
        pl1T.Size = New System.Drawing.Size(21, 20)
        pl1T.TabIndex = 3
        ' The rows show bodies 1 to 4 by default; the user can type other indices.
        pl1T.Text = "1"

        pl1T.TextAlign = HorizontalAlignment.Right

        dd = 60

        x1T.Location = New Point(dd, hh)
        x1T.Name = "x1T"
        x1T.Size = New System.Drawing.Size(61, 20)
        x1T.TabIndex = 3
        x1T.Text = "0"

        x1T.TextAlign = HorizontalAlignment.Right

        dd = dd + ddd

        y1T.Location = New Point(dd, hh)
        y1T.Name = "y1T"
        y1T.Size = New System.Drawing.Size(61, 20)
        y1T.TabIndex = 3
        y1T.Text = "0"

        y1T.TextAlign = HorizontalAlignment.Right

        dd = dd + ddd

        r1T.Location = New Point(dd, hh)
        r1T.Name = "r1T"
        r1T.Size = New System.Drawing.Size(61, 20)
        r1T.TabIndex = 3
        r1T.Text = "0"

        dd = dd + ddd

        rev1T.Location = New Point(dd, hh)
        rev1T.Name = "rev1T"
        rev1T.Size = New System.Drawing.Size(61, 20)
        rev1T.TabIndex = 3
        rev1T.Text = "0"

        rev1T.TextAlign = HorizontalAlignment.Right


        hh = hh + dhh

        pl2T.Location = New Point(13, hh)
        pl2T.Name = "pl2T"
        pl2T.Size = New System.Drawing.Size(21, 20)
        pl2T.TabIndex = 3
        pl2T.Text = "2"

        pl2T.TextAlign = HorizontalAlignment.Right

        dd = 60

        x2T.Location = New Point(dd, hh)
        x2T.Name = "x2T"
        x2T.Size = New System.Drawing.Size(61, 20)
        x2T.TabIndex = 3
        x2T.Text = "0"

        x2T.TextAlign = HorizontalAlignment.Right

        dd = dd + ddd

        y2T.Location = New Point(dd, hh)
        y2T.Name = "y2T"
        y2T.Size = New System.Drawing.Size(61, 20)
        y2T.TabIndex = 3
        y2T.Text = "0"

        y2T.TextAlign = HorizontalAlignment.Right

        dd = dd + ddd

        r2T.Location = New Point(dd, hh)
        r2T.Name = "r2T"
        r2T.Size = New System.Drawing.Size(61, 20)
        r2T.TabIndex = 3
        r2T.Text = "0"

        dd = dd + ddd

        rev2T.Location = New Point(dd, hh)
        rev2T.Name = "rev2T"
        rev2T.Size = New System.Drawing.Size(61, 20)
        rev2T.TabIndex = 3
        rev2T.Text = "0"

        rev2T.TextAlign = HorizontalAlignment.Right

        hh = hh + dhh

        pl3T.Location = New Point(13, hh)
        pl3T.Name = "pl3T"
        pl3T.Size = New System.Drawing.Size(21, 20)
        pl3T.TabIndex = 3
        pl3T.Text = "3"

        pl3T.TextAlign = HorizontalAlignment.Right

        dd = 60

        x3T.Location = New Point(dd, hh)
        x3T.Name = "x3T"
        x3T.Size = New System.Drawing.Size(61, 20)
        x3T.TabIndex = 3
        x3T.Text = "0"

        x3T.TextAlign = HorizontalAlignment.Right

        dd = dd + ddd

        y3T.Location = New Point(dd, hh)
        y3T.Name = "y3T"
        y3T.Size = New System.Drawing.Size(61, 20)
        y3T.TabIndex = 3
        y3T.Text = "0"

        y3T.TextAlign = HorizontalAlignment.Right

        dd = dd + ddd

        r3T.Location = New Point(dd, hh)
        r3T.Name = "r3T"
        r3T.Size = New System.Drawing.Size(61, 20)
        r3T.TabIndex = 3
        r3T.Text = "0"

        dd = dd + ddd

        rev3T.Location = New Point(dd, hh)
        rev3T.Name = "rev3T"
        rev3T.Size = New System.Drawing.Size(61, 20)
        rev3T.TabIndex = 3
        rev3T.Text = "0"

        rev3T.TextAlign = HorizontalAlignment.Right

        hh = hh + dhh

        pl4T.Location = New Point(13, hh)
        pl4T.Name = "pl4T"
        pl4T.Size = New System.Drawing.Size(21, 20)
        pl4T.TabIndex = 3
        pl4T.Text = "4"

        pl4T.TextAlign = HorizontalAlignment.Right

        dd = 60

        x4T.Location = New Point(dd, hh)
        x4T.Name = "x4T"
        x4T.Size = New System.Drawing.Size(61, 20)
        x4T.TabIndex = 3
        x4T.Text = "0"

        x4T.TextAlign = HorizontalAlignment.Right

        dd = dd + ddd

        y4T.Location = New Point(dd, hh)
        y4T.Name = "y4T"
        y4T.Size = New System.Drawing.Size(61, 20)
        y4T.TabIndex = 3
        y4T.Text = "0"

        y4T.TextAlign = HorizontalAlignment.Right

        dd = dd + ddd

        r4T.Location = New Point(dd, hh)
        r4T.Name = "r4T"
        r4T.Size = New System.Drawing.Size(61, 20)
        r4T.TabIndex = 3
        r4T.Text = "0"

        dd = dd + ddd

        rev4T.Location = New Point(dd, hh)
        rev4T.Name = "rev4T"
        rev4T.Size = New System.Drawing.Size(61, 20)
        rev4T.TabIndex = 3
        rev4T.Text = "0"

        rev4T.TextAlign = HorizontalAlignment.Right

        ' ReportProgress throws unless WorkerReportsProgress is True, and every DoWork loop calls
        ' it.
        backgroundWorkerpp1.WorkerReportsProgress = True
        backgroundWorkerpp1.WorkerSupportsCancellation = True

        backgroundWorkerpp2.WorkerReportsProgress = True
        backgroundWorkerpp2.WorkerSupportsCancellation = True

        backgroundWorkerpp3.WorkerReportsProgress = True
        backgroundWorkerpp3.WorkerSupportsCancellation = True

        backgroundWorkerpp4.WorkerReportsProgress = True
        backgroundWorkerpp4.WorkerSupportsCancellation = True

        backgroundWorkerpp5.WorkerReportsProgress = True
        backgroundWorkerpp5.WorkerSupportsCancellation = True

        ' Sized from the final cursors: width 345 + 95 - 25 = 415 and height 282 + 25 + 10 = 317.
        Me.ClientSize = New System.Drawing.Size(dd + ddd - 25, hh + dhh + 10)

        Me.Controls.Add(Me.cancelAsyncButton)
        Me.Controls.Add(Me.startAsyncButton)
        Me.Controls.Add(Me.endAsyncButton)
        Me.Controls.Add(Me.MonitorButton)


        Me.Controls.Add(StateL)
        Me.Controls.Add(StateTpp1)
        Me.Controls.Add(StateTpp2)
        Me.Controls.Add(StateTpp3)
        Me.Controls.Add(StateTpp4)
        Me.Controls.Add(StateTpp5)

        Me.Controls.Add(ProcL)
        Me.Controls.Add(ProcTpp1)
        Me.Controls.Add(ProcTpp2)
        Me.Controls.Add(ProcTpp3)
        Me.Controls.Add(ProcTpp4)
        Me.Controls.Add(ProcTpp5)

        Me.Controls.Add(Label2)

        Me.Controls.Add(ResultLabelpp1)
        Me.Controls.Add(ResultLabelpp2)
        Me.Controls.Add(ResultLabelpp3)
        Me.Controls.Add(ResultLabelpp4)
        Me.Controls.Add(ResultLabelpp5)

        Me.Controls.Add(Label1)

        Me.Controls.Add(Label3(2))
        Me.Controls.Add(Label4)
        Me.Controls.Add(Label5)
        Me.Controls.Add(Label6)

        Me.Controls.Add(pl1T)
        Me.Controls.Add(x1T)
        Me.Controls.Add(y1T)
        Me.Controls.Add(r1T)
        Me.Controls.Add(rev1T)

        Me.Controls.Add(pl2T)
        Me.Controls.Add(x2T)
        Me.Controls.Add(y2T)
        Me.Controls.Add(r2T)
        Me.Controls.Add(rev2T)

        Me.Controls.Add(pl3T)
        Me.Controls.Add(x3T)
        Me.Controls.Add(y3T)
        Me.Controls.Add(r3T)
        Me.Controls.Add(rev3T)

        Me.Controls.Add(pl4T)
        Me.Controls.Add(x4T)
        Me.Controls.Add(y4T)
        Me.Controls.Add(r4T)
        Me.Controls.Add(rev4T)

        Me.Name = "PlanetForm"
        Me.Text = "Planet1 Simulation"

        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Entry point. Windows Forms needs a single-threaded apartment, and Application.Run shows the
    ''' form and runs its message loop until the form closes.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()

        Application.Run(New Planet1Form())

    End Sub

End Class
