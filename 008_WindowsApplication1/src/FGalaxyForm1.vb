''' <summary>
''' Renders a fractal into a bitmap shown on FGalaxyForm2 and can also write it to a 24-bit BMP
''' file. The work is done row by row: the UI thread and up to three BackgroundWorkers each compute
''' one row per pass. Main chooses or builds a viewing window in one of the picture slots
''' xstr/xend/ystr/yend and maps each pixel to a point in the plane. It iterates a quadratic map on
''' that point until the point leaves radius sqrt(20) or the count reaches its cap, then colours the
''' pixel from the kl table. Rows are handed out through the shared nnin and state arrays: Main sets
''' StartSt, a worker draws into its one-row bitmap and sets StopSt, and Main copies that row into
''' bmp. BinaryFile_Init must run before any BinaryFile call, because it opens outputfile and writes
''' the header.
''' </summary>
Public Class FGalaxyForm1
    ''' <summary>
    ''' Window bounds for each picture slot, indexed 0 to pictdim. Slot 0 holds the default view.
    ''' Slot 1 is the base against which every zoom factor is measured.
    ''' </summary>
    Public xstr(pictdim), xend(pictdim), ystr(pictdim), yend(pictdim) As Object
    Const pictdim As Integer = 40
    Const Maxpixels As Integer = 2000
    ''' <summary>
    ''' Colour table with three rows (red, green, blue) of weights from 0 to 1. INITIALISE fills
    ''' entries 0 to 29.
    ''' </summary>
    Public kl(2, 30) As Object
    Public xmax As Object, ymax As Object
    Public xchrmax As Object, ychrmax As Object
    Public lfn As Object
    Public xcenter As Object, ycenter As Object
    Public colour As Long
    Public xp1 As Object, yp1 As Object, xp2 As Object, yp2 As Object
    Public picture As Integer
    Public picture1 As Integer
    Public picture0 As Integer
    ''' <summary>
    ''' Highest iteration count seen. No code here ever resets it, so across runs it only grows.
    ''' </summary>
    Public countmax As Object
    ''' <summary>
    ''' Linear zoom of the current picture relative to slot 1, rounded to a whole number.
    ''' </summary>
    Public Amplification_old As Object, Amplification As Object
    Public swidth As Object, sheight As Object
    Public width1 As Object, height1 As Object
    ''' <summary>
    ''' pos counts bytes written to the file, plus one. ipnt is 0 or 1: the number of bytes carried
    ''' over in var that have not yet been written.
    ''' </summary>
    Public pos As Object, ipnt As Object
    ''' <summary>
    ''' Staging area for packing 3-byte pixels into 2-byte writes. var(0) holds the carried byte
    ''' between calls.
    ''' </summary>
    Public var(4) As Long
    ''' <summary>
    ''' blank is the padding each BMP row needs. testblank is 1 only for the last pixel of a row.
    ''' </summary>
    Public blank As Object, testblank As Object
    Public dirname As String, filenm As String, flname As String

    Public statex As Object
    ''' <summary>
    ''' Every file write is exactly this many bytes, always set to 2 by Main.
    ''' </summary>
    Public buffersize As Integer
    Public outputfile As Object
    Public Const trace As Integer = 0
    Const posmax As Integer = 50
    ''' <summary>
    ''' Cap on the iteration count, so a pixel gets a count between 1 and counttmax + 1.
    ''' </summary>
    Const counttmax As Integer = 3500
    Public continuous As Integer
    Public timer1 As Double
    Public timer2 As Double
    Public dx As Double
    Public dy As Double
    Public xstr1, ystr1 As Double
    Public xend1, yend1 As Double
    Public x0, y0, a1 As Double
    Const npmax As Integer = 4
    ''' <summary>
    ''' nnin(n) is the row given to slot n. Slot 1 is this thread, and slots 2 to 4 are
    ''' BackgroundWorker1 to BackgroundWorker3. nnout(n) is the column slot n is working on.
    ''' </summary>
    Public nnin(npmax) As Integer
    Public nnout(npmax) As Integer
    Public state(npmax) As Integer
    Public np As Integer
    ''' <summary>
    ''' Handshake values for state(n). Main sets StartSt, a worker claims the row with ActiveSt and
    ''' reports StopSt when done, Cancel sets CancelSt, and Endst marks a finished worker.
    ''' </summary>
    Public Const StartSt As Integer = 1
    Public Const ActiveSt As Integer = 2
    Public Const StopSt As Integer = 4
    Public Const CancelSt As Integer = 3
    Public Const Endst As Integer = 0
    ''' <summary>
    ''' Every row is drawn here first. They start at Maxpixels (2000) in each direction and Main
    ''' makes them larger for a larger picture.
    ''' </summary>
    Public bmp As New Bitmap(Maxpixels, Maxpixels)
    ''' <summary>
    ''' One-row buffers for the three workers. Main resizes them whenever it resizes bmp, so they
    ''' are always as wide as bmp.
    ''' </summary>
    Public bmp1 As New Bitmap(Maxpixels, 1)
    Public bmp2 As New Bitmap(Maxpixels, 1)
    Public bmp3 As New Bitmap(Maxpixels, 1)

    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click

        GETScreen()

        ' The slot number chosen here decides which window Main redraws or zooms from.
        picture1 = Val(TBpicture.Text)
        ' The thread count typed by the user is compared as a number and clamped to the range 1 to
        ' npmax.
        If TBnproc.Text > npmax Then TBnproc.Text = Str(npmax)
        If TBnproc.Text < 1 Then TBnproc.Text = Str(1)
        Main()
    End Sub


    Private Sub ButtonEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEnd.Click
        End
    End Sub


    Private Sub FGalaxyForm1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The second set of assignments below replaces the first, so slot 0 starts as x -2.8 to
        ' 1.8 and y -2.3 to 2.3.
        FGalaxyForm2.Visible = True
        FGalaxyForm3.Visible = True
        xstr(0) = -3
        xend(0) = 2
        ystr(0) = -2.5
        yend(0) = 2.5
        xstr(0) = -2.8
        xend(0) = 1.8
        ystr(0) = -2.3
        yend(0) = 2.3
        xp1 = 0
        xp2 = 1
        yp1 = 0
        yp2 = 1
        Amplification = 1
        Amplification_old = 1
        TBpicture.Text = 0
        TBxp1.Text = xp1
        TByp1.Text = yp1
        TBxp2.Text = xp2
        TByp2.Text = yp2
        TBamplification.Text = Amplification
        statex = 0
        INITIALISE()

    End Sub



    ''' <summary>
    ''' Builds the window for this run, fills bmp one pass of np rows at a time, and optionally
    ''' writes each finished row to the BMP file. It ends by stopping the workers.
    ''' </summary>
    Sub Main()


        Dim Amplitude As Double
        Dim mulfac As Double
        Dim ximage As Double, yimage As Double
        Dim zreal, zimag, z2real, z2imag, modu2 As Double
        Dim k, ipt, istr, istep As Integer
        Dim argbcolor As Color

        Dim test As Long
        Dim deltax As Double, deltay As Double

        ' While a file is written Start is off, and a double-click on the picture, which calls Main
        ' directly, is refused as well.
        If Not ButtonStart.Enabled Then Exit Sub
        buffersize = 2
        ' Picture slots only go up to pictdim, and slot + 1 is written too.
        If picture1 >= pictdim Then picture1 = pictdim - 1
        GETScreen()
        ' The bitmaps only grow: each side stays at least Maxpixels, so a smaller box reuses the
        ' existing buffers.
        If xmax > bmp.Width Or ymax > bmp.Height Then
            bmp = New Bitmap(Math.Max(Maxpixels, CInt(xmax)), Math.Max(Maxpixels, CInt(ymax)))
            bmp1 = New Bitmap(bmp.Width, 1) : bmp2 = New Bitmap(bmp.Width, 1) : bmp3 = New Bitmap(bmp.Width, 1)
        End If

        sheight = FGalaxyForm2.PictureBox1.Height
        swidth = FGalaxyForm2.PictureBox1.Width
        Text = "Main" & " Height" & Str(sheight) & " Width" & Str(swidth)
        Text = "Main" & " " & " stpp" & Str(istep) & " ymax" & Str(ymax) & " ystr" & Str(istr) & " xmax" & Str(xmax) & " picture" & Str(picture1)
        Amplitude = Val(TBamplification.Text)
        ' Two cases lead to a zoom: a zoom factor that differs from the current one, or a clicked
        ' point (xp1 not 0) while the picture window is normal. Anything else goes to SETSTANDARD,
        ' which uses the selected rectangle or redraws the slot.
        If (Amplitude <> Amplification) Or (xp1 <> 0 And xp2 = 1 And FGalaxyForm2.WindowState = FormWindowState.Normal) Then

            Text = "Main" & " Amplification" & Str(Amplification) & " Ampl" & Str(Amplitude) & " xp1" & Str(xp1) & " xp2" & Str(xp2) & " state" & Str(FGalaxyForm2.WindowState)
            ' Picture 1 is the base of every zoom, so a zoom before the first Start sets it up first.
            If picture1 = 0 Then SETSTANDARD()
            If xp1 = 0 Then

                ' The new window always has slot 1's size divided by Amplitude. For example, with
                ' slot 1 spanning 4.6 and Amplitude 2, the new half-width is 4.6 / 2 / 2 = 1.15
                ' around the centre.
                deltax = xend(1) - xstr(1)
                deltay = yend(1) - ystr(1)

                xcenter = (xend(picture1) + xstr(picture1)) / 2
                ycenter = (yend(picture1) + ystr(picture1)) / 2
                ' Zooming in stores the result in the next slot. Zooming out, or keeping the same
                ' factor, overwrites the current slot.
                If Amplitude > Amplification Then picture1 = picture1 + 1
                TBpicture.Text = picture1
                picture0 = picture1
                xstr(picture1) = xcenter - deltax / 2 / Amplitude
                xend(picture1) = xcenter + deltax / 2 / Amplitude
                ystr(picture1) = ycenter - deltay / 2 / Amplitude
                yend(picture1) = ycenter + deltay / 2 / Amplitude
            Else
                ' xp1=pointer on graph at left coordinate

                Dim lx As Double

                lx = xend(picture1) - xstr(picture1)

                Dim ly As Double

                ly = yend(picture1) - ystr(picture1)
                xp2 = 1
                yp2 = 1
                ' xp1 and yp1 are fractions of the current window. xp2 and yp2 are forced to 1, so
                ' the centre is xstr plus xp1 times the width.
                xcenter = xstr(picture1) + (xp1 / xp2) * lx
                ycenter = ystr(picture1) + (yp1 / yp2) * ly
                deltax = xend(1) - xstr(1)
                deltay = yend(1) - ystr(1)
                If Amplitude > Amplification Then picture1 = picture1 + 1
                xstr(picture1) = xcenter - deltax / 2 / Amplitude
                xend(picture1) = xcenter + deltax / 2 / Amplitude
                ystr(picture1) = ycenter - deltay / 2 / Amplitude
                yend(picture1) = ycenter + deltay / 2 / Amplitude
                ' The point is used up, so the selection is reset to the whole picture. Without
                ' this reset the next Start would zoom again.
                xp1 = 0
                xp2 = 1
                yp1 = 0
                yp2 = 1
                TBpicture.Text = picture1
                picture0 = picture1
                TBxp1.Text = xp1
                TByp1.Text = yp1
                TBxp2.Text = xp2
                TByp2.Text = yp2
            End If
        Else
            SETSTANDARD()
        End If


        statex = 0

        xstr1 = xstr(picture1)
        xend1 = xend(picture1)
        ystr1 = ystr(picture1)
        yend1 = yend(picture1)
        ' dx and dy are the plane step per pixel. For example, x from -2.8 to 1.8 on 400 pixels
        ' gives dx = 0.0115, so column 399 sits at 1.7885; the right edge itself is never sampled.
        dx = (xend1 - xstr1) / xmax
        dy = (yend1 - ystr1) / ymax

        ' Parameters of the map, which are the same for every thread.
        x0 = -0.7
        y0 = 0.27
        a1 = 0.9
        mulfac = 10000000000.0
        Text = "Main" & " dx" & Str(Int(dx * mulfac) / mulfac) & " dy" & Str(Int(dy * mulfac) / mulfac) & " xstr1" & Str(Int(xstr1 * mulfac) / mulfac) & " xend1" & Str(Int(xend1 * mulfac) / mulfac) & " ystr1" & Str(Int(ystr1 * mulfac) / mulfac) & " yend1" & Str(Int(yend1 * mulfac) / mulfac)

        TBxcenter.Text = Int(xcenter * mulfac) / mulfac
        TBycenter.Text = Int(ycenter * mulfac) / mulfac
        Dim oldarea, newarea As Double
        ' The area ratio to slot 1 gives the square of the linear zoom. For example, a window 10
        ' times narrower and 10 times shorter gives 100, so Amplification becomes 10.
        oldarea = (xend(1) - xstr(1)) * (yend(1) - ystr(1))
        newarea = (xend(picture1) - xstr(picture1)) * (yend(picture1) - ystr(picture1))
        Amplification_old = Amplification
        Amplification = oldarea / newarea
        Amplification = Int(Math.Sqrt(Amplification) + 0.5)
        TBamplification.Text = Amplification

        Dim npreq As Single
        ' The typed thread count is read as a number. Assign then starts as many workers as that
        ' count needs.
        npreq = TBnproc.Text
        Assign(npreq)
        TBnp.Text = Str(np)


        ' BinaryFile_Init runs after Amplification and the centre are final, because both go into
        ' the file name.
        BinaryFile_Init()
        ' A Start during DoEvents may name a file for its own run, so this run keeps its own choice.
        Dim saving As Boolean = (filenm <> "")
        ' A second Start while the file is written would close its stream under this render.
        ButtonStart.Enabled = Not saving
        Dim istary As Double, iendy As Double

        istary = 0
        iendy = ymax - 1
        Dim istepy As Integer = 1

        ' BMP files store rows from the bottom up. When saving, rows are rendered from ymax - 1
        ' down to 0 so each row can be written as soon as it is done.
        If filenm <> "" Then
            istary = ymax - 1
            iendy = 0
            istepy = -1
        End If
        timer1 = DateAndTime.Timer
        TBtime.Text = Str(0)
        Dim i1 As Integer
        i1 = istary
        Do
            ' Pumping messages keeps the window responsive while rows are drawn on this thread.
            Application.DoEvents()
            Dim k3 As Integer
            Dim nrows As Integer = np
            ' Each pass hands consecutive rows to slots 1 to np. For example, with ymax = 10 and
            ' np = 4 the passes cover rows 0-3, 4-7 and 8-9, and the last pass has nrows = 2.
            For k3 = 1 To np
                nnin(k3) = i1
                i1 = i1 + istepy
                state(k3) = StartSt
                ' The last pass may have fewer rows left than threads.
                If i1 = iendy + istepy Then nrows = k3 : Exit For
            Next k3
            ' Slot 1 is the UI thread, which computes its row straight into bmp.
            ipt = nnin(1)
            TBcmax2.Text = Str(ipt)
            Dim i2 As Integer
            For i2 = 0 To xmax - 1

                ximage = xstr1 + i2 * dx
                yimage = ystr1 + ipt * dy
                z2real = ximage
                z2imag = yimage
                k = 0
                nnout(1) = i2
