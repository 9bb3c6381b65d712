''' <summary>
''' Collects four S-parameters as magnitude and degrees plus Z0, and on Calculate derives the
''' mixed-mode reflections Sdd11 and Scc11 and the impedances ZD and ZC. The handler converts the
''' inputs to rectangular form with matori and combines the parts, then fills in magnitude and angle
''' with ritoma. The results stay in Module1's shared values.
''' </summary>
Public Class Form1
    Inherits Form
    ''' <summary>
    ''' Indexed in input order: magnitude then angle for each parameter, with Z0 last.
    ''' </summary>
    Private ReadOnly Box(8) As TextBox
    Private ReadOnly Results As New Label With {.Left = 10, .Top = 290, .Width = 300, .Height = 70}

    Public Sub New()
        Text = "Differential Port Calculator"
        ClientSize = New Drawing.Size(320, 370)
        Dim names() As String = {"S11 magnitude", "S11 angle (deg)", "S12 magnitude", "S12 angle (deg)",
            "S21 magnitude", "S21 angle (deg)", "S22 magnitude", "S22 angle (deg)", "Z0 (ohms)"}
        For i As Integer = 0 To 8
            Controls.Add(New Label With {.Text = names(i), .Left = 10, .Top = 13 + i * 28, .Width = 110})
            Box(i) = New TextBox With {.Name = names(i), .Left = 130, .Top = 10 + i * 28, .Width = 100}
            Controls.Add(Box(i))
        Next
        Dim calculate As New Button With {.Name = "Calculate", .Text = "Calculate", .Left = 130, .Top = 260}
        AddHandler calculate.Click, AddressOf Calculate_Click
        Controls.Add(calculate)
        Controls.Add(Results)
    End Sub

    Private Sub Calculate_Click(sender As Object, e As EventArgs)
        ' Val gives 0 for blank text, so an empty angle means 0 degrees.
        S11.mag = Val(Box(0).Text) : S11.ang = Val(Box(1).Text) * Pi / 180 : S11 = matori(S11)
        S12.mag = Val(Box(2).Text) : S12.ang = Val(Box(3).Text) * Pi / 180 : S12 = matori(S12)
        S21.mag = Val(Box(4).Text) : S21.ang = Val(Box(5).Text) * Pi / 180 : S21 = matori(S21)
        S22.mag = Val(Box(6).Text) : S22.ang = Val(Box(7).Text) * Pi / 180 : S22 = matori(S22)
        Z0 = Val(Box(8).Text)
        ' With S11 = S22 = 0.1 and S12 = S21 = -j0.9, Sdd11 = 0.1 + j0.9 and Scc11 = 0.1 - j0.9.
        Sdd11.re = (S11.re - S12.re - S21.re + S22.re) / 2 : Sdd11.im = (S11.im - S12.im - S21.im + S22.im) / 2
        Scc11.re = (S11.re + S12.re + S21.re + S22.re) / 2 : Scc11.im = (S11.im + S12.im + S21.im + S22.im) / 2
        Sdd11 = ritoma(Sdd11) : Scc11 = ritoma(Scc11)
        ' Z (1 + S) / (1 - S) = Z ((1 - |S|^2) + j 2 S.im) / |1 - S|^2
        Dim d As Double = (1 - Sdd11.re) ^ 2 + Sdd11.im ^ 2
        ' The reference here is 2·Z0; for that Sdd11 and Z0 = 50, d = 1.62 and ZD = 11.11 + j111.1
        ' ohms.
        ZD.re = 2 * Z0 * (1 - Sdd11.mag ^ 2) / d : ZD.im = 2 * Z0 * 2 * Sdd11.im / d : ZD = ritoma(ZD)
        d = (1 - Scc11.re) ^ 2 + Scc11.im ^ 2
        ' The reference here is Z0/2; d is zero when the reflection equals 1, which gives infinity
        ' or NaN.
        ZC.re = Z0 / 2 * (1 - Scc11.mag ^ 2) / d : ZC.im = Z0 / 2 * 2 * Scc11.im / d : ZC = ritoma(ZC)
        Results.Text = "Sdd11 = " & Sdd11.mag.ToString("0.####") & " at " & (Sdd11.ang * 180 / Pi).ToString("0.##") & " deg" & vbCrLf &
            "Scc11 = " & Scc11.mag.ToString("0.####") & " at " & (Scc11.ang * 180 / Pi).ToString("0.##") & " deg" & vbCrLf &
            "ZD = " & ZD.re.ToString("0.##") & ZD.im.ToString(" + j0.##; - j0.##") & " ohms" & vbCrLf &
            "ZC = " & ZC.re.ToString("0.##") & ZC.im.ToString(" + j0.##; - j0.##") & " ohms"
    End Sub
End Class
