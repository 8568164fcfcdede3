''' <summary>
''' When loaded, this form positions itself directly below Form1, with their left edges aligned.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Top = Form1.Top + Form1.Height
        Me.Left = Form1.Left

    End Sub
End Class