Set_colour:
                k = k + 1
                ' This is a quadratic map with c = x0 + i·y0. When a1 is 0 it reduces to z² + c,
                ' and a1 adds the cross terms -a1·zr²·zi + a1·zi²·zr to the real part.
                zreal = z2real * z2real * (1 - a1 * z2imag) - z2imag * z2imag * (1 - a1 * z2real) + x0
                zimag = 2 * z2imag * z2real + y0
                z2real = zreal
                z2imag = zimag
                modu2 = z2real * z2real + z2imag * z2imag
                ' Iteration continues while |z|² stays below 20 and the count has not passed
                ' counttmax.
                If modu2 < 20 And k <= counttmax Then GoTo Set_colour


                GetArgbcolor(k, argbcolor)
                If k > countmax Then countmax = k

                bmp.SetPixel(i2, ipt, argbcolor)

            Next i2
            ' Marking slot 1 as done lets the collection loop below treat all slots the same way.
            state(1) = StopSt
            For i2 = 1 To nrows
getout:
                Application.DoEvents()
                ' Waits, still pumping messages, until the worker for this slot reports its row
                ' finished.
                If state(i2) <> StopSt Then GoTo getout
                ipt = nnin(i2)
                ' Worker rows arrive in their one-row bitmaps and are copied into bmp at the row
                ' that slot was given.
                If i2 > 1 Then
                    For k = 0 To xmax - 1
                        Select Case i2
                            Case 2
                                argbcolor = bmp1.GetPixel(k, 0)
                            Case 3
                                argbcolor = bmp2.GetPixel(k, 0)
                            Case 4
                                argbcolor = bmp3.GetPixel(k, 0)
                        End Select
                        bmp.SetPixel(k, ipt, argbcolor)
                    Next k
                End If

                '  Data recording begin
                Dim bitred, bitgreen, bitblue As Single
                If saving Then
                    For k = 0 To xmax - 1
                        testblank = 0
                        ' The last pixel of the row tells BinaryFile to flush the carried byte and
                        ' add the padding.
                        If k = xmax - 1 Then testblank = 1

                        argbcolor = bmp.GetPixel(k, ipt)
                        ' ToArgb packs the colour as AARRGGBB in a signed value. Adding 2^32 makes
                        ' it unsigned, so blue is the low byte, then green, then red. For example,
                        ' opaque (250,125,125) yields blue 125, green 125, red 250.
                        test = argbcolor.ToArgb
                        If test < 0 Then test = test + 2 ^ 32
                        bitblue = test Mod 256
                        test = Int(test / 256)
                        bitgreen = test Mod 256

                        test = Int(test / 256)
                        bitred = test Mod 256

                        BinaryFile(bitred, bitgreen, bitblue)

                    Next k

                End If
                ' Data recording end

            Next i2

            ' In continuous mode the picture is refreshed after every pass. Otherwise it is shown
            ' only once, at the end.
            If continuous = 1 Then
                FGalaxyForm2.PictureBox1.Image = bmp
            End If
            TBcmax1.Text = countmax

        Loop Until (istepy = 1 And i1 > iendy) Or (istepy = -1 And i1 < iendy)

        If continuous = 0 Then
            FGalaxyForm2.PictureBox1.Image = bmp
        End If
        timer2 = DateAndTime.Timer
        TBtime.Text = Str(Int((timer2 - timer1) * 100) / 100)

        ' Puts every running worker into CancelSt and sets np back to 1, so the next run's Assign
        ' starts the workers again.
        Cancel(1)
        TBnp.Text = Str(np)
        If Not saving Then Exit Sub
        ' outputfile is open only when a file name was given.
        outputfile.Close()
        ButtonStart.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads the picture box size into xmax and ymax, squares the box in a normal window, and
    ''' clamps the continuous flag to 0 or 1.
    ''' </summary>
    Sub GETScreen()
        xmax = Val(FGalaxyForm2.PictureBox1.Width)
        ymax = Val(FGalaxyForm2.PictureBox1.Height)
        Dim boxsize As Integer = Val(TBsize.Text)
        ' In a normal window the picture box is forced square at TBsize pixels. The form gets 18
        ' extra pixels of width and 40 extra pixels of height.
        If FGalaxyForm2.WindowState = FormWindowState.Normal Then
            If xmax <> boxsize Or ymax <> boxsize Then
                FGalaxyForm2.PictureBox1.Width = boxsize
                xmax = boxsize
                FGalaxyForm2.PictureBox1.Height = boxsize
                ymax = boxsize
                FGalaxyForm2.Width = boxsize + 18
                FGalaxyForm2.Height = boxsize + 40
                ' Hiding the form, processing pending messages and showing it again redisplays the
                ' form at its new size.
                FGalaxyForm2.Visible = False
                Application.DoEvents()
                FGalaxyForm2.Visible = True
            End If
        End If
        continuous = Val(TBcontinuous.Text)
        If continuous > 1 Then
            continuous = 1
            TBcontinuous.Text = continuous
        End If

    End Sub
    ''' <summary>
    ''' Resets the slot counters, fills the colour table and reads the screen size. Entries 0 and 15
    ''' are black, and entries 16 to 29 repeat entries 1 to 14.
    ''' </summary>
    Sub INITIALISE()
        picture0 = 0
        picture1 = picture0
        kl(0, 0) = 0
        kl(1, 0) = 0
        kl(2, 0) = 0
        kl(0, 1) = 1
        kl(1, 1) = 0.5
        kl(2, 1) = 0.5
        kl(0, 2) = 0
        kl(1, 2) = 1
        kl(2, 2) = 1
        kl(0, 3) = 0.5
        kl(1, 3) = 0
        kl(2, 3) = 0.5
        kl(0, 4) = 1
        kl(1, 4) = 1
        kl(2, 4) = 0
        kl(0, 5) = 0
        kl(1, 5) = 0.5
        kl(2, 5) = 0.5
        kl(0, 6) = 1
        kl(1, 6) = 0
        kl(2, 6) = 1
        kl(0, 7) = 0.5
        kl(1, 7) = 1
        kl(2, 7) = 0.5
        kl(0, 8) = 1
        kl(1, 8) = 0
        kl(2, 8) = 0
        kl(0, 9) = 0.5
        kl(1, 9) = 0.5
        kl(2, 9) = 1
        kl(0, 10) = 0
        kl(1, 10) = 1
        kl(2, 10) = 0
        kl(0, 11) = 1
        kl(1, 11) = 0.5
        kl(2, 11) = 0.5
        kl(0, 12) = 0
        kl(1, 12) = 0
        kl(2, 12) = 1
        kl(0, 13) = 0.5
        kl(1, 13) = 0.5
        kl(2, 13) = 0
        kl(0, 14) = 1
        kl(1, 14) = 1
        kl(2, 14) = 1
        kl(0, 15) = 0
        kl(1, 15) = 0
        kl(2, 15) = 0
        kl(0, 16) = 1
        kl(1, 16) = 0.5
        kl(2, 16) = 0.5
        kl(0, 17) = 0
        kl(1, 17) = 1
        kl(2, 17) = 1
        kl(0, 18) = 0.5
        kl(1, 18) = 0
        kl(2, 18) = 0.5
        kl(0, 19) = 1
        kl(1, 19) = 1
        kl(2, 19) = 0
        kl(0, 20) = 0
        kl(1, 20) = 0.5
        kl(2, 20) = 0.5
        kl(0, 21) = 1
        kl(1, 21) = 0
        kl(2, 21) = 1
        kl(0, 22) = 0.5
        kl(1, 22) = 1
        kl(2, 22) = 0.5
        kl(0, 23) = 1
        kl(1, 23) = 0
        kl(2, 23) = 0
        kl(0, 24) = 0.5
        kl(1, 24) = 0.5
        kl(2, 24) = 1
        kl(0, 25) = 0
        kl(1, 25) = 1
        kl(2, 25) = 0
        kl(0, 26) = 1
        kl(1, 26) = 0.5
        kl(2, 26) = 0.5
        kl(0, 27) = 0
        kl(1, 27) = 0
        kl(2, 27) = 1
        kl(0, 28) = 0.5
        kl(1, 28) = 0.5
        kl(2, 28) = 0
        kl(0, 29) = 1
        kl(1, 29) = 1
        kl(2, 29) = 1
        GETScreen()

    End Sub
    ''' <summary>
    ''' Uses the selected rectangle xp1..xp2 by yp1..yp2, given as fractions of the current window,
    ''' to build the next slot. It moves to that slot only for a real selection or the first run,
    ''' then squares the slot to the box's shape.
    ''' </summary>
    Sub SETSTANDARD()
        Dim linxly As Double

        Dim product As Double
        Dim xd0 As Double, xd1 As Double
        Dim yd0 As Double, yd1 As Double
        Dim mulfac As Long = 10000000
        ' xp2 = 1 is the reset state, so the whole picture is taken.
        If xp2 = 1 Then
            xp1 = 0
            yp1 = 0
        End If
        ' If a different picture slot was typed in, any selection made on the old slot no longer
        ' applies.
        If picture1 <> picture0 Then
            xp1 = 0
            yp1 = 0
            xp2 = 1
            yp2 = 1
        End If

        xd0 = xend(picture1) - xstr(picture1)
        yd0 = yend(picture1) - ystr(picture1)


        xd1 = xp2 - xp1
        yd1 = yp2 - yp1
        product = xd1 * yd1
        ' linxly is the geometric mean of the selection's sides. For example, 0.25..0.75 on both
        ' axes gives sqrt(0.25) = 0.5, and the new slot covers the middle half.
        linxly = Math.Sqrt(product)
        xend(picture1 + 1) = xstr(picture1) + xd0 * xp2
        xstr(picture1 + 1) = xstr(picture1) + xd0 * xp1

        yend(picture1 + 1) = ystr(picture1) + yd0 * yp2
        ystr(picture1 + 1) = ystr(picture1) + yd0 * yp1
        Text = "SETSTANDARD" & Str(picture1) & "xp1" & Str(Int(xp1 * mulfac) / mulfac) & "xp2" & Str(Int(xp2 * mulfac) / mulfac) & "yp1" & Str(Int(yp1 * mulfac) / mulfac) & "yp2" & Str(Int(yp2 * mulfac) / mulfac) & "lx*ly" & Str(Int(linxly * mulfac) / mulfac)

        ' The slot advances only if the selection does not start at the left edge and is wider
        ' than 1% per side on average, or if this is the first run. On the first run slot 1
        ' becomes a copy of slot 0, since xp1 = 0 and xp2 = 1. Otherwise the current slot is
        ' redrawn.
        If (xp1 <> 0 Or picture1 = 0) And linxly > 0.01 Then picture1 = picture1 + 1
        xp1 = 0
        xp2 = 1
        yp1 = 0
        yp2 = 1
        TBpicture.Text = picture1
        picture0 = picture1

        TBxp1.Text = xp1
        TByp1.Text = yp1
        TBxp2.Text = xp2
        TByp2.Text = yp2
        ' The slot's bounds are passed by reference, so Square reshapes them in place and also
        ' sets xcenter and ycenter.
        Square(xstr(picture1), xend(picture1), ystr(picture1), yend(picture1))

        Text = "SETSTANDARD" & Str(picture1) & Str(Int(xstr(picture1) * mulfac) / mulfac) & Str(Int(xend(picture1) * mulfac) / mulfac) & Str(Int(ystr(picture1) * mulfac) / mulfac) & Str(Int(yend(picture1) * mulfac) / mulfac) & "lx*ly" & Str(Int(linxly * mulfac) / mulfac)

    End Sub
    ''' <summary>
    ''' Turns an iteration count into an opaque colour by interpolating linearly between two
    ''' neighbouring kl entries.
    ''' </summary>
    Sub GetArgbcolor(ByVal ip As Integer, ByRef argbcolor As Color)

        Dim i As Integer
        Dim interp As Double
        Dim red, green, blue, alpha As Single
        Dim temp As Double
        Dim a As Double
        Dim iret(2) As Integer
        Dim k0 As Integer

        k0 = 5
        a = ip - 1
        ' a·exp(-a/280) rises to about 103 at a = 280 and then falls, so i never exceeds 20. For
        ' example, ip = 6 gives interp 0.9823 between entries 0 and 1, which is colour
        ' (250,125,125). ip = 3501 gives about 0.0026, which is black.
        temp = Math.Exp(-a / 280.0)
        a = a * temp
        interp = a / k0
        i = Int(interp)
        interp = interp - i
        If i > 28 Then
            i = 29
            interp = 1
        End If


        Dim j As Integer
        For j = 0 To 2

            Dim temp1 As Double
            temp1 = kl(j, i + 1) - kl(j, i)
            ' Each channel is entry i scaled to 255 plus the rounded-down share of the step to
            ' entry i+1.
            iret(j) = kl(j, i) * 255 + Int(temp1 * 255 * interp)
        Next
        red = iret(0)
        green = iret(1)
        blue = iret(2)
        alpha = 255

        argbcolor = Color.FromArgb(alpha, red, green, blue)


    End Sub

    ''' <summary>
    ''' Keeps the window's centre and area but gives it the aspect ratio of the picture box. For
    ''' example, a 4.6 by 4.6 window on a 400 by 200 box becomes about 6.505 by 3.253.
    ''' </summary>
    Sub Square(ByRef xp1 As Object, ByRef xp2 As Object, ByRef yp1 As Object, ByRef yp2 As Object)
        Dim rl_xp1, rl_xp2, rl_yp1, rl_yp2 As Double
        Dim area As Double

        Dim dx1 As Double, dy1 As Double
        Dim lx As Double, ly As Double

        rl_xp1 = xp1
        rl_xp2 = xp2
        rl_yp1 = yp1
        rl_yp2 = yp2
        dx1 = rl_xp2 - rl_xp1
        dy1 = rl_yp2 - rl_yp1

        area = dx1 * dy1
        lx = Math.Sqrt(area * swidth / sheight)
        ly = area / lx


        xcenter = (rl_xp1 + rl_xp2) / 2
        ycenter = (rl_yp1 + rl_yp2) / 2

        xp1 = xcenter - lx / 2
        xp2 = xcenter + lx / 2
        yp1 = ycenter - ly / 2
        yp2 = ycenter + ly / 2
    End Sub
    ''' <summary>
    ''' Builds the file name from the directory, name, width, zoom and centre. It recreates the
    ''' file, opens it as outputfile and writes a 26-byte BMP header as thirteen 16-bit
    ''' little-endian words. With an empty file name it returns before opening anything.
    ''' </summary>
    Sub BinaryFile_Init()

        Dim aig As Double
        Dim flag(13) As Long
        Dim i As Integer
        Dim hdrlen As Integer = 54 - 28
        Dim buffer(buffersize - 1) As Byte
        Dim text2 As String


        width1 = swidth
        height1 = sheight
        filenm = LTrim(TBfilename.Text)
        dirname = LTrim(TBdirname.Text)
        If filenm = "" Then Exit Sub
        filenm = dirname + filenm
        filenm = filenm + "." + LTrim(Str(width1)) + "." + LTrim(Str(Amplification))
        filenm = filenm + ".X" + LTrim(Str(xcenter)) + ".Y" + LTrim(Str(ycenter)) + ".BMP"

        ' Creating and closing the file first empties any existing file of that name. The open
        ' that follows then writes from the start.
        Dim writer As System.IO.FileStream = System.IO.File.Create(filenm)
        writer.Close()

        Application.DoEvents()


        outputfile = System.IO.File.Open(filenm, IO.FileMode.Open)


        ' Written low byte first, this gives the file signature "BM".
        flag(1) = 256 * Asc("M") + Asc("B")

        ' A row of 3·width bytes needs width mod 4 bytes of padding to reach a multiple of 4. For
        ' example, width 401 needs 1 byte, making each row 1204 bytes.
        blank = width1 Mod 4

        aig = (3 * width1 + blank) * height1 + hdrlen

        flag(2) = aig

        flag(3) = 0
        ' The file size is split into low and high 16-bit words. For example, 400 by 400 gives
        ' 480026, which is high word 7 and low word 21274.
        If aig > 65536 Then
            flag(3) = Int(aig / 65536)
            flag(2) = aig - flag(3) * 65536

        End If

        ' Word 6 is the pixel-data offset. Words 8 to 13 form a 12-byte core header: its size,
        ' width, height, 1 plane and 24 bits per pixel. In this header the width and height are
        ' 16-bit values.
        flag(6) = hdrlen
        flag(8) = 12
        flag(10) = width1
        flag(11) = height1
        flag(12) = 1
        flag(13) = 24

        pos = 1

        text2 = ""
        For i = 1 To 13
            buffer(0) = flag(i) Mod 256

            buffer(1) = Int(flag(i) / 256)

            outputfile.Write(buffer, 0, buffersize)
            Hex(flag(i), text2)
            pos = pos + 2
        Next i
        ipnt = 0
    End Sub
    ''' <summary>
    ''' Writes one pixel's blue, green and red bytes two at a time, carrying an odd byte over in
    ''' var(0). At the end of a row it flushes the carried byte and adds padding, so every row
    ''' starts and ends with ipnt = 0.
    ''' </summary>
    Sub BinaryFile(ByVal red As Object, ByVal green As Object, ByVal blue As Object)

        Dim text2 As String
        Dim out2 As Long
        Dim out11 As Integer
        Dim buffer(buffersize - 1) As Byte

        ' With ipnt = 1 the new bytes land after the carried byte. Two pixels therefore make three
        ' 2-byte writes: B1G1, R1B2 and G2R2.
        var(ipnt) = blue
        var(ipnt + 1) = green
        var(ipnt + 2) = red
        buffer(0) = var(0)
        buffer(1) = var(1)
        outputfile.Write(buffer, 0, buffersize)

        If pos < posmax And False Then
            text2 = ""
            Hex(out11, text2)
        End If


        pos = pos + 2
        ipnt = ipnt + 1

        var(0) = var(2)
        var(1) = var(3)
        ' The second write either completes a pair of pixels or, when the width is odd, writes the
        ' last red byte with one filler byte after it. That filler is the first byte of padding.
        If ipnt = 2 Or (testblank = 1 And blank Mod 2 = 1) Then
            out2 = var(1) * 256 + var(0)
            out11 = out2
            buffer(0) = var(0)
            buffer(1) = var(1)
            outputfile.Write(buffer, 0, buffersize)
            text2 = ""
            If pos < posmax And False Then
                Hex(out11, text2)
            End If


            pos = pos + 2

            ipnt = 0

        End If
        ' Padding of 2 or 3 bytes still needs two zero bytes after that.
        If testblank = 1 And blank >= 2 Then
            out11 = 0
            out2 = 0
            If pos < posmax And False Then
                text2 = ""
                Hex(out2, text2)
            End If

            buffer(0) = out11 Mod 256
            buffer(1) = Int(out11 / 256)

            outputfile.Write(buffer, 0, buffersize)
            pos = pos + 2
        End If


    End Sub
    ''' <summary>
    ''' Writes in1 as nine hex digits, most significant first, into a. A negative value has 2^31
    ''' added and bit 31 put back in digit 7, so -1 becomes "0FFFFFFFF".
    ''' </summary>
    Sub Hex(ByVal in1 As Long, ByRef a As String)
        Dim c1 As String
        Dim i As Integer
        Dim temp(8)
        Dim test As Integer
        Dim b As String


        test = in1
        Dim isw1 As Integer = 0
        If test < 0 Then
            test = in1 + 2147483648.0#
            isw1 = 1
        End If
        b = ""
        c1 = ""

        For i = 0 To 8
            temp(i) = test Mod 16
            test = Int(test / 16)
            If i = 7 And isw1 = 1 Then temp(i) = temp(i) + 8
            If temp(i) < 10 Then
                c1 = Chr(Asc("0") + temp(i))

            Else
                c1 = Chr(Asc("A") + temp(i) - 10)
            End If

            b = c1 + b

        Next i

        a = b

    End Sub


    ''' <summary>
    ''' Worker for slot 2. It polls state(2), renders row nnin(2) into bmp1 when started and reports
    ''' StopSt, and exits only after it sees CancelSt.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim argbcolor As Color

        Dim k As Integer
        Dim ximage, radv, z2real2, z2imag2, zreal2, zimag2 As Double, ipt As Integer
        Do
            If state(2) = StartSt Then
                state(2) = ActiveSt

                ipt = nnin(2)

                Dim i2 As Integer
                For i2 = 0 To xmax - 1

                    ximage = xstr1 + i2 * dx
                    radv = ystr1 + ipt * dy

                    z2real2 = ximage
                    z2imag2 = radv

                    k = 0
                    nnout(2) = i2
