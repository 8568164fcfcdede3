' Runs a recursive Fibonacci computation on a BackgroundWorker, repeated a user-chosen number of
' times, and shows the latest result, the average seconds per cycle and the count of finished
' cycles. The start button copies the inputs into fields and starts the worker. DoWork loops over
' the cycles and calls ComputeFibonacci, which reports progress. The ProgressChanged handler runs
' on the UI thread and reads the same fields the worker writes. Cancellation works through the
' cancel flag, which the recursion checks on every call.
Imports System.ComponentModel

Public Class FibonacciForm

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        InitializeForm()

    End Sub

    ' This instance is shared between the two threads.
    Dim numberToCompute As Integer = 0
    ''' <summary>
    ''' Reset to 0 for each run and only raised from then on, so the progress bar never moves
    ''' backward within a run.
    ''' </summary>
    Dim highestPercentageReached As Integer = 0
    ''' <summary>
    ''' Time values are seconds since midnight, so Duration is elapsed whole seconds; for example
    ''' 10:00:17 minus 10:00:05 gives 36017 - 36005 = 12.
    ''' </summary>
    Public Duration As Long
    Public time1 As Long
    Public time2 As Long
    Public nn As Long
    Public val1 As Long
    Public val1s As Long
    Dim val2 As Single
    ''' <summary>
    ''' Set to 1 by the worker after each cycle and cleared by the UI after it shows the new
    ''' results.
    ''' </summary>
    Public update1 As Integer
    Public cnt As Integer
    ''' <summary>
    ''' Number of the last cycle finished before any cancellation; it is what the UI displays and
    ''' compares with nn.
    ''' </summary>
    Public cnt1 As Integer
    Public cancel As Integer
    Public val3 As Double

    Private Sub StartAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartAsyncButton.Click
        ' Start the asynchronous operation.
        If StartAsyncButton.Text = "Start Async" Then
            ProgressBar1.Value = 0
            ResultLabel1.Text = String.Empty

            ResultLabel2.Text = String.Empty

            time1 = Hour(Now()) * 3600 + Minute(Now()) * 60 + Second(Now())
            nn = Val(NumericUpDown2.Value)
            update1 = 0
            cancel = 0
            ' Inputs and Start stay disabled until the run completes or is canceled, so the values
            ' the worker reads cannot change mid-run.
            NumericUpDown1.Enabled = False
            NumericUpDown2.Enabled = False
            StartAsyncButton.Enabled = False
            numberToCompute = NumericUpDown1.Value
            highestPercentageReached = 0
            BackgroundWorker1.RunWorkerAsync(numberToCompute)
            ' From now on a click on this button cancels the run instead of ending the
            ' application.
            CancelAsyncButton.Text = "Cancel Async"
        End If
    End Sub

    Private Sub CancelAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelAsyncButton.Click
        ' Cancel the asynchronous operation.
        If CancelAsyncButton.Text = "Cancel Async" Then
            ' With the flag set, every later ComputeFibonacci call returns 0 at once, so the
            ' remaining cycles finish quickly.
            cancel = 1
            NumericUpDown1.Enabled = True
            NumericUpDown2.Enabled = True
            StartAsyncButton.Enabled = True
            CancelAsyncButton.Text = "End Async"
        Else
            End
        End If
    End Sub

    Private Sub backgroundWorker1_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Do not access the form's BackgroundWorker reference directly.
        ' Instead, use the reference provided by the sender parameter.
        Dim bw As BackgroundWorker = CType(sender, BackgroundWorker)

        time1 = Hour(Now()) * 3600 + Minute(Now()) * 60 + Second(Now())
        cnt1 = 0
        ' Runs nn cycles; when nn is 0 the loop body never executes.
        For n As Long = 1 To nn
            cnt = n
            val1 = ComputeFibonacci(CInt(e.Argument), bw, e)
            time2 = Hour(Now()) * 3600 + Minute(Now()) * 60 + Second(Now())
            Duration = time2 - time1
            ' After cancellation val1 is just the 0 from skipped recursion, so the stored result,
            ' average and count keep their last real values.
            If cancel = 0 Then
                ' Average seconds per cycle, for example 12 seconds over 4 cycles gives 3.
                val2 = Duration / cnt
                val1s = val1
                cnt1 = cnt
            End If
            update1 = 1
        Next n
        ' The last cycle's values are stored after its final report inside ComputeFibonacci.
        bw.ReportProgress(highestPercentageReached)

    End Sub
    Private Sub backgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        If update1 = 1 Then
            ResultLabel1.Text = Str(val1s)
            ResultLabel2.Text = CStr(val2)
            update1 = 0
        End If
        ' Canceled before any cycle finished, so there is no result to show.
        If (cancel = 1) And (cnt1 = 0) Then
            ResultLabel1.Text = "Canceled"
        End If
        ProgressBar1.Value = Me.highestPercentageReached
        ResultLabel3.Text = cnt1
        ' Only true when every cycle finished without cancellation.
        If cnt1 = nn Then
            NumericUpDown1.Enabled = True
            NumericUpDown2.Enabled = True
            StartAsyncButton.Enabled = True
            CancelAsyncButton.Enabled = True
            CancelAsyncButton.Text = "End Async"
        End If

    End Sub


    Public Function ComputeFibonacci(ByVal n As Integer, ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Long
        ' The argument is checked before any recursion starts.
        If n < 0 OrElse n > 91 Then
            Throw New ArgumentException( _
                "value must be >= 0 and <= 91", "n")
        End If

        Dim result As Long = 0

        ' Abort the operation if the user has canceled.
        If cancel = 0 Then
            If n < 2 Then
                If n = 0 Then
                    result = 0
                Else
                    result = 1
                End If
            Else
                ' Plain double recursion: the number of calls grows about as fast as the Fibonacci
                ' numbers themselves.
                result = ComputeFibonacci(n - 1, worker, e) + _
                    ComputeFibonacci(n - 2, worker, e)
            End If

            ' Report progress as a percentage of the total task.
            Dim percentComplete As Integer = _
                CInt((CSng(n) / CSng(numberToCompute)) * 100 * (cnt / nn))
            ' Reports only increases, which keeps ProgressChanged calls few.
            If percentComplete > highestPercentageReached Then
                highestPercentageReached = percentComplete
                worker.ReportProgress(percentComplete)
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Lays out controls in code. xCoord advances by each control's width plus a 10-pixel gap, so
    ''' Label1 is at 16, NumericUpDown2 at 59 and ResultLabel3 at 117.
    ''' </summary>
    Private Sub InitializeForm()
        NumericUpDown1.Location = New System.Drawing.Point(16, 16)
        ResultLabel1.Location = New System.Drawing.Point(112, 16)
        ResultLabel1.Size = New Size(70, 23)
        ResultLabel1.TextAlign = ContentAlignment.MiddleCenter
        ResultLabel2.Location = New System.Drawing.Point(200, 16)
        ResultLabel2.Size = New Size(70, 23)
        ResultLabel2.TextAlign = ContentAlignment.MiddleCenter
        ProgressBar1.Location = New System.Drawing.Point(18, 48)
        ProgressBar1.Size = New Size(256, 8)

        ' Set up the coordinates for the label
        ' and the users input.
        Dim xCoord As Single = 16
        Label1.Location = New System.Drawing.Point(xCoord, 72)
        Label1.Size = New Size(33, 13)
        xCoord = xCoord + 33 + 10
        NumericUpDown2.Location = New System.Drawing.Point(xCoord, 72)
        NumericUpDown2.Size = New Size(48, 20)
        xCoord = xCoord + 48 + 10
        ResultLabel3.Location = New System.Drawing.Point(xCoord, 72)
        ResultLabel3.Size = New Size(40, 23)
        ResultLabel3.TextAlign = ContentAlignment.MiddleCenter

        xCoord = 16
        StartAsyncButton.Location = New System.Drawing.Point(xCoord, 102)
        StartAsyncButton.Size = New Size(80, 23)
        StartAsyncButton.Text = "Start Async"
        xCoord = xCoord + 80 + 10
        CancelAsyncButton.Location = New System.Drawing.Point(xCoord, 102)
        CancelAsyncButton.Size = New Size(80, 23)
        ' Before the first run, this button ends the application.
        CancelAsyncButton.Text = "End Async"
        'Set properties on the BackgroundWorker.
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True

        'Set the form size.
        Me.ClientSize = New Size(280, 138)

    End Sub

    Shared Sub Main()
        ' Run the form.
        Application.Run(New FibonacciForm)
    End Sub

End Class
