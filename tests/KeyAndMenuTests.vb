''' <summary>
''' Drives the real calculator form through a Session by keying digits, pressing its buttons or
''' clicking its menu items, then checks the trimmed tape lines, the display or a button's caption.
''' Most checks read the last non-empty tape line, or take a fixed slice counted back from the
''' tape's end, because some outputs end with a blank line. Modes such as number base, conversion
''' and currency stay set between presses, so each test clears or steps them in order. A modal
''' dialog blocks the test thread, so its answer is registered with OnDialog before the click that
''' opens it.
''' </summary>
Public Class KeyAndMenuTests
    <Fact>
    Public Sub FunctionKeys()
        Using s As New Session()
            ' The percent key takes 15 percent of 200, which gives 30, printed as currency.
            s.Key("200") : s.Press(s.Calc.times) : s.Key("15") : s.Press(s.Calc.percent)
            Assert.Equal("= $ 30.00", s.Tape.Last(Function(l) l <> ""))
            s.Press(s.Calc.clear) : s.Key("12") : s.Press(s.Calc.X2function)
            s.Press(s.Calc.clear) : s.Key("144") : s.Press(s.Calc.squareroot)
            s.Press(s.Calc.clear) : s.Key("8") : s.Press(s.Calc.inverse)
            ' Each function key writes one line: its letter, the argument and the result. 12
            ' squared is 144, the root of 144 is 12, and 1/8 is shown with two decimals as 0.12.
            Assert.Equal({"d  12   (= 144)", "q  144   (= 12)", "v  8   (= 0.12)"}, s.Tape.Skip(s.Tape.Length - 3))
            s.Press(s.Calc.clear) : s.Key("2") : s.Press(s.Calc.ythpower) : s.Key("10") : s.Press(s.Calc.equal)
            ' 2 to the power 10 is 1024, printed with a thousands separator.
            Assert.Equal("= $ 1,024.00", s.Tape.Last(Function(l) l <> ""))
            ' The parentheses keys group 3 + 4 before the multiplication, so 2 × 7 gives 14 rather
            ' than 10.
            s.Press(s.Calc.clear) : s.Key("2") : s.Press(s.Calc.times, s.Calc.OP) : s.Key("3") : s.Press(s.Calc.plus) : s.Key("4") : s.Press(s.Calc.CP, s.Calc.equal)
            Assert.Equal("= $ 14.00", s.Tape.Last(Function(l) l <> ""))
            ' 3 exponent 2 is 300, and 2 × 300 gives 600, which is printed without currency.
            s.Press(s.Calc.clear) : s.Key("2") : s.Press(s.Calc.times) : s.Key("3") : s.Press(s.Calc.exponent) : s.Key("2") : s.Press(s.Calc.equal)
            Assert.Equal("= 600", s.Tape.Last(Function(l) l <> ""))
        End Using
    End Sub

    <Fact>
    Public Sub NumberBases()
        Using s As New Session()
            ' The base key steps dec, TIM, oct, bin, hex; in TIM the decimal key is ":".
            s.Press(s.Calc.BASEset)
            ' 1:30 plus 0:45 is 75 minutes, which carries into the hour as 2:15:00.
            s.Key("1.30") : s.Press(s.Calc.plus) : s.Key("0.45") : s.Press(s.Calc.equal)
            Assert.Equal("= 2:15:00   (hr:mn:sc)", s.Tape.Last(Function(l) l <> ""))
            s.Press(s.Calc.clear, s.Calc.BASEset)
            ' Octal 17 is 15, and 15 + 1 = 16 reads back as 20.
            s.Key("17") : s.Press(s.Calc.plus) : s.Key("1") : s.Press(s.Calc.equal)
            Assert.Equal("= 20 oct", s.Tape.Last(Function(l) l <> ""))
            s.Press(s.Calc.clear, s.Calc.BASEset)
            ' Binary 101 + 11 is 5 + 3 = 8, shown as 1000.
            s.Key("101") : s.Press(s.Calc.plus) : s.Key("11") : s.Press(s.Calc.equal)
            Assert.Equal("= 1000 bin", s.Tape.Last(Function(l) l <> ""))
            s.Press(s.Calc.clear, s.Calc.BASEset)
            ' In hex the trigonometry key is the digit A.
            s.Key("1") : s.Press(s.Calc.trigfunction, s.Calc.plus) : s.Key("6") : s.Press(s.Calc.equal)
            Assert.Equal("= 20 hex", s.Tape.Last(Function(l) l <> ""))
            ' Pressing the A key right after clear enters A1, and A1 + 1 gives A2.
            s.Press(s.Calc.clear, s.Calc.trigfunction) : s.Key("1") : s.Press(s.Calc.plus) : s.Key("1") : s.Press(s.Calc.equal)
            Assert.Equal("= A2 hex", s.Tape.Last(Function(l) l <> ""))
            ' Recalling a tape line is expected to switch the base key back to the base named in
            ' that line and to continue from its value, so 1000 + 1 = 1001 in binary.
            s.Recall("= 1000 bin")
            Assert.Equal("bin", s.Calc.BASEset.Text)
            s.Press(s.Calc.plus) : s.Key("1") : s.Press(s.Calc.equal)
            Assert.Equal("= 1001 bin", s.Tape.Last(Function(l) l <> ""))
        End Using
    End Sub

    <Fact>
    Public Sub ConversionsForwardAndReverse()
        Using s As New Session()
            s.Key("212")
            ' Steps the conversion key until its caption reads °F>C; this loops for good if that
            ' caption never comes up.
            Do Until s.Calc.Conversion_Renamed.Text = "°F>C"
                s.Press(s.Calc.ConversionAdv)
            Loop
            s.Press(s.Calc.Conversion_Renamed)
            ' 212 °F is 100 °C. The very last tape line is read, with no filter for blank lines.
            Assert.Equal("212°F   (= 100°C)", s.Tape.Last())
            Do Until s.Calc.Conversion_Renamed.Text = "log"
                ' The reverse key steps the captions back to log, which then acts on the 100 left
                ' on the display.
                s.Press(s.Calc.conversionreverse)
            Loop
            s.Press(s.Calc.Conversion_Renamed)
            Assert.Equal("log 100   (= 2)", s.Tape.Last())
            Do Until s.Calc.Conversion_Renamed.Text = "°F>C"
                s.Press(s.Calc.ConversionAdv)
            Loop
            ' After the regression key, the conversion key is expected to keep its °F>C caption.
            s.Press(s.Calc.regression) : s.Key("212") : s.Press(s.Calc.Conversion_Renamed)
            Assert.Equal("°F>C", s.Calc.Conversion_Renamed.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CompoundInterestInCurrencyAndReal()
        Using s As New Session()
            ' 1000 at 5 percent for 2 periods gives 1000 × 1.05² = 1102.50, so the interest is
            ' 102.50.
            s.Key("1000") : s.Press(s.Calc.plus) : s.Key("5") : s.Press(s.Calc.Interest) : s.Key("2") : s.Press(s.Calc.equal)
            ' The slice stops one line short of the tape's end, which holds a trailing line.
            Assert.Equal({"i    2 pds. (= $ 102.50)", "-----------", "=  $ 1,102.50  balance."}, s.Tape.Skip(s.Tape.Length - 4).Take(3))
            ' Pressing the currency key after Interest gives the same figures as plain reals,
            ' without $ or fixed decimals.
            s.Key("1000") : s.Press(s.Calc.plus) : s.Key("5") : s.Press(s.Calc.Interest, s.Calc.chkcurrency) : s.Key("2") : s.Press(s.Calc.equal)
            Assert.Equal({"i 2 pds. (= 102.5)", "-----------", "=  1102.5  balance."}, s.Tape.Skip(s.Tape.Length - 4).Take(3))
        End Using
    End Sub

    <Fact>
    Public Sub MolecularWeight()
        Using s As New Session()
            ' A "!" prefix types a chemical formula. For H2O, 2 × 1.007947 + 15.99943 = 18.015324.
            s.Type("!H2O") : s.Press(s.Calc.equal)
            Assert.Equal({"H   1.007947 x 2", "O   15.99943 x 1", "------------", "18.015324 g/mol", ""}, s.Tape.Skip(s.Tape.Length - 5))
            ' The unbalanced parentheses are reported on the line before the last.
            s.Press(s.Calc.clear) : s.Type("!H2O))") : s.Press(s.Calc.equal)
            Assert.Equal("Incorrect Formula.", s.Tape(s.Tape.Length - 2))
        End Using
    End Sub

    <Fact>
    Public Sub JulianDates()
        Using s As New Session()
            s.Calc.JulianDates.PerformClick()
            Dim today = Date.Today
            Assert.Equal("It is " & today.Year & ". Today is the", s.Tape(s.Tape.Length - 4))
            ' The "th" suffix is checked only on multiples of 10; other days are checked by their
            ' number alone.
            Assert.StartsWith(today.DayOfYear & If(today.DayOfYear Mod 10 = 0, "th", ""), s.Tape(s.Tape.Length - 3))
            ' The days left include today, so 31 December counts as 1.
            Assert.StartsWith(CStr(New Date(today.Year, 12, 31).DayOfYear - today.DayOfYear + 1), s.Tape(s.Tape.Length - 2))
        End Using
    End Sub

    <Fact>
    Public Sub PostLabelWithTimeStamp()
        Using s As New Session()
            ' The first click starts timing and a posted label records a timer start. The second
            ' click writes a summary, where a label held for under ten seconds reads 0:00:0x.
            s.Calc.TimeStampPostLabel.PerformClick()
            s.Type("food") : s.Press(s.Calc.labelcmd)
            Assert.Equal("food", s.Tape(s.Tape.Length - 3))
            Assert.EndsWith("(Timer start.)", s.Tape(s.Tape.Length - 2))
            s.Calc.TimeStampPostLabel.PerformClick()
            Assert.Contains("Time distribution summary.", s.Tape)
            Assert.StartsWith("food:   0:00:0", s.Tape.First(Function(l) l.StartsWith("food:")))
        End Using
    End Sub

    <Fact>
    Public Sub GraphOfAUserFunctionWithItsXFactor()
        Using s As New Session()
            ' The factor 0.5 samples x from -150 to 150.
            s.Key("0.5") : s.Calc.AssignXfactor.PerformClick()
            ' A leading ":" and a closing "=" type a user function. Here y = 2x + 1.
            s.Type(":2*x+1=")
            s.Calc.SimpleXY.PerformClick()
            ' Over x from -150 to 150, 2x + 1 runs from -299 to 301.
            Assert.Equal({"Display image created for:", ":2*x+1=", "Ymax= 301", "Ymin= -299", "Xfactor= 0.5", ""}, s.Tape.Skip(s.Tape.Length - 6))
        End Using
    End Sub

    <Fact>
    Public Sub ArchiveListsAClearedTape()
        Using s As New Session()
            ' The label goes on the tape, then ClearList empties it.
            s.Type("rent") : s.Press(s.Calc.labelcmd, s.Calc.ClearList)
            Assert.Empty(s.Tape)
            Dim archive As String() = Nothing
            s.OnDialog(Of PapertapeCalculator.archiveview)(Sub(d)
                                                               archive = d.ListBox1.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray()
                                                               d.Close()
                                                           End Sub)
            s.Calc.CallArchive.PerformClick()
            ' Entry 5 of the archive holds the trial notice, and its last entry is the label from
            ' the cleared tape.
            Assert.Equal({"Unregistered version.", "rent"}, {archive(5), archive.Last()})
        End Using
    End Sub
End Class
