''' <summary>
''' Maps the plane's rectangle xMin..xMax by yMin..yMax onto a width by height area of a
''' Graphics, origin at the top left and y growing downwards.
''' </summary>
Public Class CartesianPlane
    Private graphics As Graphics
    Private xMin, yMin, unitWidth, unitHeight As Single

    Public Sub New(ByVal g As Graphics, ByVal xMin As Double, ByVal xMax As Double, ByVal yMin As Double, ByVal yMax As Double, ByVal width As Double, ByVal height As Double)
        graphics = g
        Me.xMin = xMin
        Me.yMin = yMin
        unitWidth = width / (xMax - xMin)
        unitHeight = height / (yMax - yMin)
    End Sub

    ' Fills, in colour c, the rectangle that one unit of the plane covers at (x, y).
    Public Sub drawPixel(ByVal x As Single, ByVal y As Single, ByVal c As Color)
        Using brush As New SolidBrush(c)
            graphics.FillRectangle(brush, (x - xMin) * unitWidth, (y - yMin) * unitHeight, unitWidth, unitHeight)
        End Using
    End Sub
End Class
