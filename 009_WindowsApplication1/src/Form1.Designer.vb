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
        Me.Tnn = New System.Windows.Forms.TextBox
        Me.ButtonStart = New System.Windows.Forms.Button
        Me.Tpm1 = New System.Windows.Forms.TextBox
        Me.Lpm1 = New System.Windows.Forms.Label
        Me.Tpm2 = New System.Windows.Forms.TextBox
        Me.Tpm22 = New System.Windows.Forms.TextBox
        Me.Lpm11 = New System.Windows.Forms.Label
        Me.Tpm11 = New System.Windows.Forms.TextBox
        Me.Txmax = New System.Windows.Forms.TextBox
        Me.Lxmax = New System.Windows.Forms.Label
        Me.Tper = New System.Windows.Forms.TextBox
        Me.Lnn = New System.Windows.Forms.Label
        Me.Lper = New System.Windows.Forms.Label
        Me.ButtonEnd = New System.Windows.Forms.Button
        Me.Ldirection = New System.Windows.Forms.Label
        Me.Tdirection = New System.Windows.Forms.TextBox
        Me.LArray_Logic = New System.Windows.Forms.Label
        Me.TArray_Logic = New System.Windows.Forms.TextBox
        Me.Lmethod = New System.Windows.Forms.Label
        Me.TMethod = New System.Windows.Forms.TextBox
        Me.Lloopc = New System.Windows.Forms.Label
        Me.Tloopc = New System.Windows.Forms.TextBox
        Me.Ltestpriem = New System.Windows.Forms.Label
        Me.Ttestpriem = New System.Windows.Forms.TextBox
        Me.Lfrontback = New System.Windows.Forms.Label
        Me.Tfrontback = New System.Windows.Forms.TextBox
        Me.Ttest = New System.Windows.Forms.TextBox
        Me.Ltest = New System.Windows.Forms.Label
        Me.Lncycli = New System.Windows.Forms.Label
        Me.Tncycli1 = New System.Windows.Forms.TextBox
        Me.Tpar10 = New System.Windows.Forms.TextBox
        Me.Lpar1 = New System.Windows.Forms.Label
        Me.Tpar20 = New System.Windows.Forms.TextBox
        Me.ButtonIStart = New System.Windows.Forms.Button
        Me.LTestMesg = New System.Windows.Forms.Label
        Me.Limask = New System.Windows.Forms.Label
        Me.TLc = New System.Windows.Forms.TextBox
        Me.Tpar40 = New System.Windows.Forms.TextBox
        Me.Tpar30 = New System.Windows.Forms.TextBox
        Me.Tpar41 = New System.Windows.Forms.TextBox
        Me.Tpar31 = New System.Windows.Forms.TextBox
        Me.Tpar21 = New System.Windows.Forms.TextBox
        Me.Tpar11 = New System.Windows.Forms.TextBox
        Me.Tncycli2 = New System.Windows.Forms.TextBox
        Me.Tpar42 = New System.Windows.Forms.TextBox
        Me.Tpar32 = New System.Windows.Forms.TextBox
        Me.Tpar22 = New System.Windows.Forms.TextBox
        Me.Tpar12 = New System.Windows.Forms.TextBox
        Me.Tncycli3 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Tdigl = New System.Windows.Forms.TextBox
        Me.Ldigl = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Tnn
        '
        Me.Tnn.Location = New System.Drawing.Point(97, 16)
        Me.Tnn.Name = "Tnn"
        Me.Tnn.Size = New System.Drawing.Size(244, 20)
        Me.Tnn.TabIndex = 0
        Me.Tnn.Text = "0"
        Me.Tnn.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ButtonStart
        '
        Me.ButtonStart.Location = New System.Drawing.Point(7, 12)
        Me.ButtonStart.Name = "ButtonStart"
        Me.ButtonStart.Size = New System.Drawing.Size(56, 19)
        Me.ButtonStart.TabIndex = 3
        Me.ButtonStart.Text = "Start"
        Me.ButtonStart.UseVisualStyleBackColor = True
        '
        'Tpm1
        '
        Me.Tpm1.Location = New System.Drawing.Point(152, 42)
        Me.Tpm1.Name = "Tpm1"
        Me.Tpm1.Size = New System.Drawing.Size(78, 20)
        Me.Tpm1.TabIndex = 4
        Me.Tpm1.Text = "33478079"
        Me.Tpm1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Lpm1
        '
        Me.Lpm1.AutoSize = True
        Me.Lpm1.Location = New System.Drawing.Point(85, 45)
        Me.Lpm1.Name = "Lpm1"
        Me.Lpm1.Size = New System.Drawing.Size(49, 13)
        Me.Lpm1.TabIndex = 5
        Me.Lpm1.Text = "Prime #1"
        '
        'Tpm2
        '
        Me.Tpm2.Location = New System.Drawing.Point(290, 43)
        Me.Tpm2.Name = "Tpm2"
        Me.Tpm2.Size = New System.Drawing.Size(87, 20)
        Me.Tpm2.TabIndex = 6
        Me.Tpm2.Text = "36746063"
        Me.Tpm2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tpm22
        '
        Me.Tpm22.Location = New System.Drawing.Point(292, 68)
        Me.Tpm22.Name = "Tpm22"
        Me.Tpm22.Size = New System.Drawing.Size(87, 20)
        Me.Tpm22.TabIndex = 9
        Me.Tpm22.Text = "7"
        Me.Tpm22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Lpm11
        '
        Me.Lpm11.AutoSize = True
        Me.Lpm11.Location = New System.Drawing.Point(75, 71)
        Me.Lpm11.Name = "Lpm11"
        Me.Lpm11.Size = New System.Drawing.Size(71, 13)
        Me.Lpm11.TabIndex = 8
        Me.Lpm11.Text = "(Pr1 + Pr2) /2"
        '
        'Tpm11
        '
        Me.Tpm11.Location = New System.Drawing.Point(152, 69)
        Me.Tpm11.Name = "Tpm11"
        Me.Tpm11.Size = New System.Drawing.Size(78, 20)
        Me.Tpm11.TabIndex = 7
        Me.Tpm11.Text = "3"
        Me.Tpm11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txmax
        '
        Me.Txmax.Location = New System.Drawing.Point(239, 94)
        Me.Txmax.Name = "Txmax"
        Me.Txmax.Size = New System.Drawing.Size(35, 20)
        Me.Txmax.TabIndex = 10
        Me.Txmax.Text = "7"
        '
        'Lxmax
        '
        Me.Lxmax.AutoSize = True
        Me.Lxmax.Location = New System.Drawing.Point(199, 97)
        Me.Lxmax.Name = "Lxmax"
        Me.Lxmax.Size = New System.Drawing.Size(31, 13)
        Me.Lxmax.TabIndex = 11
        Me.Lxmax.Text = "xmax"
        '
        'Tper
        '
        Me.Tper.Location = New System.Drawing.Point(58, 94)
        Me.Tper.Name = "Tper"
        Me.Tper.Size = New System.Drawing.Size(135, 20)
        Me.Tper.TabIndex = 22
        Me.Tper.Text = "0"
        Me.Tper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Lnn
        '
        Me.Lnn.AutoSize = True
        Me.Lnn.Location = New System.Drawing.Point(78, 20)
        Me.Lnn.Name = "Lnn"
        Me.Lnn.Size = New System.Drawing.Size(13, 13)
        Me.Lnn.TabIndex = 23
        Me.Lnn.Text = "n"
        '
        'Lper
        '
        Me.Lper.AutoSize = True
        Me.Lper.Location = New System.Drawing.Point(12, 97)
        Me.Lper.Name = "Lper"
        Me.Lper.Size = New System.Drawing.Size(36, 13)
        Me.Lper.TabIndex = 24
        Me.Lper.Text = "period"
        '
        'ButtonEnd
        '
        Me.ButtonEnd.Location = New System.Drawing.Point(7, 37)
        Me.ButtonEnd.Name = "ButtonEnd"
        Me.ButtonEnd.Size = New System.Drawing.Size(56, 19)
        Me.ButtonEnd.TabIndex = 25
        Me.ButtonEnd.Text = "End"
        Me.ButtonEnd.UseVisualStyleBackColor = True
        '
        'Ldirection
        '
        Me.Ldirection.AutoSize = True
        Me.Ldirection.Location = New System.Drawing.Point(201, 291)
        Me.Ldirection.Name = "Ldirection"
        Me.Ldirection.Size = New System.Drawing.Size(47, 13)
        Me.Ldirection.TabIndex = 38
        Me.Ldirection.Text = "direction"
        '
        'Tdirection
        '
        Me.Tdirection.Location = New System.Drawing.Point(239, 288)
        Me.Tdirection.Name = "Tdirection"
        Me.Tdirection.Size = New System.Drawing.Size(32, 20)
        Me.Tdirection.TabIndex = 37
        Me.Tdirection.Text = "1"
        '
        'LArray_Logic
        '
        Me.LArray_Logic.AutoSize = True
        Me.LArray_Logic.Location = New System.Drawing.Point(12, 292)
        Me.LArray_Logic.Name = "LArray_Logic"
        Me.LArray_Logic.Size = New System.Drawing.Size(60, 13)
        Me.LArray_Logic.TabIndex = 42
        Me.LArray_Logic.Text = "Array Logic"
        '
        'TArray_Logic
        '
        Me.TArray_Logic.Location = New System.Drawing.Point(78, 288)
        Me.TArray_Logic.Name = "TArray_Logic"
        Me.TArray_Logic.Size = New System.Drawing.Size(27, 20)
        Me.TArray_Logic.TabIndex = 41
        Me.TArray_Logic.Text = "2 "
        '
        'Lmethod
        '
        Me.Lmethod.AutoSize = True
        Me.Lmethod.Location = New System.Drawing.Point(111, 292)
        Me.Lmethod.Name = "Lmethod"
        Me.Lmethod.Size = New System.Drawing.Size(43, 13)
        Me.Lmethod.TabIndex = 40
        Me.Lmethod.Text = "Method"
        '
        'TMethod
        '
        Me.TMethod.Location = New System.Drawing.Point(166, 288)
        Me.TMethod.Name = "TMethod"
        Me.TMethod.Size = New System.Drawing.Size(27, 20)
        Me.TMethod.TabIndex = 39
        Me.TMethod.Text = "3"
        '
        'Lloopc
        '
        Me.Lloopc.AutoSize = True
        Me.Lloopc.Location = New System.Drawing.Point(289, 97)
        Me.Lloopc.Name = "Lloopc"
        Me.Lloopc.Size = New System.Drawing.Size(37, 13)
        Me.Lloopc.TabIndex = 44
        Me.Lloopc.Text = "Loopc"
        '
        'Tloopc
        '
        Me.Tloopc.Location = New System.Drawing.Point(343, 94)
        Me.Tloopc.Name = "Tloopc"
        Me.Tloopc.Size = New System.Drawing.Size(35, 20)
        Me.Tloopc.TabIndex = 43
        Me.Tloopc.Text = "10"
        '
        'Ltestpriem
        '
        Me.Ltestpriem.AutoSize = True
        Me.Ltestpriem.Location = New System.Drawing.Point(188, 123)
        Me.Ltestpriem.Name = "Ltestpriem"
        Me.Ltestpriem.Size = New System.Drawing.Size(42, 13)
        Me.Ltestpriem.TabIndex = 48
        Me.Ltestpriem.Text = "T priem"
        '
        'Ttestpriem
        '
        Me.Ttestpriem.Location = New System.Drawing.Point(239, 120)
        Me.Ttestpriem.Name = "Ttestpriem"
        Me.Ttestpriem.Size = New System.Drawing.Size(35, 20)
        Me.Ttestpriem.TabIndex = 47
        Me.Ttestpriem.Text = "0"
        '
        'Lfrontback
        '
        Me.Lfrontback.AutoSize = True
        Me.Lfrontback.Location = New System.Drawing.Point(287, 288)
        Me.Lfrontback.Name = "Lfrontback"
        Me.Lfrontback.Size = New System.Drawing.Size(44, 13)
        Me.Lfrontback.TabIndex = 46
        Me.Lfrontback.Text = "Fr Back"
        '
        'Tfrontback
        '
        Me.Tfrontback.Location = New System.Drawing.Point(344, 288)
        Me.Tfrontback.Name = "Tfrontback"
        Me.Tfrontback.Size = New System.Drawing.Size(35, 20)
        Me.Tfrontback.TabIndex = 45
        Me.Tfrontback.Text = "0"
        '
        'Ttest
        '
        Me.Ttest.Location = New System.Drawing.Point(21, 170)
        Me.Ttest.Name = "Ttest"
        Me.Ttest.Size = New System.Drawing.Size(27, 20)
        Me.Ttest.TabIndex = 49
        Me.Ttest.Text = "0"
        '
        'Ltest
        '
        Me.Ltest.AutoSize = True
        Me.Ltest.Location = New System.Drawing.Point(24, 152)
        Me.Ltest.Name = "Ltest"
        Me.Ltest.Size = New System.Drawing.Size(24, 13)
        Me.Ltest.TabIndex = 50
        Me.Ltest.Text = "test"
        '
        'Lncycli
        '
        Me.Lncycli.AutoSize = True
        Me.Lncycli.Location = New System.Drawing.Point(69, 152)
        Me.Lncycli.Name = "Lncycli"
        Me.Lncycli.Size = New System.Drawing.Size(34, 13)
        Me.Lncycli.TabIndex = 51
        Me.Lncycli.Text = "ncycli"
        '
        'Tncycli1
        '
        Me.Tncycli1.Location = New System.Drawing.Point(67, 170)
        Me.Tncycli1.Name = "Tncycli1"
        Me.Tncycli1.Size = New System.Drawing.Size(45, 20)
        Me.Tncycli1.TabIndex = 52
        Me.Tncycli1.Text = "200"
        Me.Tncycli1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tpar10
        '
        Me.Tpar10.Location = New System.Drawing.Point(123, 170)
        Me.Tpar10.Name = "Tpar10"
        Me.Tpar10.Size = New System.Drawing.Size(47, 20)
        Me.Tpar10.TabIndex = 53
        Me.Tpar10.Text = "0"
        '
        'Lpar1
        '
        Me.Lpar1.AutoSize = True
        Me.Lpar1.Location = New System.Drawing.Point(122, 152)
        Me.Lpar1.Name = "Lpar1"
        Me.Lpar1.Size = New System.Drawing.Size(32, 13)
        Me.Lpar1.TabIndex = 54
        Me.Lpar1.Text = "dtime"
        '
        'Tpar20
        '
        Me.Tpar20.Location = New System.Drawing.Point(189, 170)
        Me.Tpar20.Name = "Tpar20"
        Me.Tpar20.Size = New System.Drawing.Size(55, 20)
        Me.Tpar20.TabIndex = 55
        Me.Tpar20.Text = "0"
        '
        'ButtonIStart
        '
        Me.ButtonIStart.Location = New System.Drawing.Point(7, 65)
        Me.ButtonIStart.Name = "ButtonIStart"
        Me.ButtonIStart.Size = New System.Drawing.Size(56, 19)
        Me.ButtonIStart.TabIndex = 56
        Me.ButtonIStart.Text = "IStart"
        Me.ButtonIStart.UseVisualStyleBackColor = True
        '
        'LTestMesg
        '
        Me.LTestMesg.AutoSize = True
        Me.LTestMesg.Location = New System.Drawing.Point(69, 127)
        Me.LTestMesg.Name = "LTestMesg"
        Me.LTestMesg.Size = New System.Drawing.Size(54, 13)
        Me.LTestMesg.TabIndex = 57
        Me.LTestMesg.Text = "TestMesg"
        '
        'Limask
        '
        Me.Limask.AutoSize = True
        Me.Limask.Location = New System.Drawing.Point(362, 20)
        Me.Limask.Name = "Limask"
        Me.Limask.Size = New System.Drawing.Size(11, 13)
        Me.Limask.TabIndex = 60
        Me.Limask.Text = "ii"
        '
        'TLc
        '
        Me.TLc.Location = New System.Drawing.Point(254, 262)
        Me.TLc.Name = "TLc"
        Me.TLc.Size = New System.Drawing.Size(47, 20)
        Me.TLc.TabIndex = 61
        Me.TLc.Text = "Lc"
        '
        'Tpar40
        '
        Me.Tpar40.Location = New System.Drawing.Point(333, 170)
        Me.Tpar40.Name = "Tpar40"
        Me.Tpar40.Size = New System.Drawing.Size(55, 20)
        Me.Tpar40.TabIndex = 63
        Me.Tpar40.Text = "0"
        '
        'Tpar30
        '
        Me.Tpar30.Location = New System.Drawing.Point(267, 170)
        Me.Tpar30.Name = "Tpar30"
        Me.Tpar30.Size = New System.Drawing.Size(47, 20)
        Me.Tpar30.TabIndex = 62
        Me.Tpar30.Text = "0"
        '
        'Tpar41
        '
        Me.Tpar41.Location = New System.Drawing.Point(333, 196)
        Me.Tpar41.Name = "Tpar41"
        Me.Tpar41.Size = New System.Drawing.Size(55, 20)
        Me.Tpar41.TabIndex = 68
        Me.Tpar41.Text = "0"
        '
        'Tpar31
        '
        Me.Tpar31.Location = New System.Drawing.Point(267, 196)
        Me.Tpar31.Name = "Tpar31"
        Me.Tpar31.Size = New System.Drawing.Size(47, 20)
        Me.Tpar31.TabIndex = 67
        Me.Tpar31.Text = "0"
        '
        'Tpar21
        '
        Me.Tpar21.Location = New System.Drawing.Point(189, 196)
        Me.Tpar21.Name = "Tpar21"
        Me.Tpar21.Size = New System.Drawing.Size(55, 20)
        Me.Tpar21.TabIndex = 66
        Me.Tpar21.Text = "0"
        '
        'Tpar11
        '
        Me.Tpar11.Location = New System.Drawing.Point(123, 196)
        Me.Tpar11.Name = "Tpar11"
        Me.Tpar11.Size = New System.Drawing.Size(47, 20)
        Me.Tpar11.TabIndex = 65
        Me.Tpar11.Text = "0"
        '
        'Tncycli2
        '
        Me.Tncycli2.Location = New System.Drawing.Point(67, 196)
        Me.Tncycli2.Name = "Tncycli2"
        Me.Tncycli2.Size = New System.Drawing.Size(45, 20)
        Me.Tncycli2.TabIndex = 64
        Me.Tncycli2.Text = "10000"
        Me.Tncycli2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tpar42
        '
        Me.Tpar42.Location = New System.Drawing.Point(333, 222)
        Me.Tpar42.Name = "Tpar42"
        Me.Tpar42.Size = New System.Drawing.Size(55, 20)
        Me.Tpar42.TabIndex = 73
        Me.Tpar42.Text = "0"
        '
        'Tpar32
        '
        Me.Tpar32.Location = New System.Drawing.Point(267, 222)
        Me.Tpar32.Name = "Tpar32"
        Me.Tpar32.Size = New System.Drawing.Size(47, 20)
        Me.Tpar32.TabIndex = 72
        Me.Tpar32.Text = "0"
        '
        'Tpar22
        '
        Me.Tpar22.Location = New System.Drawing.Point(189, 222)
        Me.Tpar22.Name = "Tpar22"
        Me.Tpar22.Size = New System.Drawing.Size(55, 20)
        Me.Tpar22.TabIndex = 71
        Me.Tpar22.Text = "0"
        '
        'Tpar12
        '
        Me.Tpar12.Location = New System.Drawing.Point(123, 222)
        Me.Tpar12.Name = "Tpar12"
        Me.Tpar12.Size = New System.Drawing.Size(47, 20)
        Me.Tpar12.TabIndex = 70
        Me.Tpar12.Text = "0"
        '
        'Tncycli3
        '
        Me.Tncycli3.Location = New System.Drawing.Point(65, 222)
        Me.Tncycli3.Name = "Tncycli3"
        Me.Tncycli3.Size = New System.Drawing.Size(47, 20)
        Me.Tncycli3.TabIndex = 69
        Me.Tncycli3.Text = "10"
        Me.Tncycli3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(236, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 74
        Me.Label2.Text = "Prime #2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(236, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 75
        Me.Label3.Text = "sqr (n)"
        '
        'Tdigl
        '
        Me.Tdigl.Location = New System.Drawing.Point(344, 120)
        Me.Tdigl.Name = "Tdigl"
        Me.Tdigl.Size = New System.Drawing.Size(36, 20)
        Me.Tdigl.TabIndex = 58
        Me.Tdigl.Text = "7"
        '
        'Ldigl
        '
        Me.Ldigl.AutoSize = True
        Me.Ldigl.Location = New System.Drawing.Point(287, 123)
        Me.Ldigl.Name = "Ldigl"
        Me.Ldigl.Size = New System.Drawing.Size(35, 13)
        Me.Ldigl.TabIndex = 59
        Me.Ldigl.Text = "n digit"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(330, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 77
        Me.Label4.Text = "Lc / dtime"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(269, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 76
        Me.Label5.Text = "dtime"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(181, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 78
        Me.Label6.Text = "Loopc"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(399, 322)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Tpar42)
        Me.Controls.Add(Me.Tpar32)
        Me.Controls.Add(Me.Tpar22)
        Me.Controls.Add(Me.Tpar12)
        Me.Controls.Add(Me.Tncycli3)
        Me.Controls.Add(Me.Tpar41)
        Me.Controls.Add(Me.Tpar31)
        Me.Controls.Add(Me.Tpar21)
        Me.Controls.Add(Me.Tpar11)
        Me.Controls.Add(Me.Tncycli2)
        Me.Controls.Add(Me.Tpar40)
        Me.Controls.Add(Me.Tpar30)
        Me.Controls.Add(Me.TLc)
        Me.Controls.Add(Me.Limask)
        Me.Controls.Add(Me.Ldigl)
        Me.Controls.Add(Me.Tdigl)
        Me.Controls.Add(Me.LTestMesg)
        Me.Controls.Add(Me.ButtonIStart)
        Me.Controls.Add(Me.Tpar20)
        Me.Controls.Add(Me.Lpar1)
        Me.Controls.Add(Me.Tpar10)
        Me.Controls.Add(Me.Tncycli1)
        Me.Controls.Add(Me.Lncycli)
        Me.Controls.Add(Me.Ltest)
        Me.Controls.Add(Me.Ttest)
        Me.Controls.Add(Me.Ltestpriem)
        Me.Controls.Add(Me.Ttestpriem)
        Me.Controls.Add(Me.Lfrontback)
        Me.Controls.Add(Me.Tfrontback)
        Me.Controls.Add(Me.Lloopc)
        Me.Controls.Add(Me.Tloopc)
        Me.Controls.Add(Me.LArray_Logic)
        Me.Controls.Add(Me.TArray_Logic)
        Me.Controls.Add(Me.Lmethod)
        Me.Controls.Add(Me.TMethod)
        Me.Controls.Add(Me.Ldirection)
        Me.Controls.Add(Me.Tdirection)
        Me.Controls.Add(Me.ButtonEnd)
        Me.Controls.Add(Me.Lper)
        Me.Controls.Add(Me.Lnn)
        Me.Controls.Add(Me.Tper)
        Me.Controls.Add(Me.Lxmax)
        Me.Controls.Add(Me.Txmax)
        Me.Controls.Add(Me.Tpm22)
        Me.Controls.Add(Me.Lpm11)
        Me.Controls.Add(Me.Tpm11)
        Me.Controls.Add(Me.Tpm2)
        Me.Controls.Add(Me.Lpm1)
        Me.Controls.Add(Me.Tpm1)
        Me.Controls.Add(Me.ButtonStart)
        Me.Controls.Add(Me.Tnn)
        Me.Name = "Form1"
        Me.Text = "VB2010 FindPrim PP Control"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Tnn As System.Windows.Forms.TextBox
    Friend WithEvents ButtonStart As System.Windows.Forms.Button
    Friend WithEvents Tpm1 As System.Windows.Forms.TextBox
    Friend WithEvents Lpm1 As System.Windows.Forms.Label
    Friend WithEvents Tpm2 As System.Windows.Forms.TextBox
    Friend WithEvents Tpm22 As System.Windows.Forms.TextBox
    Friend WithEvents Lpm11 As System.Windows.Forms.Label
    Friend WithEvents Tpm11 As System.Windows.Forms.TextBox
    Friend WithEvents Txmax As System.Windows.Forms.TextBox
    Friend WithEvents Lxmax As System.Windows.Forms.Label
    Friend WithEvents Tper As System.Windows.Forms.TextBox
    Friend WithEvents Lnn As System.Windows.Forms.Label
    Friend WithEvents Lper As System.Windows.Forms.Label
    Friend WithEvents ButtonEnd As System.Windows.Forms.Button
    Friend WithEvents Ldirection As System.Windows.Forms.Label
    Friend WithEvents Tdirection As System.Windows.Forms.TextBox
    Friend WithEvents LArray_Logic As System.Windows.Forms.Label
    Friend WithEvents TArray_Logic As System.Windows.Forms.TextBox
    Friend WithEvents Lmethod As System.Windows.Forms.Label
    Friend WithEvents TMethod As System.Windows.Forms.TextBox
    Friend WithEvents Lloopc As System.Windows.Forms.Label
    Friend WithEvents Tloopc As System.Windows.Forms.TextBox
    Friend WithEvents Ltestpriem As System.Windows.Forms.Label
    Friend WithEvents Ttestpriem As System.Windows.Forms.TextBox
    Friend WithEvents Lfrontback As System.Windows.Forms.Label
    Friend WithEvents Tfrontback As System.Windows.Forms.TextBox
    Friend WithEvents Ttest As System.Windows.Forms.TextBox
    Friend WithEvents Ltest As System.Windows.Forms.Label
    Friend WithEvents Lncycli As System.Windows.Forms.Label
    Friend WithEvents Tncycli1 As System.Windows.Forms.TextBox
    Friend WithEvents Tpar10 As System.Windows.Forms.TextBox
    Friend WithEvents Lpar1 As System.Windows.Forms.Label
    Friend WithEvents Tpar20 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonIStart As System.Windows.Forms.Button
    Friend WithEvents LTestMesg As System.Windows.Forms.Label
    Friend WithEvents Limask As System.Windows.Forms.Label
    Friend WithEvents TLc As System.Windows.Forms.TextBox
    Friend WithEvents Tpar40 As System.Windows.Forms.TextBox
    Friend WithEvents Tpar30 As System.Windows.Forms.TextBox
    Friend WithEvents Tpar41 As System.Windows.Forms.TextBox
    Friend WithEvents Tpar31 As System.Windows.Forms.TextBox
    Friend WithEvents Tpar21 As System.Windows.Forms.TextBox
    Friend WithEvents Tpar11 As System.Windows.Forms.TextBox
    Friend WithEvents Tncycli2 As System.Windows.Forms.TextBox
    Friend WithEvents Tpar42 As System.Windows.Forms.TextBox
    Friend WithEvents Tpar32 As System.Windows.Forms.TextBox
    Friend WithEvents Tpar22 As System.Windows.Forms.TextBox
    Friend WithEvents Tpar12 As System.Windows.Forms.TextBox
    Friend WithEvents Tncycli3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Tdigl As System.Windows.Forms.TextBox
    Friend WithEvents Ldigl As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
