''' <summary>
''' Renders an escape-time image of a two-dimensional quadratic map over a rectangle of the plane,
''' shows it in the picture box of a second form, and can also save it as a 24-bit bitmap file. Each
''' zoom level is a view slot in the xstr/xend/ystr/yend arrays. Main picks or builds the slot from
''' the amplification box or from a picked point, using SETSTANDARD and Square. It then iterates
''' every pixel, colours it through GetArgbcolor and the kl palette, and paints a Bitmap. When a
''' file name is given, BinaryFile_Init writes the header before the loop and BinaryFile appends
''' each pixel, using the colour GetArgbcolor has just left in rgbx.
''' </summary>
Public Class FGalaxyForm1
    ''' <summary>
    ''' View bounds in plane coordinates, one slot per zoom level from 0 to pictdim; slot 0 is the
    ''' opening view and slot 1 is the base that every amplification is measured against.
    ''' </summary>
    Public xstr(pictdim) As Object
    Public xend(pictdim) As Object
    Public ystr(pictdim) As Object
    Public yend(pictdim) As Object
    Private Const pictdim As Integer = 40
    Private Const Maxpixels As Integer = 2000
    ''' <summary>
    ''' Palette as kl(channel, entry), with channels red, green and blue as fractions from 0 to 1.
    ''' </summary>
    Public kl(2, 30) As Object
    ''' <summary>
    ''' Channel values of the last colour from GetArgbcolor, read by BinaryFile for the same pixel.
    ''' </summary>
    Public rgbx(2) As Object
    Public xmax As Object
    Public ymax As Object
    Public xchrmax As Object
    Public ychrmax As Object
    Public lfn As Object
    Public xcenter As Object
    Public ycenter As Object
    Public colour As Long
    Public xp1 As Object
    Public yp1 As Object
    Public xp2 As Object
    Public yp2 As Object
    ''' <summary>
    ''' picture1 is the slot being drawn; picture0 is the slot the zoom code last settled on, and
    ''' SETSTANDARD drops a pending selection when the two differ.
    ''' </summary>
    Public picture As Integer
    Public picture1 As Integer
    Public picture0 As Integer
    Public countmax As Object
    Public Amplification_old As Object
    Public Amplification As Object
    Public swidth As Object
    Public sheight As Object
    Public width1 As Object
    Public height1 As Object
    Public pos As Object
    Public ipnt As Object
    ''' <summary>
    ''' Queue of blue, green and red bytes that BinaryFile drains two at a time.
    ''' </summary>
    Public var(4) As Long
    ''' <summary>
    ''' blank is the row padding in bytes (width Mod 4); testblank is 1 only while the last pixel of
    ''' a row is handled.
    ''' </summary>
    Public blank As Object
    Public testblank As Object
    Public dirname As String
    Public filenm As String
    Public flname As String
    Public state As Object
    Public buffersize As Integer
    Public outputfile As Object
    Public Const trace As Integer = 0
    Private Const posmax As Integer = 50
    Private Const counttmax As Integer = 3500
    Public continuous As Integer
    Public timer1 As Double
    Public timer2 As Double
    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click
        GETScreen()
        ' The box selects which stored view slot to redraw or zoom from; non-numeric text gives 0.
        picture1 = Val(TBpicture.Text)
        Main()
    End Sub
    Private Sub ButtonEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEnd.Click
        End
    End Sub

    Private Sub FGalaxyForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        My.Forms.FGalaxyForm2.Visible = True

        ' View 0 is assigned twice and the second set wins, so the opening view spans -2.8 to 1.8
        ' by -2.3 to 2.3.
        xstr(0) = -3
        xend(0) = 2
        ystr(0) = -2.5
        yend(0) = 2.5
        xstr(0) = -2.8
        xend(0) = 1.8
        ystr(0) = -2.3
        yend(0) = 2.3
        ' A selection of (0,0)-(1,1) covers the whole current view, which the zoom code treats as
        ' no point picked.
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
        state = 0

        ' The palette must be filled before the first render.
        Call INITIALISE()
    End Sub
    Sub Main()
        Dim colour As Color
        Dim co As Double, lx As Double, x0 As Double, x1 As Double
        Dim xa As Double, xb As Double, ya As Double, yb As Double, pic1 As Double
        Dim ly As Double, x3 As Double, x00 As Double, y1 As Double
        Dim y0 As Double, terms As Integer, y2 As Double
        Dim dy As Double, dx As Double, mulfac As Double, yval As Double
        Dim stpp As Integer, i As Integer, xpnt As Integer
        Dim xval As Double, ycnt As Double, x5 As Double, y5 As Double
        Dim ystrt As Double, ystart As Integer, stp As Integer
        Dim ampl As Double
        Dim bm As Bitmap

        ' While a file is written Start is off, and a double-click on the picture, which calls Main
        ' directly, is refused as well.
        If Not ButtonStart.Enabled Then Exit Sub
        ' Every write to the output file is a two-byte word, and BinaryFile_Init sizes its buffer
        ' from this, so it must be set first.
        buffersize = 2
        ' Caps the starting slot below pictdim, so slot + 1 stays within the view arrays.
        If picture1 >= pictdim Then picture1 = pictdim - 1
        GETScreen()

        sheight = My.Forms.FGalaxyForm2.PictureBox1.Height
        swidth = My.Forms.FGalaxyForm2.PictureBox1.Width
        Me.Text = "Main Height" & Str(sheight) & " Width" & Str(swidth)
        Me.Text = "Main  stpp" & Str(stpp) & " ymax" & Str(ymax) & " ystr" & Str(ystart) & " xmax" & Str(xmax) & " picture" & Str(picture1)
        ' The bitmap is at least Maxpixels square, and larger when the picture is.
        bm = New Bitmap(Math.Max(Maxpixels, CInt(xmax)), Math.Max(Maxpixels, CInt(ymax)))
        ' A zoom runs when ampl differs from the last computed Amplification, or when a point is
        ' picked (xp1 nonzero with xp2 still 1) while the picture form is in normal state.
        ampl = Val(TBamplification.Text)
        If (ampl <> Amplification) Or ((xp1 <> 0) And (xp2 = 1) And (My.Forms.FGalaxyForm2.WindowState = FormWindowState.Normal)) Then

            Me.Text = "Main Amplification" & Str(Amplification) & " Ampl" & Str(ampl) & " xp1" & Str(xp1) & " xp2" & Str(xp2)

            ' View 1 is the base of every zoom, so a zoom before the first render sets it up first.
            If picture1 = 0 Then SETSTANDARD()
            ' Zoom about the centre of the current view, with view 1's spans divided by ampl: a
            ' view 1 that is 4.6 wide and ampl 2 give 2.3 around the same centre. A larger ampl
            ' takes the next slot; otherwise the current slot is rewritten.
            If xp1 = 0 Then
                x5 = xend(1) - xstr(1)
                y5 = yend(1) - ystr(1)
                xcenter = (xend(picture1) + xstr(picture1)) / 2
                ycenter = (yend(picture1) + ystr(picture1)) / 2

                If ampl > Amplification Then picture1 = picture1 + 1

                TBpicture.Text = picture1
                picture0 = picture1
                xstr(picture1) = xcenter - (x5 / 2# / ampl)
                xend(picture1) = xcenter + (x5 / 2# / ampl)
                ystr(picture1) = ycenter - (y5 / 2# / ampl)
                yend(picture1) = ycenter + (y5 / 2# / ampl)
            Else
                ' xp1 and yp1 are fractions of the current view, so x from -2 to 2 with xp1 0.75
                ' puts the new centre at x = 1; forcing xp2 and yp2 to 1 makes the divisions plain
                ' fractions.
                lx = xend(picture1) - xstr(picture1)
                ly = yend(picture1) - ystr(picture1)
                xp2 = 1
                yp2 = 1
                xcenter = xstr(picture1) + (xp1 / xp2) * lx
                ycenter = ystr(picture1) + (yp1 / yp2) * ly
                x5 = xend(1) - xstr(1)
                y5 = yend(1) - ystr(1)
                If ampl > Amplification Then picture1 = picture1 + 1
                xstr(picture1) = xcenter - (x5 / 2# / ampl)
                xend(picture1) = xcenter + (x5 / 2# / ampl)
                ystr(picture1) = ycenter - (y5 / 2# / ampl)
                yend(picture1) = ycenter + (y5 / 2# / ampl)
                ' Clearing the selection keeps the next Start from zooming on the same point
                ' again.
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

        state = 0
        xb = xstr(picture1)
        xa = xend(picture1)
        yb = ystr(picture1)
        ya = yend(picture1)
        ' Column xpnt and row i map to xb + xpnt*dx and yb + i*dy, so row 0 of the bitmap is the
        ' low y edge.
        dx = (xa - xb) / xmax
        dy = (ya - yb) / ymax

        xval = -0.7
        yval = 0.27
        pic1 = 0.9
        mulfac = 10000000000.0#
        Me.Text = "Main dx" & Str(Int(dx * mulfac) / mulfac) & " dy" & Str(Int(dy * mulfac) / mulfac) & " xstr1" & Str(Int(xb * mulfac) / mulfac) & " xend1" & Str(Int(xa * mulfac) / mulfac) & " ystr1" & Str(Int(yb * mulfac) / mulfac) & " yend1" & Str(Int(ya * mulfac) / mulfac)
        TBxcenter.Text = (Int(xcenter * mulfac)) / mulfac
        TBycenter.Text = (Int(ycenter * mulfac)) / mulfac
        ' Amplification becomes the rounded square root of view 1's area over this view's area;
        ' halving both spans gives 4, so 2.
        x5 = (xend(1) - xstr(1)) * (yend(1) - ystr(1))
        x00 = (xend(picture1) - xstr(picture1)) * (yend(picture1) - ystr(picture1))
        Amplification_old = Amplification
        Amplification = x5 / x00

        Amplification = Int(Math.Sqrt(Amplification) + 0.5)
        TBamplification.Text = Amplification
        ' BinaryFile_Init leaves filenm empty when no file is wanted; otherwise it opens
        ' outputfile and writes the header.
        Call BinaryFile_Init()
        ' A Start during DoEvents may name a file for its own run, so this run keeps its own choice.
        Dim saving As Boolean = (filenm <> "")
        ' A second Start while the file is written would close its stream under this render.
        ButtonStart.Enabled = Not saving
        ystrt = 0
        ycnt = ymax - 1
        stp = 1
        ' A bitmap file stores rows bottom-up, so for a file the rows run from ymax - 1 down to 0.
        If filenm <> "" Then
            ystrt = ymax - 1
            ycnt = 0
            stp = -1
        End If

        ' Timer counts seconds since midnight; the elapsed time is shown to hundredths.
        timer1 = Microsoft.VisualBasic.DateAndTime.Timer
        TBtime.Text = Str(0)

        For i = ystrt To ycnt Step stp
            ' DoEvents lets queued clicks run here, so unless a file is being written a second Start
            ' click re-enters Main before this render ends.
            Application.DoEvents()
            testblank = 0
            TBcmax2.Text = Str(i)

            For xpnt = 0 To xmax - 1
                ' Marks the last column so BinaryFile can pad the row.
                If xpnt = xmax - 1 Then testblank = 1
                x0 = xb + (xpnt) * dx
                y0 = yb + (i) * dy
                x3 = x0
                y2 = y0
                terms = 0
                ' Each step maps (x, y) to (x²(1 - 0.9y) - y²(1 - 0.9x) - 0.7, 2xy + 0.27); y1
                ' holds the new x and x1 the new y. It stops once x² + y² reaches 20 or after 3501
                ' steps, and the count sets the colour.
                Do
                    terms = terms + 1
                    y1 = (x3 * x3) * (1 - pic1 * y2) - y2 * y2 * (1 - pic1 * x3) + xval
                    x1 = 2 * y2 * x3 + yval
                    x3 = y1
                    y2 = x1
                    co = x3 * x3 + y2 * y2
                Loop Until ((co >= 20) Or (terms > counttmax))
                ' GetArgbcolor also leaves the channels in rgbx, so it must run before BinaryFile
                ' writes the pixel.
                GetArgbcolor(terms, colour)
                If terms > countmax Then countmax = terms
                bm.SetPixel(xpnt, i, colour)

                If saving Then Call BinaryFile()
            Next xpnt
            If continuous = 1 Then
                My.Forms.FGalaxyForm2.PictureBox1.Image = bm
            End If
            TBcmax1.Text = countmax
        Next i

        If continuous = 0 Then
            My.Forms.FGalaxyForm2.PictureBox1.Image = bm
        End If
        timer2 = Microsoft.VisualBasic.DateAndTime.Timer
        TBtime.Text = Str(Int((timer2 - timer1) * 100#) / 100#)

        If Not saving Then Exit Sub

        ' Closing the stream flushes the file; Start comes back on only after that.
        outputfile.Close()
        ButtonStart.Enabled = True

    End Sub
    ''' <summary>
    ''' Reads the picture box size into xmax and ymax. While the picture form is in normal state, it
    ''' forces the box to the square size given in TBsize and sets the form to that size plus 18 by
    ''' 40 pixels.
    ''' </summary>
    Sub GETScreen()
        xmax = Val(My.Forms.FGalaxyForm2.PictureBox1.Width)
        ymax = Val(My.Forms.FGalaxyForm2.PictureBox1.Height)

        Dim boxsize As Integer

        boxsize = Val(TBsize.Text)

        If My.Forms.FGalaxyForm2.WindowState = FormWindowState.Normal Then
            If (xmax <> boxsize) Or (ymax <> boxsize) Then
                My.Forms.FGalaxyForm2.PictureBox1.Width = boxsize : xmax = boxsize : My.Forms.FGalaxyForm2.PictureBox1.Height = boxsize : ymax = boxsize

                My.Forms.FGalaxyForm2.Width = boxsize + 18 : My.Forms.FGalaxyForm2.Height = boxsize + 40

                My.Forms.FGalaxyForm2.Visible = False : Application.DoEvents()

                My.Forms.FGalaxyForm2.Visible = True

            End If
        End If
        ' Values above 1 become 1 and are written back to the box.
        continuous = Val(TBcontinuous.Text)
        If continuous > 1 Then
            continuous = 1
            TBcontinuous.Text = continuous
        End If
    End Sub
    ''' <summary>
    ''' Resets both slot counters to 0 and fills palette entries 0 to 29, with each channel stepping
    ''' through 0, 0.5 and 1; entries 15 to 29 repeat entries 0 to 14.
    ''' </summary>
    Sub INITIALISE()

        picture0 = 0
        picture1 = picture0

        kl(0, 0) = 0 : kl(1, 0) = 0 : kl(2, 0) = 0
        kl(0, 1) = 1 : kl(1, 1) = 0.5 : kl(2, 1) = 0.5
        kl(0, 2) = 0 : kl(1, 2) = 1 : kl(2, 2) = 1
        kl(0, 3) = 0.5 : kl(1, 3) = 0 : kl(2, 3) = 0.5
        kl(0, 4) = 1 : kl(1, 4) = 1 : kl(2, 4) = 0
        kl(0, 5) = 0 : kl(1, 5) = 0.5 : kl(2, 5) = 0.5
        kl(0, 6) = 1 : kl(1, 6) = 0 : kl(2, 6) = 1
        kl(0, 7) = 0.5 : kl(1, 7) = 1 : kl(2, 7) = 0.5
        kl(0, 8) = 1 : kl(1, 8) = 0 : kl(2, 8) = 0
        kl(0, 9) = 0.5 : kl(1, 9) = 0.5 : kl(2, 9) = 1
        kl(0, 10) = 0 : kl(1, 10) = 1 : kl(2, 10) = 0
        kl(0, 11) = 1 : kl(1, 11) = 0.5 : kl(2, 11) = 0.5
        kl(0, 12) = 0 : kl(1, 12) = 0 : kl(2, 12) = 1
        kl(0, 13) = 0.5 : kl(1, 13) = 0.5 : kl(2, 13) = 0
        kl(0, 14) = 1 : kl(1, 14) = 1 : kl(2, 14) = 1
        kl(0, 15) = 0 : kl(1, 15) = 0 : kl(2, 15) = 0
        kl(0, 16) = 1 : kl(1, 16) = 0.5 : kl(2, 16) = 0.5
        kl(0, 17) = 0 : kl(1, 17) = 1 : kl(2, 17) = 1
        kl(0, 18) = 0.5 : kl(1, 18) = 0 : kl(2, 18) = 0.5
        kl(0, 19) = 1 : kl(1, 19) = 1 : kl(2, 19) = 0
        kl(0, 20) = 0 : kl(1, 20) = 0.5 : kl(2, 20) = 0.5
        kl(0, 21) = 1 : kl(1, 21) = 0 : kl(2, 21) = 1
        kl(0, 22) = 0.5 : kl(1, 22) = 1 : kl(2, 22) = 0.5
        kl(0, 23) = 1 : kl(1, 23) = 0 : kl(2, 23) = 0
        kl(0, 24) = 0.5 : kl(1, 24) = 0.5 : kl(2, 24) = 1
        kl(0, 25) = 0 : kl(1, 25) = 1 : kl(2, 25) = 0
        kl(0, 26) = 1 : kl(1, 26) = 0.5 : kl(2, 26) = 0.5
        kl(0, 27) = 0 : kl(1, 27) = 0 : kl(2, 27) = 1
        kl(0, 28) = 0.5 : kl(1, 28) = 0.5 : kl(2, 28) = 0
        kl(0, 29) = 1 : kl(1, 29) = 1 : kl(2, 29) = 1

        Call GETScreen()
    End Sub
    ''' <summary>
    ''' Builds slot picture1 + 1 as the part of the current view inside the selection rectangle,
    ''' whose corners xp1, yp1 and xp2, yp2 are fractions from 0 to 1. Then picks the slot and
    ''' squares it to the screen's aspect ratio.
    ''' </summary>
    Sub SETSTANDARD()
        Dim mulfac As Long
        Dim lx As Double
        Dim xd0 As Double, xd1 As Double, yd0 As Double, yd1 As Double, area As Double

        mulfac = 10000000
        ' With xp2 at 1 the start corner is dropped as well, so the rectangle becomes the whole
        ' view.
        If xp2 = 1 Then xp1 = 0 : yp1 = 0
        If picture1 <> picture0 Then xp1 = 0 : yp1 = 0 : xp2 = 1 : yp2 = 1
        xd0 = xend(picture1) - xstr(picture1)
        yd0 = yend(picture1) - ystr(picture1)
        xd1 = xp2 - xp1
        yd1 = yp2 - yp1
        area = xd1 * yd1
        lx = Math.Sqrt(area)
        ' With the current x from -2 to 2, xp1 0.25 and xp2 0.75 give the new slot x from -1 to 1.
        xend(picture1 + 1) = xstr(picture1) + xd0 * xp2
        xstr(picture1 + 1) = xstr(picture1) + xd0 * xp1
        yend(picture1 + 1) = ystr(picture1) + yd0 * yp2
        ystr(picture1 + 1) = ystr(picture1) + yd0 * yp1

        Me.Text = "SETSTANDARD" & Str(picture1) & "xp1" & Str(Int(xp1 * mulfac) / mulfac) & "xp2" & Str(Int(xp2 * mulfac) / mulfac) & "yp1" & Str(Int(yp1 * mulfac) / mulfac) & "yp2" & Str(Int(yp2 * mulfac) / mulfac) & "lx*ly" & Str(Int(lx * mulfac) / mulfac)

        ' From slot 0 with the full selection, slot 1 becomes a copy of slot 0, lx is 1 and
        ' picture1 moves to 1. Otherwise, or when the square root of the selected area is 0.01 or
        ' less, picture1 stays and the slot above serves only as scratch.
        If ((xp1 <> 0) Or picture1 = 0) And (lx > 0.01) Then picture1 = picture1 + 1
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
        Call Square(xstr(picture1), xend(picture1), ystr(picture1), yend(picture1))
        Me.Text = "SETSTANDARD" & Str(picture1) & Str(Int(xstr(picture1) * mulfac) / mulfac) & Str(Int(xend(picture1) * mulfac) / mulfac) & Str(Int(ystr(picture1) * mulfac) / mulfac) & Str(Int(yend(picture1) * mulfac) / mulfac) & "lx*ly" & Str(Int(lx * mulfac) / mulfac)
    End Sub
    ''' <summary>
    ''' Scales the count less one by exp(-n/280) and divides by 5; the whole part picks palette
    ''' entry j1 and the fraction blends linearly toward entry j1 + 1.
    ''' </summary>
    Sub GetArgbcolor(ByVal ip As Integer, ByRef argbcolor As Color)
        Dim ipointer As Integer
        Dim x As Double, x1 As Double, x2 As Double, factor As Double
        Dim j1 As Integer
        Dim j As Integer
        Dim rgbx(2) As Integer
        Dim red As Single, green As Single, blue As Single, alpha As Single

        ipointer = 5
        x2 = ip - 1
        ' n times exp(-n/280) peaks near 103 at n = 280, so j1 stays at most 20 and higher counts
        ' fall back down the palette. A count of 3501 gives about 0.013, and a count of 1 gives
        ' entry 0 exactly.
        factor = Math.Exp(-(x2 / 280))
        x2 = x2 * factor
        x = x2 / ipointer
        j1 = Int(x)
        x = x - j1

        If (j1 > 28) Then j1 = 29 : x = 1.0#
        For j = 0 To 2
            x1 = kl(j, j1 + 1) - kl(j, j1)
            rgbx(j) = kl(j, j1) * 255 + Int(x1 * 255 * x)
            Me.rgbx(j) = rgbx(j)
        Next j
        red = rgbx(0)
        green = rgbx(1)
        blue = rgbx(2)
        alpha = 255
        argbcolor = Color.FromArgb(alpha, red, green, blue)
    End Sub
    ''' <summary>
    ''' Keeps the centre and area of the rectangle but sets its width-to-height ratio to
    ''' swidth/sheight: a 4.6 by 4.6 view on an 800 by 600 box becomes about 5.31 by 3.98. The
    ''' parameters shadow the fields of the same name; xcenter and ycenter are updated.
    ''' </summary>
    Sub Square(ByRef xp1 As Object, ByRef xp2 As Object, ByRef yp1 As Object, ByRef yp2 As Object)
        Dim lx As Double, ly As Double, xdif As Double, ydif As Double, area As Double
        Dim p1 As Double, p2 As Double, p3 As Double, p4 As Double

        p1 = xp1
        p2 = xp2
        p3 = yp1
        p4 = yp2

        xdif = p2 - p1
        ydif = p4 - p3
        area = xdif * ydif
        lx = Math.Sqrt(area * swidth / sheight)
        ly = area / lx
        xcenter = (p1 + p2) / 2
        ycenter = (p3 + p4) / 2
        xp1 = xcenter - lx / 2
        xp2 = xcenter + lx / 2
        yp1 = ycenter - ly / 2
        yp2 = ycenter + ly / 2
    End Sub
    ''' <summary>
    ''' Builds the path from the directory, name, width, amplification and centre, then creates the
    ''' file and writes a 26-byte header as thirteen little-endian 16-bit words.
    ''' </summary>
    Sub BinaryFile_Init()
        Dim header(13) As Long
        Dim filelength As Double
        Dim buffer(buffersize - 1) As Byte
        Dim newfile As System.IO.FileStream

        ' So far this has been designed to write data in a linear sequence and not allow random access

        width1 = swidth
        height1 = sheight

        filenm = LTrim(TBfilename.Text)
        dirname = LTrim(TBdirname.Text)
        ' An empty name leaves filenm empty, which Main takes as no file.
        If filenm = "" Then Exit Sub
        filenm = dirname & filenm

        filenm = filenm & "." & LTrim(Str(width1)) & "." & LTrim(Str(Amplification))

        filenm = filenm & ".X" & LTrim(Str(xcenter)) & ".Y" & LTrim(Str(ycenter)) & ".BMP"

        newfile = System.IO.File.Create(filenm)
        newfile.Close()
        Application.DoEvents()
        outputfile = System.IO.File.Open(filenm, System.IO.FileMode.Open)

        Dim xcount As Integer
        Dim yhex As String

        header(1) = 19778 ' this and the 66 are from the windows standard ("BM" characters in ascii)
        ' Width Mod 4 equals the row padding for 3-byte pixels: width 801 needs 2403 bytes plus 1,
        ' which makes 2404.
        blank = width1 Mod 4
        filelength = (width1 * 3 + blank) * height1 + 26 ' Position of last byte in binary file
        header(2) = filelength ' The filelength
        header(3) = 0
        ' Splits the length into low and high words: 800 by 800 gives 1920026, so header(3) is 29
        ' and header(2) is 19482.
        If filelength > 65536 Then
            header(3) = Int(filelength / 65536)
            header(2) = filelength - header(3) * 65536
        End If
        ' 26 is the offset of the pixel data, and 12 is the size of the info header that follows
        ' the 14-byte file header; width and height are 16-bit fields there.
        header(6) = 26
        header(8) = 12

        header(10) = width1
        header(11) = height1
        header(12) = 1
        header(13) = 24
        pos = 1     ' set position
        yhex = ""

        For xcount = 1 To 13
            ' Low byte first; each value must be below 65536, which the split ensures for the
            ' length.
            buffer(0) = header(xcount) Mod 256 : buffer(1) = Int(header(xcount) / 256)
            outputfile.Write(buffer, 0, buffersize)
            Hex(header(xcount), yhex)
            pos = pos + 2
        Next xcount
        ipnt = 0

    End Sub
    ''' <summary>
    ''' Because every write is two bytes, two pixels go out as three words. After pixel A, blue and
    ''' green are written and A's red waits in var(0). Pixel B's first write pairs that red with B's
    ''' blue, and B's green and red are then flushed with ipnt back at 0.
    ''' </summary>
    Sub BinaryFile()

        Dim buffer() As Byte = New Byte(buffersize - 1) {}
        Dim cntr As Long
        Dim b1 As Integer
        Dim xhex As String
        Dim rgb(3) As Long


        rgb(0) = rgbx(2)
        rgb(1) = rgbx(1)
        rgb(2) = rgbx(0)
        rgb(3) = rgb(0)

        var(ipnt) = rgb(0)
        var(ipnt + 1) = rgb(1)
        var(ipnt + 2) = rgb(2)

        buffer(0) = var(0) : buffer(1) = var(1)
        outputfile.Write(buffer, 0, buffersize)
        If pos < posmax And 1 = 0 Then xhex = "" : Hex(b1, xhex)

        pos = pos + 2
        ipnt = ipnt + 1

        var(0) = var(2) : var(1) = var(3)
        ' On the last pixel of an odd-width row, the waiting red goes out with the byte in var(1)
        ' standing in the one pad position, and blank 2 or 3 adds the zero word below. Each row
        ' thus takes 3 * width + blank bytes, and the next row starts at ipnt 0.
        If (ipnt = 2) Or (testblank = 1 And blank Mod 2 = 1) Then

            cntr = var(1) * 256 + var(0)
            b1 = cntr
            buffer(0) = b1 Mod 256 : buffer(1) = Int(b1 / 256)
            outputfile.Write(buffer, 0, buffersize)

            xhex = "" : If pos < posmax And 1 = 0 Then Hex(b1, xhex)
            pos = pos + 2
        '   last one might need to be incremented
            ipnt = 0
        End If

        If testblank = 1 And blank >= 2 Then
            buffer(0) = 0 : buffer(1) = 0
            outputfile.Write(buffer, 0, buffersize)
            pos = pos + 2
        End If

    End Sub
    ''' <summary>
    ''' Writes in1 as nine hexadecimal digits, most significant first, so 26 gives 00000001A. A
    ''' negative value is shifted up by 2^31, and its top bit is restored by adding 8 to the eighth
    ''' digit.
    ''' </summary>
    Sub Hex(ByVal in1 As Long, ByRef a As String)
        Dim temp(8)
        Dim i As Integer, temp1 As String
        Dim b1 As Integer, carry As Integer
        Dim temp2 As String

        b1 = in1 : carry = 0
        If b1 < 0 Then b1 = 2147483648 + in1 : carry = 1

        temp2 = "" : temp1 = ""
        For i = 0 To 8
            temp(i) = b1 Mod 16
            b1 = Int(b1 / 16)

            If i = 7 And carry = 1 Then temp(i) = temp(i) + 8
            If temp(i) < 10 Then
                temp1 = Chr(48 + temp(i))
            Else
                temp1 = Chr(65 + temp(i) - 10)
            End If
            temp2 = temp1 & temp2
        Next i
        a = temp2
    End Sub
End Class
