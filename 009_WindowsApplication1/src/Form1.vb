' Sets up the shared digit-length and power values, toggles small mode flags kept as text in
' boxes, and starts the computations Main and Main_Int. On load, arrays are seeded with 2 and 1 at
' index 1, digl is read from Tdigl and pow is set to 10 raised to digl. Mul_Int_array then runs
' once before Imask is shown. Later edits of Tdigl keep pow in step with any positive digit count.
Option Explicit On
Option Strict Off

Public Class Form1

    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click
        digl = 7
        ' Setting Tdigl.Text fires Tdigl_TextChanged, which already sets pow to 10^7 = 10000000,
        ' so the next line writes the same value again.
        Tdigl.Text = digl
        pow = 10000000
        Main()

    End Sub
    Private Sub ButtonIStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonIStart.Click
        Main_Int()

    End Sub
    Private Sub ButtonEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEnd.Click
        End
    End Sub
    Private Sub TDeltaTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Tpm1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tpm1.TextChanged
        ' Any edit of Tpm1 or Tpm2 puts "1" in Ttestpriem.
        Ttestpriem.Text = "1"
    End Sub

    Private Sub Ttest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ttest.Click
        Dim infnam As String
        Dim itest As Integer
        ' Steps the test mode 0→1→2→3→0. Val of blank text gives 0, so the first click selects
        ' mode 1, and each mode turns its Tncycli box yellow and the previous one white.
        itest = Val(Ttest.Text)
        itest += 1
        If itest = 4 Then
            itest = 0
        End If
        ' Str writes a leading space, e.g. " 2", which Val still reads back as 2 on the next
        ' click.
        Ttest.Text = Str(itest)

        Select Case itest

            Case 1
                infnam = "GCD_array_test"
                Tncycli1.BackColor = System.Drawing.Color.Yellow
            Case 2
                infnam = "GCD_array_test 1 & 2"
                Tncycli1.BackColor = System.Drawing.Color.White
                Tncycli2.BackColor = System.Drawing.Color.Yellow
            Case 3
                infnam = "Geta_Mod2_test"
                Tncycli2.BackColor = System.Drawing.Color.White
                Tncycli3.BackColor = System.Drawing.Color.Yellow
            Case Else
                infnam = ""
                If itest > 0 Then
                    Ttest.Text = infnam
                End If
                Tncycli3.BackColor = System.Drawing.Color.White
        End Select

        LTestMesg.Text = infnam

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ii As Integer
        Dim itemp(1) As Long
        Me.Top = 0
        Me.Left = 0
        two(1) = 2
        itwo(1) = 2
        ltwo = 1
        one(1) = 1
        ione(1) = 1
        lone = 1

        digl = Tdigl.Text
        ' For example, a Tdigl of 7 gives pow = 10000000.
        pow = 10 ^ digl
        Mul_Int_array(ione, ii, itwo, ii, itemp, ii)
        Limask.Text = Imask
        Me.Height = 286
    End Sub

    Private Sub TArray_Logic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TArray_Logic.Click
        Dim Tstr As Object = TArray_Logic.Text
        ' With Option Strict Off the text is compared as a number, so "1" flips to 2, and any
        ' other text, blank included, becomes 1.
        If Tstr = 1 Then
            Tstr = 2
        Else
            Tstr = 1
        End If
        TArray_Logic.Text = Tstr
    End Sub

    Private Sub Tfrontback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tfrontback.Click
        Dim Tstr As Object = Tfrontback.Text
        ' The same late-bound test flips "1" to 0 and any other text to 1.
        If Tstr = 1 Then
            Tstr = 0
        Else
            Tstr = 1
        End If
        Tfrontback.Text = Tstr
    End Sub

    Private Sub Txmax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txmax.TextChanged
        Dim Tstr As String = Txmax.Text
        ' Raises "0" and "1" to "2" and caps values above 7 at "7"; other text passes unchanged,
        ' so the rewrite below re-fires this handler without changing the value again.
        If Tstr = "0" Then
            Tstr = "2"
        End If
        If Tstr = "1" Then
            Tstr = "2"
        End If
        If Val(Tstr) > 7 Then

            Tstr = "7"
        End If
        Txmax.Text = Tstr
    End Sub

    Private Sub Tdigl_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tdigl.TextChanged
        digl = Val(Tdigl.Text)
        ' Zero or non-numeric text leaves pow at its previous value. For example, "3" gives 1000,
        ' but clearing the box sets digl to 0 and keeps the old pow.
        If digl > 0 Then
            pow = 10 ^ digl
        End If
    End Sub

    Private Sub Tpm2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tpm2.TextChanged
        Ttestpriem.Text = "1"
    End Sub
End Class
