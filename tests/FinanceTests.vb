''' <summary>
''' Checks the loan, single-value and annuity keys by entering known terms and comparing the
''' results, mostly through Result, which cuts out the lines between the round's last dashed line
''' and its closing blank line. Many rounds solve the inverse of an earlier one. The payment, loan,
''' rate and period found before therefore come back unchanged up to rounding. The last test enters
''' refused values and a loan larger than its payments can repay.
''' </summary>
Public Class FinanceTests
    ''' <summary>The result lines of the last round, up to the blank line that ends it.</summary>
    Private Function Result(ByVal s As Session) As String()
        Dim tape = s.Tape
        Dim dashes = Array.LastIndexOf(tape, "-----------")
        Return tape.Skip(dashes + 1).Take(tape.Length - dashes - 2).ToArray()
    End Function

    <Fact>
    Public Sub LoansAndAmortization()
        Using s As New Session()
            s.Calc.MortgagePayment2.PerformClick()
            s.Enter("100000", "6", "30")
            Assert.Equal({"$ 100,000.00  principal", "6% an. int. rate", "30 years"}, s.Tape.Skip(s.Tape.Length - 7).Take(3))
            ' At 0.5 % a month over 360 months the payment is 599.55, and 360 × 599.55 − 100000
            ' gives the total interest.
            Assert.Equal({"= $ 599.55  payment/mo.", "$ 115,838.19  total int."}, Result(s))
            Assert.Equal("inpt principal", s.Calc.Display.Text)
            s.Calc.MaxLoan.PerformClick()
            s.Enter("599.55", "6", "30")
            ' The rounded payment gives back 9 cents less than the original loan.
            Assert.Equal("= $ 99,999.91  max. loan", Result(s)(0))
            s.Calc.MaxInterest.PerformClick()
            s.Enter("599.55", "100000", "30")
            Assert.Equal("= 6%  an. int. rate", Result(s)(0))
            s.Calc.MaxPeriods.PerformClick()
            s.Enter("599.55", "100000", "6")
            Assert.Equal({"= 30  years", "360  payments"}, Result(s).Take(2))
            s.Calc.Amortize2.PerformClick()
            s.Enter("100000", "6", "30", "1")
            ' The first month's interest is 100000 × 0.5 % = 500, which leaves 99.55 of the
            ' payment for principal.
            Assert.Equal({"pmt # 1", "$ 500.00  interest", "$ 99.55  principal", "$ 99,900.45  balance", "$ 500.00  int. to date", ""}, s.Tape.Skip(s.Tape.Length - 6))
            ' Entering only a payment number keeps the loan terms, and payment 360 clears the
            ' balance.
            s.Enter("360")
            Assert.Equal("$ 0.00  balance", s.Tape(s.Tape.Length - 3))
        End Using
    End Sub

    <Fact>
    Public Sub SingleValues()
        Using s As New Session()
            s.Calc.FutureValue.PerformClick()
            s.Enter("1000", "5", "10")
            ' 1000 × 1.05^10 = 1628.89.
            Assert.Equal({"= $ 1,628.89  balance.", "$ 628.89  interest"}, Result(s))
            s.Calc.PresentValue2.PerformClick()
            s.Enter("1628.89", "5", "10")
            Assert.Equal("= $ 1,000.00  present value", Result(s)(0))
            s.Calc.InterestSingleValue2.PerformClick()
            s.Enter("1000", "1628.89", "10")
            Assert.Equal({"= 5%  int. rate/pd."}, Result(s))
            s.Calc.PeriodSingleValue2.PerformClick()
            s.Enter("1000", "1628.89", "5")
            Assert.Equal({"= 10  periods"}, Result(s))
        End Using
    End Sub

    <Fact>
    Public Sub AnnuitiesFutureAndPresent()
        Using s As New Session()
            s.Calc.AnnuityFuture2.PerformClick()
            s.Enter("100", "5", "10")
            ' 100 × (1.05^10 − 1) / 0.05 = 1257.79, of which the ten deposits make up 1000.
            Assert.Equal({"= $ 1,257.79  future value", "$ 257.79  interest"}, Result(s))
            s.Calc.ReqPayment2.PerformClick()
            s.Enter("1257.79", "5", "10")
            Assert.Equal("= $ 100.00  deposit/pd.", Result(s)(0))
            s.Calc.Intfutvalann2.PerformClick()
            s.Enter("100", "1257.79", "10")
            Assert.Equal({"= 5%  int. rate/pd."}, Result(s))
            s.Calc.FVperiods2.PerformClick()
            s.Enter("100", "1257.79", "5")
            Assert.Equal({"= 10  periods"}, Result(s))
            s.Calc.Apresvalue2.PerformClick()
            s.Enter("100", "5", "10")
            ' 100 × (1 − 1.05^−10) / 0.05 = 772.17.
            Assert.Equal("= $ 772.17  present value", Result(s)(0))
            s.Calc.MaxWithdrawal2.PerformClick()
            s.Enter("772.17", "5", "10")
            Assert.Equal("= $ 100.00  withdrawal/pd.", Result(s)(0))
            s.Calc.interestannuities2.PerformClick()
            s.Enter("100", "772.17", "10")
            Assert.Equal({"= 5%  int. rate/pd."}, Result(s))
            s.Calc.PVperiods2.PerformClick()
            s.Enter("100", "772.17", "5")
            Assert.Equal({"= 10  periods"}, Result(s))
        End Using
    End Sub

    <Fact>
    Public Sub BadEntriesAndBounds()
        Using s As New Session()
            s.Calc.MortgagePayment2.PerformClick()
            s.Enter("100000", "-6")
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            ' The refused rate is re-entered at the same prompt, and then a term of 0 years is
            ' refused.
            s.Enter("6", "0")
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            s.Calc.PeriodSingleValue2.PerformClick()
            s.Enter("1000", "2000", "0")
            ' At a 0 % rate, 1000 can never grow to 2000.
            Assert.Equal("Re-enter.", s.Calc.Display.Text)
            ' A loan beyond what the payments repay shows the bound as the prompt.
            s.Calc.MaxInterest.PerformClick()
            s.Enter("100", "20000", "10")
            ' 120 monthly payments of 100 repay at most 12000.
            Assert.Equal("loan<$12000", s.Calc.Display.Text)
            s.Enter("13000")
            Assert.Equal("loan<$12000", s.Calc.Display.Text)
            s.Enter("12000")
            ' A loan of exactly 12000 is accepted and solves to 0 %.
            Assert.Equal({"$ 100.00  payment", "$ 12,000.00  loan", "10 years", "-----------", "= 0%  an. int. rate"}, s.Tape.Skip(s.Tape.Length - 7).Take(5))
        End Using
    End Sub
End Class
