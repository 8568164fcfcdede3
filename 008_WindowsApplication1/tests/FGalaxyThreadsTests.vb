Imports WindowsApplication1

''' <summary>
''' The tests drive the forms through their controls and default instances, so a render runs through
''' the same buttons, boxes and workers as in the program.
''' </summary>
Public Class FGalaxyThreadsTests

    ''' <summary>
    ''' f1 holds the input boxes, Start button and three background workers. f2 holds the picture
    ''' box the render draws into.
    ''' </summary>
    Private f1 As FGalaxyForm1
    Private f2 As FGalaxyForm2

    ' The program's own default instances, made anew for each test.
    Public Sub New()
        ' Setting a My.Forms entry to Nothing drops that instance, so the next read builds a new
        ' form with default settings.
        Global.WindowsApplication1.My.MyProject.Forms.FGalaxyForm1 = Nothing
        Global.WindowsApplication1.My.MyProject.Forms.FGalaxyForm2 = Nothing
        Global.WindowsApplication1.My.MyProject.Forms.FGalaxyForm3 = Nothing
        f1 = Global.WindowsApplication1.My.MyProject.Forms.FGalaxyForm1
        f1.Show()
        f2 = Global.WindowsApplication1.My.MyProject.Forms.FGalaxyForm2
    End Sub

    Private Sub Render(ByVal size As Integer, Optional ByVal threads As Integer = 1)
        ' Integers go into Text by implicit conversion, so 100 becomes "100". Waiting in Idle
        ' afterwards lets assertions see the finished render.
        f1.TBsize.Text = size
        f1.TBnproc.Text = threads
        f1.ButtonStart.PerformClick()
        Idle()
    End Sub

    ' A render ends by cancelling its workers; they finish through the message loop.
    Private Sub Idle()
        ' The Or over the three IsBusy flags keeps waiting while any worker still runs. A False
        ' from WaitFor fails the test.
        Assert.True(WaitFor(Function() Not (f1.BackgroundWorker1.IsBusy Or f1.BackgroundWorker2.IsBusy Or f1.BackgroundWorker3.IsBusy)))
    End Sub

    Private Sub Press(ByVal x As Integer, ByVal y As Integer, Optional ByVal handler As String = "OnMouseDown")
        ' This is a left button with one click at pixel (x, y). handler names the mouse method
        ' raised on the picture box, which is mouse-down unless given.
        Raise(f2.PictureBox1, handler, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    <Fact>
    Sub OneAndFourThreadsDrawEveryRowAsTheSingleThreadedPart()
        Render(100, 1)
        ' The checksum is equal for 1 and 4 threads, so splitting rows among workers changes no
        ' pixel.
        Assert.Equal(2162094444049, Checksum(f2.PictureBox1.Image, 100))
        Assert.Equal(" 1", f1.TBnp.Text)
        Assert.Equal(" 99", f1.TBcmax2.Text)
        ' Picture is reset to 1 so the second render draws the same view, not a later picture.
        f1.TBpicture.Text = "1"
        Render(100, 4)
        Assert.Equal(2162094444049, Checksum(f2.PictureBox1.Image, 100))
    End Sub

    <Fact>
    Sub ThreadCountIsHeldToOneToFour()
        Render(20, 9)
        ' 9 is lowered to 4 and 0 raised to 1. The box is rewritten with a leading space, as Str
        ' gives for positive numbers.
        Assert.Equal(" 4", f1.TBnproc.Text)
        Render(20, 0)
        Assert.Equal(" 1", f1.TBnproc.Text)
    End Sub

    <Fact>
    Sub MonitorShowsEachThreadsStateAndColumn()
        Render(50, 3)
        Dim f3 = Global.WindowsApplication1.My.MyProject.Forms.FGalaxyForm3
        f3.MonitorButton.PerformClick()
        ' Only three of the four slots are used at size 50. Each used thread ends on column 49,
        ' the last of 0..49.
        Assert.Equal(" 4 0 0 0", String.Join("", f3.TBstate1.Text, f3.TBstate2.Text, f3.TBstate3.Text, f3.TBstate4.Text))
        Assert.Equal(" 49 49 49 0", String.Join("", f3.TBx1.Text, f3.TBx2.Text, f3.TBx3.Text, f3.TBx4.Text))
    End Sub

    <Fact>
    Sub PickedCornersZoomAndTinyOnesAreRefused()
        Render(100, 2)
        Press(60, 50)
        ' A second corner two pixels from the first is refused, so TBxp2 stays "1".
        Press(60, 52)
        Assert.Equal("1", f1.TBxp2.Text)
        ' This press pairs with (60,50). On a 100-pixel picture a pixel divides by 100, so (10,20)
        ' gives 0.1, 0.2 and (60,50) gives 0.6, 0.5.
        Press(10, 20)
        Assert.Equal("0.1 0.2 0.6 0.5", String.Join(" ", f1.TBxp1.Text, f1.TByp1.Text, f1.TBxp2.Text, f1.TByp2.Text))
        ' A double-click renders the picked box as picture 2.
        Press(10, 20, "OnMouseDoubleClick")
        Idle()
        Assert.Equal("2", f1.TBpicture.Text)
        Assert.InRange(Val(f1.TBxcenter.Text), -1.1900001, -1.1899999)
        Assert.Equal("3", f1.TBamplification.Text)
    End Sub

    <Fact>
    Sub AmplificationRecentringAndEarlierViews()
        Render(100, 2)
        f1.TBamplification.Text = "4"
        Render(100, 2)
        Assert.Equal("2", f1.TBpicture.Text)
        Assert.InRange(CDbl(f1.xend(2) - f1.xstr(2)), 1.1499, 1.1501)
        Press(75, 25)
        Render(100, 2)
        Assert.InRange(Val(f1.TBxcenter.Text), -0.2125001, -0.2124999)
        ' Going back to picture 1 restores its amplification 1 and centre -0.5.
        f1.TBpicture.Text = "1"
        Render(100, 2)
        Assert.Equal("1", f1.TBamplification.Text)
        Assert.Equal("-0.5", f1.TBxcenter.Text)
    End Sub

    <Fact>
    Sub AmplificationBeforeTheFirstStartZoomsFromPicture1()
        ' Amplification set before any Start still makes the first Start draw picture 2.
        f1.TBamplification.Text = "4"
        Render(100, 2)
        Assert.Equal("2", f1.TBpicture.Text)
        Assert.Equal("4", f1.TBamplification.Text)
        Assert.InRange(CDbl(f1.xend(2) - f1.xstr(2)), 1.1499, 1.1501)
    End Sub

    <Fact>
    Sub PicturesAbove2000PixelsAreDrawn()
        ' 2001 is above 2000, and both the shown image and bmp3 keep the full width.
        Render(2001, 4)
        Assert.Equal(2001, f2.PictureBox1.Image.Width)
        Assert.Equal(2001, f1.bmp3.Width)
    End Sub

    <Fact>
    Sub LastViewSlotStaysInTheArrays()
        ' Asking for picture 40 draws picture 39.
        f1.TBpicture.Text = "40"
        Render(40)
        Assert.Equal("39", f1.TBpicture.Text)
    End Sub

    <Fact>
    Sub SavedBmpHoldsEveryRowWhenThreadsDoNotDivideTheSize()
        ' The trailing separator is needed because the file path is built by plain concatenation
        ' of dir and the name.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "fgalaxy008") & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        Assert.True(f1.TBdirname.Bottom <= f1.ClientSize.Height And f1.TBdirname.Right <= f1.ClientSize.Width)
        ' A file named during a render without one is written whole by the Start that names it.
        Dim t = DoWhen(Sub()
                           f1.TBdirname.Text = dir
                           f1.TBfilename.Text = "t"
                           f1.ButtonStart.PerformClick()
                       End Sub, Function() Val(f1.TBcmax2.Text) > 10)
        Render(102, 4)
        t.Dispose()
        ' While the file is written, below its first row, a second Start and a double-click on two
        ' picked corners are refused.
        f1.TBcmax2.Text = ""
        t = DoWhen(Sub()
                       f1.ButtonStart.PerformClick()
                       Press(60, 50) : Press(10, 20) : Press(10, 20, "OnMouseDoubleClick")
                   End Sub, Function() f1.TBcmax2.Text <> "" And Val(f1.TBcmax2.Text) < 100)
        Render(102, 4)
        t.Dispose()
        Assert.True(f1.ButtonStart.Enabled)
        Dim bytes = IO.File.ReadAllBytes(dir & "t.102.1.X-.5.Y0.BMP")
        ' Each row holds 102*3=306 bytes padded to 308, a multiple of 4. So 308*102 plus 26 header
        ' bytes gives 31442.
        Assert.Equal((102 * 3 + 2) * 102 + 26, bytes.Length)
        ' Bytes 2 to 5 of a BMP header hold the file size.
        Assert.Equal(bytes.Length, BitConverter.ToInt32(bytes, 2))
        Dim bm As Bitmap = f2.PictureBox1.Image
        ' Rows are stored bottom first, pixels as blue, green, red.
        For Each row In {101, 0}
            Dim c = bm.GetPixel(5, row)
            ' Row 101 is stored first, at offset 26. Column 5 adds 5*3=15 bytes, so row 0 lands at
            ' 26+101*308+15=31149.
            Dim at = 26 + (101 - row) * 308 + 15
            Assert.Equal({c.B, c.G, c.R}, {bytes(at), bytes(at + 1), bytes(at + 2)})
        Next
    End Sub
End Class
