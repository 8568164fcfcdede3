Public Class Form1

    ''' <summary>
    ''' Each array has indices 0 to 10 in both dimensions, 121 elements, matching the loop bounds in
    ''' the workers and in Init. No element type is given, so the elements are Object.
    ''' </summary>
    Public x1(10, 10), y1(10, 10), z1(10, 10), x2(10, 10), y2(10, 10), z2(10, 10), x3(10, 10), y3(10, 10), z3(10, 10)
    Public x4(10, 10), y4(10, 10), z4(10, 10)
    ''' <summary>
    ''' As Integer applies to all three arrays. Each has indices 0 to 4; workers use 1 to 4, and
    ''' index 0 is only touched by the resets.
    ''' </summary>
    Public itercnt(4), seccnt(4), totalp(4) As Integer
    Public np, lnp, load1 As Integer

    Public Sub New()
        InitializeComponent()
        ' InitForm runs after InitializeComponent, so its positions, sizes and texts replace the
        ' designer's.
        InitForm()
        ' Enable the BackgroundWorker to report progress and support cancellation.
        Me.BackgroundWorkerpp1.WorkerReportsProgress = True
        ' Without these two settings, ReportProgress and CancelAsync on these workers throw
        ' InvalidOperationException.
        Me.BackgroundWorkerpp1.WorkerSupportsCancellation = True
        Me.BackgroundWorkerpp2.WorkerReportsProgress = True
        Me.BackgroundWorkerpp2.WorkerSupportsCancellation = True
        Me.BackgroundWorkerpp3.WorkerReportsProgress = True
        Me.BackgroundWorkerpp3.WorkerSupportsCancellation = True
        Me.BackgroundWorkerpp4.WorkerReportsProgress = True
        Me.BackgroundWorkerpp4.WorkerSupportsCancellation = True
        ' Set up the initial text in the result labels.
        Me.ResultLabelpp1.Text = " "
        ' These blank texts overwrite the pp1 to pp4 captions that InitForm has just set.
        Me.ResultLabelpp2.Text = " "
        Me.ResultLabelpp3.Text = " "
        Me.ResultLabelpp4.Text = " "
    End Sub

    ' ================================================================================
    ' These methods implement the logic for starting, canceling, and setting up the four processes
    ' ================================================================================
    Private Sub startAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartAsyncButton.Click
        ' Start the asynchronous operation.
        ' varible pp1...pp4 is a flag for established
        ' process runs from pp1 to pp4
        ' find the next availabe process 1 to 4

        If (Not BackgroundWorkerpp1.IsBusy) Then
            BackgroundWorkerpp1.RunWorkerAsync()
            np = 1
            ProcTpp1.Text = 1
        ElseIf (Not BackgroundWorkerpp2.IsBusy) Then
            BackgroundWorkerpp2.RunWorkerAsync()
            np = 2
            ProcTpp2.Text = 2
        ElseIf (Not BackgroundWorkerpp3.IsBusy) Then
            BackgroundWorkerpp3.RunWorkerAsync()
            np = 3
            ProcTpp3.Text = 3
        ElseIf (Not BackgroundWorkerpp4.IsBusy) Then
            BackgroundWorkerpp4.RunWorkerAsync()
            np = 4
            ProcTpp4.Text = 4
        End If
        ' point out the total number of active procs
        nProcT.Text = np
        Dim cv As String
        ' set counters to -1 for new run
        For i As Integer = 0 To 4
            itercnt(i) = -1
            seccnt(i) = -1
        Next

        cv = LoadT.Text
        ' convert to numeric
        load1 = Val(cv)
        ' if zero conversion set to 1
        If load1 = 0 Then
            load1 = 1
        End If

    End Sub

    Private Sub cancelAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelAsyncButton.Click
        ' reduce the number of active procs
        ' not keeping track which one was active. 
        ' just arbitrarily cancel the last one that was started

        If (Me.BackgroundWorkerpp1.WorkerSupportsCancellation And _
        np = 1) Then
            BackgroundWorkerpp1.CancelAsync()
            np = 0
            ProcTpp1.Text = " "
        End If

        If (Me.BackgroundWorkerpp2.WorkerSupportsCancellation And _
        np = 2) Then
            BackgroundWorkerpp2.CancelAsync()
            np = 1
            ProcTpp2.Text = " "

        End If
        If (Me.BackgroundWorkerpp3.WorkerSupportsCancellation And _
        np = 3) Then
            BackgroundWorkerpp3.CancelAsync()
            ProcTpp3.Text = " "
            np = 2

        End If
        If (Me.BackgroundWorkerpp4.WorkerSupportsCancellation And _
        np = 4) Then
            BackgroundWorkerpp4.CancelAsync()
            np = 3
            ProcTpp4.Text = " "

        End If
        ' point out the total number of active procs
        nProcT.Text = np

        ' Cancelling also restarts the remaining workers' averages and rereads the load, as Start
        ' does.
        Dim cv As String
        ' set counters to -1 for new run
        For i As Integer = 0 To 4
            itercnt(i) = -1
            seccnt(i) = -1
        Next

        cv = LoadT.Text
        ' convert to numeric
        load1 = Val(cv)
        ' if zero conversion set to 1
        If load1 = 0 Then
            load1 = 1
        End If
    End Sub

    ''' <summary>
    ''' End stops the whole process at once; running workers are not cancelled first and no
    ''' RunWorkerCompleted handler runs.
    ''' </summary>
    Private Sub EndAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndAsyncButton.Click
        End
    End Sub
    ' ============================================================================================================
    ' =============================================================================================================
    Private Sub backgroundWorkerpp1_DoWork(ByVal sender As Object, _
        ByVal e As System.ComponentModel.DoWorkEventArgs) _
        Handles BackgroundWorkerpp1.DoWork
        ' The Sender is the BackgroundWorker object we need it to
        ' report progress and check for cancellation.
        Dim worker As System.ComponentModel.BackgroundWorker = _
            CType(sender, System.ComponentModel.BackgroundWorker)

        Dim scnt, scnt0, i, j, k As Integer
        Dim temp As String
        ' DateAndTime.Second gives only the seconds field, 0 to 59. An interval is counted
        ' whenever that field differs from the last reading, however much time has passed since.
        scnt0 = DateAndTime.Second(DateAndTime.Now)

        ' Worker 1 rereads the load when it starts; workers 2 to 4 use load1 as last set by the
        ' Start or Cancel button.
        temp = Invoke(Function() LoadT.Text)
        ' convert to numeric
        load1 = Val(temp)
        ' if zero conversion set to 1
        If load1 = 0 Then
            load1 = 1
        End If
        ' y and z are refilled each time worker 1 starts.
        Init()
