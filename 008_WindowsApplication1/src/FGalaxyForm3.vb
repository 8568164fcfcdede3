''' <summary>
''' Copies elements 1 to 4 of FGalaxyForm1's state and nnout arrays into eight text boxes when
''' MonitorButton is clicked; Str puts a leading space before non-negative numbers.
''' </summary>
Public Class FGalaxyForm3

    Private Sub MonitorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonitorButton.Click

        TBstate1.Text = Str(FGalaxyForm1.state(1))
        TBstate2.Text = Str(FGalaxyForm1.state(2))
        TBstate3.Text = Str(FGalaxyForm1.state(3))
        TBstate4.Text = Str(FGalaxyForm1.state(4))

        TBx1.Text = Str(FGalaxyForm1.nnout(1))
        TBx2.Text = Str(FGalaxyForm1.nnout(2))
        TBx3.Text = Str(FGalaxyForm1.nnout(3))
        TBx4.Text = Str(FGalaxyForm1.nnout(4))

    End Sub
End Class
