<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Ty = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Tq = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Tp = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Tx = New System.Windows.Forms.TextBox()
        Me.Tx2 = New System.Windows.Forms.TextBox()
        Me.Ty2 = New System.Windows.Forms.TextBox()
        Me.Tq2 = New System.Windows.Forms.TextBox()
        Me.Tp2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Ttype = New System.Windows.Forms.TextBox()
        Me.Ttype2 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Tper = New System.Windows.Forms.TextBox()
        Me.Tper2 = New System.Windows.Forms.TextBox()
        Me.TDtime = New System.Windows.Forms.TextBox()
        Me.TDtime2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TDtime3 = New System.Windows.Forms.TextBox()
        Me.Tper3 = New System.Windows.Forms.TextBox()
        Me.Ttype3 = New System.Windows.Forms.TextBox()
        Me.Tx3 = New System.Windows.Forms.TextBox()
        Me.Ty3 = New System.Windows.Forms.TextBox()
        Me.Tq3 = New System.Windows.Forms.TextBox()
        Me.Tp3 = New System.Windows.Forms.TextBox()
        Me.TDtime6 = New System.Windows.Forms.TextBox()
        Me.Tper6 = New System.Windows.Forms.TextBox()
        Me.Ttype6 = New System.Windows.Forms.TextBox()
        Me.Tx6 = New System.Windows.Forms.TextBox()
        Me.Ty6 = New System.Windows.Forms.TextBox()
        Me.Tq6 = New System.Windows.Forms.TextBox()
        Me.Tp6 = New System.Windows.Forms.TextBox()
        Me.TDtime5 = New System.Windows.Forms.TextBox()
        Me.TDtime4 = New System.Windows.Forms.TextBox()
        Me.Tper5 = New System.Windows.Forms.TextBox()
        Me.Tper4 = New System.Windows.Forms.TextBox()
        Me.Ttype5 = New System.Windows.Forms.TextBox()
        Me.Ttype4 = New System.Windows.Forms.TextBox()
        Me.Tx5 = New System.Windows.Forms.TextBox()
        Me.Ty5 = New System.Windows.Forms.TextBox()
        Me.Tq5 = New System.Windows.Forms.TextBox()
        Me.Tp5 = New System.Windows.Forms.TextBox()
        Me.Tx4 = New System.Windows.Forms.TextBox()
        Me.Ty4 = New System.Windows.Forms.TextBox()
        Me.Tq4 = New System.Windows.Forms.TextBox()
        Me.Tp4 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(359, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(12, 13)
        Me.Label14.TabIndex = 42
        Me.Label14.Text = "y"
        '
        'Ty
        '
        Me.Ty.Location = New System.Drawing.Point(253, 32)
        Me.Ty.Name = "Ty"
        Me.Ty.Size = New System.Drawing.Size(152, 20)
        Me.Ty.TabIndex = 41
        Me.Ty.Text = "y"
        Me.Ty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(583, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "q"
        '
        'Tq
        '
        Me.Tq.Location = New System.Drawing.Point(526, 34)
        Me.Tq.Name = "Tq"
        Me.Tq.Size = New System.Drawing.Size(111, 20)
        Me.Tq.TabIndex = 39
        Me.Tq.Text = "q"
        Me.Tq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(460, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 13)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "p"
        '
        'Tp
        '
        Me.Tp.Location = New System.Drawing.Point(411, 32)
        Me.Tp.Name = "Tp"
        Me.Tp.Size = New System.Drawing.Size(109, 20)
        Me.Tp.TabIndex = 37
        Me.Tp.Text = "p"
        Me.Tp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(12, 13)
        Me.Label7.TabIndex = 44
        Me.Label7.Text = "x"
        '
        'Tx
        '
        Me.Tx.Location = New System.Drawing.Point(5, 32)
        Me.Tx.Name = "Tx"
        Me.Tx.Size = New System.Drawing.Size(32, 20)
        Me.Tx.TabIndex = 43
        '
        'Tx2
        '
        Me.Tx2.Location = New System.Drawing.Point(5, 60)
        Me.Tx2.Name = "Tx2"
        Me.Tx2.Size = New System.Drawing.Size(32, 20)
        Me.Tx2.TabIndex = 48
        '
        'Ty2
        '
        Me.Ty2.Location = New System.Drawing.Point(253, 60)
        Me.Ty2.Name = "Ty2"
        Me.Ty2.Size = New System.Drawing.Size(152, 20)
        Me.Ty2.TabIndex = 47
        Me.Ty2.Text = "y"
        Me.Ty2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tq2
        '
        Me.Tq2.Location = New System.Drawing.Point(526, 60)
        Me.Tq2.Name = "Tq2"
        Me.Tq2.Size = New System.Drawing.Size(111, 20)
        Me.Tq2.TabIndex = 46
        Me.Tq2.Text = "q"
        Me.Tq2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tp2
        '
        Me.Tp2.Location = New System.Drawing.Point(411, 58)
        Me.Tp2.Name = "Tp2"
        Me.Tp2.Size = New System.Drawing.Size(109, 20)
        Me.Tp2.TabIndex = 45
        Me.Tp2.Text = "p"
        Me.Tp2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(56, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "type"
        '
        'Ttype
        '
        Me.Ttype.Location = New System.Drawing.Point(51, 34)
        Me.Ttype.Name = "Ttype"
        Me.Ttype.Size = New System.Drawing.Size(29, 20)
        Me.Ttype.TabIndex = 49
        Me.Ttype.Text = "Type"
        '
        'Ttype2
        '
        Me.Ttype2.Location = New System.Drawing.Point(51, 58)
        Me.Ttype2.Name = "Ttype2"
        Me.Ttype2.Size = New System.Drawing.Size(29, 20)
        Me.Ttype2.TabIndex = 51
        Me.Ttype2.Text = "Type"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(139, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 13)
        Me.Label10.TabIndex = 53
        Me.Label10.Text = "period"
        '
        'Tper
        '
        Me.Tper.Location = New System.Drawing.Point(99, 32)
        Me.Tper.Name = "Tper"
        Me.Tper.Size = New System.Drawing.Size(136, 20)
        Me.Tper.TabIndex = 52
        Me.Tper.Text = "0"
        Me.Tper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tper2
        '
        Me.Tper2.Location = New System.Drawing.Point(99, 58)
        Me.Tper2.Name = "Tper2"
        Me.Tper2.Size = New System.Drawing.Size(136, 20)
        Me.Tper2.TabIndex = 54
        Me.Tper2.Text = "0"
        Me.Tper2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TDtime
        '
        Me.TDtime.Location = New System.Drawing.Point(652, 34)
        Me.TDtime.Name = "TDtime"
        Me.TDtime.Size = New System.Drawing.Size(78, 20)
        Me.TDtime.TabIndex = 55
        Me.TDtime.Text = "del time"
        Me.TDtime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TDtime2
        '
        Me.TDtime2.Location = New System.Drawing.Point(652, 60)
        Me.TDtime2.Name = "TDtime2"
        Me.TDtime2.Size = New System.Drawing.Size(78, 20)
        Me.TDtime2.TabIndex = 56
        Me.TDtime2.Text = "del time"
        Me.TDtime2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(675, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "d time"
        '
        'TDtime3
        '
        Me.TDtime3.Location = New System.Drawing.Point(652, 86)
        Me.TDtime3.Name = "TDtime3"
        Me.TDtime3.Size = New System.Drawing.Size(78, 20)
        Me.TDtime3.TabIndex = 64
        Me.TDtime3.Text = "del time"
        Me.TDtime3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tper3
        '
        Me.Tper3.Location = New System.Drawing.Point(99, 84)
        Me.Tper3.Name = "Tper3"
        Me.Tper3.Size = New System.Drawing.Size(136, 20)
        Me.Tper3.TabIndex = 63
        Me.Tper3.Text = "0"
        Me.Tper3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Ttype3
        '
        Me.Ttype3.Location = New System.Drawing.Point(51, 84)
        Me.Ttype3.Name = "Ttype3"
        Me.Ttype3.Size = New System.Drawing.Size(29, 20)
        Me.Ttype3.TabIndex = 62
        Me.Ttype3.Text = "Type"
        '
        'Tx3
        '
        Me.Tx3.Location = New System.Drawing.Point(5, 86)
        Me.Tx3.Name = "Tx3"
        Me.Tx3.Size = New System.Drawing.Size(32, 20)
        Me.Tx3.TabIndex = 61
        '
        'Ty3
        '
        Me.Ty3.Location = New System.Drawing.Point(253, 86)
        Me.Ty3.Name = "Ty3"
        Me.Ty3.Size = New System.Drawing.Size(152, 20)
        Me.Ty3.TabIndex = 60
        Me.Ty3.Text = "y"
        Me.Ty3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tq3
        '
        Me.Tq3.Location = New System.Drawing.Point(526, 86)
        Me.Tq3.Name = "Tq3"
        Me.Tq3.Size = New System.Drawing.Size(111, 20)
        Me.Tq3.TabIndex = 59
        Me.Tq3.Text = "q"
        Me.Tq3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tp3
        '
        Me.Tp3.Location = New System.Drawing.Point(411, 84)
        Me.Tp3.Name = "Tp3"
        Me.Tp3.Size = New System.Drawing.Size(109, 20)
        Me.Tp3.TabIndex = 58
        Me.Tp3.Text = "p"
        Me.Tp3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TDtime6
        '
        Me.TDtime6.Location = New System.Drawing.Point(652, 166)
        Me.TDtime6.Name = "TDtime6"
        Me.TDtime6.Size = New System.Drawing.Size(78, 20)
        Me.TDtime6.TabIndex = 85
        Me.TDtime6.Text = "del time"
        Me.TDtime6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tper6
        '
        Me.Tper6.Location = New System.Drawing.Point(99, 164)
        Me.Tper6.Name = "Tper6"
        Me.Tper6.Size = New System.Drawing.Size(136, 20)
        Me.Tper6.TabIndex = 84
        Me.Tper6.Text = "0"
        Me.Tper6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Ttype6
        '
        Me.Ttype6.Location = New System.Drawing.Point(51, 164)
        Me.Ttype6.Name = "Ttype6"
        Me.Ttype6.Size = New System.Drawing.Size(29, 20)
        Me.Ttype6.TabIndex = 83
        Me.Ttype6.Text = "Type"
        '
        'Tx6
        '
        Me.Tx6.Location = New System.Drawing.Point(5, 166)
        Me.Tx6.Name = "Tx6"
        Me.Tx6.Size = New System.Drawing.Size(32, 20)
        Me.Tx6.TabIndex = 82
        '
        'Ty6
        '
        Me.Ty6.Location = New System.Drawing.Point(253, 166)
        Me.Ty6.Name = "Ty6"
        Me.Ty6.Size = New System.Drawing.Size(152, 20)
        Me.Ty6.TabIndex = 81
        Me.Ty6.Text = "y"
        Me.Ty6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tq6
        '
        Me.Tq6.Location = New System.Drawing.Point(526, 166)
        Me.Tq6.Name = "Tq6"
        Me.Tq6.Size = New System.Drawing.Size(111, 20)
        Me.Tq6.TabIndex = 80
        Me.Tq6.Text = "q"
        Me.Tq6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tp6
        '
        Me.Tp6.Location = New System.Drawing.Point(411, 164)
        Me.Tp6.Name = "Tp6"
        Me.Tp6.Size = New System.Drawing.Size(109, 20)
        Me.Tp6.TabIndex = 79
        Me.Tp6.Text = "p"
        Me.Tp6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TDtime5
        '
        Me.TDtime5.Location = New System.Drawing.Point(652, 140)
        Me.TDtime5.Name = "TDtime5"
        Me.TDtime5.Size = New System.Drawing.Size(78, 20)
        Me.TDtime5.TabIndex = 78
        Me.TDtime5.Text = "del time"
        Me.TDtime5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TDtime4
        '
        Me.TDtime4.Location = New System.Drawing.Point(652, 114)
        Me.TDtime4.Name = "TDtime4"
        Me.TDtime4.Size = New System.Drawing.Size(78, 20)
        Me.TDtime4.TabIndex = 77
        Me.TDtime4.Text = "del time"
        Me.TDtime4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tper5
        '
        Me.Tper5.Location = New System.Drawing.Point(99, 138)
        Me.Tper5.Name = "Tper5"
        Me.Tper5.Size = New System.Drawing.Size(136, 20)
        Me.Tper5.TabIndex = 76
        Me.Tper5.Text = "0"
        Me.Tper5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tper4
        '
        Me.Tper4.Location = New System.Drawing.Point(99, 112)
        Me.Tper4.Name = "Tper4"
        Me.Tper4.Size = New System.Drawing.Size(136, 20)
        Me.Tper4.TabIndex = 75
        Me.Tper4.Text = "0"
        Me.Tper4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Ttype5
        '
        Me.Ttype5.Location = New System.Drawing.Point(51, 138)
        Me.Ttype5.Name = "Ttype5"
        Me.Ttype5.Size = New System.Drawing.Size(29, 20)
        Me.Ttype5.TabIndex = 74
        Me.Ttype5.Text = "Type"
        '
        'Ttype4
        '
        Me.Ttype4.Location = New System.Drawing.Point(51, 114)
        Me.Ttype4.Name = "Ttype4"
        Me.Ttype4.Size = New System.Drawing.Size(29, 20)
        Me.Ttype4.TabIndex = 73
        Me.Ttype4.Text = "Type"
        '
        'Tx5
        '
        Me.Tx5.Location = New System.Drawing.Point(5, 140)
        Me.Tx5.Name = "Tx5"
        Me.Tx5.Size = New System.Drawing.Size(32, 20)
        Me.Tx5.TabIndex = 72
        '
        'Ty5
        '
        Me.Ty5.Location = New System.Drawing.Point(253, 140)
        Me.Ty5.Name = "Ty5"
        Me.Ty5.Size = New System.Drawing.Size(152, 20)
        Me.Ty5.TabIndex = 71
        Me.Ty5.Text = "y"
        Me.Ty5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tq5
        '
        Me.Tq5.Location = New System.Drawing.Point(526, 140)
        Me.Tq5.Name = "Tq5"
        Me.Tq5.Size = New System.Drawing.Size(111, 20)
        Me.Tq5.TabIndex = 70
        Me.Tq5.Text = "q"
        Me.Tq5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tp5
        '
        Me.Tp5.Location = New System.Drawing.Point(411, 138)
        Me.Tp5.Name = "Tp5"
        Me.Tp5.Size = New System.Drawing.Size(109, 20)
        Me.Tp5.TabIndex = 69
        Me.Tp5.Text = "p"
        Me.Tp5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tx4
        '
        Me.Tx4.Location = New System.Drawing.Point(5, 112)
        Me.Tx4.Name = "Tx4"
        Me.Tx4.Size = New System.Drawing.Size(32, 20)
        Me.Tx4.TabIndex = 68
        '
        'Ty4
        '
        Me.Ty4.Location = New System.Drawing.Point(253, 112)
        Me.Ty4.Name = "Ty4"
        Me.Ty4.Size = New System.Drawing.Size(152, 20)
        Me.Ty4.TabIndex = 67
        Me.Ty4.Text = "y"
        Me.Ty4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tq4
        '
        Me.Tq4.Location = New System.Drawing.Point(526, 114)
        Me.Tq4.Name = "Tq4"
        Me.Tq4.Size = New System.Drawing.Size(111, 20)
        Me.Tq4.TabIndex = 66
        Me.Tq4.Text = "q"
        Me.Tq4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tp4
        '
        Me.Tp4.Location = New System.Drawing.Point(411, 112)
        Me.Tp4.Name = "Tp4"
        Me.Tp4.Size = New System.Drawing.Size(109, 20)
        Me.Tp4.TabIndex = 65
        Me.Tp4.Text = "p"
        Me.Tp4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(762, 186)
        Me.Controls.Add(Me.TDtime6)
        Me.Controls.Add(Me.Tper6)
        Me.Controls.Add(Me.Ttype6)
        Me.Controls.Add(Me.Tx6)
        Me.Controls.Add(Me.Ty6)
        Me.Controls.Add(Me.Tq6)
        Me.Controls.Add(Me.Tp6)
        Me.Controls.Add(Me.TDtime5)
        Me.Controls.Add(Me.TDtime4)
        Me.Controls.Add(Me.Tper5)
        Me.Controls.Add(Me.Tper4)
        Me.Controls.Add(Me.Ttype5)
        Me.Controls.Add(Me.Ttype4)
        Me.Controls.Add(Me.Tx5)
        Me.Controls.Add(Me.Ty5)
        Me.Controls.Add(Me.Tq5)
        Me.Controls.Add(Me.Tp5)
        Me.Controls.Add(Me.Tx4)
        Me.Controls.Add(Me.Ty4)
        Me.Controls.Add(Me.Tq4)
        Me.Controls.Add(Me.Tp4)
        Me.Controls.Add(Me.TDtime3)
        Me.Controls.Add(Me.Tper3)
        Me.Controls.Add(Me.Ttype3)
        Me.Controls.Add(Me.Tx3)
        Me.Controls.Add(Me.Ty3)
        Me.Controls.Add(Me.Tq3)
        Me.Controls.Add(Me.Tp3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TDtime2)
        Me.Controls.Add(Me.TDtime)
        Me.Controls.Add(Me.Tper2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Tper)
        Me.Controls.Add(Me.Ttype2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Ttype)
        Me.Controls.Add(Me.Tx2)
        Me.Controls.Add(Me.Ty2)
        Me.Controls.Add(Me.Tq2)
        Me.Controls.Add(Me.Tp2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Tx)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Ty)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Tq)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Tp)
        Me.Name = "Form2"
        Me.Text = "VB2010 FindPrim PP Display"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Ty As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Tq As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Tp As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Tx As System.Windows.Forms.TextBox
    Friend WithEvents Tx2 As System.Windows.Forms.TextBox
    Friend WithEvents Ty2 As System.Windows.Forms.TextBox
    Friend WithEvents Tq2 As System.Windows.Forms.TextBox
    Friend WithEvents Tp2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Ttype As System.Windows.Forms.TextBox
    Friend WithEvents Ttype2 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Tper As System.Windows.Forms.TextBox
    Friend WithEvents Tper2 As System.Windows.Forms.TextBox
    Friend WithEvents TDtime As System.Windows.Forms.TextBox
    Friend WithEvents TDtime2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TDtime3 As System.Windows.Forms.TextBox
    Friend WithEvents Tper3 As System.Windows.Forms.TextBox
    Friend WithEvents Ttype3 As System.Windows.Forms.TextBox
    Friend WithEvents Tx3 As System.Windows.Forms.TextBox
    Friend WithEvents Ty3 As System.Windows.Forms.TextBox
    Friend WithEvents Tq3 As System.Windows.Forms.TextBox
    Friend WithEvents Tp3 As System.Windows.Forms.TextBox
    Friend WithEvents TDtime6 As System.Windows.Forms.TextBox
    Friend WithEvents Tper6 As System.Windows.Forms.TextBox
    Friend WithEvents Ttype6 As System.Windows.Forms.TextBox
    Friend WithEvents Tx6 As System.Windows.Forms.TextBox
    Friend WithEvents Ty6 As System.Windows.Forms.TextBox
    Friend WithEvents Tq6 As System.Windows.Forms.TextBox
    Friend WithEvents Tp6 As System.Windows.Forms.TextBox
    Friend WithEvents TDtime5 As System.Windows.Forms.TextBox
    Friend WithEvents TDtime4 As System.Windows.Forms.TextBox
    Friend WithEvents Tper5 As System.Windows.Forms.TextBox
    Friend WithEvents Tper4 As System.Windows.Forms.TextBox
    Friend WithEvents Ttype5 As System.Windows.Forms.TextBox
    Friend WithEvents Ttype4 As System.Windows.Forms.TextBox
    Friend WithEvents Tx5 As System.Windows.Forms.TextBox
    Friend WithEvents Ty5 As System.Windows.Forms.TextBox
    Friend WithEvents Tq5 As System.Windows.Forms.TextBox
    Friend WithEvents Tp5 As System.Windows.Forms.TextBox
    Friend WithEvents Tx4 As System.Windows.Forms.TextBox
    Friend WithEvents Ty4 As System.Windows.Forms.TextBox
    Friend WithEvents Tq4 As System.Windows.Forms.TextBox
    Friend WithEvents Tp4 As System.Windows.Forms.TextBox
End Class