' This GoTo loop never ends on its own; the only ways out are the Return on cancellation or an
' exception.
Dowork:
        ' compute this to keep it busy
        ' afer each iteration quey state
        itercnt(1) = itercnt(1) + 1
        ' One pass is load1 times 121 additions (11 by 11), so load1 = 3 gives 363. Cancellation
        ' and the clock are checked only between passes, so a large load delays both.
        For k = 1 To load1
            For i = 0 To 10
                For j = 0 To 10
                    x1(i, j) = y1(i, j) + z1(i, j)
                Next j
            Next i
        Next k

        ' check for cancellation
        If worker.CancellationPending Then
            e.Cancel = True
            ' Zeroing this worker's share removes it from the Total sum shown by worker 1's
            ' progress handler.
            Me.totalp(1) = 0
            Return
        End If

        ' no cancel see if new second interval has been reached
        ' if so report the iteration count / the elapsed time intervals
        ' Initialize the count
        scnt = DateAndTime.Second(DateAndTime.Now)
        ' check for change
        ' Initialize the count
        If scnt <> scnt0 Then
            ' if there is a change wait about 1 ms
            System.Threading.Thread.Sleep(1)
            ' reset the second clock
            scnt0 = DateAndTime.Second(DateAndTime.Now)
            ' update the number of second intervals
            seccnt(1) = seccnt(1) + 1
            ' for the zeroth interval by report zero and reset the iteration count
            If seccnt(1) <= 0 Then
                itercnt(1) = 0
                worker.ReportProgress(0)
            Else
                ' This is the average rate over completed intervals: 500 passes over 4 intervals
                ' gives 125. totalp is Integer, so the Double quotient is rounded on assignment:
                ' 25 over 2 gives 12.5, stored as 12.
                totalp(1) = itercnt(1) / seccnt(1)
                ' ProgressPercentage carries the rate itself, not a percentage.
                worker.ReportProgress(totalp(1))
            End If

        End If

        ' scnt0 carries across passes, so a second change is seen on the first pass after it
        ' happens.
        GoTo Dowork
    End Sub

    ' ================================================================================
    ' This event handler updates the progress bar.
    ' basicly worker report.progress runs the display
    ' ================================================================================
    Private Sub backgroundWorkerpp1_ProgressChanged(ByVal sender As Object, _
        ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles BackgroundWorkerpp1.ProgressChanged
        ' ProgressChanged runs on the UI thread, so the labels can be set here.
        Me.ResultLabelpp1.Text = e.ProgressPercentage.ToString()
        ' Total and seconds are refreshed only from worker 1's reports; workers 2 to 4 update only
        ' their own labels. Str puts a leading space before a positive number.
        Me.TotalL.Text = Str(totalp(1) + totalp(2) + totalp(3) + totalp(4))
        Me.seccntT.Text = Str(seccnt(1))

    End Sub

    ' ================================================================================
    ' This event handler deals with the results of the background operation.
    ' ================================================================================
    Private Sub backgroundWorkerpp1_RunWorkerCompleted(ByVal sender As Object, _
        ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles BackgroundWorkerpp1.RunWorkerCompleted
        ' DoWork sets e.Cancel only after seeing CancellationPending, so this branch follows a
        ' Cancel click.
        If (e.Cancelled = True) Then
            Me.ResultLabelpp1.Text = "Canceled!"
        ElseIf (e.Error IsNot Nothing) Then
            Me.ResultLabelpp1.Text = "Error: " + e.Error.Message
        Else
            Me.ResultLabelpp1.Text = "Done!"
        End If


    End Sub

    ' =============================================================================================================
    ' =============================================================================================================
    Private Sub backgroundWorkerpp2_DoWork(ByVal sender As Object, _
        ByVal e As System.ComponentModel.DoWorkEventArgs) _
        Handles BackgroundWorkerpp2.DoWork
        ' Same loop as worker 1 on its own arrays and counter slots, but this worker does not
        ' reread LoadT.
        Dim worker As System.ComponentModel.BackgroundWorker = _
            CType(sender, System.ComponentModel.BackgroundWorker)
        Dim scnt, scnt0, i, j, k As Integer
        scnt0 = DateAndTime.Second(DateAndTime.Now)
Dowork:
        ' compute this to keep it busy
        ' afer each iteration quey state
        itercnt(2) = itercnt(2) + 1
        For k = 1 To load1
            For i = 0 To 10
                For j = 0 To 10
                    x2(i, j) = y2(i, j) + z2(i, j)
                Next j
            Next i
        Next k

        ' check for cancellation
        If worker.CancellationPending Then
            e.Cancel = True
            totalp(2) = 0
            Return
        End If
        ' no cancel see if new second interval has been reached
        ' if so report the iteration count / the elapsed time intervals
        ' Initialize the count
        scnt = DateAndTime.Second(DateAndTime.Now)
        ' check for change
        ' Initialize the count
        If scnt <> scnt0 Then
            ' if there is a change wait about 1 ms
            System.Threading.Thread.Sleep(1)
            ' reset the second clock
            scnt0 = DateAndTime.Second(DateAndTime.Now)
            ' update the number of second intervals
            seccnt(2) = seccnt(2) + 1
            ' for the zeroth interval by report zero and reset the iteration count
            If seccnt(2) <= 0 Then
                itercnt(2) = 0
                worker.ReportProgress(0)
            Else
                totalp(2) = itercnt(2) / seccnt(2)
                worker.ReportProgress(totalp(2))
            End If

        End If

        GoTo Dowork
    End Sub

    ' ================================================================================
    ' This event handler updates the progress bar.
    ' basicly worker report.progress runs the display
    ' ================================================================================
    Private Sub backgroundWorkerpp2_ProgressChanged(ByVal sender As Object, _
        ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles BackgroundWorkerpp2.ProgressChanged
        Me.ResultLabelpp2.Text = e.ProgressPercentage.ToString()
    End Sub

    ' ================================================================================
    ' This event handler deals with the results of the background operation.
    ' ================================================================================
    Private Sub backgroundWorkerpp2_RunWorkerCompleted(ByVal sender As Object, _
        ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles BackgroundWorkerpp2.RunWorkerCompleted
        If e.Cancelled = True Then
            Me.ResultLabelpp2.Text = "Canceled!"
        ElseIf e.Error IsNot Nothing Then
            Me.ResultLabelpp2.Text = "Error: " & e.Error.Message
        Else
            Me.ResultLabelpp2.Text = "Done!"
        End If


    End Sub

    ' =============================================================================================================
    ' =============================================================================================================
    Private Sub backgroundWorkerpp3_DoWork(ByVal sender As Object, _
        ByVal e As System.ComponentModel.DoWorkEventArgs) _
        Handles BackgroundWorkerpp3.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = _
            CType(sender, System.ComponentModel.BackgroundWorker)
        ' Do a time-consuming task.
        Dim scnt, scnt0, i, j, k As Integer
        scnt0 = DateAndTime.Second(DateAndTime.Now)
Dowork:
        ' compute this to keep it busy
        ' afer each iteration quey state
        itercnt(3) = itercnt(3) + 1
        For k = 1 To load1
            For i = 0 To 10
                For j = 0 To 10
                    x3(i, j) = y3(i, j) + z3(i, j)
                Next j
            Next i
        Next k

        ' check for cancellation
        If worker.CancellationPending Then
            e.Cancel = True
            totalp(3) = 0
            Return
        End If
        ' no cancel see if new second interval has been reached
        ' if so report the iteration count / the elapsed time intervals
        ' Initialize the count
        scnt = DateAndTime.Second(DateAndTime.Now)
        ' check for change
        ' Initialize the count
        If scnt <> scnt0 Then
            ' if there is a change wait about 1 ms
            System.Threading.Thread.Sleep(1)
            ' reset the second clock
            scnt0 = DateAndTime.Second(DateAndTime.Now)
            ' update the number of second intervals
            seccnt(3) = seccnt(3) + 1
            ' for the zeroth interval by report zero and reset the iteration count
            If seccnt(3) <= 0 Then
                itercnt(3) = 0
                worker.ReportProgress(0)
            Else
                totalp(3) = itercnt(3) / seccnt(3)
                worker.ReportProgress(totalp(3))
            End If

        End If
        GoTo Dowork
    End Sub

    ' ================================================================================
    ' This event handler updates the progress bar.
    ' basicly worker report.progress runs the display
    ' ================================================================================
    Private Sub backgroundWorkerpp3_ProgressChanged(ByVal sender As Object, _
        ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles BackgroundWorkerpp3.ProgressChanged
        Me.ResultLabelpp3.Text = e.ProgressPercentage.ToString()
    End Sub

    ' ================================================================================
    ' This event handler deals with the results of the background operation.
    ' ================================================================================
    Private Sub backgroundWorkerpp3_RunWorkerCompleted(ByVal sender As Object, _
        ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles BackgroundWorkerpp3.RunWorkerCompleted
        If e.Cancelled = True Then
            Me.ResultLabelpp3.Text = "Canceled!"
        ElseIf e.Error IsNot Nothing Then
            Me.ResultLabelpp3.Text = "Error: " & e.Error.Message
        Else
            Me.ResultLabelpp3.Text = "Done!"
        End If


    End Sub

    ' =============================================================================================================
    ' =============================================================================================================
    Private Sub backgroundWorkerpp4_DoWork(ByVal sender As Object, _
        ByVal e As System.ComponentModel.DoWorkEventArgs) _
        Handles BackgroundWorkerpp4.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = _
            CType(sender, System.ComponentModel.BackgroundWorker)
        ' Do a time-consuming task.
        Dim scnt, scnt0, i, j, k As Integer
        scnt0 = DateAndTime.Second(DateAndTime.Now)
Dowork:
        ' compute this to keep it busy
        ' afer each iteration quey state
        itercnt(4) = itercnt(4) + 1
        For k = 1 To load1
            For i = 0 To 10
                For j = 0 To 10
                    x4(i, j) = y4(i, j) + z4(i, j)
                Next j
            Next i
        Next k

        ' check for cancellation
        If worker.CancellationPending Then
            e.Cancel = True
            totalp(4) = 0
            Return
        End If
        ' no cancel see if new second interval has been reached
        ' if so report the iteration count / the elapsed time intervals
        ' Initialize the count
        scnt = DateAndTime.Second(DateAndTime.Now)
        ' check for change
        ' Initialize the count
        If scnt <> scnt0 Then
            ' if there is a change wait about 1 ms
            System.Threading.Thread.Sleep(1)
            ' reset the second clock
            scnt0 = DateAndTime.Second(DateAndTime.Now)
            ' update the number of second intervals
            seccnt(4) = seccnt(4) + 1
            ' for the zeroth interval by report zero and reset the iteration count
            If seccnt(4) <= 0 Then
                itercnt(4) = 0
                worker.ReportProgress(0)
            Else
                totalp(4) = itercnt(4) / seccnt(4)
                worker.ReportProgress(totalp(4))
            End If

        End If
        GoTo Dowork
    End Sub

    ' ================================================================================
    ' This event handler updates the progress bar.
    ' basicly worker report.progress runs the display
    ' ================================================================================
    Private Sub backgroundWorkerpp4_ProgressChanged(ByVal sender As Object, _
        ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles BackgroundWorkerpp4.ProgressChanged
        Me.ResultLabelpp4.Text = e.ProgressPercentage.ToString()

    End Sub

    ' ================================================================================
    ' This event handler deals with the results of the background operation.
    ' ================================================================================
    Private Sub backgroundWorkerpp4_RunWorkerCompleted(ByVal sender As Object, _
        ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles BackgroundWorkerpp4.RunWorkerCompleted
        If e.Cancelled = True Then
            Me.ResultLabelpp4.Text = "Canceled!"
        ElseIf e.Error IsNot Nothing Then
            Me.ResultLabelpp4.Text = "Error: " & e.Error.Message
        Else
            Me.ResultLabelpp4.Text = "Done!"
        End If


    End Sub

    ''' <summary>
    ''' Fills y and z for all four sets with the same values: y = (i+1)/(j+1) and z = 3.14 / y. For
    ''' i = 1, j = 3, y = 0.5 and z = 6.28. Both i + 1 and j + 1 are at least 1, so neither division
    ''' is by zero.
    ''' </summary>
    Public Sub Init()
        Dim i, j As Integer
        For i = 0 To 10
            For j = 0 To 10
                y1(i, j) = (i + 1) / (j + 1)
                z1(i, j) = 3.14 / (y1(i, j))
                y2(i, j) = (i + 1) / (j + 1)
                z2(i, j) = 3.14 / (y2(i, j))
                y3(i, j) = (i + 1) / (j + 1)
                z3(i, j) = 3.14 / (y3(i, j))
                y4(i, j) = (i + 1) / (j + 1)
                z4(i, j) = 3.14 / (y4(i, j))
            Next j
        Next i

    End Sub

    Public Sub InitForm()
        Dim tpos, lpos, hb, hs As Integer
        ' hs is the top of the current row and hb the step between rows, so rows sit at 12, 46, 80
        ' and 114.
        hs = 12
        hb = 34
        '======================================================
        Me.procnL.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.procnL.Location = New System.Drawing.Point(3, hs)
        Me.procnL.Name = "ProcnL"
        Me.procnL.Size = New System.Drawing.Size(39, 13)
        Me.procnL.TabIndex = 10
        Me.procnL.Text = "Proc #"
        Me.procnL.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '*************************************************************
        ' used to be 51
        lpos = 60
        ' used to be 64
        tpos = 70
        Me.ProcTpp1.Location = New System.Drawing.Point(lpos, hs)
        Me.ProcTpp1.Name = "ProcTpp1"
        Me.ProcTpp1.Size = New System.Drawing.Size(64, 20)
        Me.ProcTpp1.TabIndex = 11
        Me.ProcTpp1.Text = ""
        '*************************************************************
        lpos = lpos + tpos
        Me.ProcTpp2.Location = New System.Drawing.Point(lpos, hs)
        Me.ProcTpp2.Name = "ProcTpp2"
        Me.ProcTpp2.Size = New System.Drawing.Size(64, 20)
        Me.ProcTpp2.TabIndex = 12
        Me.ProcTpp2.Text = ""
        '*************************************************************
        lpos = lpos + tpos
        Me.ProcTpp3.Location = New System.Drawing.Point(lpos, hs)
        Me.ProcTpp3.Name = "ProcTpp3"
        Me.ProcTpp3.Size = New System.Drawing.Size(64, 20)
        Me.ProcTpp3.TabIndex = 13
        Me.ProcTpp3.Text = ""
        '*************************************************************
        lpos = lpos + tpos
        Me.ProcTpp4.Location = New System.Drawing.Point(lpos, hs)
        Me.ProcTpp4.Name = "ProcTpp4"
        Me.ProcTpp4.Size = New System.Drawing.Size(64, 20)
        Me.ProcTpp4.TabIndex = 14
        Me.ProcTpp4.Text = ""
        '*************************************************************
        lpos = lpos + tpos
        Me.TotalT.Location = New System.Drawing.Point(lpos, hs)
        Me.TotalT.Name = "TotalT"
        Me.TotalT.Size = New System.Drawing.Size(64, 20)
        Me.TotalT.TabIndex = 15
        Me.TotalT.Text = "Total"
        'EXXTRA LINE
        '*************************************************************
        hs = hs + hb
        '*************************************************************
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label2.Location = New System.Drawing.Point(3, hs)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Performance"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '*************************************************************
        lpos = 85
        Me.ResultLabelpp1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultLabelpp1.Location = New System.Drawing.Point(lpos, hs)
        Me.ResultLabelpp1.Name = "ResultLabelpp1"
        Me.ResultLabelpp1.Size = New System.Drawing.Size(70, 13)
        Me.ResultLabelpp1.TabIndex = 3
        Me.ResultLabelpp1.Text = "pp1"
        Me.ResultLabelpp1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '*************************************************************
        lpos = lpos + tpos
        Me.ResultLabelpp2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultLabelpp2.Location = New System.Drawing.Point(lpos, hs)
        Me.ResultLabelpp2.Name = "ResultLabelpp2"
        Me.ResultLabelpp2.Size = New System.Drawing.Size(60, 13)
        Me.ResultLabelpp2.TabIndex = 3
        Me.ResultLabelpp2.Text = "pp2"
        Me.ResultLabelpp2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '*************************************************************
        lpos = lpos + tpos
        Me.ResultLabelpp3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultLabelpp3.Location = New System.Drawing.Point(lpos, hs)
        Me.ResultLabelpp3.Name = "ResultLabelpp3"
        Me.ResultLabelpp3.Size = New System.Drawing.Size(70, 13)
        Me.ResultLabelpp3.TabIndex = 3
        Me.ResultLabelpp3.Text = "pp3"
        Me.ResultLabelpp3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '*************************************************************
        lpos = lpos + tpos
        Me.ResultLabelpp4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultLabelpp4.Location = New System.Drawing.Point(lpos, hs)
        Me.ResultLabelpp4.Name = "ResultLabelpp4"
        Me.ResultLabelpp4.Size = New System.Drawing.Size(60, 13)
        Me.ResultLabelpp4.TabIndex = 3
        Me.ResultLabelpp4.Text = "pp4"
        Me.ResultLabelpp4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '*************************************************************
        lpos = lpos + tpos
        Me.TotalL.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TotalL.Location = New System.Drawing.Point(lpos, hs)
        Me.TotalL.Name = "TotalL"
        Me.TotalL.Size = New System.Drawing.Size(70, 13)
        Me.TotalL.TabIndex = 3
        Me.TotalL.Text = "Total"
        Me.TotalL.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '*************************************************************
        ' EXTRA LINE
        lpos = 80
        tpos = 100
        ' EXTRA LINE
        hs = hs + hb
        '*************************************************************
        Me.nprocL.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.nprocL.Location = New System.Drawing.Point(lpos - 40, hs)
        Me.nprocL.Name = "nProcL"
        Me.nprocL.Size = New System.Drawing.Size(55, 13)
        Me.nprocL.TabIndex = 3
        Me.nprocL.Text = "# Proc"
        Me.nprocL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '*************************************************************
        Me.nProcT.Location = New System.Drawing.Point(lpos, hs)
        Me.nProcT.Name = "nProcT"
        Me.nProcT.Size = New System.Drawing.Size(40, 20)
        Me.nProcT.TabIndex = 3
        Me.nProcT.Text = "0"
        Me.nProcT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '*************************************************************
        lpos = lpos + tpos
        Me.loadL.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.loadL.Location = New System.Drawing.Point(lpos - 40, hs)
        Me.loadL.Name = "LloadL"
        Me.loadL.Size = New System.Drawing.Size(55, 13)
        Me.loadL.TabIndex = 3
        Me.loadL.Text = "Load"
        Me.loadL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '*************************************************************
        Me.LoadT.Location = New System.Drawing.Point(lpos, hs)
        Me.LoadT.Name = "loadT"
        Me.LoadT.Size = New System.Drawing.Size(40, 20)
        Me.LoadT.TabIndex = 3
        Me.LoadT.Text = "1"
        Me.LoadT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '*************************************************************
        lpos = lpos + tpos
        Me.seccntL.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.seccntL.Location = New System.Drawing.Point(lpos - 40, hs)
        Me.seccntL.Name = "seccntL"
        Me.seccntL.Size = New System.Drawing.Size(55, 13)
        Me.seccntL.TabIndex = 3
        Me.seccntL.Text = "sec"
        Me.seccntL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '*************************************************************
        Me.seccntT.Location = New System.Drawing.Point(lpos, hs)
        Me.seccntT.Name = "seccntT"
        Me.seccntT.Size = New System.Drawing.Size(40, 20)
        Me.seccntT.TabIndex = 3
        Me.seccntT.Text = "1"
        Me.seccntT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '*************************************************************
        lpos = 60
        '###############################################################################################
        hs = hs + hb
        '*************************************************************
        Me.StartAsyncButton.Location = New System.Drawing.Point(lpos, hs)
        Me.StartAsyncButton.Name = "startAsyncButton"
        Me.StartAsyncButton.Size = New System.Drawing.Size(63, 25)
        Me.StartAsyncButton.TabIndex = 0
        Me.StartAsyncButton.Text = "Start"
        '*************************************************************
        lpos = lpos + tpos
        Me.CancelAsyncButton.Enabled = True
        Me.CancelAsyncButton.Location = New System.Drawing.Point(lpos, hs)
        Me.CancelAsyncButton.Name = "cancelAsyncButton"
        Me.CancelAsyncButton.Size = New System.Drawing.Size(63, 25)
        Me.CancelAsyncButton.TabIndex = 1
        Me.CancelAsyncButton.Text = "Cancel"
        '*************************************************************
        lpos = lpos + tpos
        Me.EndAsyncButton.Location = New System.Drawing.Point(lpos, hs)
        Me.EndAsyncButton.Name = "EndAsyncButton"
        Me.EndAsyncButton.Size = New System.Drawing.Size(63, 25)
        Me.EndAsyncButton.TabIndex = 2
        Me.EndAsyncButton.Text = "End"
        '*************************************************************
        lpos = lpos + tpos
        ' extra line
        '*************************************************************
        hs = hs + hb
        ' extend total width to lpos
        Me.ClientSize = New System.Drawing.Size(lpos + 50, hs)
    End Sub
End Class
