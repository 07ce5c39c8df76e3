' Animates a small plasma-style background with falling stars for an about window, plays a looping
' sound, and overlays shadowed text with moving gradients. Load must run first, because it fills
' the sine table, creates the 128x96 bitmap and the particles, and then starts the timer. On each
' tick, the bitmap is saved as BMP bytes, its pixel bytes are rewritten from the sine table using
' four phase accumulators, the bitmap is rebuilt and the stars are plotted. Paint stretches the
' result over the picture box, and the shared time value drives both the plasma and the text
' gradients.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Public Class frmAbout
    Public aboutBitmap As Bitmap
    ' -------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    ' ======================================================================================================
    ' AnimBMP: bitmap "rotating" SAR demo
    ' ======================================================================================================
    Dim time As Double = 0

    ''' <summary>
    ''' p1 and p2 are the starting phases for each frame and change at the end of every tick; a1 to
    ''' a4 are running indexes into sinTabel.
    ''' </summary>
    Dim p1 As Integer = 0
    Dim p2 As Integer = 32
    Dim a1 As Integer = 0
    Dim a2 As Integer = 0
    Dim a3 As Integer = 0
    Dim a4 As Integer = 0

    ''' <summary>
    ''' The array has 1025 slots, but only indexes 0 to 1023 are filled, and every lookup is masked
    ''' with &amp;H3FF to stay in that range.
    ''' </summary>
    Dim sinTabel(1024) As Integer

    Const NOOFPARTICLES = 150
    ' type declaration
    Structure particle
        Public x As Double
        Public y As Double
        Public iy As Double
        Public c As System.Drawing.Color
    End Structure
    ''' <summary>
    ''' Bounds 0..NOOFPARTICLES give 151 elements, while the loops use only 0 to 149.
    ''' </summary>
    Dim par(NOOFPARTICLES) As particle
    ' Fonts

    Dim fnt1 As New Font("Arial", 24, (FontStyle.Bold), GraphicsUnit.Pixel)
    Dim fnt2 As New Font("Times New Roman", 32, (FontStyle.Bold), GraphicsUnit.Pixel)

    ' -------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------


    Private Sub tmrAboutTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAboutTimer.Tick
        Dim img As Byte()
        Dim pos As Integer


        ' copying the bitmap into a memory stream and then to a byte array     
        ' for direct manipulation. Starting at 54 bypasses the bmp header.     
        Dim mystream As New IO.MemoryStream
        aboutBitmap.Save(mystream, Drawing.Imaging.ImageFormat.Bmp)
        img = mystream.GetBuffer
        ' The offset assumes a 14-byte file header plus a 40-byte info header. A 24-bit row of 128
        ' pixels is 384 bytes, a multiple of 4, so there is no row padding and pos can simply
        ' advance by one byte at a time.
        pos = 54    ' hex36 aka 00110110 binary - start of pixel information in a bmp image
        a1 = p1
        a2 = p2

        For y = 0 To aboutBitmap.Height - 1
            ' The Double sum is rounded to Integer, and the mask wraps it into 0..1023. For
            ' example, at time 0 the step is 17+13=30, so 1020+30=1050 And 1023 gives 26.
            a1 = a1 + (17 + 13 * Math.Cos(time))   ' modulate the angles without the need to pay attention to overflows
            a1 = a1 And &H3FF
            a2 = a2 + (13 + 11 * Math.Sin(1.5 * time))
            a2 = a2 And &H3FF

            a3 = p2
            a4 = p1

            For x = 0 To aboutBitmap.Width - 1
                a3 = a3 + (13 + 11 * Math.Sin(time))
                a3 = a3 And &H3FF
                a4 = a4 + (17 + 13 * Math.Cos(1.5 * time))
                a4 = a4 And &H3FF
                ' Each table value is 1..1023 and the weights sum to 16, so the largest result is
                ' 16*1023>>6=255 and the smallest is 0, which fits a byte. BMP stores pixels as
                ' blue, green, red, and each channel permutes the weights differently.
                img(pos) = (5 * sinTabel(a1) + sinTabel(a2) + 3 * sinTabel(a3) + 7 * sinTabel(a4)) >> 6
                pos = pos + 1
                img(pos) = (5 * sinTabel(a1) + 7 * sinTabel(a2) + sinTabel(a3) + 3 * sinTabel(a4)) >> 6
                pos = pos + 1
                img(pos) = (5 * sinTabel(a1) + 3 * sinTabel(a2) + 7 * sinTabel(a3) + sinTabel(a4)) >> 6
                pos = pos + 1
            Next x
        Next y
        ' Now going back to bitmap object from bytes object.
        mystream = New IO.MemoryStream(img)
        ' The old bitmap is disposed before the reloaded image replaces it.
        aboutBitmap.Dispose()
        aboutBitmap = Drawing.Image.FromStream(mystream)
        ' Putting the stars on.
        For index As Integer = 0 To NOOFPARTICLES - 1
            ' A star is drawn at its current position before it moves. Rnd()-Rnd() adds horizontal
            ' jitter in (-1,1), and x wraps around the edges.
            aboutBitmap.SetPixel(par(index).x, par(index).y, par(index).c)
            par(index).x += Rnd() - Rnd()
            If par(index).x < 0 Then par(index).x += aboutBitmap.Width 'PAL_WIDTH
            If par(index).x > (aboutBitmap.Width - 1) Then par(index).x = 0 'PAL_WIDTH
            par(index).y += par(index).iy
            ' Once a star passes the bottom, it respawns on the top row at a random x.
            If par(index).y > (aboutBitmap.Height - 1) Then 'PAL_HEIGHT
                par(index).x = (aboutBitmap.Width - 1) * Rnd() 'PAL_WIDTH
                par(index).y = 0
            End If
        Next
        '
        p1 = p1 + (12 + 8 * Math.Sin(0.5 * time))
        ' Shifting the start phases by varying amounts each frame makes the pattern drift instead
        ' of standing still.
        p2 = p2 + (24 + 16 * Math.Cos(0.5 * time))
        ' time advances by 0.03 per tick and is also read by Paint to animate the text gradients.
        time = time + 0.03

        ' Every visual element has been placed now on to the bitmap image.
        ' Now we have to get the bitmap image displayed.
        pbImage.Refresh()

    End Sub

    Private Sub frmAbout_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        My.Computer.Audio.Stop()
        ' Both the looping sound and the timer started in Load are stopped here.
        tmrAboutTimer.Enabled = False
    End Sub

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tablescale As Double
        Dim index As Integer

        ' Since π/512 times 1024 equals 2π, the table holds one full sine period scaled to
        ' 1..1023.
        tablescale = Math.PI / 512

        For index = 0 To 1023
            sinTabel(index) = 512 + 511 * Math.Sin(index * tablescale)
        Next

        aboutBitmap = New Bitmap(128, 96, PixelFormat.Format24bppRgb)

        For index = 0 To NOOFPARTICLES - 1

            par(index).x = (aboutBitmap.Width - 1) * Rnd() 'PAL_WIDTH 
            par(index).y = (aboutBitmap.Height - 1) * Rnd() 'PAL_HEIGHT
            par(index).iy = (0.5 + Rnd())
            ' Each colour channel falls between 192 and 255, giving pale stars.
            par(index).c = Color.FromArgb(0, 192 + 63 * Rnd(), 192 + 63 * Rnd(), 192 + 63 * Rnd())

        Next

        ' set up animation properties
        tmrAboutTimer.Enabled = True

        My.Computer.Audio.Play(New IO.MemoryStream(sndAboutMusic), AudioPlayMode.BackgroundLoop)
    End Sub

    Private Sub pbImage_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbImage.DoubleClick
        ' Double-clicking toggles between a borderless maximized window and a fixed-border normal
        ' window.
        If Me.WindowState = FormWindowState.Normal Then
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub pbImage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbImage.Paint
        Dim gradientBrush As Brush
        Dim gradientSize As RectangleF

        ' These settings favour speed when the small bitmap is stretched to the picture box size.
        e.Graphics.SmoothingMode = SmoothingMode.None
        e.Graphics.InterpolationMode = InterpolationMode.Low
        e.Graphics.DrawImage(aboutBitmap, 0, 0, pbImage.Width, pbImage.Height)

        ' The 16-pixel brush tile's start sweeps from 32 to 64 as sin² goes from 0 to 1, so the
        ' white-gray bands slide across the text.
        gradientSize = New RectangleF(32 + (32 * (Math.Sin(time / 2) * Math.Sin(time / 2))), 0, 16, 1)
        gradientBrush = New LinearGradientBrush(gradientSize, Color.White, Color.Gray, LinearGradientMode.Horizontal)

        ' The black copy is drawn offset first and acts as a drop shadow under the gradient text.
        e.Graphics.DrawString("Created By", fnt1, Brushes.Black, 32, 33)
        e.Graphics.DrawString("Created By", fnt1, gradientBrush, 31, 31)

        gradientBrush.Dispose()
        ' This mirrors the earlier sweep, moving from 32 down to 0 so the second line's bands run
        ' in the opposite direction.
        gradientSize = New RectangleF(32 - (32 * (Math.Sin(time / 2) * Math.Sin(time / 2))), 0, 16, 1)
        gradientBrush = New LinearGradientBrush(gradientSize, Color.White, Color.Gray, LinearGradientMode.Horizontal)

        e.Graphics.DrawString("ALRILIO DRARIDEX", fnt2, Brushes.Black, 32, 83)
        e.Graphics.DrawString("ALRILIO DRARIDEX", fnt2, gradientBrush, 31, 81)

        gradientBrush.Dispose()
        ' A 6-pixel vertical tile whose origin moves 10 pixels per unit of time scrolls gold-white
        ' bands down the bottom line, which is placed relative to the form's height.
        gradientSize = New RectangleF(0, time * 10, 1, 6)
        gradientBrush = New LinearGradientBrush(gradientSize, Color.Gold, Color.White, LinearGradientMode.Vertical)

        e.Graphics.DrawString("bradetra@gmail.com", fnt1, Brushes.Black, 32, Me.Height - 81)
        e.Graphics.DrawString("bradetra@gmail.com", fnt1, gradientBrush, 31, Me.Height - 83)
        gradientBrush.Dispose()


    End Sub

End Class
