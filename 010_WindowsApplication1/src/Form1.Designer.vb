<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TFB = New System.Windows.Forms.TextBox()
        Me.TLc5 = New System.Windows.Forms.TextBox()
        Me.Tfermatpar21 = New System.Windows.Forms.TextBox()
        Me.Lfermatpar1 = New System.Windows.Forms.Label()
        Me.Tfermatpar2 = New System.Windows.Forms.TextBox()
        Me.Tfermatpar1 = New System.Windows.Forms.TextBox()
        Me.FermatButton = New System.Windows.Forms.Button()
        Me.Tgprimepar21 = New System.Windows.Forms.TextBox()
        Me.Lgprimepar = New System.Windows.Forms.Label()
        Me.Tgprimepar2 = New System.Windows.Forms.TextBox()
        Me.GprimeButton = New System.Windows.Forms.Button()
        Me.Tgprimepar1 = New System.Windows.Forms.TextBox()
        Me.Tn7 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Tn6 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TModExppar21 = New System.Windows.Forms.TextBox()
        Me.LModExppar1 = New System.Windows.Forms.Label()
        Me.TModExppar2 = New System.Windows.Forms.TextBox()
        Me.TModExppar1 = New System.Windows.Forms.TextBox()
        Me.ModExpButton = New System.Windows.Forms.Button()
        Me.Tn5 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Tsqrpar21 = New System.Windows.Forms.TextBox()
        Me.Lsqrpar = New System.Windows.Forms.Label()
        Me.Tsqrpar2 = New System.Windows.Forms.TextBox()
        Me.SqrButton = New System.Windows.Forms.Button()
        Me.Tsqrpar1 = New System.Windows.Forms.TextBox()
        Me.Tdivpar21 = New System.Windows.Forms.TextBox()
        Me.Tmulpar21 = New System.Windows.Forms.TextBox()
        Me.Tint = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Ldivpar = New System.Windows.Forms.Label()
        Me.Tdivpar2 = New System.Windows.Forms.TextBox()
        Me.DivButton = New System.Windows.Forms.Button()
        Me.Tdivpar1 = New System.Windows.Forms.TextBox()
        Me.Lmulpar = New System.Windows.Forms.Label()
        Me.Tn4 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Tmulpar2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MulButton = New System.Windows.Forms.Button()
        Me.Tmulpar1 = New System.Windows.Forms.TextBox()
        Me.Tn3 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Tn2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Tn1 = New System.Windows.Forms.TextBox()
        Me.EndButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Tdigl = New System.Windows.Forms.TextBox()
        Me.Ldigl = New System.Windows.Forms.Label()
        Me.TLc1 = New System.Windows.Forms.TextBox()
        Me.TLc2 = New System.Windows.Forms.TextBox()
        Me.TLc4 = New System.Windows.Forms.TextBox()
        Me.TLc3 = New System.Windows.Forms.TextBox()
        Me.Taddpar3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Taddpar2 = New System.Windows.Forms.TextBox()
        Me.Taddpar1 = New System.Windows.Forms.TextBox()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.Tsubpar3 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Tsubpar2 = New System.Windows.Forms.TextBox()
        Me.Tsubpar1 = New System.Windows.Forms.TextBox()
        Me.SubButton = New System.Windows.Forms.Button()
        Me.Tpower2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Tpower1 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Limask = New System.Windows.Forms.Label()
        Me.Tnn4 = New System.Windows.Forms.TextBox()
        Me.Tnn5 = New System.Windows.Forms.TextBox()
        Me.Tnn6 = New System.Windows.Forms.TextBox()
        Me.Tnn7 = New System.Windows.Forms.TextBox()
        Me.Tnn1 = New System.Windows.Forms.TextBox()
        Me.Tnn2 = New System.Windows.Forms.TextBox()
        Me.Tnn3 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(290, 37)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 13)
        Me.Label11.TabIndex = 104
        Me.Label11.Text = "FB"
        '
        'TFB
        '
        Me.TFB.Location = New System.Drawing.Point(312, 33)
        Me.TFB.Name = "TFB"
        Me.TFB.Size = New System.Drawing.Size(22, 20)
        Me.TFB.TabIndex = 103
        Me.TFB.Text = "0"
        '
        'TLc5
        '
        Me.TLc5.Location = New System.Drawing.Point(417, 309)
        Me.TLc5.Name = "TLc5"
        Me.TLc5.Size = New System.Drawing.Size(35, 20)
        Me.TLc5.TabIndex = 102
        Me.TLc5.Text = "1"
        '
        'Tfermatpar21
        '
        Me.Tfermatpar21.Location = New System.Drawing.Point(346, 309)
        Me.Tfermatpar21.Name = "Tfermatpar21"
        Me.Tfermatpar21.Size = New System.Drawing.Size(65, 20)
        Me.Tfermatpar21.TabIndex = 101
        Me.Tfermatpar21.Text = "0"
        '
        'Lfermatpar1
        '
        Me.Lfermatpar1.AutoSize = True
        Me.Lfermatpar1.Location = New System.Drawing.Point(85, 316)
        Me.Lfermatpar1.Name = "Lfermatpar1"
        Me.Lfermatpar1.Size = New System.Drawing.Size(59, 13)
        Me.Lfermatpar1.TabIndex = 100
        Me.Lfermatpar1.Text = "n3 = n6*n7"
        '
        'Tfermatpar2
        '
        Me.Tfermatpar2.Location = New System.Drawing.Point(266, 310)
        Me.Tfermatpar2.Name = "Tfermatpar2"
        Me.Tfermatpar2.Size = New System.Drawing.Size(65, 20)
        Me.Tfermatpar2.TabIndex = 99
        Me.Tfermatpar2.Text = "0"
        '
        'Tfermatpar1
        '
        Me.Tfermatpar1.Location = New System.Drawing.Point(190, 309)
        Me.Tfermatpar1.Name = "Tfermatpar1"
        Me.Tfermatpar1.Size = New System.Drawing.Size(65, 20)
        Me.Tfermatpar1.TabIndex = 98
        Me.Tfermatpar1.Text = "1"
        '
        'FermatButton
        '
        Me.FermatButton.Location = New System.Drawing.Point(12, 305)
        Me.FermatButton.Name = "FermatButton"
        Me.FermatButton.Size = New System.Drawing.Size(59, 29)
        Me.FermatButton.TabIndex = 97
        Me.FermatButton.Text = "Fermat"
        Me.FermatButton.UseVisualStyleBackColor = True
        '
        'Tgprimepar21
        '
        Me.Tgprimepar21.Location = New System.Drawing.Point(346, 276)
        Me.Tgprimepar21.Name = "Tgprimepar21"
        Me.Tgprimepar21.Size = New System.Drawing.Size(65, 20)
        Me.Tgprimepar21.TabIndex = 96
        Me.Tgprimepar21.Text = "0"
        '
        'Lgprimepar
        '
        Me.Lgprimepar.AutoSize = True
        Me.Lgprimepar.Location = New System.Drawing.Point(85, 277)
        Me.Lgprimepar.Name = "Lgprimepar"
        Me.Lgprimepar.Size = New System.Drawing.Size(43, 13)
        Me.Lgprimepar.TabIndex = 95
        Me.Lgprimepar.Text = "n4 = n6"
        '
        'Tgprimepar2
        '
        Me.Tgprimepar2.Location = New System.Drawing.Point(266, 277)
        Me.Tgprimepar2.Name = "Tgprimepar2"
        Me.Tgprimepar2.Size = New System.Drawing.Size(65, 20)
        Me.Tgprimepar2.TabIndex = 94
        Me.Tgprimepar2.Text = "0"
        '
        'GprimeButton
        '
        Me.GprimeButton.Location = New System.Drawing.Point(12, 270)
        Me.GprimeButton.Name = "GprimeButton"
        Me.GprimeButton.Size = New System.Drawing.Size(59, 29)
        Me.GprimeButton.TabIndex = 93
        Me.GprimeButton.Text = "G Prime"
        Me.GprimeButton.UseVisualStyleBackColor = True
        '
        'Tgprimepar1
        '
        Me.Tgprimepar1.Location = New System.Drawing.Point(190, 275)
        Me.Tgprimepar1.Name = "Tgprimepar1"
        Me.Tgprimepar1.Size = New System.Drawing.Size(65, 20)
        Me.Tgprimepar1.TabIndex = 92
        Me.Tgprimepar1.Text = "10"
        '
        'Tn7
        '
        Me.Tn7.Location = New System.Drawing.Point(371, 34)
        Me.Tn7.Name = "Tn7"
        Me.Tn7.Size = New System.Drawing.Size(81, 20)
        Me.Tn7.TabIndex = 91
        Me.Tn7.Text = "3674609"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(340, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(19, 13)
        Me.Label9.TabIndex = 90
        Me.Label9.Text = "n7"
        '
        'Tn6
        '
        Me.Tn6.Location = New System.Drawing.Point(371, 6)
        Me.Tn6.Name = "Tn6"
        Me.Tn6.Size = New System.Drawing.Size(81, 20)
        Me.Tn6.TabIndex = 89
        Me.Tn6.Text = "3347831"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(340, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(19, 13)
        Me.Label10.TabIndex = 88
        Me.Label10.Text = "n6"
        '
        'TModExppar21
        '
        Me.TModExppar21.Location = New System.Drawing.Point(346, 239)
        Me.TModExppar21.Name = "TModExppar21"
        Me.TModExppar21.Size = New System.Drawing.Size(65, 20)
        Me.TModExppar21.TabIndex = 87
        Me.TModExppar21.Text = "0"
        '
        'LModExppar1
        '
        Me.LModExppar1.AutoSize = True
        Me.LModExppar1.Location = New System.Drawing.Point(86, 243)
        Me.LModExppar1.Name = "LModExppar1"
        Me.LModExppar1.Size = New System.Drawing.Size(93, 13)
        Me.LModExppar1.TabIndex = 86
        Me.LModExppar1.Text = "n5 = 2^n4 mod n3"
        '
        'TModExppar2
        '
        Me.TModExppar2.Location = New System.Drawing.Point(266, 240)
        Me.TModExppar2.Name = "TModExppar2"
        Me.TModExppar2.Size = New System.Drawing.Size(65, 20)
        Me.TModExppar2.TabIndex = 85
        Me.TModExppar2.Text = "0"
        '
        'TModExppar1
        '
        Me.TModExppar1.Location = New System.Drawing.Point(190, 239)
        Me.TModExppar1.Name = "TModExppar1"
        Me.TModExppar1.Size = New System.Drawing.Size(65, 20)
        Me.TModExppar1.TabIndex = 84
        Me.TModExppar1.Text = "50"
        '
        'ModExpButton
        '
        Me.ModExpButton.Location = New System.Drawing.Point(12, 235)
        Me.ModExpButton.Name = "ModExpButton"
        Me.ModExpButton.Size = New System.Drawing.Size(59, 29)
        Me.ModExpButton.TabIndex = 83
        Me.ModExpButton.Text = "Mod Ex"
        Me.ModExpButton.UseVisualStyleBackColor = True
        '
        'Tn5
        '
        Me.Tn5.Location = New System.Drawing.Point(275, 93)
        Me.Tn5.Name = "Tn5"
        Me.Tn5.Size = New System.Drawing.Size(175, 20)
        Me.Tn5.TabIndex = 82
        Me.Tn5.Text = "336789"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(250, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 13)
        Me.Label8.TabIndex = 81
        Me.Label8.Text = "n5"
        '
        'Tsqrpar21
        '
        Me.Tsqrpar21.Location = New System.Drawing.Point(346, 206)
        Me.Tsqrpar21.Name = "Tsqrpar21"
        Me.Tsqrpar21.Size = New System.Drawing.Size(65, 20)
        Me.Tsqrpar21.TabIndex = 80
        Me.Tsqrpar21.Text = "0"
        '
        'Lsqrpar
        '
        Me.Lsqrpar.AutoSize = True
        Me.Lsqrpar.Location = New System.Drawing.Point(85, 207)
        Me.Lsqrpar.Name = "Lsqrpar"
        Me.Lsqrpar.Size = New System.Drawing.Size(72, 13)
        Me.Lsqrpar.TabIndex = 79
        Me.Lsqrpar.Text = "n4 = SQR(n3)"
        '
        'Tsqrpar2
        '
        Me.Tsqrpar2.Location = New System.Drawing.Point(266, 207)
        Me.Tsqrpar2.Name = "Tsqrpar2"
        Me.Tsqrpar2.Size = New System.Drawing.Size(65, 20)
        Me.Tsqrpar2.TabIndex = 78
        Me.Tsqrpar2.Text = "0"
        '
        'SqrButton
        '
        Me.SqrButton.Location = New System.Drawing.Point(12, 200)
        Me.SqrButton.Name = "SqrButton"
        Me.SqrButton.Size = New System.Drawing.Size(59, 29)
        Me.SqrButton.TabIndex = 77
        Me.SqrButton.Text = "SQRoot"
        Me.SqrButton.UseVisualStyleBackColor = True
        '
        'Tsqrpar1
        '
        Me.Tsqrpar1.Location = New System.Drawing.Point(190, 205)
        Me.Tsqrpar1.Name = "Tsqrpar1"
        Me.Tsqrpar1.Size = New System.Drawing.Size(65, 20)
        Me.Tsqrpar1.TabIndex = 76
        Me.Tsqrpar1.Text = "200"
        '
        'Tdivpar21
        '
        Me.Tdivpar21.Location = New System.Drawing.Point(346, 171)
        Me.Tdivpar21.Name = "Tdivpar21"
        Me.Tdivpar21.Size = New System.Drawing.Size(65, 20)
        Me.Tdivpar21.TabIndex = 75
        Me.Tdivpar21.Text = "0"
        '
        'Tmulpar21
        '
        Me.Tmulpar21.Location = New System.Drawing.Point(346, 134)
        Me.Tmulpar21.Name = "Tmulpar21"
        Me.Tmulpar21.Size = New System.Drawing.Size(65, 20)
        Me.Tmulpar21.TabIndex = 74
        Me.Tmulpar21.Text = "0"
        '
        'Tint
        '
        Me.Tint.Location = New System.Drawing.Point(312, 8)
        Me.Tint.Name = "Tint"
        Me.Tint.Size = New System.Drawing.Size(22, 20)
        Me.Tint.TabIndex = 73
        Me.Tint.Text = "1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(290, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 13)
        Me.Label7.TabIndex = 72
        Me.Label7.Text = "int"
        '
        'Ldivpar
        '
        Me.Ldivpar.AutoSize = True
        Me.Ldivpar.Location = New System.Drawing.Point(85, 171)
        Me.Ldivpar.Name = "Ldivpar"
        Me.Ldivpar.Size = New System.Drawing.Size(60, 13)
        Me.Ldivpar.TabIndex = 71
        Me.Ldivpar.Text = "n4 = n3/n2"
        '
        'Tdivpar2
        '
        Me.Tdivpar2.Location = New System.Drawing.Point(266, 172)
        Me.Tdivpar2.Name = "Tdivpar2"
        Me.Tdivpar2.Size = New System.Drawing.Size(65, 20)
        Me.Tdivpar2.TabIndex = 70
        Me.Tdivpar2.Text = "0"
        '
        'DivButton
        '
        Me.DivButton.Location = New System.Drawing.Point(12, 165)
        Me.DivButton.Name = "DivButton"
        Me.DivButton.Size = New System.Drawing.Size(59, 29)
        Me.DivButton.TabIndex = 69
        Me.DivButton.Text = "Div"
        Me.DivButton.UseVisualStyleBackColor = True
        '
        'Tdivpar1
        '
        Me.Tdivpar1.Location = New System.Drawing.Point(190, 170)
        Me.Tdivpar1.Name = "Tdivpar1"
        Me.Tdivpar1.Size = New System.Drawing.Size(65, 20)
        Me.Tdivpar1.TabIndex = 68
        Me.Tdivpar1.Text = "2000"
        '
        'Lmulpar
        '
        Me.Lmulpar.AutoSize = True
        Me.Lmulpar.Location = New System.Drawing.Point(86, 138)
        Me.Lmulpar.Name = "Lmulpar"
        Me.Lmulpar.Size = New System.Drawing.Size(59, 13)
        Me.Lmulpar.TabIndex = 67
        Me.Lmulpar.Text = "n3 = n1*n2"
        '
        'Tn4
        '
        Me.Tn4.Location = New System.Drawing.Point(30, 93)
        Me.Tn4.Name = "Tn4"
        Me.Tn4.Size = New System.Drawing.Size(175, 20)
        Me.Tn4.TabIndex = 66
        Me.Tn4.Text = "336789"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 96)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(19, 13)
        Me.Label6.TabIndex = 65
        Me.Label6.Text = "n4"
        '
        'Tmulpar2
        '
        Me.Tmulpar2.Location = New System.Drawing.Point(266, 134)
        Me.Tmulpar2.Name = "Tmulpar2"
        Me.Tmulpar2.Size = New System.Drawing.Size(65, 20)
        Me.Tmulpar2.TabIndex = 63
        Me.Tmulpar2.Text = "0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(198, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "ncycli"
        '
        'MulButton
        '
        Me.MulButton.Location = New System.Drawing.Point(12, 130)
        Me.MulButton.Name = "MulButton"
        Me.MulButton.Size = New System.Drawing.Size(59, 29)
        Me.MulButton.TabIndex = 61
        Me.MulButton.Text = "Mul"
        Me.MulButton.UseVisualStyleBackColor = True
        '
        'Tmulpar1
        '
        Me.Tmulpar1.Location = New System.Drawing.Point(190, 135)
        Me.Tmulpar1.Name = "Tmulpar1"
        Me.Tmulpar1.Size = New System.Drawing.Size(65, 20)
        Me.Tmulpar1.TabIndex = 60
        Me.Tmulpar1.Text = "100000"
        '
        'Tn3
        '
        Me.Tn3.Location = New System.Drawing.Point(30, 61)
        Me.Tn3.Name = "Tn3"
        Me.Tn3.Size = New System.Drawing.Size(350, 20)
        Me.Tn3.TabIndex = 59
        Me.Tn3.Text = "152415787532388367501905199875019052100"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 13)
        Me.Label3.TabIndex = 58
        Me.Label3.Text = "n3"
        '
        'Tn2
        '
        Me.Tn2.Location = New System.Drawing.Point(30, 35)
        Me.Tn2.Name = "Tn2"
        Me.Tn2.Size = New System.Drawing.Size(175, 20)
        Me.Tn2.TabIndex = 57
        Me.Tn2.Text = "12345678901234567890"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 13)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "n2"
        '
        'Tn1
        '
        Me.Tn1.Location = New System.Drawing.Point(30, 6)
        Me.Tn1.Name = "Tn1"
        Me.Tn1.Size = New System.Drawing.Size(175, 20)
        Me.Tn1.TabIndex = 55
        Me.Tn1.Text = "12345678901234567890"
        '
        'EndButton
        '
        Me.EndButton.Location = New System.Drawing.Point(239, 3)
        Me.EndButton.Name = "EndButton"
        Me.EndButton.Size = New System.Drawing.Size(50, 25)
        Me.EndButton.TabIndex = 54
        Me.EndButton.Text = "End"
        Me.EndButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 13)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "n1"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(277, 118)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(31, 13)
        Me.Label12.TabIndex = 105
        Me.Label12.Text = "Array"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(357, 118)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 13)
        Me.Label13.TabIndex = 106
        Me.Label13.Text = "Integer"
        '
        'Tdigl
        '
        Me.Tdigl.Location = New System.Drawing.Point(454, 60)
        Me.Tdigl.Name = "Tdigl"
        Me.Tdigl.Size = New System.Drawing.Size(22, 20)
        Me.Tdigl.TabIndex = 108
        Me.Tdigl.Text = "7"
        '
        'Ldigl
        '
        Me.Ldigl.AutoSize = True
        Me.Ldigl.Location = New System.Drawing.Point(412, 63)
        Me.Ldigl.Name = "Ldigl"
        Me.Ldigl.Size = New System.Drawing.Size(35, 13)
        Me.Ldigl.TabIndex = 107
        Me.Ldigl.Text = "n digit"
        '
        'TLc1
        '
        Me.TLc1.Location = New System.Drawing.Point(417, 171)
        Me.TLc1.Name = "TLc1"
        Me.TLc1.Size = New System.Drawing.Size(35, 20)
        Me.TLc1.TabIndex = 109
        Me.TLc1.Text = "1"
        '
        'TLc2
        '
        Me.TLc2.Location = New System.Drawing.Point(415, 205)
        Me.TLc2.Name = "TLc2"
        Me.TLc2.Size = New System.Drawing.Size(35, 20)
        Me.TLc2.TabIndex = 110
        Me.TLc2.Text = "1"
        '
        'TLc4
        '
        Me.TLc4.Location = New System.Drawing.Point(417, 275)
        Me.TLc4.Name = "TLc4"
        Me.TLc4.Size = New System.Drawing.Size(35, 20)
        Me.TLc4.TabIndex = 111
        Me.TLc4.Text = "1"
        '
        'TLc3
        '
        Me.TLc3.Location = New System.Drawing.Point(417, 240)
        Me.TLc3.Name = "TLc3"
        Me.TLc3.Size = New System.Drawing.Size(35, 20)
        Me.TLc3.TabIndex = 112
        Me.TLc3.Text = "1"
        '
        'Taddpar3
        '
        Me.Taddpar3.Location = New System.Drawing.Point(346, 344)
        Me.Taddpar3.Name = "Taddpar3"
        Me.Taddpar3.Size = New System.Drawing.Size(65, 20)
        Me.Taddpar3.TabIndex = 117
        Me.Taddpar3.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(83, 347)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 116
        Me.Label5.Text = "n3 = n1 + n2"
        '
        'Taddpar2
        '
        Me.Taddpar2.Location = New System.Drawing.Point(266, 345)
        Me.Taddpar2.Name = "Taddpar2"
        Me.Taddpar2.Size = New System.Drawing.Size(65, 20)
        Me.Taddpar2.TabIndex = 115
        Me.Taddpar2.Text = "0"
        '
        'Taddpar1
        '
        Me.Taddpar1.Location = New System.Drawing.Point(190, 344)
        Me.Taddpar1.Name = "Taddpar1"
        Me.Taddpar1.Size = New System.Drawing.Size(65, 20)
        Me.Taddpar1.TabIndex = 114
        Me.Taddpar1.Text = "1000"
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(12, 340)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(59, 29)
        Me.AddButton.TabIndex = 113
        Me.AddButton.Text = "Add"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'Tsubpar3
        '
        Me.Tsubpar3.Location = New System.Drawing.Point(346, 379)
        Me.Tsubpar3.Name = "Tsubpar3"
        Me.Tsubpar3.Size = New System.Drawing.Size(65, 20)
        Me.Tsubpar3.TabIndex = 126
        Me.Tsubpar3.Text = "0"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(83, 382)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(64, 13)
        Me.Label16.TabIndex = 125
        Me.Label16.Text = "n3 = n1 - n2"
        '
        'Tsubpar2
        '
        Me.Tsubpar2.Location = New System.Drawing.Point(266, 380)
        Me.Tsubpar2.Name = "Tsubpar2"
        Me.Tsubpar2.Size = New System.Drawing.Size(65, 20)
        Me.Tsubpar2.TabIndex = 124
        Me.Tsubpar2.Text = "0"
        '
        'Tsubpar1
        '
        Me.Tsubpar1.Location = New System.Drawing.Point(190, 379)
        Me.Tsubpar1.Name = "Tsubpar1"
        Me.Tsubpar1.Size = New System.Drawing.Size(65, 20)
        Me.Tsubpar1.TabIndex = 123
        Me.Tsubpar1.Text = "1000"
        '
        'SubButton
        '
        Me.SubButton.Location = New System.Drawing.Point(12, 375)
        Me.SubButton.Name = "SubButton"
        Me.SubButton.Size = New System.Drawing.Size(59, 29)
        Me.SubButton.TabIndex = 122
        Me.SubButton.Text = "Sub"
        Me.SubButton.UseVisualStyleBackColor = True
        '
        'Tpower2
        '
        Me.Tpower2.Location = New System.Drawing.Point(286, 409)
        Me.Tpower2.Name = "Tpower2"
        Me.Tpower2.Size = New System.Drawing.Size(170, 20)
        Me.Tpower2.TabIndex = 130
        Me.Tpower2.Text = "1000"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(229, 412)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(41, 13)
        Me.Label15.TabIndex = 129
        Me.Label15.Text = "Double"
        '
        'Tpower1
        '
        Me.Tpower1.Location = New System.Drawing.Point(52, 409)
        Me.Tpower1.Name = "Tpower1"
        Me.Tpower1.Size = New System.Drawing.Size(170, 20)
        Me.Tpower1.TabIndex = 128
        Me.Tpower1.Text = "1000"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(9, 412)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 13)
        Me.Label14.TabIndex = 127
        Me.Label14.Text = "Integer"
        '
        'Limask
        '
        Me.Limask.AutoSize = True
        Me.Limask.Location = New System.Drawing.Point(258, 35)
        Me.Limask.Name = "Limask"
        Me.Limask.Size = New System.Drawing.Size(11, 13)
        Me.Limask.TabIndex = 131
        Me.Limask.Text = "ii"
        '
        'Tnn4
        '
        Me.Tnn4.Location = New System.Drawing.Point(212, 93)
        Me.Tnn4.Name = "Tnn4"
        Me.Tnn4.Size = New System.Drawing.Size(20, 20)
        Me.Tnn4.TabIndex = 132
        Me.Tnn4.Text = "1"
        '
        'Tnn5
        '
        Me.Tnn5.Location = New System.Drawing.Point(456, 93)
        Me.Tnn5.Name = "Tnn5"
        Me.Tnn5.Size = New System.Drawing.Size(20, 20)
        Me.Tnn5.TabIndex = 133
        Me.Tnn5.Text = "1"
        '
        'Tnn6
        '
        Me.Tnn6.Location = New System.Drawing.Point(458, 6)
        Me.Tnn6.Name = "Tnn6"
        Me.Tnn6.Size = New System.Drawing.Size(20, 20)
        Me.Tnn6.TabIndex = 134
        Me.Tnn6.Text = "1"
        '
        'Tnn7
        '
        Me.Tnn7.Location = New System.Drawing.Point(456, 33)
        Me.Tnn7.Name = "Tnn7"
        Me.Tnn7.Size = New System.Drawing.Size(20, 20)
        Me.Tnn7.TabIndex = 135
        Me.Tnn7.Text = "1"
        '
        'Tnn1
        '
        Me.Tnn1.Location = New System.Drawing.Point(209, 6)
        Me.Tnn1.Name = "Tnn1"
        Me.Tnn1.Size = New System.Drawing.Size(20, 20)
        Me.Tnn1.TabIndex = 136
        Me.Tnn1.Text = "3"
        '
        'Tnn2
        '
        Me.Tnn2.Location = New System.Drawing.Point(209, 34)
        Me.Tnn2.Name = "Tnn2"
        Me.Tnn2.Size = New System.Drawing.Size(20, 20)
        Me.Tnn2.TabIndex = 137
        Me.Tnn2.Text = "3"
        '
        'Tnn3
        '
        Me.Tnn3.Location = New System.Drawing.Point(386, 61)
        Me.Tnn3.Name = "Tnn3"
        Me.Tnn3.Size = New System.Drawing.Size(20, 20)
        Me.Tnn3.TabIndex = 138
        Me.Tnn3.Text = "6"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 335)
        Me.Controls.Add(Me.Tnn3)
        Me.Controls.Add(Me.Tnn2)
        Me.Controls.Add(Me.Tnn1)
        Me.Controls.Add(Me.Tnn7)
        Me.Controls.Add(Me.Tnn6)
        Me.Controls.Add(Me.Tnn5)
        Me.Controls.Add(Me.Tnn4)
        Me.Controls.Add(Me.Limask)
        Me.Controls.Add(Me.Tpower2)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Tpower1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Tsubpar3)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Tsubpar2)
        Me.Controls.Add(Me.Tsubpar1)
        Me.Controls.Add(Me.SubButton)
        Me.Controls.Add(Me.Taddpar3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Taddpar2)
        Me.Controls.Add(Me.Taddpar1)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.TLc3)
        Me.Controls.Add(Me.TLc4)
        Me.Controls.Add(Me.TLc2)
        Me.Controls.Add(Me.TLc1)
        Me.Controls.Add(Me.Tdigl)
        Me.Controls.Add(Me.Ldigl)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TFB)
        Me.Controls.Add(Me.TLc5)
        Me.Controls.Add(Me.Tfermatpar21)
        Me.Controls.Add(Me.Lfermatpar1)
        Me.Controls.Add(Me.Tfermatpar2)
        Me.Controls.Add(Me.Tfermatpar1)
        Me.Controls.Add(Me.FermatButton)
        Me.Controls.Add(Me.Tgprimepar21)
        Me.Controls.Add(Me.Lgprimepar)
        Me.Controls.Add(Me.Tgprimepar2)
        Me.Controls.Add(Me.GprimeButton)
        Me.Controls.Add(Me.Tgprimepar1)
        Me.Controls.Add(Me.Tn7)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Tn6)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TModExppar21)
        Me.Controls.Add(Me.LModExppar1)
        Me.Controls.Add(Me.TModExppar2)
        Me.Controls.Add(Me.TModExppar1)
        Me.Controls.Add(Me.ModExpButton)
        Me.Controls.Add(Me.Tn5)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Tsqrpar21)
        Me.Controls.Add(Me.Lsqrpar)
        Me.Controls.Add(Me.Tsqrpar2)
        Me.Controls.Add(Me.SqrButton)
        Me.Controls.Add(Me.Tsqrpar1)
        Me.Controls.Add(Me.Tdivpar21)
        Me.Controls.Add(Me.Tmulpar21)
        Me.Controls.Add(Me.Tint)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Ldivpar)
        Me.Controls.Add(Me.Tdivpar2)
        Me.Controls.Add(Me.DivButton)
        Me.Controls.Add(Me.Tdivpar1)
        Me.Controls.Add(Me.Lmulpar)
        Me.Controls.Add(Me.Tn4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Tmulpar2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.MulButton)
        Me.Controls.Add(Me.Tmulpar1)
        Me.Controls.Add(Me.Tn3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Tn2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Tn1)
        Me.Controls.Add(Me.EndButton)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Form1"
        Me.Text = "VB2010 Performance Control Form"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TFB As System.Windows.Forms.TextBox
    Friend WithEvents TLc5 As System.Windows.Forms.TextBox
    Friend WithEvents Tfermatpar21 As System.Windows.Forms.TextBox
    Friend WithEvents Lfermatpar1 As System.Windows.Forms.Label
    Friend WithEvents Tfermatpar2 As System.Windows.Forms.TextBox
    Friend WithEvents Tfermatpar1 As System.Windows.Forms.TextBox
    Friend WithEvents FermatButton As System.Windows.Forms.Button
    Friend WithEvents Tgprimepar21 As System.Windows.Forms.TextBox
    Friend WithEvents Lgprimepar As System.Windows.Forms.Label
    Friend WithEvents Tgprimepar2 As System.Windows.Forms.TextBox
    Friend WithEvents GprimeButton As System.Windows.Forms.Button
    Friend WithEvents Tgprimepar1 As System.Windows.Forms.TextBox
    Friend WithEvents Tn7 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Tn6 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TModExppar21 As System.Windows.Forms.TextBox
    Friend WithEvents LModExppar1 As System.Windows.Forms.Label
    Friend WithEvents TModExppar2 As System.Windows.Forms.TextBox
    Friend WithEvents TModExppar1 As System.Windows.Forms.TextBox
    Friend WithEvents ModExpButton As System.Windows.Forms.Button
    Friend WithEvents Tn5 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Tsqrpar21 As System.Windows.Forms.TextBox
    Friend WithEvents Lsqrpar As System.Windows.Forms.Label
    Friend WithEvents Tsqrpar2 As System.Windows.Forms.TextBox
    Friend WithEvents SqrButton As System.Windows.Forms.Button
    Friend WithEvents Tsqrpar1 As System.Windows.Forms.TextBox
    Friend WithEvents Tdivpar21 As System.Windows.Forms.TextBox
    Friend WithEvents Tmulpar21 As System.Windows.Forms.TextBox
    Friend WithEvents Tint As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Ldivpar As System.Windows.Forms.Label
    Friend WithEvents Tdivpar2 As System.Windows.Forms.TextBox
    Friend WithEvents DivButton As System.Windows.Forms.Button
    Friend WithEvents Tdivpar1 As System.Windows.Forms.TextBox
    Friend WithEvents Lmulpar As System.Windows.Forms.Label
    Friend WithEvents Tn4 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Tmulpar2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MulButton As System.Windows.Forms.Button
    Friend WithEvents Tmulpar1 As System.Windows.Forms.TextBox
    Friend WithEvents Tn3 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Tn2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Tn1 As System.Windows.Forms.TextBox
    Friend WithEvents EndButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Tdigl As System.Windows.Forms.TextBox
    Friend WithEvents Ldigl As System.Windows.Forms.Label
    Friend WithEvents TLc1 As System.Windows.Forms.TextBox
    Friend WithEvents TLc2 As System.Windows.Forms.TextBox
    Friend WithEvents TLc4 As System.Windows.Forms.TextBox
    Friend WithEvents TLc3 As System.Windows.Forms.TextBox
    Friend WithEvents Taddpar3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Taddpar2 As System.Windows.Forms.TextBox
    Friend WithEvents Taddpar1 As System.Windows.Forms.TextBox
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents Tsubpar3 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Tsubpar2 As System.Windows.Forms.TextBox
    Friend WithEvents Tsubpar1 As System.Windows.Forms.TextBox
    Friend WithEvents SubButton As System.Windows.Forms.Button
    Friend WithEvents Tpower2 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Tpower1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Limask As System.Windows.Forms.Label
    Friend WithEvents Tnn4 As System.Windows.Forms.TextBox
    Friend WithEvents Tnn5 As System.Windows.Forms.TextBox
    Friend WithEvents Tnn6 As System.Windows.Forms.TextBox
    Friend WithEvents Tnn7 As System.Windows.Forms.TextBox
    Friend WithEvents Tnn1 As System.Windows.Forms.TextBox
    Friend WithEvents Tnn2 As System.Windows.Forms.TextBox
    Friend WithEvents Tnn3 As System.Windows.Forms.TextBox

End Class
