Imports FGalaxy

Public Class FGalaxyTests

    ''' <summary>
    ''' f1 holds the input fields and the Start button. f2 holds the picture box that receives the
    ''' render and the mouse events.
    ''' </summary>
    Private f1 As FGalaxyForm1
    Private f2 As FGalaxyForm2

    ' The program's own default instances, made anew for each test.
    Public Sub New()
        Global.FGalaxy.My.MyProject.Forms.FGalaxyForm1 = Nothing
        Global.FGalaxy.My.MyProject.Forms.FGalaxyForm2 = Nothing
        f1 = Global.FGalaxy.My.MyProject.Forms.FGalaxyForm1
        f1.Show()
        f2 = Global.FGalaxy.My.MyProject.Forms.FGalaxyForm2
    End Sub

    ''' <summary>
    ''' The size is typed into TBsize, and the picture comes out square, so 100 gives a 100 by 100
    ''' PictureBox.
    ''' </summary>
    Private Sub Render(ByVal size As Integer)
        f1.TBsize.Text = size
        f1.ButtonStart.PerformClick()
    End Sub

    ''' <summary>
    ''' The mouse event goes to f2.PictureBox1 through the named handler, OnMouseDown by default, as
    ''' a single left click at the given pixel.
    ''' </summary>
    Private Sub Press(ByVal x As Integer, ByVal y As Integer, Optional ByVal handler As String = "OnMouseDown")
        Raise(f2.PictureBox1, handler, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    <Fact>
    Sub RenderDrawsTheFullPicture()
        ' A first render of size 100 is view 1, centred at -0.5 and 0. TBcmax2 reads " 99" for 100
        ' pixels, and another test expects " 2000" for 2001.
        Render(100)
        Assert.Equal(100, f2.PictureBox1.Width)
        Assert.Equal(100, f2.PictureBox1.Height)
        Assert.Equal(2162094444049, Checksum(f2.PictureBox1.Image, 100))
        Assert.Equal("1", f1.TBpicture.Text)
        Assert.Equal("-0.5", f1.TBxcenter.Text)
        Assert.Equal("0", f1.TBycenter.Text)
        Assert.True(Val(f1.TBcmax1.Text) > 100)
        Assert.Equal(" 99", f1.TBcmax2.Text)
    End Sub

    <Fact>
    Sub TwoPickedCornersAndADoubleClickZoomIn()
        Render(100)
        ' The two presses pick corners, stored as fractions of the 100-pixel side with the smaller
        ' values first, so (60, 50) and (10, 20) give 0.1 0.2 0.6 0.5. The double-click makes view
        ' 2 centred on the box's middle, 0.35 of the side each way. That is 0.15 of a side left of
        ' and above the old centre: -0.5 - 0.15 × 4.6 = -1.19 and 0 - 0.15 × 4.6 = -0.69.
        Press(60, 50)
        Press(10, 20)
        Assert.Equal("0.1 0.2 0.6 0.5", String.Join(" ", f1.TBxp1.Text, f1.TByp1.Text, f1.TBxp2.Text, f1.TByp2.Text))
        Press(10, 20, "OnMouseDoubleClick")
        Assert.Equal("2", f1.TBpicture.Text)
        Assert.InRange(Val(f1.TBxcenter.Text), -1.1900001, -1.1899999)
        Assert.InRange(Val(f1.TBycenter.Text), -0.6900001, -0.6899999)
        Assert.Equal("3", f1.TBamplification.Text)
    End Sub

    <Fact>
    Sub CornersTooCloseAreRefused()
        Render(100)
        ' A second corner in the same column as the first is refused, leaving TBxp2 at 1 and state
        ' at 1. A corner in another column is accepted and moves state to 2.
        Press(10, 10)
        Press(10, 60)
        Assert.Equal("1", f1.TBxp2.Text)
        Assert.Equal(1, f1.state)
        Press(50, 60)
        Assert.Equal("0.5", f1.TBxp2.Text)
        Assert.Equal(2, f1.state)
    End Sub

    <Fact>
    Sub AmplificationZoomsAroundTheCentre()
        ' Amplification 4 on view 1 gives view 2 with xend(2) - xstr(2) = 1.15, a quarter of view
        ' 1's width of 4.6. The centre stays the same.
        Render(100)
        f1.TBamplification.Text = "4"
        Render(100)
        Assert.Equal("2", f1.TBpicture.Text)
        Assert.Equal("4", f1.TBamplification.Text)
        Assert.Equal("-0.5", f1.TBxcenter.Text)
        Assert.InRange(CDbl(f1.xend(2) - f1.xstr(2)), 1.1499, 1.1501)
    End Sub

    <Fact>
    Sub AmplificationBeforeTheFirstRenderZoomsFromView1()
        ' Setting the amplification before any render still zooms from view 1.
        f1.TBamplification.Text = "4"
        Render(100)
        Assert.Equal("2", f1.TBpicture.Text)
        Assert.Equal("4", f1.TBamplification.Text)
        Assert.InRange(CDbl(f1.xend(2) - f1.xstr(2)), 1.1499, 1.1501)
    End Sub

    <Fact>
    Sub OneClickRecentresAndAnEarlierViewComesBack()
        Render(100)
        ' A single press followed by Start recentres without zooming. (75, 25) is a quarter side
        ' right of and above the middle, so the centre becomes -0.5 + 0.25 × 4.6 = 0.65 and 0 -
        ' 0.25 × 4.6 = -1.15. Typing picture 1 back brings view 1 again, with amplification 1 and
        ' that centre.
        Press(75, 25)
        Render(100)
        Assert.Equal("1", f1.TBpicture.Text)
        Assert.InRange(Val(f1.TBxcenter.Text), 0.6499999, 0.6500001)
        Assert.InRange(Val(f1.TBycenter.Text), -1.1500001, -1.1499999)
        f1.TBamplification.Text = "2"
        Render(100)
        Assert.Equal("2", f1.TBpicture.Text)
        f1.TBpicture.Text = "1"
        Render(100)
        Assert.Equal("1", f1.TBamplification.Text)
        Assert.InRange(Val(f1.TBxcenter.Text), 0.6499999, 0.6500001)
    End Sub

    <Fact>
    Sub LastViewSlotStaysInTheArrays()
        ' A picture number of 40 is brought down to 39 and stays there on the next render.
        f1.TBpicture.Text = "40"
        Render(60)
        Assert.Equal("39", f1.TBpicture.Text)
        Render(60)
        Assert.Equal("39", f1.TBpicture.Text)
    End Sub

    <Fact>
    Sub PicturesAbove2000PixelsAreDrawn()
        Render(2001)
        Assert.Equal(2001, f2.PictureBox1.Image.Width)
        Assert.Equal(" 2000", f1.TBcmax2.Text)
    End Sub

    <Fact>
    Sub SaveWritesA24BitBmpOfTheRender()
        ' The directory field must lie wholly inside the form's client area.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "fgalaxy007") & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        Assert.True(f1.TBdirname.Bottom <= f1.ClientSize.Height And f1.TBdirname.Right <= f1.ClientSize.Width)
        ' A file named during a render without one is written whole by the Start that names it.
        Dim t = DoWhen(Sub()
                           f1.TBdirname.Text = dir
                           f1.TBfilename.Text = "t"
                           f1.ButtonStart.PerformClick()
                       End Sub, Function() Val(f1.TBcmax2.Text) > 10)
        Render(101)
        t.Dispose()
        ' While the file is written, below its first row, a second Start and a double-click on two
        ' picked corners are refused.
        f1.TBcmax2.Text = ""
        t = DoWhen(Sub()
                       f1.ButtonStart.PerformClick()
                       Press(60, 50) : Press(10, 20) : Press(10, 20, "OnMouseDoubleClick")
                   End Sub, Function() f1.TBcmax2.Text <> "" And Val(f1.TBcmax2.Text) < 100)
        Render(101)
        t.Dispose()
        ' Start must be enabled again once the file has been written.
        Assert.True(f1.ButtonStart.Enabled)
        ' The file name joins the given name, the size, the picture number and the render's
        ' centre. The length is 101 rows of 101 × 3 = 303 bytes, each padded to 304, plus a
        ' 26-byte header. That header is the 14-byte file header and a 12-byte core header, which
        ' puts the 16-bit width at offset 18 and the bit count at offset 24.
        Dim bytes = IO.File.ReadAllBytes(dir & "t.101.1.X-.5.Y0.BMP")
        Assert.Equal((101 * 3 + 1) * 101 + 26, bytes.Length)
        Assert.Equal(CByte(AscW("B")), bytes(0))
        Assert.Equal(bytes.Length, BitConverter.ToInt32(bytes, 2))
        Assert.Equal(101, BitConverter.ToInt16(bytes, 18))
        Assert.Equal(24, BitConverter.ToInt16(bytes, 24))
        Dim bm As Bitmap = f2.PictureBox1.Image
        ' Rows are stored bottom first, pixels as blue, green, red.
        Dim c = bm.GetPixel(100, 100)
        Assert.Equal({c.B, c.G, c.R}, {bytes(26 + 300), bytes(27 + 300), bytes(28 + 300)})
        c = bm.GetPixel(0, 99)
        Assert.Equal({c.B, c.G, c.R}, {bytes(26 + 304), bytes(27 + 304), bytes(28 + 304)})
    End Sub
End Class
