' Spreads a repeated x = y + z pass over shared arrays across up to five BackgroundWorker threads
' and displays each worker's average rounds per second, plus their total. Worker 1 coordinates the
' others. Each round it applies any change in the requested worker count npreq, sets StartSt on
' slots 2 to np, does its own rows, then spins until every released slot is back at StopSt. The
' Start, Cancel and End buttons only change npreq and loadreq, and worker 1 turns those into np,
' loadd and CancelSt flags. The other workers poll their own state slot, and every worker reports
' its rate through ReportProgress.
Imports System.ComponentModel
Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared 11 by 11 grids, indices 0 to 10. Init fills y and z, and the workers write rows of x,
    ''' each worker only the rows its stride assigns.
    ''' </summary>
    Public x(10, 10) As Object
    Public y(10, 10) As Object
    Public z(10, 10) As Object
    ''' <summary>
    ''' Per-slot counters indexed 1 to 5 by worker. itercnt counts rounds, seccnt counts second
    ''' boundaries, and tperf holds their quotient. Each change of worker count resets itercnt and
    ''' seccnt to -1.
    ''' </summary>
    Public itercnt(5) As Integer
    Public seccnt(5) As Integer
    Public tperf(5) As Integer

    ''' <summary>
    ''' Requested worker count: 1 to 5 while running, 0 when none, and -1 while worker 1 carries out
    ''' an End request.
    ''' </summary>
    Public npreq As Integer
    ''' <summary>
    ''' Worker count in effect, written only by worker 1 at the top of a round; the other workers
    ''' use it as their row stride.
    ''' </summary>
    Public np As Integer
    ''' <summary>
    ''' Per-worker handshake code, indexed 1 to 5, holding one of the constants below.
    ''' </summary>
    Public state(5) As Integer
    ''' <summary>
    ''' loadreq is read from loadT by the buttons; loadd is the copy worker 1 applies, refreshed
    ''' only when np changes to match npreq.
    ''' </summary>
    Public loadreq As Integer
    Public loadd As Integer

    ''' <summary>
    ''' Endst equals StopSt, so a worker that has exited after a cancel also reads as idle, and a
    ''' restarted worker in that slot waits for release.
    ''' </summary>
    Private Const StartSt As Integer = 1
    Private Const StopSt As Integer = 0
    Private Const CancelSt As Integer = 3
    Private Const Endst As Integer = 0

    Public Sub New()

        InitializeComponent()
        InitForm()

        ' ReportProgress requires WorkerReportsProgress; without it the per-second reports in each
        ' DoWork would throw.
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

        ResultLabelpp1.Text = " "
        ResultLabelpp2.Text = " "
        ResultLabelpp3.Text = " "
        ResultLabelpp4.Text = " "
        ResultLabelpp5.Text = " "

    End Sub

    ''' <summary>
    ''' Starts the lowest-numbered idle worker and makes its slot number the requested count, so
    ''' worker 1, the coordinator, is the first to run. If all five are busy nothing starts and
    ''' npreq keeps its value.
    ''' </summary>
    Private Sub startAsyncButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StartAsyncButton.Click

        If Not (BackgroundWorkerpp1.IsBusy) Then
            BackgroundWorkerpp1.RunWorkerAsync()
            ' Worker 1 sees the mismatch between npreq and np on its next round and releases the
            ' new slot from then on.
            npreq = 1
            ProcTpp1.Text = 1
        ElseIf Not (BackgroundWorkerpp2.IsBusy) Then
            BackgroundWorkerpp2.RunWorkerAsync()
            npreq = 2
            ProcTpp2.Text = 2
        ElseIf Not (BackgroundWorkerpp3.IsBusy) Then
            BackgroundWorkerpp3.RunWorkerAsync()
            npreq = 3
            ProcTpp3.Text = 3
        ElseIf Not (BackgroundWorkerpp4.IsBusy) Then
            BackgroundWorkerpp4.RunWorkerAsync()
            npreq = 4
            ProcTpp4.Text = 4
        ElseIf Not (BackgroundWorkerpp5.IsBusy) Then
            BackgroundWorkerpp5.RunWorkerAsync()
            npreq = 5
            ProcTpp5.Text = 5
        End If

        NProcT.Text = npreq
        ' Val reads a leading number from the text; blank or non-numeric input gives 0, which is
        ' replaced by 1 so each round makes at least one pass.
        Dim carg = loadT.Text
        loadreq = Val(carg)
        If (loadreq = 0) Then
            loadreq = 1
        End If

    End Sub


    ''' <summary>
    ''' Lowers the requested count by one and clears the box of the highest requested slot; worker 1
    ''' flags that slot CancelSt on its next round. At 0 the click does nothing.
    ''' </summary>
    Private Sub cancelAsyncButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelAsyncButton.Click

        If npreq = 0 Then
            Exit Sub
        ElseIf npreq = 1 Then
            ProcTpp1.Text = " "
        ElseIf npreq = 2 Then
            ProcTpp2.Text = " "
        ElseIf npreq = 3 Then
            ProcTpp3.Text = " "
        ElseIf npreq = 4 Then
            ProcTpp4.Text = " "
        Else
            ProcTpp5.Text = " "
        End If
        ' Going from 1 to 0 makes worker 1 cancel itself: it flags state(1), sets np to 0 so it
        ' does no rows, and exits at its own cancel check.
        npreq = npreq - 1

        NProcT.Text = npreq

        ' Re-read here because worker 1 copies loadreq into loadd when it applies this new count.
        Dim carg = loadT.Text
        loadreq = Val(carg)
        If (loadreq = 0) Then
            loadreq = 1
        End If

    End Sub

    ''' <summary>
    ''' While workers run, npreq = -1 hands shutdown to worker 1, which winds the workers down
    ''' before ending the process; with nothing requested, End terminates at once.
    ''' </summary>
    Private Sub EndAsyncButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EndAsyncButton.Click

        If npreq > 0 Then
            npreq = -1
        Else
            End
        End If

    End Sub

    ''' <summary>
    ''' Snapshot of each handshake code: 1 released for a round, 0 idle or exited, 3 cancel pending.
    ''' </summary>
    Private Sub MonitorButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MonitorButton.Click
        StateTpp1.Text = state(1)
        StateTpp2.Text = state(2)
        StateTpp3.Text = state(3)
        StateTpp4.Text = state(4)
        StateTpp5.Text = state(5)
    End Sub

    ''' <summary>
    ''' Each pass of the loop is one round. Only this method changes np and loadd or writes StartSt
    ''' and CancelSt, and workers 2 to 5 run only between its release and wait steps.
    ''' </summary>
    Private Sub backgroundWorkerpp1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerpp1.DoWork

        Dim ii As Integer
        Dim iiter As Integer
        Dim cnthistp As Integer
        Dim sprev As Integer
        Dim i As Integer

        Dim carg As String
        Dim ivalue As Integer


        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)


        ' The rate block below fires whenever the clock's seconds value differs from sprev.
        sprev = Second(Now)
        cnthistp = 0
        ' loadT belongs to the UI thread, so its text is read through Invoke from this worker
        ' thread.
        carg = Invoke(Function() loadT.Text)
        loadreq = Val(carg)
        If (loadreq = 0) Then
            loadreq = 1
        End If

        ' y and z are rebuilt each time worker 1 starts.
        Init()
        ' This is called on the worker thread.

        Do

            ' Counts rounds; after a reset it starts at -1 and is zeroed at the first second
            ' boundary.
            itercnt(1) = itercnt(1) + 1

            ' np changes only here, at the top of a round, when every released worker has already
            ' returned to StopSt.
            If (np <> npreq) Then
                If (npreq = -1) Then
                    If (np > 1) Then
                        ' While npreq is -1, one worker is cancelled per round, highest slot
                        ' first, down to slot 2.
                        state(np) = CancelSt
                        np = np - 1
                    Else
                        ' When only worker 1 remains, npreq is cleared and the process ends.
                        npreq = 0
                        End
                    End If
                Else
                    If npreq < np Then
                        ' The cancel flag goes on every slot above npreq before np drops. Those
                        ' workers then fall outside the release and wait checks below and exit on
                        ' their own.
                        For iiter = npreq + 1 To np
                            state(iiter) = CancelSt
                        Next
                    End If

                    np = npreq
                End If

                ' Every count change restarts all averages. With itercnt and seccnt at -1, the
                ' next boundary brings seccnt to 0 and zeroes itercnt, so averaging begins on a
                ' whole-second boundary. loadd takes the latest load entry at the same moment.
                For iiter = 0 To 5
                    itercnt(iiter) = -1
                    seccnt(iiter) = -1
                Next
                loadd = loadreq
            End If

            ' Releases workers 2 to np for this round; each clears its own flag only after
            ' finishing its rows.
            If np > 1 Then
                state(2) = StartSt
            End If

            If np > 2 Then
                state(3) = StartSt
            End If

            If np > 3 Then
                state(4) = StartSt
            End If

            If np > 4 Then
                state(5) = StartSt
            End If

            ' Rows are dealt out with stride np, with slot k starting at row k - 1. With np = 3,
            ' worker 1 does rows 0, 3, 6 and 9, worker 2 does 1, 4, 7 and 10, and worker 3 does 2,
            ' 5 and 8, so each row is covered once per pass. The whole pass repeats loadd times.
            If (np > 0) Then
                For ivalue = 1 To loadd
                    For iiter = cnthistp To 10 Step np
                        For ii = 0 To 10
                            x(iiter, ii) = y(iiter, ii) + z(iiter, ii)
                        Next
                    Next
                Next
            End If

            ' Busy-waits without sleeping until each released worker is back at StopSt. The round
            ' ends only when all rows are written, so the next round changes np and state while
            ' the others are idle. Slots flagged CancelSt lie above np and are not waited on.
            If np > 1 Then
                Do While state(2) <> StopSt
                Loop
            End If
            If np > 2 Then
                Do While state(3) <> StopSt
                Loop
            End If

            If np > 3 Then
                Do While state(4) <> StopSt
                Loop
            End If
            If (np > 4) Then
                Do While state(5) <> StopSt
                Loop
            End If



            ' state(1) gets CancelSt only when npreq drops to 0; np is then 0, so this round did
            ' no rows and waited on no one.
            If (state(1) = CancelSt) Then
                ' Indicate that the task was canceled.
                e.Cancel = True
                state(1) = Endst
                tperf(1) = 0
                Return
            End If

            ' On each change of the seconds value, seccnt grows by one and tperf becomes the
            ' average rounds per second since the reset. For example, 300 rounds over 3 seconds
            ' gives 100, which is also the value reported.
            i = Second(Now)

            If (i <> sprev) Then

                System.Threading.Thread.Sleep(1)
                sprev = Second(Now)

                seccnt(1) = seccnt(1) + 1
                ' seccnt is 0 here only at the first boundary after a reset; zeroing itercnt then
                ' starts the count from that boundary, and reporting 0 avoids dividing by zero.
                If (seccnt(1) <= 0) Then
                    itercnt(1) = 0
                    tperf(1) = 0
                    worker.ReportProgress(0)
                Else
                    ' The Double quotient is rounded to an Integer on assignment.
                    tperf(1) = itercnt(1) / seccnt(1)
                    worker.ReportProgress(itercnt(1) / seccnt(1))
                End If
            End If


        Loop

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Besides worker 1's rate it shows its second count and the sum of all
    ''' five tperf values. Cancelled workers zero their tperf and drop out of that total, which
    ''' refreshes only when worker 1 reports.
    ''' </summary>
    Private Sub backgroundWorkerpp1_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles BackgroundWorkerpp1.ProgressChanged
        ResultLabelpp1.Text = e.ProgressPercentage.ToString()
        seccntT.Text = Str(seccnt(1))
        TPerfT.Text = Str(tperf(1) + tperf(2) + tperf(3) + tperf(4) + tperf(5))
    End Sub

    ''' <summary>
    ''' e.Cancelled reflects the e.Cancel set in DoWork at the CancelSt check; an exception thrown
    ''' in DoWork arrives here as e.Error.
    ''' </summary>
    Private Sub backgroundWorkerpp1_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorkerpp1.RunWorkerCompleted

        If e.Cancelled = True Then
            ResultLabelpp1.Text = "Canceled!"
        ElseIf e.Error IsNot Nothing Then
            ResultLabelpp1.Text = "Error: " & e.Error.Message
        Else
            ResultLabelpp1.Text = "Done!"
        End If

    End Sub


    ''' <summary>
    ''' Polls its slot without sleeping until worker 1 sets StartSt, then writes its rows loadd
    ''' times and sets StopSt to signal that the round is done. Workers 3 to 5 below are identical
    ''' apart from their slot and start row.
    ''' </summary>
    Private Sub backgroundWorkerpp2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerpp2.DoWork

        Dim ii As Integer
        Dim iiter As Integer
        Dim cnthistp As Integer
        Dim i As Integer

        Dim sprev As Integer
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

        sprev = Second(Now)
        ' Start row is one less than the slot number, which keeps this worker's rows apart from
        ' the others' for any np.
        cnthistp = 1
        ' This is called on the worker thread.

        Do

            If (state(2) = StartSt) Then

                ' Counts only rounds this worker was released for, so while active its rate tracks
                ' worker 1's round rate.
                itercnt(2) = itercnt(2) + 1
                For ivalue = 1 To loadd

                    For iiter = cnthistp To 10 Step np
                        For ii = 0 To 10
                            x(iiter, ii) = y(iiter, ii) + z(iiter, ii)
                        Next
                    Next
                Next

                ' Worker 1's wait loop relies on this flag being cleared only after every row is
                ' written.
                state(2) = StopSt

            End If


            ' CancelSt is written by worker 1 only while this worker is idle at StopSt, so it is
            ' not overwritten by the line above. Zeroing tperf removes this worker from the
            ' displayed total.
            If state(2) = CancelSt Then
                ' Indicate that the task was canceled.
                e.Cancel = True
                state(2) = Endst
                tperf(2) = 0
                Return
            End If


            i = Second(Now)

            If (i <> sprev) Then

                System.Threading.Thread.Sleep(1)
                sprev = Second(Now)

                ' Same per-second averaging as worker 1, restarted by worker 1's reset of itercnt
                ' and seccnt to -1.
                seccnt(2) = seccnt(2) + 1
                If (seccnt(2) <= 0) Then
                    itercnt(2) = 0
                    tperf(2) = 0
                    worker.ReportProgress(0)
                Else
                    tperf(2) = itercnt(2) / seccnt(2)
                    worker.ReportProgress(itercnt(2) / seccnt(2))
                End If

            End If

        Loop

    End Sub

    ''' <summary>
    ''' Only this worker's label changes; the total is refreshed by worker 1's handler.
    ''' </summary>
    Private Sub backgroundWorkerpp2_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles BackgroundWorkerpp2.ProgressChanged
        ResultLabelpp2.Text = e.ProgressPercentage.ToString()
    End Sub

    Private Sub backgroundWorkerpp2_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorkerpp2.RunWorkerCompleted

        If e.Cancelled = True Then
            ResultLabelpp2.Text = "Canceled!"
        ElseIf e.Error IsNot Nothing Then
            ResultLabelpp2.Text = "Error: " & e.Error.Message
        Else
            ResultLabelpp2.Text = "Done!"
        End If

    End Sub
    Private Sub backgroundWorkerpp3_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerpp3.DoWork

        Dim ii As Integer
        Dim iiter As Integer
        Dim cnthistp As Integer
        Dim i As Integer

        Dim sprev As Integer
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

        sprev = Second(Now)
        ' Start row 2: with np = 3 this worker does rows 2, 5 and 8.
        cnthistp = 2
        ' This is called on the worker thread.

        Do

            If (state(3) = StartSt) Then

                itercnt(3) = itercnt(3) + 1

                For ivalue = 1 To loadd

                    For iiter = cnthistp To 10 Step np
                        For ii = 0 To 10
                            x(iiter, ii) = y(iiter, ii) + z(iiter, ii)
                        Next
                    Next
                Next

                state(3) = StopSt

            End If

            If state(3) = CancelSt Then
                ' Indicate that the task was canceled.
                e.Cancel = True
                state(3) = Endst
                tperf(3) = 0
                Return
            End If

            i = Second(Now)

            If (i <> sprev) Then

                System.Threading.Thread.Sleep(1)
                sprev = Second(Now)

                seccnt(3) = seccnt(3) + 1
                If (seccnt(3) <= 0) Then
                    itercnt(3) = 0
                    tperf(3) = 0
                    worker.ReportProgress(0)
                Else
                    tperf(3) = itercnt(3) / seccnt(3)
                    worker.ReportProgress(itercnt(3) / seccnt(3))
                End If

            End If
        Loop

    End Sub

    Private Sub backgroundWorkerpp3_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles BackgroundWorkerpp3.ProgressChanged
        ResultLabelpp3.Text = e.ProgressPercentage.ToString()
    End Sub

    Private Sub backgroundWorkerpp3_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorkerpp3.RunWorkerCompleted

        If e.Cancelled = True Then
            ResultLabelpp3.Text = "Canceled!"
        ElseIf e.Error IsNot Nothing Then
            ResultLabelpp3.Text = "Error: " & e.Error.Message
        Else
            ResultLabelpp3.Text = "Done!"
        End If

    End Sub
    Private Sub backgroundWorkerpp4_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerpp4.DoWork

        Dim ii As Integer
        Dim iiter As Integer
        Dim cnthistp As Integer
        Dim i As Integer

        Dim sprev As Integer
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

        sprev = Second(Now)
        ' Start row 3: rows 3 and 7 with np = 4, or 3 and 8 with np = 5.
        cnthistp = 3
        ' This is called on the worker thread.

        Do


            If (state(4) = StartSt) Then
                itercnt(4) = itercnt(4) + 1

                For ivalue = 1 To loadd


                    For iiter = cnthistp To 10 Step np
                        For ii = 0 To 10
                            x(iiter, ii) = y(iiter, ii) + z(iiter, ii)
                        Next
                    Next
                Next

                state(4) = StopSt

            End If

            If state(4) = CancelSt Then
                ' Indicate that the task was canceled.
                e.Cancel = True
                state(4) = Endst
                tperf(4) = 0
                Return
            End If

            i = Second(Now)

            If (i <> sprev) Then

                System.Threading.Thread.Sleep(1)
                sprev = Second(Now)

                seccnt(4) = seccnt(4) + 1
                If (seccnt(4) <= 0) Then
                    itercnt(4) = 0
                    tperf(4) = 0
                    worker.ReportProgress(0)
                Else
                    tperf(4) = itercnt(4) / seccnt(4)
                    worker.ReportProgress(itercnt(4) / seccnt(4))
                End If

            End If
        Loop
    End Sub

    Private Sub backgroundWorkerpp4_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles BackgroundWorkerpp4.ProgressChanged
        ResultLabelpp4.Text = e.ProgressPercentage.ToString()
    End Sub

    Private Sub backgroundWorkerpp4_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorkerpp4.RunWorkerCompleted

        If e.Cancelled = True Then
            ResultLabelpp4.Text = "Canceled!"
        ElseIf e.Error IsNot Nothing Then
            ResultLabelpp4.Text = "Error: " & e.Error.Message
        Else
            ResultLabelpp4.Text = "Done!"
        End If

    End Sub
    Private Sub backgroundWorkerpp5_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerpp5.DoWork

        Dim ii As Integer
        Dim iiter As Integer
        Dim cnthistp As Integer
        Dim i As Integer

        Dim sprev As Integer
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

        sprev = Second(Now)
        ' Start row 4, so this worker is released only with np = 5 and then covers rows 4 and 9.
        cnthistp = 4
        ' This is called on the worker thread.

        Do

            If (state(5) = StartSt) Then
                itercnt(5) = itercnt(5) + 1
                For ivalue = 1 To loadd


                    For iiter = cnthistp To 10 Step np
                        For ii = 0 To 10
                            x(iiter, ii) = y(iiter, ii) + z(iiter, ii)
                        Next
                    Next
                Next

                state(5) = StopSt

            End If


            If state(5) = CancelSt Then
                ' Indicate that the task was canceled.
                e.Cancel = True
                state(5) = Endst
                tperf(5) = 0
                Return
            End If

            i = Second(Now)

            If (i <> sprev) Then

                System.Threading.Thread.Sleep(1)
                sprev = Second(Now)

                seccnt(5) = seccnt(5) + 1

                If (seccnt(5) <= 0) Then
                    itercnt(5) = 0
                    tperf(5) = 0
                    worker.ReportProgress(0)
                Else
                    tperf(5) = itercnt(5) / seccnt(5)
                    worker.ReportProgress(itercnt(5) / seccnt(5))
                End If

            End If
        Loop

    End Sub

    Private Sub backgroundWorkerpp5_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles BackgroundWorkerpp5.ProgressChanged
        ResultLabelpp5.Text = e.ProgressPercentage.ToString()
    End Sub

    Private Sub backgroundWorkerpp5_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorkerpp5.RunWorkerCompleted

        If e.Cancelled = True Then
            ResultLabelpp5.Text = "Canceled!"
        ElseIf e.Error IsNot Nothing Then
            ResultLabelpp5.Text = "Error: " & e.Error.Message
        Else
            ResultLabelpp5.Text = "Done!"
        End If

    End Sub


    ''' <summary>
    ''' Fills all 121 cells with y(i, j) = (i + 1) / (j + 1) and z = 3.14 / y. For i = 1 and j = 3,
    ''' y is 0.5 and z is 6.28. The numerator is at least 1, so y is never 0 and the division is
    ''' always defined.
    ''' </summary>
    Public Sub Init()

        Dim i, j As Integer

        For i = 0 To 10
            For j = 0 To 10
                y(i, j) = (i + 1) / (j + 1)
                z(i, j) = 3.14 / y(i, j)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Lays the controls out in rows 34 pixels apart, starting at y = 12. The per-worker boxes are
    ''' 70 pixels apart from x = 60, and the window is sized from where the counters end.
    ''' </summary>
    Public Sub InitForm()

        Dim j As Integer
        Dim i As Integer
        Dim jdelta As Integer
        Dim idelta As Integer

        j = 12
        jdelta = 34

        StateL.Location = New Point(3, j)
        StateL.Size = New Size(32, 13)

        i = 60
        idelta = 70


        StateTpp1.Location = New Point(i, j)
        StateTpp1.Size = New Size(64, 20)
        i = i + idelta
        StateTpp2.Location = New Point(i, j)
        StateTpp2.Size = New Size(64, 20)
        i = i + idelta
        StateTpp3.Location = New Point(i, j)
        StateTpp3.Size = New Size(64, 20)
        i = i + idelta
        StateTpp4.Location = New Point(i, j)
        StateTpp4.Size = New Size(64, 20)
        i = i + idelta
        StateTpp5.Location = New Point(i, j)
        StateTpp5.Size = New Size(64, 20)

        j = j + jdelta
        ProcL.Location = New Point(3, j)
        ProcL.Size = New Size(39, 13)
        i = 60

        ProcTpp1.Location = New Point(i, j)
        ProcTpp1.Size = New Size(64, 20)
        i = i + idelta
        ProcTpp2.Location = New Point(i, j)
        ProcTpp2.Size = New Size(64, 20)
        i = i + idelta
        ProcTpp3.Location = New Point(i, j)
        ProcTpp3.Size = New Size(64, 20)
        i = i + idelta
        ProcTpp4.Location = New Point(i, j)
        ProcTpp4.Size = New Size(64, 20)
        i = i + idelta
        ProcTpp5.Location = New Point(i, j)
        ProcTpp5.Size = New Size(64, 20)

        j = j + jdelta
        Label2.Location = New Point(3, j)
        Label2.Size = New Size(67, 13)

        ' Result labels start 25 pixels right of the boxes above them but keep the 70-pixel
        ' spacing.
        i = 85
        ResultLabelpp1.Location = New Point(i, j)
        ResultLabelpp1.Size = New Size(70, 13)
        i = i + idelta
        ResultLabelpp2.Location = New Point(i, j)
        ResultLabelpp2.Size = New Size(70, 13)
        i = i + idelta
        ResultLabelpp3.Location = New Point(i, j)
        ResultLabelpp3.Size = New Size(70, 13)
        i = i + idelta
        ResultLabelpp4.Location = New Point(i, j)
        ResultLabelpp4.Size = New Size(70, 13)
        i = i + idelta
        ResultLabelpp5.Location = New Point(i, j)
        ResultLabelpp5.Size = New Size(70, 13)

        ' In the next row each box sits at i with its label 40 pixels to its left, and columns are
        ' 90 pixels apart: boxes at 80, 170, 260 and 350.
        i = 80
        idelta = 90

        j = j + jdelta
        nProcL.Location = New Point(i - 40, j)
        nProcL.Size = New Size(55, 13)
        NProcT.Location = New Point(i, j)
        NProcT.Size = New Size(40, 20)

        i = i + idelta
        LoadL.Location = New Point(i - 40, j)
        LoadL.Size = New Size(55, 13)
        loadT.Location = New Point(i, j)
        loadT.Size = New Size(40, 20)

        i = i + idelta
        seccntL.Location = New Point(i - 40, j)
        seccntL.Size = New Size(55, 13)
        seccntT.Location = New Point(i, j)
        seccntT.Size = New Size(40, 20)

        i = i + idelta
        TPerfL.Location = New Point(i - 40, j)
        TPerfL.Size = New Size(55, 13)
        TPerfT.Location = New Point(i, j)
        TPerfT.Size = New Size(55, 20)

        i = 60

        ' The buttons go at x = 60, 150, 240 and 330 on the row at y = 148.
        j = j + jdelta
        StartAsyncButton.Location = New Point(i, j)
        StartAsyncButton.Size = New Size(63, 25)

        i = i + idelta
        CancelAsyncButton.Location = New Point(i, j)
        CancelAsyncButton.Size = New Size(63, 25)

        i = i + idelta
        EndAsyncButton.Location = New Point(i, j)
        EndAsyncButton.Size = New Size(63, 25)

        i = i + idelta
        MonitorButton.Location = New Point(i, j)
        MonitorButton.Size = New Size(63, 25)
        i = i + idelta

        ' Here i is 420 and j becomes 182, so the client area is 410 by 182, one row spacing below
        ' the buttons.
        j = j + jdelta
        Me.ClientSize = New Size(i - 10, j)

    End Sub

End Class
