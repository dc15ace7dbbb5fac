Imports System.IO
Imports WindowsApplication1

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The jobs of Form1, pressed through its buttons as a user would, under a display (xvfb-run).
Public Class FormTests
    ''' <summary>
    ''' Builds a width by height bitmap by asking pixel for the colour of each (x, y), so Picture(4,
    ''' 3, …) makes 12 calls and fills every pixel; no pixel is left at the bitmap's default.
    ''' </summary>
    Private Shared Function Picture(ByVal width As Integer, ByVal height As Integer, ByVal pixel As Func(Of Integer, Integer, Color)) As Bitmap
        Dim result As New Bitmap(width, height)
        For x = 0 To width - 1
            For y = 0 To height - 1
                result.SetPixel(x, y, pixel(x, y))
            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' The picture is set only after Show, so it replaces whatever image the form holds once shown;
    ''' with no picture, the image after Show is kept, which is the 64 by 64 white one checked
    ''' below.
    ''' </summary>
    Private Shared Function Shown(Optional ByVal picture As Bitmap = Nothing) As Form1
        Dim form As New Form1()
        form.Show()
        If picture IsNot Nothing Then form.PictureBox1.Image = picture
        Return form
    End Function

    ' Pumps the form's messages, as the transform threads hand their writes to it through Invoke.
    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        ' A sixty second limit turns a transform that never finishes into a failed assertion
        ' instead of a hung test run.
        Dim deadline = DateTime.Now.AddSeconds(60)
        While Not done()
            Assert.True(DateTime.Now < deadline, "timed out")
            Application.DoEvents()
            ' The short sleep keeps the loop from spinning a core while the worker threads
            ' compute.
            Threading.Thread.Sleep(1)
        End While
    End Sub

    ' The colour drawn in PictureBox2 for the unit (x, y) of an n by n spectrum.
    Private Shared Function Spectrum(ByVal form As Form1, ByVal n As Integer, ByVal x As Integer, ByVal y As Integer) As Color
        ' Samples the centre of unit (x, y), not its edge, so rounding cannot land on a neighbour:
        ' for n = 8 and a box 200 wide, x = 4 gives CInt(4.5 * 200 / 8) = CInt(112.5) = 112. The
        ' right-hand image must be a Bitmap or the cast throws.
        Return CType(form.PictureBox2.Image, Bitmap).GetPixel(CInt((x + 0.5) * form.PictureBox2.Width / n), CInt((y + 0.5) * form.PictureBox2.Height / n))
    End Function

    ' Mono's file dialog can deadlock when it is cancelled while it still lists a large folder, so
    ' the dialog tests work in a new, small one.
    Private Shared Function NewFolder() As String
        ' Each call makes a fresh folder under the temporary path with a random name and returns
        ' its absolute path.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    ' A timer answers the modal dialog once it shows: accept presses its default button, else it is
    ' cancelled as its Cancel button would. Disposing the timer withdraws the answer.
    Private Shared Function AnswerDialogSoon(ByVal form As Form1, ByVal accept As Boolean) As Timer
        ' This is a Windows Forms timer, so Tick runs on the UI thread inside the dialog's modal
        ' loop, which is how it reaches a dialog that blocks PerformClick. It keeps ticking every
        ' 300 ms until some visible form other than the test's own appears.
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If open IsNot form AndAlso open.Visible Then
                                           timer.Stop()
                                           ' Only the first such form is answered, and the timer
                                           ' stops first so the same answer is never given twice.
                                           ' Accepting needs the dialog to have an AcceptButton;
                                           ' setting DialogResult ends a modal dialog.
                                           If accept Then open.AcceptButton.PerformClick() Else open.DialogResult = DialogResult.Cancel
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>
    ''' The transform buttons read "Stop" while their thread runs and get their caption back when it
    ''' ends, so waiting for the caption waits for the whole transform and its Invoke writes.
    ''' </summary>
    Private Shared Sub Run(ByVal button As Button, ByVal caption As String)
        button.PerformClick()
        WaitFor(Function() button.Text = caption)
    End Sub

    ' Red on even squares of a checkerboard, green everywhere.
    Private Shared Function Checkerboard() As Bitmap
        ' Even squares get red 255 and green 255, so they are yellow, and odd squares are pure
        ' green; the red channel alternates 255, 0, 255, … along every row and column, while green
        ' is constant and blue is zero.
        Return Picture(8, 8, Function(x, y) Color.FromArgb(If((x + y) Mod 2 = 0, 255, 0), 255, 0))
    End Function

    <Fact>
    Public Sub StartShowsTheWhitePlaceholder()
        Using form = Shown()
            Dim image = CType(form.PictureBox1.Image, Bitmap)
            Assert.Equal(New Size(64, 64), image.Size)
            Assert.Equal(Color.White.ToArgb(), image.GetPixel(0, 0).ToArgb())
            Assert.Equal(Color.White.ToArgb(), image.GetPixel(63, 63).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub NextDrawsTheNegativeRowAndColumnZeroIncluded()
        ' Each channel's negative is 255 minus it, so pixel (3, 2), which is (180, 200, 10), must
        ' become (75, 55, 245); the loops cover the first and last rows and columns. Button1 does
        ' its work inside the click, so no waiting is needed.
        Using form = Shown(Picture(4, 3, Function(x, y) Color.FromArgb(x * 60, y * 100, 10)))
            form.Button1.PerformClick()
            Dim negative = CType(form.PictureBox2.Image, Bitmap)
            For x = 0 To 3
                For y = 0 To 2
                    Assert.Equal(Color.FromArgb(255 - x * 60, 255 - y * 100, 245).ToArgb(), negative.GetPixel(x, y).ToArgb())
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ColorTestDrawsTheWheelStrip()
        Using form = Shown()
            ' Button6 draws synchronously; column 0 of the strip is expected to be pure red.
            form.Button6.PerformClick()
            Dim strip = CType(form.PictureBox2.Image, Bitmap)
            Assert.Equal(Color.Red.ToArgb(), strip.GetPixel(0, 10).ToArgb())
            ' The plane's 360 columns span PictureBox2's width; column 120 is pure green.
            Assert.Equal(Color.Lime.ToArgb(), strip.GetPixel(CInt(120.5 * form.PictureBox2.Width / 360), 10).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub FftShowsTheChosenChannelsSpectrumInBothModes()
        Using form = Shown(Picture(5, 8, Function(x, y) Color.White))
            ' fft takes only powers of two: a message, and no transform.
            AnswerDialogSoon(form, True)
            ' The message box is modal, so the click returns only after the timer has accepted it,
            ' and by then the caption must already be back to "FFT" with no spectrum drawn.
            form.Button3.PerformClick()
            Assert.Equal("FFT", form.Button3.Text)
            Assert.Null(form.PictureBox2.Image)
            form.PictureBox1.Image = Checkerboard()
            ' Green is constant: one peak, in the centre, and real.
            form.rbGreen.Checked = True
            Run(form.Button3, "FFT")
            ' The FFT view puts the zero frequency at the centre unit (4, 4) of an 8 by 8
            ' spectrum, so a constant channel lights only that unit.
            Assert.Equal(Color.White.ToArgb(), Spectrum(form, 8, 4, 4).ToArgb())
            Assert.Equal(Color.Black.ToArgb(), Spectrum(form, 8, 0, 0).ToArgb())
            Assert.Equal(0, form.ProgressBar1.Value)
            ' Radio button choices persist across runs: green stays selected here, and magnitude
            ' mode stays on for the blue run below.
            form.rbPhaseAndMagnitude.Checked = True
            Run(form.Button3, "FFT")
            ' In phase and magnitude mode a real, positive peak is expected to be red, the hue the
            ' colour wheel gives at angle 0, and a zero neighbour stays black.
            Assert.Equal(Color.Red.ToArgb(), Spectrum(form, 8, 4, 4).ToArgb())
            Assert.Equal(Color.Black.ToArgb(), Spectrum(form, 8, 3, 4).ToArgb())
            ' The red checkerboard adds the highest frequency, at the corner.
            form.rbRed.Checked = True
            form.rbMagnitude.Checked = True
            Run(form.Button3, "FFT")
            Assert.Equal(Color.White.ToArgb(), Spectrum(form, 8, 0, 0).ToArgb())
            Assert.Equal(Color.White.ToArgb(), Spectrum(form, 8, 4, 4).ToArgb())
            ' Blue is zero everywhere, and so is its spectrum.
            form.rbBlue.Checked = True
            Run(form.Button3, "FFT")
            Assert.Equal(Color.Black.ToArgb(), Spectrum(form, 8, 4, 4).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub DftShowsTheRedMagnitudeAndItsProgress()
        ' Unlike the FFT view, the DFT view is expected to put the zero frequency at unit (0, 0),
        ' so a constant red of 200 lights only the corner.
        Using form = Shown(Picture(4, 4, Function(x, y) Color.FromArgb(200, 0, 0)))
            Run(form.Button7, "DFT")
            Assert.Equal(Color.White.ToArgb(), Spectrum(form, 4, 0, 0).ToArgb())
            Assert.Equal(Color.Black.ToArgb(), Spectrum(form, 4, 1, 0).ToArgb())
            Assert.StartsWith("100% completed, remaining time is 0", form.Label1.Text)
            Assert.Equal(0, form.ProgressBar1.Value)
            ' No red at all: a black spectrum.
            form.PictureBox1.Image = Picture(4, 4, Function(x, y) Color.Lime)
            Run(form.Button7, "DFT")
            Assert.Equal(Color.Black.ToArgb(), Spectrum(form, 4, 0, 0).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub StopAbortsTheTransformAndResetsTheProgress()
        ' 256 by 256 keeps each transform running long enough to be stopped part way; FFT is
        ' stopped first, so PictureBox2 is still empty when DFT is checked.
        Using form = Shown(Picture(256, 256, Function(x, y) Color.White))
            For Each button In {form.Button3, form.Button7}
                Dim caption = button.Text
                button.PerformClick()
                Assert.Equal("Stop", button.Text)
                ' Waiting for progress proves the worker thread has started before Stop is
                ' pressed.
                WaitFor(Function() form.ProgressBar1.Value > 0)
                button.PerformClick()
                Assert.Equal(caption, button.Text)
                ' About a hundred milliseconds of message pumping lets any Invoke still queued by
                ' the stopped thread run, so a late progress write or drawn spectrum would be seen
                ' by the asserts below.
                For i = 1 To 50
                    Application.DoEvents()
                    Threading.Thread.Sleep(2)
                Next
                Assert.Equal(0, form.ProgressBar1.Value)
                Assert.Null(form.PictureBox2.Image)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsTextWritesTheCoefficients()
        Dim folder = NewFolder()
        Dim before = Environment.CurrentDirectory
        ' exported.txt is written relative to the current directory, which is process-wide, so it
        ' is pointed at the fresh folder and restored in Finally; disabling parallel tests keeps
        ' other tests from seeing the change.
        Environment.CurrentDirectory = folder
        Try
            Using form = Shown(Picture(4, 4, Function(x, y) Color.FromArgb(200, 0, 0)))
                ' Finds the first line beginning "i j " and parses the fields after the two
                ' indices: field 0 is the real part and field 1 the imaginary part, as the DFT
                ' values below bear out.
                Dim line = Function(i As Integer, j As Integer) As Double()
                               Dim found = File.ReadAllLines("exported.txt").First(Function(l) l.StartsWith(i & " " & j & " "))
                               Return found.Split(" "c).Skip(2).Select(Function(v) Double.Parse(v)).ToArray()
                           End Function
                ' Before any transform there is nothing to write.
                form.Button5.PerformClick()
                Assert.False(File.Exists("exported.txt"))
                Run(form.Button3, "FFT")
                ' A larger picture loaded since leaves the last transform's coefficients to write.
                form.PictureBox1.Image = Picture(8, 8, Function(x, y) Color.White)
                form.Button5.PerformClick()
                ' A 4 by 4 transform writes (4 + 1) * (4 + 1) = 25 lines, and the 4 by 8 one below
                ' (4 + 1) * (8 + 1) = 45.
                Assert.Equal(25, File.ReadAllLines("exported.txt").Length)
                ' The FFT coefficients are centred, so the mean, 200, sits at (2, 2) of the 4 by 4
                ' result; being the mean rather than 16 * 200 shows the forward transform divides
                ' by the pixel count.
                Assert.Equal(200, line(2, 2)(0), 6)
                Assert.Equal(0, line(2, 2)(1), 6)
                Assert.Equal(0, line(1, 2)(0), 6)
                ' 4 wide, 8 high, one red pixel at (1, 1): coefficient (K, L) is 200/32 * e^(-2 pi i (K/4 + L/8)).
                form.PictureBox1.Image = Picture(4, 8, Function(x, y) Color.FromArgb(If(x = 1 And y = 1, 200, 0), 0, 0))
                Run(form.Button7, "DFT")
                form.Button5.PerformClick()
                Assert.Equal(45, File.ReadAllLines("exported.txt").Length)
                ' DFT indices are not shifted: with 32 pixels, 200/32 = 6.25, and (K, L) = (1, 0)
                ' gives 6.25 * e^(-i pi/2) = 0 - 6.25i, while (0, 1) gives 6.25 * e^(-i pi/4),
                ' with both parts of size 6.25/sqrt(2).
                Assert.Equal(0, line(1, 0)(0), 6)
                Assert.Equal(-6.25, line(1, 0)(1), 6)
                Assert.Equal(6.25 / Math.Sqrt(2), line(0, 1)(0), 6)
                Assert.Equal(-6.25 / Math.Sqrt(2), line(0, 1)(1), 6)
            End Using
        Finally
            Environment.CurrentDirectory = before
        End Try
    End Sub

    <Fact>
    Public Sub LoadShowsTheChosenPictureAndCancelKeepsIt()
        Dim folder = NewFolder()
        Dim file = Path.Combine(folder, "checkerboard.png")
        Checkerboard().Save(file, Imaging.ImageFormat.Png)
        Using form = Shown()
            Dim placeholder = form.PictureBox1.Image
            ' The dialog starts in the small new folder, for the reason given at NewFolder.
            form.OpenFileDialog1.InitialDirectory = folder
            AnswerDialogSoon(form, False)
            form.Button4.PerformClick()
            ' Cancelling must leave the very same image object, not a reloaded copy.
            Assert.Same(placeholder, form.PictureBox1.Image)
            ' Presetting FileName lets the accepted dialog open the checkerboard without any
            ' typing.
            form.OpenFileDialog1.FileName = file
            AnswerDialogSoon(form, True)
            form.Button4.PerformClick()
            Dim loaded = CType(form.PictureBox1.Image, Bitmap)
            Assert.Equal(New Size(8, 8), loaded.Size)
            Assert.Equal(Color.FromArgb(0, 255, 0).ToArgb(), loaded.GetPixel(1, 0).ToArgb())
            form.Button1.PerformClick()
            ' The negative of pure green (0, 255, 0) is (255, 0, 255).
            Assert.Equal(Color.FromArgb(255, 0, 255).ToArgb(), CType(form.PictureBox2.Image, Bitmap).GetPixel(1, 0).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheRightHandPictureUnlessCancelled()
        Dim folder = NewFolder()
        Dim file = Path.Combine(folder, "saved.png")
        Using form = Shown()
            form.SaveFileDialog1.InitialDirectory = folder
            form.SaveFileDialog1.FileName = file
            ' No picture yet: nothing to save, and no dialog.
            Using AnswerDialogSoon(form, True)
                form.Button2.PerformClick()
            End Using
            form.PictureBox2.Image = Checkerboard()
            AnswerDialogSoon(form, False)
            form.Button2.PerformClick()
            Assert.False(IO.File.Exists(file))
            AnswerDialogSoon(form, True)
            form.Button2.PerformClick()
            Using saved As New Bitmap(file)
                For x = 0 To 7
                    For y = 0 To 7
                        ' PNG is lossless, so every saved pixel must equal the checkerboard's
                        ' exactly.
                        Assert.Equal(Checkerboard().GetPixel(x, y).ToArgb(), saved.GetPixel(x, y).ToArgb())
                    Next
                Next
            End Using
        End Using
    End Sub
End Class
