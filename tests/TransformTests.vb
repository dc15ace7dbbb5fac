Imports WindowsApplication1

' The rules that FFT, DFT and the colour wheel rest on.
Public Class TransformTests
    ''' <summary>
    ''' One full period sampled at n points, so Sine(8) is 0, sin(pi/4), 1, … and its transform is
    ''' nonzero only at indices 1 and n - 1.
    ''' </summary>
    Private Shared Function Sine(ByVal n As Integer) As Double()
        Return Enumerable.Range(0, n).Select(Function(i) Math.Sin(2 * Math.PI * i / n)).ToArray()
    End Function

    <Fact>
    Public Sub FftFindsTheTwoPeaksOfASineAndScalesOnlyForward()
        Using form As New Form1()
            For Each direction In {1, -1}
                Dim x = Sine(8)
                Dim y(7) As Double
                ' x holds the real parts and y the imaginary parts, and both are overwritten with
                ' the result.
                form.fft(direction, 3, x, y)
                ' dir = 1: negative exponent, divided by n; otherwise the opposite sign, unscaled.
                Dim peak = If(direction = 1, -0.5, 4)
                For i = 0 To 7
                    Assert.Equal(0, x(i), 9)
                    Assert.Equal(If(i = 1, peak, If(i = 7, -peak, 0)), y(i), 9)
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Fft2dTransformsBothIndicesOfARectangle()
        Using form As New Form1()
            ' 4 by 8, a cosine along the second index only.
            Dim matrix(4, 8) As complex
            For j = 0 To 3
                For i = 0 To 7
                    matrix(j, i) = New complex With {.real = Math.Cos(2 * Math.PI * i / 8)}
                Next
            Next
            form.fft2d(matrix, 4, 8, 1)
            For j = 0 To 3
                For i = 0 To 7
                    ' The cosine gives 8/2 = 4 at i = 1 and 7, divided by 8 that is 0.5; being
                    ' constant along j, it adds 4 over the four rows, divided by 4, so only row 0
                    ' keeps it.
                    Assert.Equal(If(j = 0 AndAlso (i = 1 OrElse i = 7), 0.5, 0), matrix(j, i).real, 9)
                    Assert.Equal(0, matrix(j, i).imag, 9)
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub GetColorCoversTheWheelAndDividesByNorm()
        Using form As New Form1()
            Dim expect = Sub(r As Integer, g As Integer, b As Integer, c As Color)
                             ' Each channel may be off by one, to allow for rounding.
                             Assert.InRange(c.R, r - 1, r + 1)
                             Assert.InRange(c.G, g - 1, g + 1)
                             Assert.InRange(c.B, b - 1, b + 1)
                         End Sub
            expect(128, 128, 0, form.getColor(Math.PI / 3))
            expect(128, 0, 128, form.getColor(-Math.PI / 3))
            expect(0, 191, 64, form.getColor(5 * Math.PI / 6))
            expect(0, 64, 191, form.getColor(-5 * Math.PI / 6))
            expect(64, 64, 0, form.getColor(Math.PI / 3, 2))
        End Using
    End Sub
End Class
