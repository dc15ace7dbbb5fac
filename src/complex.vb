' A complex number as its real and imaginary parts.
Public Class complex
    Public real As Double
    Public imag As Double
End Class
