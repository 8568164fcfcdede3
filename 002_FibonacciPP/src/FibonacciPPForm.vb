' Computes a Fibonacci number F(n) by splitting it into five smaller recursive computations,
' F(n-4) to F(n-8), and recombining them with weights 1, 4, 6, 4, 1. That work is spread over the
' UI thread and up to four background workers. Master runs on the UI thread, repeats the whole
' computation the requested number of times, and shows the result, the average seconds per round
' and the progress. Worker slots 2 to 5 share the nnin, nnout and state arrays with Master: Master
' sets a slot to StartSt, the worker marks it ActiveSt, computes its terms and sets StopSt, and
' Master pumps messages until every slot reads zero. Assign starts or retires workers so that np
' matches the requested count, and cancelreq stops both the recursion and the worker loops.
Partial Public Class FibonacciPPForm
    Inherits System.Windows.Forms.Form

    Dim numberToCompute As Integer = 0
    Dim numberToCompute1 As Integer = 0
    Dim highestPercentageReached As Integer = 0
    ''' <summary>
    ''' Set to 1 by the Cancel button; the recursion, the worker loops and Master's round loop all
    ''' poll it.
    ''' </summary>
    Public cancelreq As Integer
    Const npmax As Integer = 5
    ''' <summary>
    ''' Arrays sized npmax hold indices 0 to 5, and only 1 to 5 are used. np is the number of active
    ''' slots, with slot 1 being the UI thread.
    ''' </summary>
    Public nnin(npmax), state(npmax), np, nfact As Integer
    Public nnout(npmax) As Long
    Public Const StartSt = 1
    Public Const ActiveSt = 2
    Public Const StopSt = 0
    Public Const CancelSt = 3

    ''' <summary>
    ''' Endst has the same value as StopSt, so Master's wait loop treats stopped and never-started
    ''' slots alike.
    ''' </summary>
    Public Const Endst = 0
    Public Const Trace = 1

    Sub New()
        MyBase.New()

        ' Required by the Windows Form Designer
        InitializeComponent()
        InitializeForm()
        Init()

    End Sub

    ''' <summary>
    ''' The start button is hidden because Master pumps messages through DoEvents, which could
    ''' otherwise let a second run start inside the first. Master returns only after all rounds
    ''' finish or are cancelled.
    ''' </summary>
    Private Sub StartAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartAsyncButton.Click
        ' Reset the text in the result label.
        ProgressBar1.Value = 0
        ResultLabel1.Text = String.Empty
        ResultLabel2.Text = String.Empty
        cancelreq = 0
        NumericUpDown1.Enabled = 0
        highestPercentageReached = 0
        StartAsyncButton.Visible = 0
        CancelAsyncButton.Text = "Cancel Async"
        Master()
        CancelAsyncButton.Text = "End Async"
    End Sub
    ''' <summary>
    ''' Reads n, the slot count and the round count from the three spinners, clamps them, reconciles
    ''' the workers, then runs the rounds.
    ''' </summary>
    Sub Master()
        Dim s0, s1 As Single
        Dim dt As Long
        Dim npr As Single = 0
        Dim d0, d1, d2 As Long
        Dim i As Integer
        Const dn As Integer = 9
        Dim SS1 As String
        numberToCompute = Convert.ToInt32(NumericUpDown1.Value)
        ' A minimum of 9 keeps the smallest input, n-8, at 1 or more, inside the range
        ' ComputeFibonacci accepts.
        If numberToCompute < dn Then
            numberToCompute = dn
            NumericUpDown1.Value = dn
        End If
        npr = Convert.ToInt32(NumericUpDown2.Value)
        If npr > numberToCompute Then
            npr = numberToCompute
            NumericUpDown2.Value = npr
        End If
        s1 = Convert.ToInt32(NumericUpDown3.Value)
        ' After a cancel np is reset to 1, so this call restarts the needed workers.
        If npr <> np Then Assign(npr)
        ' Start Main1 State Machine Investigation
        d0 = Hour(Now) * 3600 + Minute(Now) * 60 + Second(Now)
        ' For n=9 the inputs are 5, 4, 3, 2 and 1.
        nnin(1) = numberToCompute - 4
        nnin(2) = numberToCompute - 5
        nnin(3) = numberToCompute - 6
        nnin(4) = numberToCompute - 7
        nnin(5) = numberToCompute - 8
        nfact = 5
        s0 = 0
        Do
            ResultLabel3.Text = s0
            s0 = s0 + 1
            ' Slots are armed before the UI thread does its own share, so the wait loop below sees
            ' them busy.
            If np > 1 Then
                For j As Integer = 2 To np
                    state(j) = StartSt
                Next
            End If
            ' With np=2 the UI thread does terms 1, 4 and 5. With np=3 or more it does only term
            ' 1, and the workers take the rest as shown in their handlers.
            Select Case np
                Case 1
                    nnout(1) = ComputeFibonacci(nnin(1))
                    nnout(2) = ComputeFibonacci(nnin(2))
                    nnout(3) = ComputeFibonacci(nnin(3))
                    nnout(4) = ComputeFibonacci(nnin(4))
                    nnout(5) = ComputeFibonacci(nnin(5))
                Case 2
                    nnout(1) = ComputeFibonacci(nnin(1))
                    nnout(4) = ComputeFibonacci(nnin(4))
                    nnout(5) = ComputeFibonacci(nnin(5))
                Case Else
                    nnout(1) = ComputeFibonacci(nnin(1))
            End Select

            If np > 1 Then
                ' DoEvents keeps the form responsive and lets a Cancel click be handled while this
                ' loop waits for slots 2 to 5 to return to zero.
                Do
                    Application.DoEvents()
                Loop Until state(2) = Endst And state(3) = Endst And state(4) = Endst And state(5) = Endst
            End If
            If cancelreq = 0 Then
                ' With s1=4, after round 2 the bar shows 2*100/4 = 50.
                ProgressBar1.Value = s0 * 100 / s1
            End If

            ' F(n) = F(n-4) + 4F(n-5) + 6F(n-6) + 4F(n-7) + F(n-8). For n=9 this gives 5 + 4*3 +
            ' 6*2 + 4*1 + 1 = 34 = F(9).
            d1 = nnout(1) + 4 * nnout(2) + 6 * nnout(3) + 4 * nnout(4) + nnout(5)
            d2 = Hour(Now) * 3600 + Minute(Now) * 60 + Second(Now)
            dt = d2 - d0
            If cancelreq = 0 Then
                ResultLabel1.Text = d1
                ResultLabel2.Text = dt / s0
                ResultLabel3.Text = s0
            ElseIf s0 = 1 Then
                ResultLabel1.Text = "Cancelled"
                ResultLabel2.Text = "Cancelled"
            End If

        Loop Until s0 = s1 Or cancelreq = 1
        SS1 = "Main1 "
        For i = 1 To nfact
            SS1 = SS1 + " " + Str(i) + " " + Str(nnout(i))
        Next
        StartAsyncButton.Visible = Visible
        NumericUpDown1.Enabled = 1
        ' A cancel makes every worker leave its loop, so np is reset to show that only the UI
        ' thread remains.
        If cancelreq = 1 Then np = 1
    End Sub
    ''' <summary>
    ''' Plain double recursion, so the time grows exponentially with n. Inputs outside 0 to 91 throw
    ''' an ArgumentException. Once cancelreq is set, every call returns 0, so deep recursion unwinds
    ''' quickly.
    ''' </summary>
    Public Function ComputeFibonacci(ByVal n As Integer) As Long
        Dim result As Long = 0
        ' This function would be used to calculate Fibonacci numbers.
        If n < 0 OrElse 91 < n Then
            Throw New ArgumentException( _
                "value must be >= 0 and <= 91", "n")
        End If
        If n > 25 Then
            Application.DoEvents()
        End If
        If cancelreq = 0 Then
            If n < 2 Then
                If n = 0 Then result = 0 Else result = 1
            Else
                result = ComputeFibonacci(n - 1) + ComputeFibonacci(n - 2)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' The first click requests cancellation. The second click, when the text is "End Async", ends
    ''' the application.
    ''' </summary>
    Private Sub CancelAsyncButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelAsyncButton.Click

        If CancelAsyncButton.Text = "Cancel Async" Then
            cancelreq = 1
            NumericUpDown1.Enabled = 1
            CancelAsyncButton.Text = "End Async"
        Else
            End
        End If
    End Sub
    ''' <summary>
    ''' Serves slot 2, polling every millisecond while idle. What it computes depends on np: terms 2
    ''' and 3 for np=2, terms 2 and 5 for np=3, and term 2 for np=4 or 5.
    ''' </summary>
    Private Sub backgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundWorker1.DoWork
        Do
            If state(2) = StartSt Then
                state(2) = ActiveSt
                Select Case np
                    Case 2
                        nnout(2) = ComputeFibonacci(nnin(2))
                        nnout(3) = ComputeFibonacci(nnin(3))
                    Case 3
                        nnout(2) = ComputeFibonacci(nnin(2))
                        nnout(5) = ComputeFibonacci(nnin(5))
                    Case 4, 5
                        nnout(2) = ComputeFibonacci(nnin(2))
                End Select
                ' Returning to StopSt is what releases Master's wait loop.
                state(2) = StopSt
            Else
                Threading.Thread.Sleep(1)
            End If
        Loop Until cancelreq = 1 Or state(2) = CancelSt
        ' Left as StopSt, so Master and Assign see the slot as idle after a cancel or a
        ' retirement.
        state(2) = StopSt
    End Sub
    ''' <summary>
    ''' Serves slot 3: terms 3 and 4 for np=3, and term 3 for np=4 or 5. Otherwise it matches the
    ''' slot 2 worker.
    ''' </summary>
    Private Sub backgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundWorker2.DoWork
        Do
            If state(3) = StartSt Then
                state(3) = ActiveSt
                Select Case np
                    Case 3
                        nnout(3) = ComputeFibonacci(nnin(3))
                        nnout(4) = ComputeFibonacci(nnin(4))
                    Case 4, 5
                        nnout(3) = ComputeFibonacci(nnin(3))
                End Select
                state(3) = StopSt
            Else
                Threading.Thread.Sleep(1)
            End If
        Loop Until cancelreq = 1 Or state(3) = CancelSt
        state(3) = StopSt
    End Sub
    ''' <summary>
    ''' Serves slot 4: terms 4 and 5 for np=4, and term 4 for np=5.
    ''' </summary>
    Private Sub backgroundWorker3_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundWorker3.DoWork
        Do
            If state(4) = StartSt Then
                state(4) = ActiveSt
                Select Case np
                    Case 4
                        nnout(4) = ComputeFibonacci(nnin(4))
                        nnout(5) = ComputeFibonacci(nnin(5))
                    Case 5
                        nnout(4) = ComputeFibonacci(nnin(4))
                End Select
                state(4) = StopSt
            Else
                Threading.Thread.Sleep(1)
            End If
        Loop Until cancelreq = 1 Or state(4) = CancelSt
        state(4) = StopSt
    End Sub
    ''' <summary>
    ''' Serves slot 5, computing term 5 only when np=5.
    ''' </summary>
    Private Sub backgroundWorker4_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork
        Do
            If state(5) = StartSt Then
                state(5) = ActiveSt
                Select Case np
                    Case 5
                        nnout(5) = ComputeFibonacci(nnin(5))
                End Select
                state(5) = StopSt
            Else
                Threading.Thread.Sleep(1)
            End If
        Loop Until cancelreq = 1 Or state(5) = CancelSt
        state(5) = StopSt
    End Sub
    Sub Init()
        ' Nothing sets np to 0, so the first run always calls Assign.
        np = Nothing
        For i = 1 To npmax
            nnout(i) = 0
        Next
    End Sub
    ''' <summary>
    ''' Compares the requested count with the current np slot by slot. A newly requested slot gets
    ''' its worker started, and a slot no longer requested is marked CancelSt so its worker exits.
    ''' For example, going from np=1 to 3 starts workers 1 and 2, and going back to 2 retires slot
    ''' 3. Slot 1 is the UI thread, so it needs no action.
    ''' </summary>
    Sub Assign(ByVal npreq)
        Dim i As Integer
        For i = 1 To npmax
            If npreq >= i And np < i Then
                Select Case i
                    Case 1
                    Case 2
                        backgroundWorker1.RunWorkerAsync(i)
                    Case 3
                        backgroundWorker2.RunWorkerAsync(i)
                    Case 4
                        backgroundWorker3.RunWorkerAsync(i)
                    Case 5
                        BackgroundWorker4.RunWorkerAsync(i)
                End Select
            End If
            If npreq < i And np >= i Then
                Select Case i
                    Case 1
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
        np = npreq
    End Sub
    ''' <summary>
    ''' Lays out the controls in three rows, at y = 16, 72 and 102.
    ''' </summary>
    Private Sub InitializeForm()
        ' NumericUpDown1
        ' ResultLabel1
        ' ResultLabel2
        ' ProgressBar1

        Const dx1 As Single = 16
        Const dx2 As Single = 16
        Dim x As Single
        Dim y As Single
        x = dx1
        y = dx2
        NumericUpDown1.Location = New System.Drawing.Point(x, y)
        ResultLabel1.Location = New System.Drawing.Point(dx1 + 96, y)
        ResultLabel1.Size = New System.Drawing.Size(70, 20)
        ResultLabel2.Location = New System.Drawing.Point(dx1 + 184, y)
        ResultLabel2.Size = New System.Drawing.Size(70, 20)
        y = 3 * dx2
        ProgressBar1.Location = New System.Drawing.Point(dx1 + 2, y)
        ProgressBar1.Size = New System.Drawing.Size(256, 8)
        y = y + 1.5 * dx2
        x = 10
        Label1.Location = New System.Drawing.Point(x, y)
        Label1.Size = New System.Drawing.Size(30, 20)
        x = x + 30 + 10
        NumericUpDown2.Location = New System.Drawing.Point(x, y)
        NumericUpDown2.Size = New System.Drawing.Size(40, 20)
        ' Caps the slot count at the number of slots the arrays and workers provide.
        NumericUpDown2.Maximum = New Decimal(npmax)
        x = x + 40 + 10
        Label2.Location = New System.Drawing.Point(x, y)
        Label2.Size = New System.Drawing.Size(33, 20)
        x = x + 33 + 10
        NumericUpDown3.Location = New System.Drawing.Point(x, y)
        NumericUpDown3.Size = New System.Drawing.Size(40, 20)
        x = x + 40 + 15
        ResultLabel3.Location = New System.Drawing.Point(x, y)
        y = y + 30
        x = 16
        StartAsyncButton.Location = New System.Drawing.Point(x, y)
        StartAsyncButton.Size = New System.Drawing.Size(80, 20)
        x = x + 80 + 10
        CancelAsyncButton.Location = New System.Drawing.Point(x, y)
        CancelAsyncButton.Size = New System.Drawing.Size(80, 20)

        ' Gives the form a client height of 102 + 30 = 132.
        ClientSize = New System.Drawing.Size(292, y + 30)
    End Sub

    ''' <summary>
    ''' Entry point that runs the form's message loop.
    ''' </summary>
    Public Shared Sub Main()
        Application.Run(New FibonacciPPForm())
    End Sub 'Main

End Class
