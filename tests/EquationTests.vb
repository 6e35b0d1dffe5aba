Public Class EquationTests
    <Fact>
    Public Sub QuadraticRealAndComplexRoots()
        Using s As New Session()
            s.Calc.Quadratic2.PerformClick()
            Assert.Equal("input a", s.Calc.Display.Text)
            s.Enter("1", "-3", "2")
            Assert.Equal({"a= 1", "b= -3", "c= 2", "------------", "X1= 2", "X2= 1", ""}, s.Tape.Skip(s.Tape.Length - 7))
            s.Enter("1", "2", "5")
            Assert.Equal({"X1= -1 +  i * (2)", "X2= -1 +  i * (-2)", ""}, s.Tape.Skip(s.Tape.Length - 3))
            Assert.Equal("input a", s.Calc.Display.Text)
        End Using
    End Sub
End Class
