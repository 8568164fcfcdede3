''' <summary>
''' Simulates bodies orbiting a fixed central mass in a Windows Forms window, stepping their
''' positions and velocities in a busy loop that runs on the UI thread. The Start click calls
''' Master, which reads the time step and body count, calls Init to place the bodies, and then loops
''' until cancelled. On each pass it pumps events with Application.DoEvents, so the Stop/Restart and
''' End clicks run in the middle of the loop. Those handlers steer the loop only through the shared
''' fields holdreq, holdrev and state(1), which Master checks at the top of each pass. Display
''' writes the performance figure and four chosen bodies' coordinates, radius and revolution count;
''' it is called on a pause and whenever the clock's second changes.
''' </summary>
Public Class PlanetSForm
    Inherits System.Windows.Forms.Form 'Base class

    ''' <summary>
    ''' WithEvents lets the Handles clauses on the click handlers below bind to these buttons once
    ''' InitializeForm assigns them.
    ''' </summary>
    Private WithEvents startAsyncButton As System.Windows.Forms.Button
    Private WithEvents cancelAsyncButton As System.Windows.Forms.Button
    Private WithEvents endAsyncButton As System.Windows.Forms.Button

    Dim Label1 As System.Windows.Forms.Label
    Dim Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Bounds are 0 to 2, but only element 2 is created and added to the form; the others stay
    ''' Nothing.
    ''' </summary>
    Dim Label3(2) As System.Windows.Forms.Label
    Dim Label4 As System.Windows.Forms.Label
    Dim Label5 As System.Windows.Forms.Label
    Dim Label6 As System.Windows.Forms.Label

    ''' <summary>
    ''' Only ResultLabelpp1 is created and shown; it holds the passes-per-second figure.
    ''' </summary>
    Dim ResultLabelpp1 As System.Windows.Forms.Label
    Dim ResultLabelpp2 As System.Windows.Forms.Label
    Dim ResultLabelpp3 As System.Windows.Forms.Label
    Dim ResultLabelpp4 As System.Windows.Forms.Label
    Dim ResultLabelpp5 As System.Windows.Forms.Label


    ''' <summary>
    ''' Four display rows: the plNT box names which body the row shows, and xNT, yNT, rNT and revNT
    ''' receive that body's values from Display.
    ''' </summary>
    Dim x1T As System.Windows.Forms.TextBox
    Dim x2T As System.Windows.Forms.TextBox
    Dim x3T As System.Windows.Forms.TextBox
    Dim x4T As System.Windows.Forms.TextBox
    Dim y1T As System.Windows.Forms.TextBox
    Dim y2T As System.Windows.Forms.TextBox
    Dim y3T As System.Windows.Forms.TextBox
    Dim y4T As System.Windows.Forms.TextBox
    Dim r1T As System.Windows.Forms.TextBox
    Dim r2T As System.Windows.Forms.TextBox
    Dim r3T As System.Windows.Forms.TextBox
    Dim r4T As System.Windows.Forms.TextBox
    Dim pl1T As System.Windows.Forms.TextBox
    Dim pl2T As System.Windows.Forms.TextBox
    Dim pl3T As System.Windows.Forms.TextBox
    Dim pl4T As System.Windows.Forms.TextBox
    Dim rev1T As System.Windows.Forms.TextBox
    Dim rev2T As System.Windows.Forms.TextBox
    Dim rev3T As System.Windows.Forms.TextBox
    Dim rev4T As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Layout cursors, used by InitializeForm only.
    ''' </summary>
    Dim hh As Integer
    Dim dhh As Integer
    Dim dd As Integer
    Dim ddd As Integer



    ''' <summary>
    ''' Indexed by body, 0 to idim; body 0 is the central mass and bodies 1 to nplanets are the
    ''' orbiters. Elements are Object, so the physics arithmetic on them is late bound.
    ''' </summary>
    Public x(idim), y(idim), z(idim), vx(idim), vy(idim), vz(idim) As Object
    Public ax(idim), ay(idim), az(idim) As Object
    ''' <summary>
    ''' Rev counts each body's full revolutions, detected as a crossing from negative to positive y.
    ''' pl_itercnt counts position updates per body, which Test expects to stay equal across bodies.
    ''' </summary>
    Public Rev(idim), pl_itercnt(idim) As Integer
    Public m(idim) As Object
    ''' <summary>
    ''' Only index 1 is used. itercnt counts passes of Master's loop, and seccnt counts the second
    ''' boundaries seen since the last reset.
    ''' </summary>
    Public itercnt(5), seccnt(5) As Object
    Public perfs As String
    ''' <summary>
    ''' holdreq is 0 while running, 2 when Stop has asked for a pause, and 1 while paused. holdrev
    ''' is the revolution count of body 1 at which to pause; -1 means no pending pause, because Rev
    ''' never goes negative.
    ''' </summary>
    Public nplanets, nplanetsl, holdrev, holdreq, errorc As Integer
    ''' <summary>
    ''' Only state(1) is used; it moves between StopSt, ActiveSt and CancelSt.
    ''' </summary>
    Public state(5) As Integer
    Private Const StartSt As Integer = 1
    Private Const ActiveSt As Integer = 2
    Private Const StopSt As Integer = 0
    Private Const CancelSt As Integer = 3
    Private Const Endst As Integer = 0
    Private Const StartSt1 As Integer = 4
    ''' <summary>
    ''' Arrays declared with idim have indices 0 to 100: the central body plus up to 100 orbiters.
    ''' </summary>
    Private Const idim = 100
    ''' <summary>
    ''' dt is the integration time step, read from tdeltaT.
    ''' </summary>
    Public dt, dtl As Single
    ''' <summary>
    ''' InitializeComponent runs first because InitializeForm positions and adds tdeltaT, nplT,
    ''' HoldT, seccntT and their labels without creating them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        InitializeForm()
    End Sub

    ''' <summary>
    ''' Locks the time-step, body-count and hold inputs so they cannot change during a run, then
    ''' calls Master. Master does not return until the run is ended, so this handler stays on the
    ''' call stack for the whole simulation.
    ''' </summary>
    Private Sub startAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles startAsyncButton.Click

        Me.ResultLabelpp1.Text = " "

        state(1) = ActiveSt
        startAsyncButton.Enabled = False
        cancelAsyncButton.Enabled = True
        cancelAsyncButton.Text = "Stop"
        ' Revolution count of body 1 at which the run pauses by itself.
        holdrev = Convert.ToInt32(HoldT.Value)
        tdeltaT.Enabled = False
        nplT.Enabled = False
        HoldT.Enabled = False
        Master()

    End Sub

    ''' <summary>
    ''' Reads its settings and resets the bodies, then performs one integration step per pass until
    ''' state(1) becomes CancelSt. Each pass computes every acceleration from the old positions and
    ''' updates the velocities, and only then moves the positions, so all bodies step from the same
    ''' snapshot (semi-implicit Euler).
    ''' </summary>
    Private Sub Master()
        Dim yNew, dist2, m_over_dist3, dist As Double
        Dim str As String
        Dim ddx, ddy, ddz As Double

        Dim i, j, sds, sds1 As Integer

        ' Only the seconds field is kept; a change in it marks that a second has passed.
        sds = Second(Now)

        holdreq = 0

        str = tdeltaT.Text
        ' Val gives 0 for empty or non-numeric text, and 0 falls back to the default step.
        dt = Val(str)
        If dt = 0 Then dt = 0.02

        str = nplT.Text
        ' Val returns a Double, which is rounded on conversion to Integer; for example "3.7" gives
        ' 4. The bounds keep the index loops inside the arrays.
        nplanets = Val(str)
        If nplanets < 1 Then nplanets = 1
        If nplanets > idim Then nplanets = idim

        state(1) = ActiveSt

        ' Init reads nplanets, so the count must be set first.
        Init()
        itercnt(1) = 0
        ' Starting at -2 means the first two second boundaries only reset the counters, so the
        ' partial first second is not measured.
        seccnt(1) = -2
