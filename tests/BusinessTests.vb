''' <summary>
''' Drives the calculator's business keys through a Session and checks the paper tape and the
''' display prompt after each round. Each test clicks a function key and feeds its inputs with
''' Enter, Type or bare ENTER clicks. It then compares the tape's last lines, counted back from its
''' end, with the expected text. Cash flows, bond price and three depreciation methods are covered,
''' and the last test feeds entries that the calculator refuses with a Re-enter prompt or a tape
''' message.
''' </summary>
Public Class BusinessTests
    <Fact>
    Public Sub CashFlowIrrAndNpv()
        Using s As New Session()
            s.Calc.CashFlow.PerformClick()
            s.Enter("-1000")
            For Each flow In {"300", "400", "500"}
                ' The bare ENTER after each flow leaves its repeat count at one, which the tape
                ' prints as x1.
                s.Enter(flow) : s.Calc.ENTER.PerformClick()
            Next
            Assert.Equal({"CF0  ($ 1,000.00)", "CF1  $ 300.00 x1", "CF2  $ 400.00 x1", "CF3  $ 500.00 x1", "IRR = 8.9%", ""}, s.Tape.Skip(s.Tape.Length - 6))
            s.Press(s.Calc.plus)
            s.Enter("5")
            ' The net present value at 5 % is 300/1.05 + 400/1.05² + 500/1.05³ = 1080.44, and less
            ' the 1000 outlay that gives 80.44.
            Assert.Equal("5%            $ 80.44", s.Tape.Last())
            s.Calc.ENTER.PerformClick()
            Assert.Equal("Init. Cash Flow", s.Calc.Display.Text)
            ' A second round: a last flow whose repeats were never entered is left out.
            s.Enter("-1000", "300", "4", "200")
            s.Press(s.Calc.plus)
            s.Enter("5")
            ' Here 300 repeats four times: 300 × 3.54595, the four-period annuity factor at 5 %,
            ' is 1063.79, and less 1000 that gives 63.79, with the 200 absent.
            Assert.Equal("5%            $ 63.79", s.Tape.Last())
        End Using
    End Sub

    <Fact>
    Public Sub BondPriceAtItsCouponYieldIsPar()
        Using s As New Session()
            s.Calc.BondPrice.PerformClick()
            s.Type("@1/15/2026") : s.Calc.ENTER.PerformClick()
            s.Type("@1/15/2036") : s.Calc.ENTER.PerformClick()
            s.Enter("5", "5")
            s.Calc.ENTER.PerformClick() : s.Calc.ENTER.PerformClick() : s.Calc.ENTER.PerformClick()
            ' Settlement falls on an anniversary of redemption, so accrued interest is 0; the
            ' three result lines sit above three more at the tape's end.
            Assert.Equal({"= $ 100.00  price", "$ 0.00  accr. int.", "$ 100.00  full price"}, s.Tape.Skip(s.Tape.Length - 6).Take(3))
            Assert.Equal("Sttlmnt Date", s.Calc.Display.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DepreciationStraightLineAndSumOfYears()
        Using s As New Session()
            s.Calc.SLdepreciation.PerformClick()
            s.Enter("10000", "1000", "5", "1")
            ' (10000 − 1000) / 5 = 1800 a year, and the book value of 8200 lies 7200 above the
            ' 1000 salvage.
            Assert.Equal({"Year 1", "$ 1,800.00  deprec.", "$ 1,800.00  accum.", "$ 8,200.00  book val.", "$ 7,200.00  remaining", ""}, s.Tape.Skip(s.Tape.Length - 6))
            s.Calc.SumYearsDeprec.PerformClick()
            s.Enter("10000", "1000", "5", "1")
            Assert.Equal("$ 3,000.00  deprec.", s.Tape(s.Tape.Length - 5))
            ' Only the year is entered, so the round keeps cost, salvage and life; year 5 gets
            ' 1/15 of 9000, and the accumulated 9000 leaves the salvage as book value.
            s.Enter("5")
            Assert.Equal({"$ 600.00  deprec.", "$ 9,000.00  accum.", "$ 1,000.00  book val.", "$ 0.00  remaining"}, s.Tape.Skip(s.Tape.Length - 5).Take(4))
        End Using
    End Sub

    <Fact>
    Public Sub DecliningBalanceSwitchesToStraightLine()
        Using s As New Session()
            s.Calc.DecBalvSL.PerformClick()
            ' No salvage and the factor 2: 40 % a year gives 4000, 2400, 1440, then straight line
            ' gives more than the 864 of declining balance: 2160 / 2.
            s.Enter("10000") : s.Calc.ENTER.PerformClick()
            s.Enter("5") : s.Calc.ENTER.PerformClick()
            s.Enter("4")
            Assert.Equal({"Year 4", "$ 864.00  DB", "$ 1,080.00  SL", "$ 1,080.00  deprec.", "$ 8,920.00  accum."}, s.Tape.Skip(s.Tape.Length - 8).Take(5))
        End Using
    End Sub

    <Fact>
    Public Sub BadEntriesAndABadDate()
        Using s As New Session()
            s.Calc.CashFlow.PerformClick()
            ' A repeat count of 1.5 is refused.
            s.Enter("-1000", "300", "1.5")
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            s.Calc.BondPrice.PerformClick()
            s.Type("@2/30/2026") : s.Calc.ENTER.PerformClick()
            Assert.Equal("Bad date. Precede with '@'.", s.Tape.Last())
            s.Type("@1/15/2026") : s.Calc.ENTER.PerformClick()
            s.Type("@1/15/2025") : s.Calc.ENTER.PerformClick()
            Assert.EndsWith("Redemption must follow settlement.", String.Join("", s.Tape))
            s.Type("@1/15/2036") : s.Calc.ENTER.PerformClick()
            s.Enter("5", "5", "100", "5")
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            s.Calc.SLdepreciation.PerformClick()
            ' A salvage equal to the cost is refused.
            s.Enter("10000", "10000")
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            ' The 1000 answers the same salvage prompt again, and then year 6, past the 5-year
            ' life, is refused.
            s.Enter("1000", "5", "6")
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
        End Using
    End Sub
End Class
