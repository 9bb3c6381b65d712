''' <summary>
''' Holds shared complex values (the S-parameters, two impedances and a reference Z0) and converts
''' between polar and rectangular form. matori derives re and im from mag and ang, with ang in
''' radians. ritoma derives mag and ang from re and im. Callers must fill the matching pair of
''' fields before converting.
''' </summary>
Module Module1
    Public S11 As complex
    ' S parameters
    Public S12 As complex
    Public S21 As complex
    Public S22 As complex
    Public Sdd11 As complex
    Public Scc11 As complex
    Public ZD As complex
    Public ZC As complex
    Public Const Pi As Double = 3.14159265358979
    ''' <summary>
    ''' Both forms sit side by side, and only calling a converter brings them into agreement.
    ''' </summary>
    Public Structure complex
        Dim mag As Double
        Dim ang As Double
        Dim re As Double
        Dim im As Double
    End Structure

    Public Z0 As Double

    Public timeleft As Byte

    Function matori(ByRef Z As complex) As complex
        matori.re = Z.mag * (Math.Cos(Z.ang))
        matori.im = Z.mag * (Math.Sin(Z.ang))
        matori.mag = Z.mag
        matori.ang = Z.ang
    End Function

    Function ritoma(ByRef Z As complex) As complex
        ritoma.mag = Math.Sqrt((Z.re ^ 2) + (Z.im ^ 2)) ' calculates magnitude
        ' The sign tests pick a quadrant, so the angle lies in (-Pi, Pi]; for example, re=-1 and
        ' im=-1 gives Atan(1)-Pi = -3Pi/4.
        If Z.re = 0 And Z.im = 0 Then
            ritoma.ang = 0
        End If
        If Z.re = 0 And Z.im > 0 Then
            ritoma.ang = Pi / 2
        End If
        If Z.re = 0 And Z.im < 0 Then
            ritoma.ang = -Pi / 2
        End If
        If Z.re > 0 And Z.im >= 0 Then
            ritoma.ang = (Math.Atan(Z.im / Z.re))
        End If
        If Z.re < 0 And Z.im >= 0 Then
            ritoma.ang = Module1.Pi - (Math.Atan(Z.im / Math.Abs(Z.re)))
        End If
        If Z.re < 0 And Z.im < 0 Then
            ritoma.ang = (Math.Atan((Math.Abs(Z.im) / Math.Abs(Z.re)))) - Module1.Pi
        End If
        If Z.re > 0 And Z.im < 0 Then
            ritoma.ang = (-1 * (Math.Atan((Math.Abs(Z.im) / Z.re))))
        End If
        ritoma.re = Z.re
        ritoma.im = Z.im
    End Function
End Module