Loop1:
        ' Lets the button handlers and window messages run; they change holdreq and state(1),
        ' which are read just after.
        Application.DoEvents()


        ' A pause starts when body 1 reaches the hold count or when Stop has set holdreq to 2.
        ' Setting holdrev to -1 keeps the same count from pausing the run again after Restart.
        If Rev(1) = holdrev Or holdreq = 2 Then
            holdreq = 1
            holdrev = -1
            Display()
            cancelAsyncButton.Enabled = True
            cancelAsyncButton.Text = "Restart"
            HoldT.Enabled = True
        End If
        ' While paused, the loop only pumps events and sleeps. It stays here until Restart or End
        ' sets holdreq to 0, so a cancel is not seen during a pause unless holdreq is cleared as
        ' well.
        If holdreq = 1 Then
            Threading.Thread.Sleep(1)
            GoTo Loop1

        End If

        If state(1) = CancelSt Then
            state(1) = StopSt
            Exit Sub
        End If


        itercnt(1) += 1

        ' Body 0 is included, so the central mass feels the orbiters. Their mass is 0 from Init,
        ' so its acceleration stays 0 and it stays at the origin.
        For i = 0 To nplanets
            ax(i) = 0
            ay(i) = 0
            az(i) = 0
            For j = 0 To nplanets
                If i <> j Then
                    ' The difference points from j toward i, so the sum points away from the
                    ' attracting bodies; subtracting it from the velocity below turns it into
                    ' attraction.
                    ddx = x(i) - x(j)
                    ddy = y(i) - y(j)
                    ddz = z(i) - z(j)
                    dist2 = (ddx * ddx + ddy * ddy + ddz * ddz)
                    dist = Math.Sqrt(dist2)
                    ' m(j)/r³: multiplied by a component difference it gives that component of
                    ' m(j)/r², with the gravitational constant taken as 1.
                    m_over_dist3 = m(j) / (dist2 * dist)


                    ax(i) += m_over_dist3 * ddx
                    ay(i) += m_over_dist3 * ddy
                    az(i) += m_over_dist3 * ddz


                End If
            Next
            ' Velocities change before any position does, so later bodies in this loop still see
            ' every other body at its old place.
            vx(i) -= ax(i) * dt
            vy(i) -= ay(i) * dt
            vz(i) -= az(i) * dt

        Next

        ' Worked case: body 1 starts at y 0 moving up, so no revolution is counted at the start
        ' because y is not below 0. It passes below 0 after about half an orbit, and the count
        ' rises when y turns positive again.
        For i = 0 To nplanets
            x(i) += vx(i) * dt
            yNew = y(i) + vy(i) * dt
            If y(i) < 0 And yNew > 0 Then
                Rev(i) = Rev(i) + 1

            End If
            y(i) = yNew
            z(i) += vz(i) * dt
            pl_itercnt(i) = pl_itercnt(i) + 1
        Next
        sds1 = Second(Now)
        ' Any change of the seconds value counts as one second, so a pass slower than a second
        ' still adds only one.
        If sds1 <> sds Then
            sds = Second(Now)
            seccnt(1) += 1
            ' With seccnt starting at -2, the boundaries that take it to -1 and to 0 zero the
            ' counters. From 1 on, perfs is passes per whole second; for example, 1500 passes over
            ' 3 seconds gives 500.
            If seccnt(1) <= 0 Then
                itercnt(1) = 0
                perfs = 0
            Else
                perfs = Int(itercnt(1) / seccnt(1))
            End If
            Display()

        End If

        ' Back to the top for the next step; the cancel check is the only way out of the loop.
        GoTo Loop1

    End Sub

    ''' <summary>
    ''' Acts as Stop while its text reads Stop and as Restart afterwards. Stop only requests the
    ''' pause; Master enters it on its next pass and relabels this button.
    ''' </summary>
    Private Sub cancelAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelAsyncButton.Click
        Test()
        If cancelAsyncButton.Text = "Stop" Then
            holdreq = 2
            Exit Sub
        End If
        cancelAsyncButton.Text = "Stop"
        endAsyncButton.Enabled = True
        holdreq = 0
        holdrev = Convert.ToInt32(HoldT.Value)
        ' Restarting with the count body 1 has already reached would pause again at once, so that
        ' hold is dropped.
        If holdrev = Rev(1) Then holdrev = -1

        HoldT.Enabled = False
        ' Performance measurement starts over, again skipping the first partial second.
        itercnt(1) = 0
        seccnt(1) = -2

    End Sub


    ''' <summary>
    ''' While a run is active, this ends it. Otherwise, including before any Start and after a run
    ''' has been ended, End terminates the application.
    ''' </summary>
    Private Sub endAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles endAsyncButton.Click
        Test()
        If state(1) = ActiveSt Then
            startAsyncButton.Enabled = True
            cancelAsyncButton.Enabled = False
            tdeltaT.Enabled = True
            nplT.Enabled = True
            HoldT.Enabled = True
            ' Clearing holdreq as well lets a paused Master reach its cancel check and return,
            ' which in turn returns from the Start click.
            state(1) = CancelSt
            holdreq = 0

        Else
            End
        End If
    End Sub

    Private Sub PlanetSForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' A run still inside the Start click leaves Master on its next pass instead of going on
        ' after the window is gone.
        state(1) = CancelSt
        ' A paused Master loops on holdreq before it checks state(1), so the hold must be released
        ' for the cancel to be seen.
        holdreq = 0
    End Sub

    ''' <summary>
    ''' Shows the performance figure only while running, so a paused form keeps the last rate. Each
    ''' of the four rows shows the body named in its pl box: whole-number x and y, the distance from
    ''' the origin in the x–y plane with z left out, and the revolution count. Bodies above nplanets
    ''' show zeros, because Init zeroes all idim+1 slots.
    ''' </summary>
    Private Sub Display()
        Dim pln As Integer
        If holdreq = 0 Then
            ResultLabelpp1.Text = perfs
        End If

        seccntT.Text = Str(seccnt(1))

        ' Val of non-numeric text gives 0, which shows the central body. Numbers above idim show
        ' body idim.
        pln = Val(pl1T.Text)
        If pln < 0 Then pln = 0
        If pln > idim Then pln = idim
        x1T.Text = Str(Int(x(pln)))
        y1T.Text = Str(Int(y(pln)))
        ' For example, a body at x 1000, y 0 gives 1000.
        Dim r1 As Double = Math.Sqrt(x(pln) * x(pln) + y(pln) * y(pln))
        r1T.Text = r1
        rev1T.Text = Str(Rev(pln))

        pln = Val(pl2T.Text)
        If pln < 0 Then pln = 0
        If pln > idim Then pln = idim
        x2T.Text = Str(Int(x(pln)))
        y2T.Text = Str(Int(y(pln)))
        Dim r2 As Double = Math.Sqrt(x(pln) * x(pln) + y(pln) * y(pln))
        r2T.Text = r2
        rev2T.Text = Str(Rev(pln))

        pln = Val(pl3T.Text)
        If pln < 0 Then pln = 0
        If pln > idim Then pln = idim
        x3T.Text = Str(Int(x(pln)))
        y3T.Text = Str(Int(y(pln)))
        Dim r3 As Double = Math.Sqrt(x(pln) * x(pln) + y(pln) * y(pln))
        r3T.Text = r3
        rev3T.Text = Str(Rev(pln))

        pln = Val(pl4T.Text)
        If pln < 0 Then pln = 0
        If pln > idim Then pln = idim
        x4T.Text = Str(Int(x(pln)))
        y4T.Text = Str(Int(y(pln)))
        Dim r4 As Double = Math.Sqrt(x(pln) * x(pln) + y(pln) * y(pln))
        r4T.Text = r4
        rev4T.Text = Str(Rev(pln))

    End Sub
    ''' <summary>
    ''' Zeroes the state of every slot up to idim, not only the slots in use, so a shorter run after
    ''' a longer one starts clean. The central mass of 1000 sits still at the origin. Orbiters start
    ''' on the x axis, 100 apart from x 1000, with zero mass, so they do not attract each other.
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
        errorc = 0
        For i = 1 To nplanets
            m(i) = 0
            x(i) = 1000 + (i - 1) * idim
            ' Circular-orbit speed sqrt(M/r) with the constant taken as 1: body 1 at 1000 gets 1,
            ' and body 2 at 1100 gets about 0.953. One orbit of body 1 takes 2π·1000 ≈ 6283 time
            ' units, about 314,000 passes at the default step of 0.02.
            If x(i) <> 0 Then vy(i) = Math.Sqrt(m(0) / x(i))

        Next
        Printa(x, Str(pl_itercnt(0)) + " x")
        Printa(vy, Str(pl_itercnt(0)) + " vy")
    End Sub

    ''' <summary>
    ''' Compares neighbouring bodies' update counts. Each pass of Master's position loop raises
    ''' every in-use count by one, so any difference sets errorc to 1; on error it builds a text
    ''' listing each body's count. Only Init resets errorc.
    ''' </summary>
    Private Sub Test()
        Dim n As Integer

        Dim txt As String
        For n = 0 To nplanets - 1
            If pl_itercnt(n) <> pl_itercnt(n + 1) Then errorc = 1

        Next
        If errorc = 1 Then
            txt = "Test error "
            For n = 0 To nplanets

                txt += Str(n) + " " + Str(pl_itercnt(n)) + " "
            Next
        End If

    End Sub
    ''' <summary>
    ''' Concatenates the prefix with an index and value pair for each body from 0 to nplanets. Str
    ''' adds a leading space to non-negative numbers.
    ''' </summary>
    Private Sub Printa(ByVal xp() As Object, ByVal str1 As Object)
        Dim txt As String
        Dim i As Integer
        txt = str1
        For i = 0 To nplanets
            txt += Str(i) + " " + Str(xp(i)) + " "
        Next

    End Sub

    ''' <summary>
    ''' Creates the buttons, labels and result boxes in code and places every control with running
    ''' cursors: dd moves right by each control's width or by ddd, and hh moves down by dhh per row.
    ''' The rows are settings and performance, then buttons and hold, then the column heading, then
    ''' four result rows.
    ''' </summary>
    Private Sub InitializeForm()

        startAsyncButton = New System.Windows.Forms.Button()


        cancelAsyncButton = New System.Windows.Forms.Button()


        endAsyncButton = New System.Windows.Forms.Button()

        Label2 = New System.Windows.Forms.Label()
        ResultLabelpp1 = New System.Windows.Forms.Label()

        Label1 = New System.Windows.Forms.Label()
        Label3(2) = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        Label6 = New System.Windows.Forms.Label()


        pl1T = New System.Windows.Forms.TextBox()
        pl2T = New System.Windows.Forms.TextBox()
        pl3T = New System.Windows.Forms.TextBox()
        pl4T = New System.Windows.Forms.TextBox()

        x1T = New System.Windows.Forms.TextBox()
        x2T = New System.Windows.Forms.TextBox()
        x3T = New System.Windows.Forms.TextBox()
        x4T = New System.Windows.Forms.TextBox()

        y1T = New System.Windows.Forms.TextBox()
        y2T = New System.Windows.Forms.TextBox()
        y3T = New System.Windows.Forms.TextBox()
        y4T = New System.Windows.Forms.TextBox()

        r1T = New System.Windows.Forms.TextBox()
        r2T = New System.Windows.Forms.TextBox()
        r3T = New System.Windows.Forms.TextBox()
        r4T = New System.Windows.Forms.TextBox()

        rev1T = New System.Windows.Forms.TextBox()
        rev2T = New System.Windows.Forms.TextBox()
        rev3T = New System.Windows.Forms.TextBox()
        rev4T = New System.Windows.Forms.TextBox()

        ' SuspendLayout batches the changes below; ResumeLayout(False) at the end does not force
        ' an immediate layout pass.
        SuspendLayout()

        hh = 12     ' top points
        dhh = 34 'vertical interval 
        ddd = 70    ' horizontal interval 
        dd = 3      'starting horizontal dimension

        Label2.BorderStyle = BorderStyle.None

        Label2.Location = New System.Drawing.Point(dd, hh)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(67, 13)
        Label2.TabIndex = 16
        Label2.Text = "Performance"
        Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft

        ' Each control is placed right after the previous one by adding its width; Label2 at 3
        ' puts ResultLabelpp1 at 70.
        dd = dd + Label2.Width

        ResultLabelpp1.BorderStyle = BorderStyle.None
        ResultLabelpp1.Location = New System.Drawing.Point(dd, hh)
        ResultLabelpp1.Name = "ResultLabelpp1"
        ResultLabelpp1.Size = New System.Drawing.Size(36, 13)
        ResultLabelpp1.TabIndex = 3
        ResultLabelpp1.Text = "pp1"
        ResultLabelpp1.TextAlign = System.Drawing.ContentAlignment.TopLeft

        dd = dd + ResultLabelpp1.Width


        tdeltaL.Location = New System.Drawing.Point(dd, hh)
        dd = dd + tdeltaL.Width

        tdeltaT.Location = New System.Drawing.Point(dd, hh)
        tdeltaT.Size = New System.Drawing.Size(40, 20)       'TextBox 
        dd = dd + tdeltaT.Width

        seccntL.Location = New System.Drawing.Point(dd, hh)
        dd = dd + seccntL.Width
        seccntT.Location = New System.Drawing.Point(dd, hh)
        seccntT.Size = New System.Drawing.Size(40, 20)       'TextBox 
        dd = dd + seccntT.Width

        nplL.Location = New System.Drawing.Point(dd, hh)
        dd = dd + nplL.Width
        nplT.Location = New System.Drawing.Point(dd, hh)
        nplT.Size = New System.Drawing.Size(40, 20)
        ' Next row: it starts again at x 60, 34 pixels lower.
        dd = 60
        hh = hh + dhh
        startAsyncButton.Location = New System.Drawing.Point(dd, hh)
        startAsyncButton.Name = "startAsyncButton"
        startAsyncButton.Size = New System.Drawing.Size(63, 25)
        startAsyncButton.TabIndex = 0
        startAsyncButton.Text = "Start"
        dd = dd + ddd

        cancelAsyncButton.Enabled = True
        cancelAsyncButton.Location = New System.Drawing.Point(dd, hh)
        cancelAsyncButton.Name = "cancelAsyncButton"
        cancelAsyncButton.Size = New System.Drawing.Size(63, 25)
        cancelAsyncButton.TabIndex = 1
        cancelAsyncButton.Text = "Stop"
        dd = dd + ddd

        endAsyncButton.Location = New System.Drawing.Point(dd, hh)
        endAsyncButton.Name = "EndAsyncButton"
        endAsyncButton.Size = New System.Drawing.Size(63, 25)
        endAsyncButton.TabIndex = 2
        endAsyncButton.Text = "End"
        dd = dd + ddd

        HoldL.Location = New System.Drawing.Point(dd, hh)
        HoldL.Size = New System.Drawing.Size(29, 13)
        dd = dd + HoldL.Width
        HoldT.Location = New System.Drawing.Point(dd, hh)
        HoldT.Size = New System.Drawing.Size(40, 20)


        dd = 80
        hh = hh + dhh        'Heading

        Label1.BorderStyle = BorderStyle.None

        Label1.Location = New System.Drawing.Point(6, hh)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(40, 13)
        Label1.TabIndex = 3
        Label1.Text = "Planet"
        Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft

        Label3(2).BorderStyle = BorderStyle.None
        Label3(2).Location = New System.Drawing.Point(dd, hh)
        Label3(2).Name = "Label3(2)"
        Label3(2).Size = New System.Drawing.Size(12, 13)
        Label3(2).TabIndex = 3
        Label3(2).Text = "x"
        Label3(2).TextAlign = System.Drawing.ContentAlignment.TopLeft
        dd = dd + ddd

        Label4.BorderStyle = BorderStyle.None
        Label4.Location = New System.Drawing.Point(dd, hh)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(15, 13)
        Label4.TabIndex = 3
        Label4.Text = "y"
        Label4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        dd = dd + ddd

        Label5.BorderStyle = BorderStyle.None
        Label5.Location = New System.Drawing.Point(dd, hh)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(12, 13)
        Label5.TabIndex = 3
        Label5.Text = "r"
        Label5.TextAlign = System.Drawing.ContentAlignment.TopLeft
        dd = dd + ddd

        Label6.BorderStyle = BorderStyle.None
        Label6.Location = New System.Drawing.Point(dd, hh)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(22, 13)
        Label6.TabIndex = 3
        Label6.Text = "rev"
        Label6.TextAlign = System.Drawing.ContentAlignment.TopLeft
        ' Result rows are packed closer together than the rows above.
        dhh = 25

        hh = hh + dhh
        pl1T.Location = New System.Drawing.Point(13, hh)     '(1)
        pl1T.Name = "pl1T"
        pl1T.Size = New System.Drawing.Size(21, 20)
        pl1T.TabIndex = 3
        pl1T.Text = "1"
        pl1T.TextAlign = HorizontalAlignment.Right

        dd = 60
        x1T.Location = New System.Drawing.Point(dd, hh)      '60
        x1T.Name = "x1T"
        x1T.Size = New System.Drawing.Size(61, 20)
        x1T.TabIndex = 3
        x1T.Text = "0"
        x1T.TextAlign = HorizontalAlignment.Right
        dd = dd + ddd

        y1T.Location = New System.Drawing.Point(dd, hh)             '130
        y1T.Name = "y1T"
        y1T.Size = New System.Drawing.Size(61, 20)
        y1T.TabIndex = 3
        y1T.Text = "0"
        y1T.TextAlign = HorizontalAlignment.Right
        dd = dd + ddd

        r1T.Location = New System.Drawing.Point(dd, hh)            '200
        r1T.Name = "r1T"
        r1T.Size = New System.Drawing.Size(61, 20)
        r1T.TabIndex = 3
        r1T.Text = "0"
        dd = dd + ddd

        rev1T.Location = New System.Drawing.Point(dd, hh)             '270
        rev1T.Name = "rev1T"
        rev1T.Size = New System.Drawing.Size(61, 20)
        rev1T.TabIndex = 3
        rev1T.Text = "0"
        rev1T.TextAlign = HorizontalAlignment.Right
        hh = hh + dhh

        pl2T.Location = New System.Drawing.Point(13, hh)
        pl2T.Name = "pl2T"
        pl2T.Size = New System.Drawing.Size(21, 20)
        pl2T.TabIndex = 3
        pl2T.Text = "2"
        pl2T.TextAlign = HorizontalAlignment.Right

        dd = 60

        x2T.Location = New System.Drawing.Point(dd, hh)
        x2T.Name = "x2T"
        x2T.Size = New System.Drawing.Size(61, 20)
        x2T.TabIndex = 3
        x2T.Text = "0"
        x2T.TextAlign = HorizontalAlignment.Right
        dd = dd + ddd

        y2T.Location = New System.Drawing.Point(dd, hh)
        y2T.Name = "y2T"
        y2T.Size = New System.Drawing.Size(61, 20)

        y2T.TabIndex = 3
        y2T.Text = "0"
        y2T.TextAlign = HorizontalAlignment.Right
        dd = dd + ddd

        r2T.Location = New System.Drawing.Point(dd, hh)
        r2T.Name = "r2T"
        r2T.Size = New System.Drawing.Size(61, 20)
        r2T.TabIndex = 3
        r2T.Text = "0"
        dd = dd + ddd

        rev2T.Location = New System.Drawing.Point(dd, hh)
        rev2T.Name = "rev2T"
        rev2T.Size = New System.Drawing.Size(61, 20)
        rev2T.TabIndex = 3
        rev2T.Text = "0"
        rev2T.TextAlign = HorizontalAlignment.Right

        hh = hh + dhh
        pl3T.Location = New System.Drawing.Point(13, hh)
        pl3T.Name = "pl3T"
        pl3T.Size = New System.Drawing.Size(21, 20)
        pl3T.TabIndex = 3
        pl3T.Text = "3"
        pl3T.TextAlign = HorizontalAlignment.Right

        dd = 60
        x3T.Location = New System.Drawing.Point(dd, hh)
        x3T.Name = "x3T"
        x3T.Size = New System.Drawing.Size(61, 20)
        x3T.TabIndex = 3
        x3T.Text = "0"
        x3T.TextAlign = HorizontalAlignment.Right
        dd = dd + ddd

        y3T.Location = New System.Drawing.Point(dd, hh)
        y3T.Name = "y3T"
        y3T.Size = New System.Drawing.Size(61, 20)
        y3T.TabIndex = 3
        y3T.Text = "0"
        y3T.TextAlign = HorizontalAlignment.Right
        dd = dd + ddd

        r3T.Location = New System.Drawing.Point(dd, hh)
        r3T.Name = "r3T"
        r3T.Size = New System.Drawing.Size(61, 20)
        r3T.TabIndex = 3
        r3T.Text = "0"
        dd = dd + ddd

        rev3T.Location = New System.Drawing.Point(dd, hh)
        rev3T.Name = "rev3T"
        rev3T.Size = New System.Drawing.Size(61, 20)
        rev3T.TabIndex = 3
        rev3T.Text = "0"
        rev3T.TextAlign = HorizontalAlignment.Right

        hh = hh + dhh
        pl4T.Location = New System.Drawing.Point(13, hh)
        pl4T.Name = "pl4T"
        pl4T.Size = New System.Drawing.Size(21, 20)
        pl4T.TabIndex = 3
        pl4T.Text = "4"
        pl4T.TextAlign = HorizontalAlignment.Right


        dd = 60

        x4T.Location = New System.Drawing.Point(dd, hh)
        x4T.Name = "x4T"
        x4T.Size = New System.Drawing.Size(61, 20)
        x4T.TabIndex = 3
        x4T.Text = "0"
        x4T.TextAlign = HorizontalAlignment.Right
        dd = dd + ddd

        y4T.Location = New System.Drawing.Point(dd, hh)
        y4T.Name = "y4T"
        y4T.Size = New System.Drawing.Size(61, 20)
        y4T.TabIndex = 3
        y4T.Text = "0"
        y4T.TextAlign = HorizontalAlignment.Right
        dd = dd + ddd

        r4T.Location = New System.Drawing.Point(dd, hh)
        r4T.Name = "r4T"
        r4T.Size = New System.Drawing.Size(61, 20)
        r4T.TabIndex = 3
        r4T.Text = "0"
        dd = dd + ddd

        rev4T.Location = New System.Drawing.Point(dd, hh)
        rev4T.Name = "rev4T"
        rev4T.Size = New System.Drawing.Size(61, 20)
        rev4T.TabIndex = 3
        rev4T.Text = "0"
        rev4T.TextAlign = HorizontalAlignment.Right

        ' Sized from the final cursors: rev4T at x 270 gives a width of 340, and the last row at y
        ' 180 gives a height of 215.
        ClientSize = New System.Drawing.Size(dd + ddd, hh + dhh + 10)

        Controls.Add(cancelAsyncButton)
        Controls.Add(startAsyncButton)
        Controls.Add(endAsyncButton)
        Controls.Add(Label2)
        Controls.Add(ResultLabelpp1)

        Controls.Add(tdeltaL)
        Controls.Add(tdeltaT)
        Controls.Add(seccntL)
        Controls.Add(seccntT)
        Controls.Add(nplL)
        Controls.Add(nplT)
        Controls.Add(Label1)
        Controls.Add(Label3(2))
        Controls.Add(Label4)
        Controls.Add(Label5)
        Controls.Add(Label6)

        Controls.Add(pl1T)
        Controls.Add(x1T)
        Controls.Add(y1T)
        Controls.Add(r1T)
        Controls.Add(rev1T)
        Controls.Add(pl2T)
        Controls.Add(x2T)
        Controls.Add(y2T)
        Controls.Add(r2T)
        Controls.Add(rev2T)
        Controls.Add(pl3T)
        Controls.Add(x3T)
        Controls.Add(y3T)
        Controls.Add(r3T)
        Controls.Add(rev3T)
        Controls.Add(pl4T)
        Controls.Add(x4T)
        Controls.Add(y4T)
        Controls.Add(r4T)
        Controls.Add(rev4T)

        Name = "PlanetSForm"
        Text = "PlanetS Simulation"

        ResumeLayout(False)
    End Sub


    ''' <summary>
    ''' Windows Forms requires STAThread; Application.Run shows the form and returns when it closes.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New PlanetSForm())
    End Sub

End Class
