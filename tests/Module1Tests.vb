''' <summary>
''' Checks matori, which turns magnitude and angle into real and imaginary parts, and ritoma, which
''' turns them back, to nine decimal places.
''' </summary>
Public Class Module1Tests
    <Fact>
    Public Sub MatoriTurnsMagnitudeAndAngleIntoRealAndImaginary()
        Dim z As Module1.complex
        z.mag = 2 : z.ang = Module1.Pi / 6
        z = Module1.matori(z)
        Assert.Equal(Math.Sqrt(3), z.re, 9)
        Assert.Equal(1.0, z.im, 9)
    End Sub

    <Fact>
    Public Sub RitomaGivesMagnitudeAndAngleOnEachAxisAndQuadrant()
        ' Each row holds re, im, expected magnitude and expected angle, covering the origin, each
        ' axis and each quadrant, with angles between -π and π.
        Dim cases(,) As Double = {{0, 0, 0, 0}, {0, 2, 2, Module1.Pi / 2}, {0, -2, 2, -Module1.Pi / 2},
            {3, 0, 3, 0}, {-3, 0, 3, Module1.Pi}, {1, 1, Math.Sqrt(2), Module1.Pi / 4},
            {-1, 1, Math.Sqrt(2), 3 * Module1.Pi / 4}, {-1, -1, Math.Sqrt(2), -3 * Module1.Pi / 4},
            {1, -1, Math.Sqrt(2), -Module1.Pi / 4}}
        For i As Integer = 0 To cases.GetUpperBound(0)
            Dim z As Module1.complex
            z.re = cases(i, 0) : z.im = cases(i, 1)
            z = Module1.ritoma(z)
            Assert.Equal(cases(i, 2), z.mag, 9)
            Assert.Equal(cases(i, 3), z.ang, 9)
            ' ritoma leaves re exactly as given.
            Assert.Equal(cases(i, 0), z.re)
        Next
    End Sub
End Class
