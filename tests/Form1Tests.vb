''' <summary>
''' Fills Form1's boxes through its controls, clicks Calculate, and checks the results the handler
''' leaves in Module1's shared values against exact fractions worked out by hand.
''' </summary>
Public Class Form1Tests
    <Fact>
    Public Sub CalculateFillsTheDifferentialAndCommonModeResults()
        Using form As New Form1()
            form.Show()
            Dim values() As String = {"0.1", "0", "0.9", "-90", "0.9", "-90", "0.1", "", "50"}
            For i As Integer = 0 To 8
                ' OfType keeps only the text boxes, in the order they were added, so index i
                ' matches the handler's Box(i).
                form.Controls.OfType(Of TextBox)()(i).Text = values(i)
            Next
            CType(form.Controls("Calculate"), Button).PerformClick()
            Assert.Equal(0.1, Module1.Sdd11.re, 9) : Assert.Equal(0.9, Module1.Sdd11.im, 9)
            Assert.Equal(0.1, Module1.Scc11.re, 9) : Assert.Equal(-0.9, Module1.Scc11.im, 9)
            Assert.Equal(Math.Sqrt(0.82), Module1.Sdd11.mag, 9)
            Assert.Equal(100 / 9, Module1.ZD.re, 9) : Assert.Equal(1000 / 9, Module1.ZD.im, 9)
            Assert.Equal(25 / 9, Module1.ZC.re, 9) : Assert.Equal(-250 / 9, Module1.ZC.im, 9)
        End Using
    End Sub
End Class