Set_colour:
                    k = k + 1
                    zreal2 = z2real2 * z2real2 * (1 - a1 * z2imag2) - z2imag2 * z2imag2 * (1 - a1 * z2real2) + x0
                    zimag2 = 2 * z2imag2 * z2real2 + y0
                    z2real2 = zreal2
                    z2imag2 = zimag2
                    radv = z2real2 * z2real2 + z2imag2 * z2imag2
                    If radv < 20 And k <= counttmax Then GoTo Set_colour

                    GetArgbcolor(k, argbcolor)
                    If k > countmax Then countmax = k

                    bmp1.SetPixel(i2, 0, argbcolor)


                Next i2

                state(2) = StopSt

            Else
                System.Threading.Thread.Sleep(1)
            End If
            ' Cancel runs only after Main has collected every row, so the worker is idle here when
            ' it sees the flag.
            If state(2) = CancelSt Then Exit Do
        Loop
        state(2) = Endst
    End Sub

    ''' <summary>
    ''' Worker for slot 3. It works the same way as slot 2's worker, using bmp2.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork

        Dim argbcolor As Color

        Dim k As Integer
        Dim radv, zreal2, zimag2 As Double, ipt As Integer
        Dim ximage, z2real2, z2imag2 As Double
        Do
            If state(3) = StartSt Then
                state(3) = ActiveSt

                ipt = nnin(3)

                Dim i2 As Integer
                For i2 = 0 To xmax - 1

                    ximage = xstr1 + i2 * dx
                    radv = ystr1 + ipt * dy

                    z2real2 = ximage
                    z2imag2 = radv

                    k = 0
                    nnout(3) = i2
