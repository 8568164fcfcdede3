''' <summary>
''' Turns presses on PictureBox1 into a zoom rectangle for FGalaxyForm1: xp1/yp1 and xp2/yp2 become
''' pixel positions divided by xmax and ymax, are put in order, and are shown in four text boxes. A
''' value of 0 in xp1 or 1 in xp2 marks that point as still open, and statex counts presses. A
''' double click rereads TBpicture and replots through FGalaxyForm1.Main.
''' </summary>
Public Class FGalaxyForm2

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
  
    End Sub

    Private Sub PictureBox1_MouseDoubleClick() Handles PictureBox1.MouseDoubleClick


        Dim p1 As Long
        ' Val reads the leading number from the text and gives 0 if there is none.
        p1 = Val(FGalaxyForm1.TBpicture.Text)
        FGalaxyForm1.picture1 = p1

        If FGalaxyForm1.statex > 1 Then  'ignore the first time on plotting after start up

            FGalaxyForm1.Main()

        End If


    End Sub

    Private Sub PictureBox1_DoubleClick() Handles PictureBox1.DoubleClick

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

        Dim x As Integer
        Dim y As Integer
        Dim mulfac As Long
        Dim i As Double
        Dim j As Double


        x = e.X
        y = e.Y

        FGalaxyForm1.GETScreen()


        FGalaxyForm1.statex = FGalaxyForm1.statex + 1

        If FGalaxyForm1.xp1 = 0 Then  'select the first point

            ' For example, a press at x = 200 with xmax = 800 gives xp1 = 0.25.
            FGalaxyForm1.xp1 = x / FGalaxyForm1.xmax

            FGalaxyForm1.yp1 = y / FGalaxyForm1.ymax

        ElseIf FGalaxyForm1.xp2 = 1 Then  'else select the second point and calc plot liits

            FGalaxyForm1.xp2 = x / FGalaxyForm1.xmax  'plot limits

            FGalaxyForm1.yp2 = y / FGalaxyForm1.ymax

            ' Spans under 1% of the picture are refused: reopening the second point and undoing
            ' the statex step lets the next press try again.
            If (Math.Abs(FGalaxyForm1.xp2 - FGalaxyForm1.xp1) < 0.01) Or (Math.Abs(FGalaxyForm1.yp2 - FGalaxyForm1.yp1) < 0.01) Then
                'reject plot zoom too high

                FGalaxyForm1.xp2 = 1
                FGalaxyForm1.yp2 = 1
                FGalaxyForm1.statex = FGalaxyForm1.statex - 1  'back up state by 1 and do the zoom interpolation again

            End If

        End If

        ' This ordering runs on every press, so afterwards xp1 is never above xp2, whatever order
        ' the points were picked in.
        If FGalaxyForm1.xp2 < FGalaxyForm1.xp1 Then 'swap

            i = FGalaxyForm1.xp1
            FGalaxyForm1.xp1 = FGalaxyForm1.xp2
            FGalaxyForm1.xp2 = i

        End If

        If FGalaxyForm1.yp2 < FGalaxyForm1.yp1 Then 'swap

            j = FGalaxyForm1.yp1
            FGalaxyForm1.yp1 = FGalaxyForm1.yp2
            FGalaxyForm1.yp2 = j

        End If

        mulfac = 1000000

        ' Int truncates to six decimals, so 0.1234567 becomes 0.123456.
        FGalaxyForm1.TBxp1.Text = Int(FGalaxyForm1.xp1 * mulfac) / mulfac
        FGalaxyForm1.TByp1.Text = Int(FGalaxyForm1.yp1 * mulfac) / mulfac
        FGalaxyForm1.TBxp2.Text = Int(FGalaxyForm1.xp2 * mulfac) / mulfac
        FGalaxyForm1.TByp2.Text = Int(FGalaxyForm1.yp2 * mulfac) / mulfac

    End Sub
End Class
