''' <summary>
''' Runs the equation and science keys through a Session: quadratic and cubic roots, a Bessel value,
''' line and plane points, prime factors, solving a typed curve for x, and the ideal gas law. Rounds
''' echo their inputs, a dashed line and their results on the tape, which the tests compare from the
''' tape's end. After a result the display prompts for the first input again. The last test feeds
''' values that the calculator refuses with Re-enter.
''' </summary>
Public Class EquationTests
    <Fact>
    Public Sub QuadraticRealAndComplexRoots()
        Using s As New Session()
            s.Calc.Quadratic2.PerformClick()
            Assert.Equal("input a", s.Calc.Display.Text)
            s.Enter("1", "-3", "2")
            Assert.Equal({"a= 1", "b= -3", "c= 2", "------------", "X1= 2", "X2= 1", ""}, s.Tape.Skip(s.Tape.Length - 7))
            s.Enter("1", "2", "5")
            ' x² + 2x + 5 has the discriminant 4 − 20 = −16, so the roots are −1 ± (√16 / 2)i = −1
            ' ± 2i.
            Assert.Equal({"X1= -1 +  i * (2)", "X2= -1 +  i * (-2)", ""}, s.Tape.Skip(s.Tape.Length - 3))
            Assert.Equal("input a", s.Calc.Display.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CubicRealAndComplexRoots()
        Using s As New Session()
            s.Calc.Cubic2.PerformClick()
            s.Enter("1", "-6", "11", "-6")
            ' x³ − 6x² + 11x − 6 = (x − 1)(x − 2)(x − 3), and the tape lists the roots as 3, 1, 2.
            Assert.Equal({"X1= 3", "X2= 1", "X3= 2", ""}, s.Tape.Skip(s.Tape.Length - 4))
            ' x^3 - 1: 1 and -0.5 +- 0.87i
            s.Enter("1", "0", "0", "-1")
            Assert.Equal({"X1= 1", "X2= -0.5 +  i * (0.87)", "X3= -0.5 +  i * (-0.87)", ""}, s.Tape.Skip(s.Tape.Length - 4))
        End Using
    End Sub

    <Fact>
    Public Sub BesselJ0()
        Using s As New Session()
            s.Calc.Bessel2.PerformClick()
            ' A bare ENTER gives the order 0 shown on the tape, and J0(1) ≈ 0.765.
            s.Calc.ENTER.PerformClick()
            s.Enter("1")
            Assert.Equal({"n= 0", "x= 1", "------------", "J0= 0.77", ""}, s.Tape.Skip(s.Tape.Length - 5))
        End Using
    End Sub

    <Fact>
    Public Sub LineAndPlane()
        Using s As New Session()
            s.Calc.Line2.PerformClick()
            s.Enter("2", "1", "3")
            ' Slope 2 and intercept 1 at X = 3 give Y = 2·3 + 1 = 7.
            Assert.Equal({"X= 3", "Y= 7", ""}, s.Tape.Skip(s.Tape.Length - 3))
            s.Calc.Plane2.PerformClick()
            s.Enter("2", "3", "1", "4", "5")
            ' The result matches 2·4 + 3·5 + 1 = 24.
            Assert.Equal({"Y= 5", "Z= 24", ""}, s.Tape.Skip(s.Tape.Length - 3))
            Assert.Equal("input X", s.Calc.Display.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PrimeFactorization()
        Using s As New Session()
            s.Calc.PrimeNumber.PerformClick()
            s.Enter("360")
            Assert.Equal({"360", "= 2^3", "* 3^2", "* 5", ""}, s.Tape.Skip(s.Tape.Length - 5))
            s.Enter("9007199254740992")
            ' 2^53 is the first power of two past which a Double cannot hold every integer, and
            ' the factorization still comes out exact.
            Assert.Equal({"9007199254740992", "= 2^53", ""}, s.Tape.Skip(s.Tape.Length - 3))
        End Using
    End Sub

    <Fact>
    Public Sub GivenYFindX()
        Using s As New Session()
            s.OnDialog(Of PapertapeCalculator.entryblock)(Sub(d)
                                                              d.TextBox1.Text = ":x^2="
                                                              d.Button1.PerformClick()
                                                          End Sub)
            s.Calc.ToEntryBlock.PerformClick()
            s.Calc.givenYsolveforX.PerformClick()
            s.Enter("9")
            ' Either root of x² = 9 is accepted, and the residual printed on the v = line must lie
            ' within 1e-6 of zero.
            Assert.Contains(s.Tape.Reverse().First(Function(l) l.StartsWith("x= ")), {"x= 3", "x= -3"})
            Assert.InRange(Val(s.Tape.Reverse().First(Function(l) l.StartsWith("v = ")).Substring(4)), -0.000001, 0.000001)
        End Using
    End Sub

    <Fact>
    Public Sub IdealGasLawInKelvinAndCelsius()
        Using s As New Session()
            s.Calc.LAtmKelvin.PerformClick()
            ' P unknown: 1 mol in 22.4 l at 273.15 K
            s.Calc.ENTER.PerformClick()
            s.Enter("22.4", "1", "273.15")
            ' P = nRT / V = 1 · 0.082057 · 273.15 / 22.4 ≈ 1.0006 atm.
            Assert.Equal({"P= ?", "V= 22.4 l", "n= 1 mol", "T= 273.15 K", "------------", "P= 1 atm", ""}, s.Tape.Skip(s.Tape.Length - 7))
            s.Calc.LAtmCelsius.PerformClick()
            s.Enter("1", "22.4", "1")
            s.Calc.ENTER.PerformClick()
            ' T = PV / nR = 22.4 / 0.082057 ≈ 272.98 K, which is −0.17 °C.
            Assert.Equal({"T= ?", "------------", "T= -0.17 °C", ""}, s.Tape.Skip(s.Tape.Length - 4))
        End Using
    End Sub

    <Fact>
    Public Sub BadEntriesAskAgain()
        Using s As New Session()
            s.Calc.Quadratic2.PerformClick()
            s.Enter("0")
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            s.Calc.Bessel2.PerformClick()
            s.Enter("1.5")
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            s.Calc.Line2.PerformClick()
            s.Calc.ENTER.PerformClick()
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            s.Calc.PrimeNumber.PerformClick()
            s.Enter("1")
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            ' Only one unknown in the gas law
            s.Calc.LAtmKelvin.PerformClick()
            ' Two unknowns are refused, and the round then takes 22.4 as V.
            s.Calc.ENTER.PerformClick() : s.Calc.ENTER.PerformClick()
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            Dim rows = s.Tape.Length
            s.Enter("22.4")
            Assert.Equal("V= 22.4 l", s.Tape.Last())
        End Using
    End Sub
End Class