Set_colour:
                    k = k + 1
                    zreal2 = z2real2 * z2real2 * (1 - a1 * z2imag2) - z2imag2 * z2imag2 * (1 - a1 * z2real2) + x0
                    zimag2 = 2 * z2imag2 * z2real2 + y0
                    z2real2 = zreal2
                    z2imag2 = zimag2
                    radv = z2real2 * z2real2 + z2imag2 * z2imag2
                    If radv < 20 And k <= counttmax Then GoTo Set_colour

                    GetArgbcolor(k, argbcolor)
                    If k > countmax Then countmax = k
                    bmp2.SetPixel(i2, 0, argbcolor)


                Next i2

                state(3) = StopSt

            Else
                System.Threading.Thread.Sleep(1)
            End If
            If state(3) = CancelSt Then Exit Do
        Loop
        state(3) = Endst
    End Sub

    ''' <summary>
    ''' Worker for slot 4. It works the same way as slot 2's worker, using bmp3.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork

        Dim argbcolor As Color

        Dim k As Integer
        Dim ximage, radv, zreal2, zimag2 As Double, ipt As Integer
        Dim z2real2, z2imag2 As Double
        Do
            If state(4) = StartSt Then
                state(4) = ActiveSt

                ipt = nnin(4)

                Dim i2 As Integer
                For i2 = 0 To xmax - 1

                    ximage = xstr1 + i2 * dx
                    radv = ystr1 + ipt * dy

                    z2real2 = ximage
                    z2imag2 = radv

                    k = 0
                    nnout(4) = i2
Set_colour:
                    k = k + 1
                    zreal2 = z2real2 * z2real2 * (1 - a1 * z2imag2) - z2imag2 * z2imag2 * (1 - a1 * z2real2) + x0
                    zimag2 = 2 * z2imag2 * z2real2 + y0
                    z2real2 = zreal2
                    z2imag2 = zimag2
                    radv = z2real2 * z2real2 + z2imag2 * z2imag2
                    If radv < 20 And k <= counttmax Then GoTo Set_colour

                    GetArgbcolor(k, argbcolor)
                    If k > countmax Then countmax = k
                    bmp3.SetPixel(i2, 0, argbcolor)


                Next i2

                state(4) = StopSt

            Else
                System.Threading.Thread.Sleep(1)
            End If
            If state(4) = CancelSt Then Exit Do
        Loop
        state(4) = Endst
    End Sub

    ''' <summary>
    ''' Starts BackgroundWorker1 to BackgroundWorker3 for slots 2 up to npreq. It does this only
    ''' when more threads are requested than np currently counts; slot 1 needs no worker.
    ''' </summary>
    Private Sub Assign(ByVal npreq As Object)
        If npreq > np Then
            Dim i1 As Object
            For i1 = 1 To npreq Step 1
                Application.DoEvents()
                Select Case i1
                    Case 1
                    Case 2
                        BackgroundWorker1.RunWorkerAsync(i1)
                    Case 3
                        BackgroundWorker2.RunWorkerAsync(i1)
                    Case 4
                        BackgroundWorker3.RunWorkerAsync(i1)
                End Select
                Application.DoEvents()
            Next i1
        End If

        np = npreq
    End Sub
    ''' <summary>
    ''' Sets CancelSt on slots 2 to np when fewer threads are wanted, then sets np to npreq. Each
    ''' worker then leaves its loop and sets Endst.
    ''' </summary>
    Private Sub Cancel(ByVal npreq As Object)
        If npreq < np Then
            Dim i1 As Integer
            For i1 = 1 To np
                Application.DoEvents()
                Select Case i1
                    Case 1
                    Case 2
                        state(i1) = CancelSt
                    Case 3
                        state(i1) = CancelSt
                    Case 4
                        state(i1) = CancelSt
                End Select
            Next i1
        End If
        np = npreq

    End Sub

End Class
